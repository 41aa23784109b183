' Builds a per-customer outstanding summary for the chosen date range and shows it in a grid, with
' keyboard shortcuts to print it or export it to Excel. OutStandingToDay turns the checked project
' and branch lists into SQL filter text, then rebuilds a per-node work table from collection,
' purchase and opening-balance rows. It queries that table for one row per active customer plus a
' TOTAL row and binds the result to MsfPayments. MsfReport_KeyDown works on the MsfReport grid and
' reads the same branch list and date pickers for its print title.
Option Strict Off
Option Explicit On
Imports System.Data.SqlClient
Partial Public Class FrmDaySummary
    Inherits System.Windows.Forms.Form

    '----------------------------------------------
    'OUTSTANDING AS ON DATE
    '----------------------------------------------
    Private Sub OutStandingToDay()
        ' Fills MsfPayments with opening, issue, receipt, credit and closing amounts per customer.
        ' The work table must be rebuilt before it is queried, because the summary query reads
        ' only SKOutRep plus Node_Id.
        Dim strcompanyQry As String
        Dim i As Double
        Dim j As Boolean
        Dim SnoStyle, PSnoStyle1, PSnoStyle2, PSnoStyle3, NumStyle As C1.Win.C1FlexGrid.CellStyle
        Dim introw, intcol, RowNo As Integer
        Dim openingamt, closingamt, debit, credit, grandtotal As Double
        Dim DRAmtStyle, CRAmtStyle, NumberStyle As C1.Win.C1FlexGrid.CellStyle
        Dim OldProOpnSo, CusTotopnSo As Double
        Dim OldProOpnPur, CusTotopnPur As Double
        Dim strcusname, SVal1, SVal2, SVal3, Branchcode As String

        '*****
        Dim oldprotoSo, oldprtot, oldprot, CustomerTot, CustTot As Double
        Dim OldProStyle, CustTotStyle, Custotal As C1.Win.C1FlexGrid.CellStyle
        Dim VbProjectCode As String
        '*****
        Dim cnTrans As Global.System.Data.SqlClient.SqlConnection
        Dim dtaBSL As SqlDataAdapter
        Dim dstBSL As Data.DataSet
        '*****
        Dim RedStyle As C1.Win.C1FlexGrid.CellStyle
        '********
        Dim SiNo, I1, I2, I3, I4 As Integer
        Dim lvi As System.Windows.Forms.ListView
        Dim xx As Integer
        Dim lvi1 As System.Windows.Forms.ListView
        Dim xxx As Integer
        Dim lvi2 As System.Windows.Forms.ListView
        Dim xxxx As Integer
        Dim VStarr() As String
        Dim MsfRep As C1.Win.C1FlexGrid.C1FlexGrid
        Dim ABC As Color
        '************
        Dim intBranch As Integer
        Dim VarBranchCode As String
        '***************
        If conset.HeadOffice = False And CboBranch.CheckedItems.Count = 0 Then
            MsgBox("Invalid Branch Selection")
            CboBranch.Focus()
            Exit Sub
        End If
        ' imgFish is shown here as a busy indicator while the queries run.
        imgFish.Visible = True
        imgFish.Refresh()
        '***
        strcompanyQry = ""
        j = False
        '********
        'PROJECT WISE
        VbProjectCode = ""
        lvi = CboProject
        ' If the first item is checked, every project is included. Each code is the number after
        ' the backtick in the item text, so "Site`12" yields 12.
        For SiNo = 0 To lvi.Items.Count - 1
            If CboProject.Items(SiNo).Checked = True Or CboProject.Items(0).Checked = True Then
                VbProjectCode = VbProjectCode & Val(Trim(Mid(Trim(lvi.Items(SiNo).Text), InStr(Trim(lvi.Items(SiNo).Text), "`") + 1))) & ","
            End If
        Next
        lvi = Nothing
        ' The trailing comma is dropped, so "12,15," becomes the list in "in (12,15)".
        If Not Trim(VbProjectCode) = "" Then
            If Mid(Trim(VbProjectCode), Len(Trim(VbProjectCode)), 1) = "," Then
                VbProjectCode = Mid(Trim(VbProjectCode), 1, Len(Trim(VbProjectCode)) - 1)
            End If
            VbProjectCode = " and isnull(d.projectcode,0) in (" + Trim(VbProjectCode) + ") "
        End If
        ' These codes come from parameter rows through SKPARAMCONTROL. LoanCode is written back
        ' onto conset, so other code that reads it sees the new value.
        i = Val(conset.SKPARAMCONTROL("CASHCODE", "PARAMLONG"))
        SavCode = Val(conset.SKPARAMCONTROL("SAVINGSCODE", "PARAMLONG"))
        conset.LoanCode = Val(conset.SKPARAMCONTROL("LOANCODE", "PARAMLONG"))
        FinanceCode = Val(conset.SKPARAMCONTROL("FINANCECODE", "PARAMLONG"))
        VarBranchCode = ""
        ' Only the listed company codes use the checked branches as a filter, whatever the
        ' head-office setting.
        If UCase(Trim(conset.compcode)) = "SRR09" Or UCase(Trim(conset.compcode)) = "SRR13" Or UCase(Trim(conset.compcode)) = "SRR14" Or UCase(Trim(conset.compcode)) = "SRR15" Or UCase(Trim(conset.compcode)) = "SRR16" Or UCase(Trim(conset.compcode)) = "SRR17" Or UCase(Trim(conset.compcode)) = "SRR18" Or UCase(Trim(conset.compcode)) = "SRR19" Or UCase(Trim(conset.compcode)) = "SRR20" Or UCase(Trim(conset.compcode)) = "SRR21" Or UCase(Trim(conset.compcode)) = "SRR22" Or UCase(Trim(conset.compcode)) = "SRR23" Or UCase(Trim(conset.compcode)) = "SRR72" Then
            VarBranchCode = ""
            lvi = CboBranch
            For SiNo = 0 To lvi.Items.Count - 1
                If CboBranch.Items(SiNo).Checked = True Then
                    ' Items whose first ten characters trim to "ALL" are skipped. Ticking only ALL
                    ' therefore leaves VarBranchCode empty and adds no branch filter.
                    If Not Trim(Mid(Trim(lvi.Items(SiNo).Text), 1, 10)) = "ALL" Then
                        VarBranchCode = VarBranchCode & Val(Trim(Mid(lvi.Items(SiNo).Text, InStr(Trim(lvi.Items(SiNo).Text), "`") + 1))) & ","
                    End If
                End If
            Next
            lvi = Nothing
            ' The empty case adds no filter. Only a list ending in a comma is trimmed and wrapped
            ' as an "in" clause, for example "3,7," becoming " and D.branch in(3,7) ".
            If Trim(VarBranchCode) = "" Then
            ElseIf Trim(VarBranchCode) = "0" Then
            ElseIf Mid(Trim(VarBranchCode), Len(Trim(VarBranchCode)), 1) = "," Then
                VarBranchCode = Mid(RTrim(VarBranchCode), 1, Len(RTrim(VarBranchCode)) - 1)
                VarBranchCode = " and D.branch in(" + VarBranchCode + ") "
            End If
        Else
            ' A branch user is tied to conset.DefaultBranch, and that condition is appended to the
            ' project fragment.
            If conset.HeadOffice = False Then
                VbProjectCode = VbProjectCode + " and D.Branch=" & Val(conset.DefaultBranch) & " "
            Else
                ' The head office filters by the checked branches in the same way as the listed
                ' company codes.
                VarBranchCode = ""
                lvi = CboBranch
                For xx = 0 To lvi.Items.Count - 1
                    If CboBranch.Items(xx).Checked = True Then
                        If Not Trim(Mid(Trim(lvi.Items(xx).Text), 1, 10)) = "ALL" Then
                            VarBranchCode = VarBranchCode & Val(Trim(Mid(lvi.Items(xx).Text, InStr(Trim(lvi.Items(xx).Text), "`") + 1))) & ","
                        End If
                    End If
                Next
                lvi = Nothing
                If Trim(VarBranchCode) = "" Then
                ElseIf Trim(VarBranchCode) = "0" Then
                ElseIf Mid(Trim(VarBranchCode), Len(Trim(VarBranchCode)), 1) = "," Then
                    VarBranchCode = Mid(RTrim(VarBranchCode), 1, Len(RTrim(VarBranchCode)) - 1)
                    VarBranchCode = " and D.branch in(" + VarBranchCode + ") "
                End If
            End If
        End If
        ' Each fragment begins with " and ", so they join into one condition string that can
        ' follow an existing WHERE clause.
        VbProjectCode = VbProjectCode + VarBranchCode
        OldProOpnSo = 0
        ' First of three union parts, filled from Collection. OpeAmount is the net of issues minus
        ' receipts before the from-date, and has no ELSE, so a customer with no earlier rows gets
        ' NULL there. Example: issue 500 and receipt 200 before the range, then issue 100 and
        ' receipt 50 inside it, give Ope 300, Iss 100, Rec 50 and Clo 350.
        strcompanyQry = "select (select top 1 CusName from " & conset.MAINDB & ".Dbo.Customer where Cuscode=D.CusCode) CusName,"
        strcompanyQry = strcompanyQry & " SUM(case when RDate<'" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' then (Case when Reciss='I' then Amount else -Amount end) end) OpeAmount,"
        strcompanyQry = strcompanyQry & " SUM(case when RDate Between '" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' and Reciss='R' then Amount else 0 end) RecAmount,"
        strcompanyQry = strcompanyQry & " SUM(case when RDate Between '" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' and Reciss='I' then Amount else 0 end) IssAmount,"
        strcompanyQry = strcompanyQry & " SUM(Case when Reciss='I' then Amount else -Amount end) CloAmount,"
        ' SELECT ... INTO on the first part of a UNION ALL creates SKOutRep plus Node_Id from the
        ' whole union.
        strcompanyQry = strcompanyQry & " CusCode into SKOutRep" & Trim(conset.Node_Id) & " from Collection D"
        ' Rows flagged de='Y' are excluded, as are customers outside category CUSTOMER or marked
        ' BadDebts. The other two parts apply the same rules.
        strcompanyQry = strcompanyQry & " Where isnull(de,'')<>'Y' and CusCode in(Select CusCode from " & conset.MAINDB & ".Dbo.Customer where Category in('CUSTOMER') and isnull(BadDebts,'')<>'Y' )"
        strcompanyQry = strcompanyQry & " and RDate<='" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' "
        strcompanyQry = strcompanyQry & " group by CusCode"
        strcompanyQry = strcompanyQry & " union all"

        ' Second part, filled from DPurchase with the same date buckets. Its amounts add to the
        ' Collection figures for the same customer in the summary query.
        strcompanyQry = strcompanyQry & " select (select top 1 CusName from " & conset.MAINDB & ".Dbo.Customer where Cuscode=D.CusCode) CusName,"
        strcompanyQry = strcompanyQry & " SUM(case when RDate<'" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' then (Case when Reciss='I' then Amount else -Amount end) end) OpeAmount,"
        strcompanyQry = strcompanyQry & " SUM(case when RDate Between '" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' and Reciss='R' then Amount else 0 end) RecAmount,"
        strcompanyQry = strcompanyQry & " SUM(case when RDate Between '" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' and Reciss='I' then Amount else 0 end) IssAmount,"
        strcompanyQry = strcompanyQry & " SUM(Case when Reciss='I' then Amount else -Amount end) CloAmount,"
        strcompanyQry = strcompanyQry & " CusCode from DPurchase D"
        strcompanyQry = strcompanyQry & " Where isnull(de,'')<>'Y' and CusCode in(Select CusCode from " & conset.MAINDB & ".Dbo.Customer where Category in('CUSTOMER') and isnull(BadDebts,'')<>'Y' )"
        strcompanyQry = strcompanyQry & " and RDate<='" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' "
        strcompanyQry = strcompanyQry & " group by CusCode"
        strcompanyQry = strcompanyQry & " union all"

        ' Third part, filled from OpeningBal with no date condition. Its whole net value counts as
        ' opening, and its other columns are zero.
        strcompanyQry = strcompanyQry & " select (select top 1 CusName from " & conset.MAINDB & ".Dbo.Customer where Cuscode=D.CusCode) CusName,"
        strcompanyQry = strcompanyQry & " SUM(Case when Reciss='I' then Amount else -Amount end)  OpeAmount,"
        strcompanyQry = strcompanyQry & " 0 RecAmount,"
        strcompanyQry = strcompanyQry & " 0 IssAmount,"
        strcompanyQry = strcompanyQry & " 0 CloAmount,"
        strcompanyQry = strcompanyQry & " CusCode from OpeningBal D"
        strcompanyQry = strcompanyQry & " Where isnull(de,'')<>'Y' and CusCode in(Select CusCode from " & conset.MAINDB & ".Dbo.Customer where Category in('CUSTOMER') and isnull(BadDebts,'')<>'Y' )"
        strcompanyQry = strcompanyQry & " group by CusCode"
        '*****************
        conset.SKCLEAR("SKOutRep" & Trim(conset.Node_Id), conset.TranCon)
        If Not conset.SKCREATE(strcompanyQry, conset.TranCon) Then MsgBox("Create Error Kindly ReTry") : Exit Sub
        ' Closing is computed as opening plus issue minus receipt, not taken from CloAmount.
        ' OpeningBal rows therefore count toward it. Example: 300 opening from the example above
        ' plus 1000 from OpeningBal, with issue 100 and receipt 50, gives Opening 1300, Credit 50
        ' and Closing 1350. Sno 0 marks customer rows.
        strcompanyQry = "select Null Rno,CusName,SUM(OpeAmount) Opening,SUM(IssAmount) Issue,SUM(RecAmount) Receipt,SUM(isnull(IssAmount,0)-isnull(RecAmount,0)) Credit,SUM((isnull(OpeAmount,0)+isnull(IssAmount,0))-isnull(RecAmount,0)) Closing,Cuscode,0 Sno from SKOutRep" & Trim(conset.Node_Id) & " "
        strcompanyQry = strcompanyQry & " group by cusname,cuscode "
        ' Customers with no issue or receipt inside the range are dropped even if they carry a
        ' balance.
        strcompanyQry = strcompanyQry & " having (SUM(IssAmount) <>0 or SUM(RecAmount) <>0 or SUM(isnull(IssAmount,0)-isnull(RecAmount,0)) <>0 ) "
        '****
        strcompanyQry = strcompanyQry & " union all select Null Rno,'TOTAL' CusName,SUM(OpeAmount) Opening,SUM(IssAmount) Sales,SUM(RecAmount) Receipt,SUM(isnull(IssAmount,0)-isnull(RecAmount,0)) Credit,SUM((isnull(OpeAmount,0)+isnull(IssAmount,0))-isnull(RecAmount,0)) Closing,Null Cuscode,3 Sno from SKOutRep" & Trim(conset.Node_Id) & " "
        ' Sorting by Sno first puts the TOTAL row after every customer row.
        strcompanyQry = strcompanyQry & " Order by Sno,CusName"
        MsfRep = MsfPayments
        '**** CASH BOOK STRUCTURE*********
        PSnoStyle1 = Nothing
        PSnoStyle1 = MsfRep.Styles.Add("Yellow")
        PSnoStyle1.BackColor = Color.Yellow

        SnoStyle = Nothing
        SnoStyle = MsfRep.Styles.Add("Cyan")
        SnoStyle.BackColor = Color.Cyan

        NumStyle = Nothing
        NumStyle = MsfRep.Styles.Add("White")
        NumStyle.BackColor = Color.White

        DRAmtStyle = Nothing
        DRAmtStyle = MsfRep.Styles.Add("Blue")
        DRAmtStyle.BackColor = Color.MediumPurple

        CRAmtStyle = Nothing
        CRAmtStyle = MsfRep.Styles.Add("Green")
        CRAmtStyle.BackColor = Color.LightGreen

        PSnoStyle3 = Nothing
        PSnoStyle3 = MsfRep.Styles.Add("Rose")
        PSnoStyle3.BackColor = Color.DeepPink

        PSnoStyle2 = Nothing
        PSnoStyle2 = MsfRep.Styles.Add("Gray")
        PSnoStyle2.BackColor = Color.LightGray

        OldProStyle = Nothing
        OldProStyle = MsfRep.Styles.Add("Orange")
        OldProStyle.BackColor = Color.Orange

        RedStyle = Nothing
        RedStyle = MsfRep.Styles.Add("Red")
        RedStyle.BackColor = Color.LightPink
        '******
        cnTrans = New Global.System.Data.SqlClient.SqlConnection
        If cnTrans.State Then cnTrans.Close()
        cnTrans.ConnectionString = conset.TranStr
        cnTrans.Open()
        '*******
        dtaBSL = New SqlDataAdapter(strcompanyQry, cnTrans)
        dstBSL = New DataSet
        ' The result table is named with the Node_Id suffix, and the grid binds to that table by
        ' the same name.
        dtaBSL.Fill(dstBSL, "SKSumR" & conset.Node_Id)
        MsfRep.Visible = True
        MsfRep.DataSource = dstBSL.Tables("SKSumR" & conset.Node_Id)
        MsfRep.Left = 0
        MsfRep.Width = 1000
        ' Widths and hidden columns are set by position, so they depend on the column order of the
        ' summary query.
        MsfRep.Cols(0).Width = 50
        MsfRep.Cols(1).Width = 400
        MsfRep.Cols(2).Visible = False
        MsfRep.Cols(3).Width = 100
        MsfRep.Cols(4).Width = 100
        MsfRep.Cols(5).Width = 100
        MsfRep.Cols(6).Visible = False
        MsfRep.Cols(7).Visible = False
        MsfRep.Cols(8).Visible = False
        '*********************
        'COLOURS FOR FLEXGRID ROWS
        '********************
        PSnoStyle1 = Nothing
        PSnoStyle1 = MsfRep.Styles.Add("Yellow")
        PSnoStyle1.BackColor = Color.Yellow

        SnoStyle = Nothing
        SnoStyle = MsfRep.Styles.Add("cyan")
        SnoStyle.BackColor = Color.Cyan

        DRAmtStyle = Nothing
        DRAmtStyle = MsfRep.Styles.Add("Blue")
        DRAmtStyle.BackColor = Color.LightPink

        CRAmtStyle = Nothing
        CRAmtStyle = MsfRep.Styles.Add("Green")
        CRAmtStyle.BackColor = Color.Lime
        ' Row 0 is the header, so the first customer row gets Rno 1. The TOTAL row keeps a null
        ' Rno.
        For introw = 1 To MsfRep.Rows.Count - 1
            If Val(MsfRep.Item(introw, "Sno") & "") = 0 Then MsfRep.Item(introw, "Rno") = introw
            If Val(MsfRep.Item(introw, "Sno") & "") = 1 Then
                For I2 = 0 To MsfRep.Cols.Count - 1
                    MsfRep.SetCellStyle(introw, I2, PSnoStyle1)
                Next I2
            ElseIf Val(MsfRep.Item(introw, "Sno") & "") = 2 Then
                For I3 = 0 To MsfRep.Cols.Count - 1
                    MsfRep.SetCellStyle(introw, I3, DRAmtStyle)
                Next I3
            ElseIf Val(MsfRep.Item(introw, "Sno") & "") = 3 Then
                For I4 = 0 To MsfRep.Cols.Count - 1
                    MsfRep.SetCellStyle(introw, I4, SnoStyle)
                Next I4
            End If
        Next
        MsfRep.Focus()
        MsfRep = Nothing
    End Sub

    ''' <summary>
    ''' Ctrl+P prints the report grid with preview, F4 exports it to Excel and opens it, and Enter
    ''' is swallowed.
    ''' </summary>
    Private Sub MsfReport_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MsfReport.KeyDown
        Dim i As System.Drawing.Printing.PrintDocument
        Dim STitle As String
        Dim Ssa As String
        Dim R As Integer
        ' Modifiers must equal exactly Control, so Ctrl+Shift+P does not print. R is nonzero only
        ' for the print case.
        If e.KeyCode = Keys.P And e.Modifiers = Keys.Control Then R = 1 Else R = 0
        '*******
        If R Then
            Ssa = ""
            Dim lvi As System.Windows.Forms.ListView
            Dim xx As Integer
            lvi = CboBranch
            '*******
            For xx = 1 To lvi.Items.Count - 1
                If lvi.Items(xx).Checked = True Or lvi.Items(0).Checked = True Then
                    If Not Trim(Ssa) = "" Then Ssa = Ssa & ","
                    Ssa = Ssa & Trim(Mid(lvi.Items(xx).Text, 1, InStr(Trim(lvi.Items(xx).Text), "`") - 1))
                End If
            Next
            lvi = Nothing
            ' The title shows the branch names and the date range, in the same dd/MMM/yyyy format
            ' the queries use.
            STitle = "CASH BOOK [" & Ssa & "] FROM  " & Format(DtpFrDate.Value, "dd/MMM/yyyy") & " TO " & Format(DtpToDate.Value, "dd/MMM/yyyy")
            With MsfReport
                i = .PrintParameters.PrintDocument
                ' PrintDocument margins are in hundredths of an inch, so the left margin is half
                ' an inch.
                With i.DefaultPageSettings
                    .Landscape = False
                    .Margins.Left = 50
                    .Margins.Top = 100
                    .Margins.Bottom = 100
                    .Margins.Right = 10
                End With
                ' The print is scaled to fit the page width. The preview, page setup and print
                ' dialogs open in turn, and {0} and {1} in the footer become the page number and
                ' page count.
                .PrintGrid("CASHBOOK", C1.Win.C1FlexGrid.PrintGridFlags.FitToPageWidth Or C1.Win.C1FlexGrid.PrintGridFlags.ShowPreviewDialog Or C1.Win.C1FlexGrid.PrintGridFlags.ShowPageSetupDialog Or C1.Win.C1FlexGrid.PrintGridFlags.ShowPrintDialog, STitle, vbTab & vbTab & "Page {0} of {1}")
            End With
        ElseIf e.KeyCode = Keys.F4 Then
            Dim dlg As New SaveFileDialog()
            Dim strFileName As String = ""
            dlg.Filter = "(*.xls)|*.xls"
            ' Cancelling the dialog leaves the file name empty, which stops the export with a
            ' message before anything is written.
            If dlg.ShowDialog() = DialogResult.OK Then
                strFileName = dlg.FileName
            End If
            dlg.Dispose()
            If Trim(strFileName) = "" Then
                MsgBox("InValid File")
                Exit Sub
            End If
            ' Fixed cells are written as well, so the headers appear in the saved sheet.
            MsfReport.SaveExcel(strFileName, "CASHBOOK", C1.Win.C1FlexGrid.FileFlags.IncludeFixedCells)
            Dim oExcel As Object
            ' NewExcel returns Nothing when Excel cannot be started. The sheet is already saved by
            ' then, but it is not opened.
            oExcel = NewExcel()
            If oExcel Is Nothing Then
                MsgBox("It appears that Excel is not installed on this machine. This " & "operation requires MS Excel to be installed on this machine.", MsgBoxStyle.Critical)
                Exit Sub
            End If
            oExcel.Workbooks.Open(strFileName)
            oExcel.Visible = True
        ElseIf e.KeyCode = Keys.Enter Then
            ' Marking Enter as handled stops the grid from processing the key any further.
            e.Handled = True
        End If
    End Sub
End Class
