' Builds a cash-issue report for the chosen date range and shows it in the MsfPayments grid. Issue
' rows flagged 'C' are taken from both DPurchase and Collection, filtered by the checked projects
' and branches, and saved as a per-node view. The view is then queried again to add one subtotal
' row per party and one grand-total row. Those subtotal and total rows are coloured after the grid
' is bound. The view has to be recreated before the second query runs, because that query reads
' only from the view.
Imports VB = Microsoft.VisualBasic
Imports System.Data.SqlClient
Imports C1.Win.C1FlexGrid
Partial Public Class FrmDaySummary
    Inherits System.Windows.Forms.Form

    Private Sub FillGeneral()
        Dim lnGrid As C1.Win.C1FlexGrid.C1FlexGrid
        Dim SqlCon As SqlClient.SqlConnection
        Dim CmbSty As CellStyle = Nothing
        Dim SqlDA As SqlClient.SqlDataAdapter
        Dim SqlRead As SqlClient.SqlDataReader
        Dim LCostId, CashCode As Double
        Dim DSet As DataSet
        Dim RowNo As Integer
        Dim I, J, K, A As Integer
        Dim VPro1 As String
        Dim VPro11 As String
        ' Users who are not at head office must check at least one branch before anything runs.
        If conset.HeadOffice = False And CboBranch.CheckedItems.Count = 0 Then
            MsgBox("Invalid Branch Selection")
            CboBranch.Focus()
            Exit Sub
        End If
        ' The busy image is repainted at once so it shows before the blocking database work
        ' starts.
        imgFish.Visible = True
        imgFish.Refresh()
        VPro1 = ""
        Dim VP As Boolean = False
        VPro11 = ""
        For J = 0 To CboProject.Items.Count - 1
            ' If the first item is checked, every item's code is added, whatever its own check
            ' state.
            If CboProject.Items.Item(J).Checked = True Or CboProject.Items.Item(0).Checked = True Then
                ' Takes the number after the backtick in the item text, so "Main`12" adds "12,".
                ' An item with no backtick gives Val of its whole text.
                VPro11 = VPro11 & Val(Trim(Mid(Trim(CboProject.Items.Item(J).Text), InStr(Trim(CboProject.Items.Item(J).Text), "`") + 1))) & ","
            End If
        Next
        If Trim(VPro11) <> "" Then
            ' Drops the trailing comma, so "12,13," becomes "12,13" before it is wrapped in an IN
            ' clause on the project code.
            If Mid(Trim(VPro11), Len(Trim(VPro11)), 1) = "," Then
                VPro11 = Mid(Trim(VPro11), 1, Len(Trim(VPro11)) - 1)
            End If
            VPro11 = " and isnull(d.projectcode,0) in (" & Trim(VPro11) & ") "
        End If
        CashCode = Val(conset.SKPARAMCONTROL("CASHCODE", "PARAMLONG"))
        SavCode = Val(conset.SKPARAMCONTROL("SAVINGSCODE", "PARAMLONG"))
        conset.LoanCode = Val(conset.SKPARAMCONTROL("LOANCODE", "PARAMLONG"))
        FinanceCode = Val(conset.SKPARAMCONTROL("FINANCECODE", "PARAMLONG"))
        Dim BcurCode As String = ""
        ' For these company codes, branch filtering always comes from the checked branches,
        ' whether or not this is head office.
        If UCase(Trim(conset.compcode)) = "SRR09" Or UCase(Trim(conset.compcode)) = "SRR13" Or UCase(Trim(conset.compcode)) = "SRR14" Or UCase(Trim(conset.compcode)) = "SRR15" Or UCase(Trim(conset.compcode)) = "SRR16" Or UCase(Trim(conset.compcode)) = "SRR17" Or UCase(Trim(conset.compcode)) = "SRR18" Or UCase(Trim(conset.compcode)) = "SRR19" Or UCase(Trim(conset.compcode)) = "SRR20" Or UCase(Trim(conset.compcode)) = "SRR21" Or UCase(Trim(conset.compcode)) = "SRR22" Or UCase(Trim(conset.compcode)) = "SRR23" Or UCase(Trim(conset.compcode)) = "SRR72" Then
            BcurCode = ""
            For K = 0 To CboBranch.Items.Count - 1
                If CboBranch.Items.Item(K).Checked = True Then
                    ' Items whose first ten trimmed characters are "ALL" are skipped, so checking
                    ' only ALL adds no branch filter at all.
                    If Not Trim(Mid(Trim(CboBranch.Items.Item(K).Text), 1, 10)) = "ALL" Then
                        BcurCode = BcurCode & Val(Trim(Mid(CboBranch.Items.Item(K).Text, InStr(Trim(CboBranch.Items.Item(K).Text), "`") + 1))) & ","
                    End If
                End If
            Next
            If Trim(BcurCode) = "" Then
            Else
                If Trim(BcurCode) = "0" Then
                Else
                    If Mid(Trim(BcurCode), Len(Trim(BcurCode)), 1) = "," Then
                        BcurCode = Mid(RTrim(BcurCode), 1, Len(RTrim(BcurCode)) - 1)
                        BcurCode = " and D.branch in(" & BcurCode & ") "
                    Else
                    End If
                End If
            End If
        Else
            If conset.HeadOffice = False Then
                VPro11 = VPro11 & " and D.Branch=" & Val(conset.DefaultBranch) & " "
            Else
                BcurCode = ""
                For K = 0 To CboBranch.Items.Count - 1
                    If CboBranch.Items.Item(K).Checked = True Then
                        If Not Trim(Mid(Trim(CboBranch.Items.Item(K).Text), 1, 10)) = "ALL" Then
                            BcurCode = BcurCode & Val(Trim(Mid(CboBranch.Items.Item(K).Text, InStr(Trim(CboBranch.Items.Item(K).Text), "`") + 1))) & ","
                        End If
                    End If
                Next
                If Trim(BcurCode) = "" Then
                Else
                    If Trim(BcurCode) = "0" Then
                    Else
                        If Mid(Trim(BcurCode), Len(Trim(BcurCode)), 1) = "," Then
                            BcurCode = Mid(RTrim(BcurCode), 1, Len(RTrim(BcurCode)) - 1)
                            BcurCode = " and D.branch in(" & BcurCode & ") "
                        Else
                        End If
                    End If
                End If
            End If
        End If

        ' The combined project and branch conditions are applied to both halves of the union
        ' below.
        VPro11 = VPro11 & BcurCode
        K = 0
        ' Only RecIss='I' rows are read, so the view's Credit column is always null and Amount
        ' lands in Debit. Party names come from AgainstCusCode here and from TCusCode in the
        ' Collection half.
        VPro1 = " select Convert(varchar,RDate,103) Dates,RecIssNo BillNo,(select top 1 CusName from " & conset.MAINDB & ".Dbo.Customer where CusCode=D.AgainstCusCode) PartyName,(case when RecIss='I' then Amount end) Debit,(case when RecIss='R' then Amount end) Credit,Remarks,RDate,RecIssNo from DPurchase D where ISNULL(de,'')<>'Y' and RecIss='I' and ISNULL(Flag,'') in('C') and RDate between '" & Format(Me.DtpFrDate.Value, "dd/MMM/yyyy") & "' and '" & Format(Me.DtpToDate.Value, "dd/MMM/yyyy") & "' and RecIss='I' " & VPro11
        ' Collection rows marked CashCounterReport='N' are left out. Rows with a null value are
        ' still included.
        VPro1 = VPro1 & " union all select Convert(varchar,RDate,103) Dates,RecIssNo BillNo,(select top 1 CusName from " & conset.MAINDB & ".Dbo.Customer where CusCode=D.TCusCode) PartyName,(case when RecIss='I' then Amount end) Debit,(case when RecIss='R' then Amount end) Credit,Remarks,RDate,RecIssNo from Collection D where ISNULL(de,'')<>'Y'  and RecIss='I' and ISNULL(Flag,'') in('C') and RDate between '" & Format(Me.DtpFrDate.Value, "dd/MMM/yyyy") & "' and '" & Format(Me.DtpToDate.Value, "dd/MMM/yyyy") & "'  and RecIss='I' and isnull(CashCounterReport,'')<>'N' " & VPro11
        ' The view name carries the node id, so each workstation rebuilds its own view. Any old
        ' one is cleared first so the create below does not clash.
        conset.SKCLEAR("SKRec" & Trim(conset.Node_Id), conset.TranCon)
        If conset.SKCREATE("Create View SKRec" & Trim(conset.Node_Id) & " as " & VPro1, conset.TranCon) = False Then
            MsgBox("Create Error Kindly ReTry")
            Exit Sub
        End If
        ' Debit and Credit are swapped here, so the issued amounts show under Credit. Sno 0 marks
        ' a detail row.
        VPro1 = "select Dates,BillNo,PartyName,Credit Debit,Debit Credit,Remarks,RDate,RecIssNo,0 Sno from skrec" & Trim(conset.Node_Id)
        VPro1 = VPro1 & " union all"
        ' Sno 1 rows hold one summed row per party, with the other columns null.
        VPro1 = VPro1 & " select Null Dates,Null BillNo,PartyName,sum(Credit) Debit,sum(Debit) Credit,Null Remarks,Null RDate,Null RecIssNo,1 Sno from skrec" & Trim(conset.Node_Id) & " group by PartyName "
        VPro1 = VPro1 & " union all"
        VPro1 = VPro1 & " select Null Dates,Null BillNo,'TOTAL' PartyName,sum(Credit) Debit,sum(Debit) Credit,Null Remarks,Null RDate,Null RecIssNo,2 Sno from skrec" & Trim(conset.Node_Id)
        ' Sorting by Sno first puts all detail rows first, then the party subtotals, then the
        ' single TOTAL row.
        VPro1 = VPro1 & " Order by Sno,RDate,RecIssNo "
        lnGrid = MsfPayments
        CmbSty = lnGrid.Styles.Add("Yellow")
        CmbSty.BackColor = Color.Yellow
        Dim Cyn As CellStyle = Nothing
        Cyn = lnGrid.Styles.Add("Cyan")
        Cyn.BackColor = Color.Cyan
        Dim White As CellStyle = Nothing
        White = lnGrid.Styles.Add("White")
        White.BackColor = Color.White
        Dim blne As CellStyle = Nothing
        blne = lnGrid.Styles.Add("Blue")
        blne.BackColor = Color.MediumPurple
        Dim grnN As CellStyle = Nothing
        grnN = lnGrid.Styles.Add("Green")
        grnN.BackColor = Color.LightGreen
        Dim rose As CellStyle = Nothing
        rose = lnGrid.Styles.Add("Rose")
        rose.BackColor = Color.DeepPink
        Dim Gray As CellStyle = Nothing
        Gray = lnGrid.Styles.Add("Gray")
        Gray.BackColor = Color.LightGray
        Dim Ollg As CellStyle = Nothing
        Ollg = lnGrid.Styles.Add("Orange")
        Ollg.BackColor = Color.Orange
        Dim smcolor As CellStyle = Nothing
        smcolor = lnGrid.Styles.Add("Red")
        smcolor.BackColor = Color.LightPink
        ' A fresh connection to the transaction database is opened only for the fill. It is closed
        ' once the grid is bound.
        SqlCon = New SqlClient.SqlConnection
        If Not SqlCon.State = ConnectionState.Closed Then SqlCon.Close()
        SqlCon.ConnectionString = conset.TranStr
        SqlCon.Open()
        SqlDA = New SqlClient.SqlDataAdapter(VPro1, SqlCon)
        DSet = New DataSet
        ' The DataTable name also carries the node id, so the same name is used when binding on
        ' the next line.
        SqlDA.Fill(DSet, "SKSumR" & conset.Node_Id)
        lnGrid.Visible = True
        lnGrid.DataSource = DSet.Tables("SKSumR" & conset.Node_Id)
        lnGrid.Left = 0
        lnGrid.Width = 1000
        lnGrid.Height = 517
        lnGrid.Cols(0).Width = 90
        lnGrid.Cols(1).Width = 75
        lnGrid.Cols(2).Width = 300
        lnGrid.Cols(3).Width = 125
        lnGrid.Cols(4).Width = 125
        lnGrid.Cols(5).Width = 500
        ' The last three query columns (RDate, RecIssNo, Sno) are hidden. They are needed only for
        ' sorting and for choosing row colours.
        lnGrid.Cols(6).Visible = False
        lnGrid.Cols(7).Visible = False
        lnGrid.Cols(8).Visible = False
        lnGrid.Refresh()
        SqlCon.Close()
        ' Row 0 is the header row, so data starts at row 1. Appending "" turns a null Sno into an
        ' empty string, which Val reads as 0 and leaves uncoloured.
        For RowNo = 1 To lnGrid.Rows.Count - 1
            ' Party subtotal rows are painted yellow across every column.
            If Val(lnGrid(RowNo, "Sno") & "") = 1 Then
                For J = 0 To lnGrid.Cols.Count - 1
                    lnGrid.SetCellStyle(RowNo, J, CmbSty)
                Next
            ElseIf Val(lnGrid(RowNo, "Sno") & "") = 2 Then
                For J = 0 To lnGrid.Cols.Count - 1
                    lnGrid.SetCellStyle(RowNo, J, Cyn)
                Next
            End If
        Next

    End Sub

End Class
