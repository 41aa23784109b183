Imports System.Data
Imports System.Data.SqlClient
Imports System.Windows.Forms
Imports System.Math
Imports System.IO
Public Class FrmTaxShow
    Dim SavCode As Double
    Dim DepositCode As Double
    Dim R As Integer
    Dim PagNo As Integer
    Dim PrintName As String
    Dim LineCount As Integer
    Dim CAmt As Double
    Dim CWt As Double
    Dim CTotAmt As Double
    Dim CTotWt As Double
    Dim DAmt As Double
    Dim DWt As Double
    Dim DTotAmt As Double
    Dim DTotWt As Double
    Dim Currow As Integer
    Dim spaceL As String
    Dim TCusCode As String
    Dim SchemeWC As String
    Dim CASHCODE As Double
    Dim SchemeCode As Integer
    Dim dblcuscode As Double
    Dim DblBranch As Integer
    Dim SavingsAllow As Boolean
    Dim LoanAllow As Boolean
    Dim DepositAllow As Boolean
    ''' <summary>
    ''' Runs on every activation, so the form is set back to 1024x768 at the top-left corner. This
    ''' overrides the 1020x685 size that Load sets.
    ''' </summary>
    Private Sub FrmTaxShow_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Activated
        Me.Width = 1024
        Me.Height = 768
        Me.Left = 0
        Me.Top = 0
        Me.KeyPreview = True
    End Sub
    ''' <summary>
    ''' Closing the form shows the main form's picture again and clears VFrmTaxShow. It then calls
    ''' MainForm.ViewSet so the main form can refresh its view.
    ''' </summary>
    Private Sub FrmTaxShow_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        MainForm.Picture1.Visible = True
        VFrmTaxShow = False
        MainForm.ViewSet()
    End Sub
    ''' <summary>
    ''' Load fills both list views and sets the visibility of the weight checkbox from the company
    ''' code. It also sets the Allow flags and starts the timer that checks the main form's dates.
    ''' </summary>
    Private Sub FrmTaxShow_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.Width = 1020
        Me.Height = 685
        Me.Left = 0
        Me.Top = 0
        Me.KeyPreview = True
        SkTimer.Enabled = True
        ' The project list gets an extra entry through FillListView's last argument. CmdOk_Click
        ' treats item 0 as a select-all entry.
        CboProject = FillListView(CboProject, 550, "select ProjectName Name,ProjectCode Code from Project where isnull(Active,'')<>'N'  Order By ProjectCode", MainCon, "ALL")
        SavingsAllow = False : LoanAllow = False : DepositAllow = False
        Dim i As Integer
        If UCase(Trim(compcode)) = "SKSUN" Or UCase(Trim(compcode)) = "KGL12" Then
            DepositAllow = True
        End If
        ' For every company code in this list, the weight checkbox is unticked and hidden. For any
        ' other code it is shown and keeps its current state.
        If UCase(Trim(compcode)) = "SRR03" Or UCase(Trim(compcode)) = "SRR25" Or UCase(Trim(compcode)) = "SRR04" Or UCase(Trim(compcode)) = "SRR05" Or UCase(Trim(compcode)) = "SRR09" Or UCase(Trim(compcode)) = "SRR13" Or UCase(Trim(compcode)) = "SRR14" Or UCase(Trim(compcode)) = "SRR15" _
           Or UCase(Trim(compcode)) = "SRR16" Or UCase(Trim(compcode)) = "SRR17" Or UCase(Trim(compcode)) = "SRR18" Or UCase(Trim(compcode)) = "SRR19" Or UCase(Trim(compcode)) = "SRR20" Or UCase(Trim(compcode)) = "SRR21" Or UCase(Trim(compcode)) = "SRR22" Or UCase(Trim(compcode)) = "SRR23" Or UCase(Trim(compcode)) = "SRR72" Then
            chkweight.Checked = False
            chkweight.Visible = False
        Else
            chkweight.Visible = True
        End If
        With CboProject
            ' Starts at index 1, so item 0 never sets a flag. The code is the text after the first
            ' backtick, read by Val. For example, "Gold`2" gives 2 and sets LoanAllow. With no
            ' backtick, InStr returns 0, Mid starts at 1, and Val reads the whole text, which
            ' gives 0 when the text starts with a letter.
            For i = 1 To .Items.Count - 1
                If Val(Trim(Mid(Trim(.Items(i).Text), InStr(Trim(.Items(i).Text), "`") + 1))) = 1 Then SavingsAllow = True
                If Val(Trim(Mid(Trim(.Items(i).Text), InStr(Trim(.Items(i).Text), "`") + 1))) = 2 Then LoanAllow = True
            Next i
        End With
        ' These company codes list the branches named in the MULTYBRANCHCODE parameter text, or
        ' only DefaultBranch when that text is blank. Otherwise a branch office sees only the
        ' branch whose compcode matches its own. Head office sees all active branches plus an
        ' extra "ALL" heading entry.
        If UCase(Trim(compcode)) = "SRR09" Or UCase(Trim(compcode)) = "SRR13" Or UCase(Trim(compcode)) = "SRR14" Or UCase(Trim(compcode)) = "SRR15" _
       Or UCase(Trim(compcode)) = "SRR16" Or UCase(Trim(compcode)) = "SRR17" Or UCase(Trim(compcode)) = "SRR18" Or UCase(Trim(compcode)) = "SRR19" Or UCase(Trim(compcode)) = "SRR20" Or UCase(Trim(compcode)) = "SRR21" Or UCase(Trim(compcode)) = "SRR22" Or UCase(Trim(compcode)) = "SRR23" Or UCase(Trim(compcode)) = "SRR72" Then
            CboBranch = FillListView(CboBranch, 550, "Select Branch Name,BranchCode Code from Branch where isnull(active,'')<>'N' and BranchCode in(" & IIf(Trim(SKPARAMCONTROL("MULTYBRANCHCODE", "ParamText")) = "", Val(DefaultBranch), Trim(SKPARAMCONTROL("MULTYBRANCHCODE", "ParamText"))) & ") ", MainCon, "")
        Else
            If Not HeadOffice Then
                CboBranch = FillListView(CboBranch, 550, "select Branch Name,BranchCode Code from Branch where isnull(Active,'')<>'N' and branchcode=(select BranchCode from Branch where compcode='" & Replace(Trim(compcode), "'", "''") & "')", MainCon, "")
            Else
                CboBranch = FillListView(CboBranch, 550, "select Branch Name,BranchCode Code from Branch where isnull(Active,'')<>'N' ", MainCon, "ALL                 BRANCH NAME")
            End If
        End If
        ' Scrolls the branch list to its first item. The guard avoids indexing an empty list.
        If CboBranch.Items.Count >= 1 Then
            CboBranch.TopItem = CboBranch.Items(0)
        End If
        CboProject.Focus()
    End Sub
    Private Sub DtpFrDate_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles DtpFrDate.KeyDown
        If e.KeyCode = Keys.Enter Then DtpToDate.Focus()
    End Sub
    Private Sub DtpToDate_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles DtpToDate.KeyDown
        If e.KeyCode = Keys.Enter Then CmdOk.Focus()
    End Sub
    ''' <summary>
    ''' Builds a project and branch filter from the checked items and copies matching sales, stone
    ''' and purchase rows into the node's work table SKSalTax&lt;Node_Id&gt;. It then sums that
    ''' table by tax rate and branch into the grid. The work table must be rebuilt before the
    ''' summary query reads it, so the order of the two queries matters.
    ''' </summary>
    Private Sub CmdOk_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdOk.Click
        Dim Qry As String = ""
        Dim FndYes As Boolean = False
        Dim Str As String = ""
        For i As Integer = 0 To CboProject.Items.Count - 1
            ' When item 0 is checked, every item's code is appended, including item 0's own parsed
            ' value. Each code is followed by a comma.
            If CboProject.Items(i).Checked = True Or CboProject.Items(0).Checked = True Then
                Str = Str & Val(Trim(Mid(Trim(CboProject.Items(i).Text), InStr(Trim(CboProject.Items(i).Text), "`") + 1))) & ","
            End If
        Next i
        ' Drops the trailing comma, so "1,2," becomes "1,2" and the filter reads "and
        ' isnull(T.projectcode,0) in (1,2)". If nothing is checked, Str stays empty and no project
        ' filter applies.
        If Not Trim(Str) = "" Then
            If Mid(Trim(Str), Len(Trim(Str)), 1) = "," Then Str = Mid(Trim(Str), 1, Len(Trim(Str)) - 1)
            Str = " and isnull(T.projectcode,0) in (" & Trim(Str) & ") "
        End If
        Dim Sno As Double
        Dim Str1 As String = ""
        Str1 = ""
        For i As Integer = 0 To CboBranch.Items.Count - 1
            If CboBranch.Items(i).Checked = True Then
                ' Entries whose first ten characters trim to "ALL" add no code. If only that entry
                ' is checked, Str1 stays empty and all branches are included.
                If Not Trim(Mid(Trim(CboBranch.Items(i).Text), 1, 10)) = "ALL" Then
                    Str1 = Str1 & Val(Trim(Mid(CboBranch.Items(i).Text, InStr(Trim(CboBranch.Items(i).Text), "`") + 1))) & ","
                End If
            End If
        Next i
        If Trim(Str1) = "" Then
        Else
            If Trim(Str1) = "0" Then
            ElseIf Mid(Trim(Str1), Len(Trim(Str1)), 1) = "," Then
                Str1 = Mid(RTrim(Str1), 1, Len(RTrim(Str1)) - 1)
                Str1 = " and T.branch in(" & Str1 & ") "
            Else
            End If
        End If
        ' The combined project and branch filter is appended to each of the three SELECTs below.
        ' All of them alias their source table as T.
        Str = Str & Str1
        ' Takes SALES rows in the inclusive date range that are not marked De='Y'. Pieces and
        ' weights are positive for RecIss 'I' and negative otherwise. Amount, tax and total are
        ' the same in both cases, with diamond and stone parts removed and nulls counted as 0. For
        ' example, Amount 10000 less DiamondAmt 2000 and StoneAmt 500 gives 7500. Tax 300 less 60
        ' and 15 gives 225, for a Total of 7725.
        Qry = "select 0 Sno,RDate,TaxPer,Branch,RecIssno,YearControl,RefNo,Metal,(select Top 1 SubProName from " & MAINDB & ".Dbo.SubProduct where SubCode=T.SubCode) ItemName,(case when reciss='I' then Pieces else -Pieces end)  Pieces,(case when reciss='I' then Weight else -Weight end) Weight,(case when reciss='I' then NetWeight else -NetWeight end) NetWeight,Rate,' ' StoneCalc,(case when RecIss='I' then isnull(Amount,0)-isnull(DiamondAmt,0)-isnull(StoneAmt,0) else (isnull(Amount,0)-isnull(DiamondAmt,0)-isnull(StoneAmt,0)) end) Amount,(case when RecIss='I' then isnull(Tax,0)-isnull(DiamondTax,0)-isnull(StoneTax,0) else (isnull(Tax,0)-isnull(DiamondTax,0)-isnull(StoneTax,0))  end) Tax,(case when reciss='I' then (isnull(Amount,0)-isnull(DiamondAmt,0)-isnull(StoneAmt,0))+(isnull(Tax,0)-isnull(DiamondTax,0)-isnull(StoneTax,0)) else ((isnull(Amount,0)-isnull(DiamondAmt,0)-isnull(StoneAmt,0))+(isnull(Tax,0)-isnull(DiamondTax,0)-isnull(StoneTax,0))) end)  Total,BillType,RecIss into  SKSALTAX" & Trim(Node_Id) & " from SALES T where Rdate Between '" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' and isnull(T.De,'')<>'Y' " & Str & ""
        Qry = Qry & " and BillType in('SA','SR','OD','BS') "
        ' Adds the SALESSTONE rows under the same filters. The item name comes from stoneSubCode,
        ' and GrsWeight fills both Weight and NetWeight. Amount, Tax and Total are taken as
        ' stored.
        Qry = Qry & " union all Select 0 Sno,RDate,TaxPer,Branch,RecIssno,YearControl,RefNo,Metal,(select Top 1 SubProName from " & MAINDB & ".Dbo.SubProduct where SubCode=T.stoneSubCode) ItemName,(case when RecIss='I' then Pieces else -Pieces end) Pieces,(case when RecIss='I' then GrsWeight else -GrsWeight end)  Weight,(case when RecIss='I' then GrsWeight else -GrsWeight end)  NetWeight,Rate,StoneCalc,Amount Amount,Tax Tax,Total Total,BillType,RecIss from SALESSTONE T where Rdate Between '" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' and isnull(T.De,'')<>'Y'  " & Str & ""
        Qry = Qry & " and BillType in('SA','SR','OD','BS') "
        ' Adds DPurchase rows with Metal fixed to 'O'. Here a receipt ('R') is treated like an
        ' issue: it gets positive quantities and its RecIss is flipped to 'I'. Any other value
        ' becomes 'R'. The next line limits these rows to BType 'DR' with flag 'P'.
        Qry = Qry & " union all select 0 Sno,RDate,TaxPer,Branch,RecIssno,YearControl,RefNo,'O' Metal,(select Top 1 SubProName from " & MAINDB & ".Dbo.SubProduct where SubCode=T.SubCode) ItemName,(case when reciss='R' then Pieces else -Pieces end)  Pieces,(case when reciss='R' then Weight else -Weight end) Weight,(case when reciss='R' then NetWeight else -NetWeight end) NetWeight,Rate,' ' StoneCalc,(case when RecIss='R' then isnull(Amount,0)-isnull(DiamondAmt,0)-isnull(StoneAmt,0) else (isnull(Amount,0)-isnull(DiamondAmt,0)-isnull(StoneAmt,0)) end) Amount,(case when RecIss='R' then isnull(Tax,0)-isnull(DiamondTax,0)-isnull(StoneTax,0) else (isnull(Tax,0)-isnull(DiamondTax,0)-isnull(StoneTax,0))  end) Tax,(case when reciss='R' then (isnull(Amount,0)-isnull(DiamondAmt,0)-isnull(StoneAmt,0))+(isnull(Tax,0)-isnull(DiamondTax,0)-isnull(StoneTax,0)) else ((isnull(Amount,0)-isnull(DiamondAmt,0)-isnull(StoneAmt,0))+(isnull(Tax,0)-isnull(DiamondTax,0)-isnull(StoneTax,0))) end)  Total,BillType,(case when RecIss='R' then 'I' else 'R' end) RecIss from DPurchase T where Rdate Between '" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' and isnull(T.De,'')<>'Y' " & Str & ""
        Qry = Qry & " and BType in('DR') and isnull(flag,'') in('P') "
        ' SELECT ... INTO creates the target table, so the node's table is cleared first under the
        ' same name. The Node_Id suffix keeps each node's work table separate.
        SKCLEAR("SKSalTax" & Node_Id, TranCon)
        SKCREATE(Qry, TranCon)
        Qry = "select 0 Sno,cast(TaxPer as varchar(20)) + '%' Details,TaxPer,Branch,(select Top 1 Branch from " & MAINDB & ".Dbo.Branch where BranchCode=D.Branch) BranchName,sum(case when RecIss='I' then Amount else 0 end) CAmount,sum(case when RecIss='I' then Tax else 0 end) CTax,sum(case when RecIss='I' then Total else 0 end) CTotal,sum(case when RecIss='R' then Amount else 0 end) DAmout,sum(case when RecIss='R' then Tax else 0 end) DTax,sum(case when RecIss='R' then Total else 0 end) DTotal,sum(case when RecIss='I' then Amount else -Amount end) BAmout,sum(case when RecIss='I' then Tax else -Tax end) BTax,sum(case when RecIss='I' then Total else -Total end) BTotal from SKSalTax" & Trim(Node_Id) & " D group by taxper,branch "
        Qry = Qry & " union all "
        Qry = Qry & " select 1 Sno,'Total ' Details,TaxPer,Null Branch,Null BranchName,sum(case when RecIss='I' then Amount else 0 end) CAmount,sum(case when RecIss='I' then Tax else 0 end) CTax,sum(case when RecIss='I' then Total else 0 end) CTotal,sum(case when RecIss='R' then Amount else 0 end) DAmout,sum(case when RecIss='R' then Tax else 0 end) DTax,sum(case when RecIss='R' then Total else 0 end) DTotal,sum(case when RecIss='I' then Amount else -Amount end) BAmout,sum(case when RecIss='I' then Tax else -Tax end) BTax,sum(case when RecIss='I' then Total else -Total end) BTotal from SKSalTax" & Trim(Node_Id) & " D group by TaxPer "
        Qry = Qry & " union all "
        Qry = Qry & " select 2 Sno,'Total ' Details,999999 TaxPer,Null Branch,Null BranchName,sum(case when RecIss='I' then Amount else 0 end) CAmount,sum(case when RecIss='I' then Tax else 0 end) CTax,sum(case when RecIss='I' then Total else 0 end) CTotal,sum(case when RecIss='R' then Amount else 0 end) DAmout,sum(case when RecIss='R' then Tax else 0 end) DTax,sum(case when RecIss='R' then Total else 0 end) DTotal,sum(case when RecIss='I' then Amount else -Amount end) BAmout,sum(case when RecIss='I' then Tax else -Tax end) BTax,sum(case when RecIss='I' then Total else -Total end) BTotal from SKSalTax" & Trim(Node_Id) & "  D "
        Qry = Qry & " order by taxper,Sno,Branch "

        ' A separate connection built from TranStr reads the summary. Close runs in Finally even
        ' if Fill throws, but a failure in Open happens before the Try.
        Dim ConStock As New SqlConnection
        ConStock.ConnectionString = TranStr
        ConStock.Open()
        Dim DaStock As SqlDataAdapter = New SqlDataAdapter(Qry, ConStock)
        Dim DsStock As New DataSet
        Try
            DaStock.Fill(DsStock, "SKSalesTax" & Node_Id)
        Finally
            ConStock.Close()
        End Try
        ' Column indexes follow the grid's bound column order. Adding or removing a field in the
        ' summary SELECT shifts which column each width and visibility setting applies to.
        With MsfReport
            .DataSource = Nothing
            .DataSource = DsStock.Tables("SKSalesTax" & Node_Id)
            .Cols(0).Visible = False
            .Cols(1).Width = 50
            .Cols(2).Visible = False
            .Cols(3).Visible = False
            .Cols(4).Width = 110
            .Cols(5).Width = 100
            .Cols(6).Width = 75
            .Cols(7).Width = 100
            .Cols(8).Width = 90
            .Cols(9).Width = 75
            .Cols(10).Width = 90
            .Cols(11).Width = 100
            .Cols(12).Width = 75
            .Cols(13).Width = 100
            Dim crsStyle3 As C1.Win.C1FlexGrid.CellStyle
            crsStyle3 = Nothing
            crsStyle3 = .Styles.Add("Yellow")
            crsStyle3.BackColor = Color.Yellow
            Dim crsStyle2 As C1.Win.C1FlexGrid.CellStyle
            crsStyle2 = Nothing
            crsStyle2 = .Styles.Add("Green")
            crsStyle2.BackColor = Color.Lime
            Dim crsStyle1 As C1.Win.C1FlexGrid.CellStyle
            crsStyle1 = Nothing
            crsStyle1 = .Styles.Add("cyan")
            crsStyle1.BackColor = Color.Cyan
            ' Row 0 is the header, so colouring starts at row 1. Per-rate totals (Sno 1) are
            ' yellow, the grand total (Sno 2) is lime, and rows with Sno 998 are cyan.
            For Currow As Integer = 1 To .Rows.Count - 1
                If Val(.Item(Currow, "Sno") & "") = 998 Then
                    For col As Integer = 0 To .Cols.Count - 1
                        .SetCellStyle(Currow, col, crsStyle1)
                    Next
                ElseIf Val(.Item(Currow, "Sno") & "") = 2 Then
                    For col As Integer = 0 To .Cols.Count - 1
                        .SetCellStyle(Currow, col, crsStyle2)
                    Next
                ElseIf Val(.Item(Currow, "Sno") & "") = 1 Then
                    For col As Integer = 0 To .Cols.Count - 1
                        .SetCellStyle(Currow, col, crsStyle3)
                    Next
                End If
            Next
            .Refresh()
            .Focus()
        End With
        MsgBox("Process Finished")
    End Sub
    ''' <summary>
    ''' Minimizes the form instead of closing it, so FormClosed does not run. That is why this
    ''' handler restores the main form's picture and calls ViewSet itself. VFrmTaxShow is left
    ''' unchanged.
    ''' </summary>
    Private Sub CmdExit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdExit.Click
        MainForm.Picture1.Visible = True
        Me.WindowState = FormWindowState.Minimized
        MainForm.ViewSet()
    End Sub
    Private Sub CboProject_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboProject.Enter
        BackColorSk(sender, 1)
    End Sub
    ''' <summary>
    ''' F1 reloads the project list with the same query and extra entry as Load. Enter moves on to
    ''' the branch list.
    ''' </summary>
    Private Sub CboProject_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CboProject.KeyDown
        If e.KeyCode = Keys.F1 Then
            CboProject = FillListView(CboProject, 550, "select ProjectName Name,ProjectCode Code from Project where isnull(Active,'')<>'N'  Order By ProjectCode", MainCon, "ALL")
        ElseIf e.KeyCode = Keys.Enter Then
            CboBranch.Focus()
        End If
    End Sub
    Private Sub SKPrint_PrintPage(ByVal sender As Object, ByVal e As System.Drawing.Printing.PrintPageEventArgs) Handles SKPrint.PrintPage
    End Sub
    ''' <summary>
    ''' Writes a report heading to file number 1, which must already be open. PagNo is advanced on
    ''' each call, and LineCount counts the printed lines. For example, with all five address fields
    ''' filled: 1 after the first line, 2 after "@", 3 after the company line, 8 after the address
    ''' lines, and 12 after the final four lines, which are added in one step.
    ''' </summary>
    Private Sub CompanyHead()
        PagNo = PagNo + 1
        PrintLine(1, "" & ChrW(27) & "CR")
        LineCount = 1
        PrintLine(1, "@")
        LineCount = LineCount + 1
        PrintLine(1, "" & ChrW(27) & "" & ChrW(14) & "" & COM & " SAVINGS")
        LineCount = LineCount + 1
        If Trim(add1) <> "" Then
            PrintLine(1, "" & ChrW(27) & "" & ChrW(18) & "" & add1)
            LineCount = LineCount + 1
        End If
        If Trim(add2) <> "" Then
            PrintLine(1, "" & ChrW(27) & "" & ChrW(18) & "" & add2)
            LineCount = LineCount + 1
        End If
        If Trim(area) <> "" Then
            PrintLine(1, "" & ChrW(27) & "" & ChrW(18) & "" & area)
            LineCount = LineCount + 1
        End If
        If Trim(city) <> "" Then
            PrintLine(1, "" & ChrW(27) & "" & ChrW(18) & "" & city)
            LineCount = LineCount + 1
        End If
        If Trim(phone) <> "" Then
            PrintLine(1, "" & ChrW(27) & "" & ChrW(18) & "" & phone)
            LineCount = LineCount + 1
        End If
        PrintLine(1, "" & ChrW(27) & "" & ChrW(14) & "" & "TRIAL BALANCE REPORT ")
        PrintLine(1, "")
        PrintLine(1, "" & ChrW(27) & "" & ChrW(18) & "DATE From " & Format(DtpFrDate.Value.ToString("dd/MMM/yyyy"), "") & " To " & Format(DtpToDate.Value.ToString("dd/MMM/yyyy"), "") & "           Page : " & PagNo & "")
        PrintLine(1, "")
        LineCount = LineCount + 4
    End Sub
    ''' <summary>
    ''' If the main form's from-date is later than its to-date, the timer stops, shows a message and
    ''' ends the whole application with End.
    ''' </summary>
    Private Sub SkTimer_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SkTimer.Tick
        Dim DtpFrDatev As DateTimePicker = MainForm.DtpFrDate
        Dim DtpToDatev As DateTimePicker = MainForm.DtpToDate
        If DtpFrDatev.Value > DtpToDatev.Value Then
            SkTimer.Enabled = False
            MsgBox("License Expired")
            End
        End If
    End Sub
    Private Sub CboProject_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboProject.Leave
        BackColorSk(sender, 0)
    End Sub
    ''' <summary>
    ''' Str is late-bound, so any control with a BackColor property works. Pattern 1 gives aqua,
    ''' used on Enter. Any other value gives white, used on Leave.
    ''' </summary>
    Sub BackColorSk(ByVal Str As Object, ByVal Pattern As Integer)
        If Pattern = 1 Then
            Str.backcolor = System.Drawing.Color.Aqua
        Else
            Str.backcolor = System.Drawing.Color.White
        End If
    End Sub
    Private Sub CboBranch_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboBranch.Enter
        BackColorSk(sender, 1)
    End Sub
    ''' <summary>
    ''' Enter moves to the from-date. F1 and Alt+1 reload the branch list. Unlike Load, neither
    ''' reload adds the "ALL" entry for head office.
    ''' </summary>
    Private Sub CboBranch_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CboBranch.KeyDown
        If e.KeyCode = Keys.Enter Then
            DtpFrDate.Focus()
        ElseIf e.KeyCode = Keys.F1 Then
            If UCase(Trim(compcode)) = "SRR09" Or UCase(Trim(compcode)) = "SRR13" Or UCase(Trim(compcode)) = "SRR14" Or UCase(Trim(compcode)) = "SRR15" _
       Or UCase(Trim(compcode)) = "SRR16" Or UCase(Trim(compcode)) = "SRR17" Or UCase(Trim(compcode)) = "SRR18" Or UCase(Trim(compcode)) = "SRR19" Or UCase(Trim(compcode)) = "SRR20" Or UCase(Trim(compcode)) = "SRR21" Or UCase(Trim(compcode)) = "SRR22" Or UCase(Trim(compcode)) = "SRR23" Or UCase(Trim(compcode)) = "SRR72" Then
                CboBranch = FillListView(CboBranch, 550, "Select Branch Name,BranchCode Code from Branch where isnull(active,'')<>'N' and BranchCode in(" & IIf(Trim(SKPARAMCONTROL("MULTYBRANCHCODE", "ParamText")) = "", Val(DefaultBranch), Trim(SKPARAMCONTROL("MULTYBRANCHCODE", "ParamText"))) & ") ", MainCon, "")
            Else
                If UCase(Trim(compcode)) = "SRR18" Then
                    CboBranch = FillListView(CboBranch, 550, "select Branch Name,BranchCode Code from Branch where isnull(Active,'')<>'N' and branchcode=(select BranchCode from Branch where compcode='" & Replace(Trim(compcode), "'", "''") & "')", MainCon, "")
                Else
                    If Not HeadOffice Then
                        CboBranch = FillListView(CboBranch, 550, "select Branch Name,BranchCode Code from Branch where isnull(Active,'')<>'N' and branchcode=(select BranchCode from Branch where compcode='" & Replace(Trim(compcode), "'", "''") & "')", MainCon, "")
                    Else
                        CboBranch = FillListView(CboBranch, 550, "select Branch Name,BranchCode Code from Branch where isnull(Active,'')<>'N' ", MainCon, "")
                    End If
                End If
            End If
        ElseIf e.KeyCode = Keys.D1 And e.Modifiers = Keys.Alt Or e.KeyCode = Keys.NumPad1 And e.Modifiers = Keys.Alt Then
            If UCase(Trim(compcode)) = "SRR09" Or UCase(Trim(compcode)) = "SRR13" Or UCase(Trim(compcode)) = "SRR14" Or UCase(Trim(compcode)) = "SRR15" _
       Or UCase(Trim(compcode)) = "SRR16" Or UCase(Trim(compcode)) = "SRR17" Or UCase(Trim(compcode)) = "SRR19" Or UCase(Trim(compcode)) = "SRR20" Or UCase(Trim(compcode)) = "SRR21" Or UCase(Trim(compcode)) = "SRR22" Or UCase(Trim(compcode)) = "SRR23" Or UCase(Trim(compcode)) = "SRR72" Then
                CboBranch = FillListView(CboBranch, 550, "Select Branch Name,BranchCode Code from Branch where isnull(active,'')<>'N' and BranchCode in(" & IIf(Trim(SKPARAMCONTROL("MULTYBRANCHCODE", "ParamText")) = "", Val(DefaultBranch), Trim(SKPARAMCONTROL("MULTYBRANCHCODE", "ParamText")) & "," & Val(DefaultBranch) & "") & ") ", MainCon, "")
            Else
                If Not HeadOffice Then
                    CboBranch = FillListView(CboBranch, 550, "select Branch Name,BranchCode Code from Branch where isnull(Active,'')<>'N' and branchcode=(select BranchCode from Branch where compcode='" & Replace(Trim(compcode), "'", "''") & "')", MainCon, "")
                Else
                    CboBranch = FillListView(CboBranch, 550, "select Branch Name,BranchCode Code from Branch where isnull(Active,'')<>'N' ", MainCon, "")
                End If
            End If
        End If
    End Sub
    ''' <summary>
    ''' A branch office must leave with at least one branch checked. Otherwise focus returns to the
    ''' list and the highlight colour stays.
    ''' </summary>
    Private Sub CboBranch_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboBranch.Leave
        If HeadOffice = False And CboBranch.CheckedItems.Count = 0 Then
            MsgBox("Invalid Branch Selection")
            CboBranch.Focus()
            Exit Sub
        End If
        BackColorSk(sender, 0)
    End Sub
    ''' <summary>
    ''' A double-click is handled as a key press by passing E1 to the KeyDown handler.
    ''' </summary>
    Private Sub MsfReport_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles MsfReport.DoubleClick
        MsfReport_KeyDown(MsfReport, E1)
    End Sub
    ''' <summary>
    ''' Ctrl+P prints the grid with preview, page setup and print dialogs. F4 exports it to an .xls
    ''' file and opens that file in Excel. Enter does nothing.
    ''' </summary>
    Private Sub MsfReport_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MsfReport.KeyDown
        If e.KeyCode = Keys.Enter Then
        ElseIf e.KeyCode = Keys.P And e.Modifiers = Keys.Control Then
            Dim printDoc As System.Drawing.Printing.PrintDocument = MsfReport.PrintParameters.PrintDocument
            ' ps refers to the print document's own DefaultPageSettings, so these portrait and
            ' margin values stay on the document. Margins are in hundredths of an inch. Setting ps
            ' to Nothing only drops the local reference.
            Dim ps As System.Drawing.Printing.PageSettings = printDoc.DefaultPageSettings
            ps.Landscape = False
            ps.Margins.Left = 50
            ps.Margins.Top = 100
            ps.Margins.Bottom = 100
            ps.Margins.Right = 10
            ps = Nothing
            Dim Str As String = ""
            Str = COM & " " & Str & " TAX VIEW " & Format(DtpFrDate.Value, "dd/MMM/yyyy") & " - " & Format(DtpToDate.Value, "dd/MMM/yyyy")
            ' The grid is scaled to the page width. The footer shows "Page {0} of {1}", filled
            ' with the page number and page count.
            MsfReport.PrintGrid("TAXVIEW", C1.Win.C1FlexGrid.PrintGridFlags.FitToPageWidth Or C1.Win.C1FlexGrid.PrintGridFlags.ShowPreviewDialog Or C1.Win.C1FlexGrid.PrintGridFlags.ShowPageSetupDialog Or C1.Win.C1FlexGrid.PrintGridFlags.ShowPrintDialog, Str, "" & vbTab & vbTab & "Page {0} of {1}")
        ElseIf e.KeyCode = Keys.F4 Then
            Dim saveFileDialog1 As New SaveFileDialog
            Dim path As String = ""
            saveFileDialog1.Filter = "(*.xls)|*.xls"
            If (saveFileDialog1.ShowDialog() = DialogResult.OK) Then
                path = saveFileDialog1.FileName
            End If
            saveFileDialog1.Dispose()
            ' A cancelled dialog leaves path empty, so nothing is saved.
            If Trim(path) = "" Then MsgBox("InValid File") : Exit Sub
            ' The file is written before Excel is looked for. If Excel is missing, the saved file
            ' still stays on disk.
            MsfReport.SaveExcel(path, "TAX VIEW", C1.Win.C1FlexGrid.FileFlags.IncludeFixedCells)

            ' Excel is handled through a late-bound Object from NewExcel. A Nothing result is
            ' taken to mean Excel is not available.
            Dim oExcel As Object
            'Start Excel.
            oExcel = NewExcel()

            If oExcel Is Nothing Then
                MsgBox("It appears that Excel is not installed on this machine. This operation requires MS Excel to be installed on this machine.", MsgBoxStyle.Critical)
                Exit Sub
            End If

            'Open the saved workbook
            oExcel.Workbooks.Open(path)

            'Make the application visible
            oExcel.Visible = True
        End If
    End Sub
End Class
