Imports System.Data.SqlClient
Partial Public Class FrmPurchase
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Runs the purchase entry screen. Add resets the entry, takes the next number from the branch
    ''' control row and then moves focus through cash counter, branch and material so that a line
    ''' can be keyed. View rebuilds a per-node work table and binds it to the report grid. Delete on
    ''' the grid flags the chosen entry in two tables and then reloads the view. Handlers call one
    ''' another directly, passing E1 or SKClick. Exit goes back to the ledger screen and clears
    ''' LedReturnSet when it holds "LEDGERFRM"; otherwise it minimizes this form, which keeps it
    ''' loaded.
    ''' </summary>
    Private Sub CmdExit_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmdExit.Click
        If LedReturnSet = "LEDGERFRM" Then MainForm.Picture1.Visible = False : MainForm.VISIBLES() : LedReturnSet = "" Else MainForm.Picture1.Visible = True : Me.WindowState = FormWindowState.Minimized : MainForm.ViewSet()
    End Sub

    Private Sub LstAdd_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs)
        With LstAdd
            ' Delete acts only when the list has rows and one is selected, and it removes only the
            ' first selected row.
            If e.KeyCode = Keys.Delete And .Items.Count > 0 And .SelectedItems.Count > 0 Then
                .SelectedItems(0).Remove()
                ' The first column is renumbered from 1 after a removal, so deleting row 2 of 3
                ' turns the old row 3 into row 2. Calc then runs on the renumbered list.
                For I As Integer = 1 To .Items.Count : .Items.Item(I - 1).Text = I : Next
                Me.Calc()
            End If
        End With
    End Sub

    Private Sub CmdAdd_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmdAdd.Click
        ' The number defaults to 1. It becomes the branch's SuperMarketPurNo plus one when that
        ' column is not null, so a stored 41 gives 42.
        TxtRecIssNo.Text = "1"
        Dim Recn As SqlDataReader
        ' The branch code is whatever follows the backtick in the branch combo, so "Main`3" gives
        ' 3. With no backtick InStr returns 0, Mid returns the whole text, and Val of a name gives
        ' 0.
        Recn = SKDATA("Select * from " & TRANDB & ".Dbo.BranchBControl where BranchCodes=" & Val(Trim(Mid(CboBranch.Text, InStr(Trim(CboBranch.Text), "`") + 1))), MainCon)
        If Recn.Read Then
            If Not Recn("SuperMarketPurNo") Is DBNull.Value Then TxtRecIssNo.Text = Recn("SuperMarketPurNo") + 1
        End If
        ' The reader is closed here so that later queries on MainCon do not meet an open reader.
        If Not Recn.IsClosed Then Recn.Close()

        EntMode = 1
        ' The stored edit identifiers are reset only when Newentry was already True. Newentry is
        ' then set True for the entry that starts now.
        If Newentry = True Then
            ERefNo = 0
            ERecIssNo = 0
            EYearControl = ""
            ERDate = ""
            EBillNo = ""
        End If
        Newentry = True
        ChkPettyCash.Checked = False
        TxtOutStandingAmt.Text = 0
        Msf.Clear()
        TxtTotCAmt.Text = ""
        TxtTotDAmt.Text = ""
        TxtRemain.Text = ""
        With LstAdd
            ' The list is rebuilt with 17 columns on every Add. Only Cr/Dr, account name, debit
            ' and credit have a width, and the others are kept at width 0 so they stay present but
            ' hidden.
            .Clear()
            .Columns.Add("Cr/Dr", 65, HorizontalAlignment.Left)
            .Columns.Add("ACCOUNT NAME", 540, HorizontalAlignment.Left)
            .Columns.Add("AccountCode", 0, HorizontalAlignment.Right)
            .Columns.Add("DEBIT", 175, HorizontalAlignment.Right)
            .Columns.Add("CREDIT", 175, HorizontalAlignment.Right)
            .Columns.Add("Weight", 0, HorizontalAlignment.Right)
            .Columns.Add("Remarks", 0, HorizontalAlignment.Left)
            .Columns.Add("Rate", 0, HorizontalAlignment.Right)
            .Columns.Add("BillNo", 0, HorizontalAlignment.Right)
            .Columns.Add("BillDate", 0, HorizontalAlignment.Right)
            .Columns.Add("ChequeNo", 0, HorizontalAlignment.Right)
            .Columns.Add("ChequeDate", 0, HorizontalAlignment.Right)
            .Columns.Add("SubAccount", 0, HorizontalAlignment.Left)
            .Columns.Add("SubAccountCode", 0, HorizontalAlignment.Right)
            .Columns.Add("Metal", 0, HorizontalAlignment.Left)
            .Columns.Add("PCG", 0, HorizontalAlignment.Right)
            .Columns.Add("AgainstAcCode", 0, HorizontalAlignment.Right)
        End With
        TxtPieces.Text = ""
        ' With exactly one project it is chosen at once and the cash counters for this Node_Id are
        ' loaded. The cash counter key handler then runs with E1, and that handler acts only when
        ' the key code is Return. With more projects the project list is dropped open instead.
        If cboProject.Items.Count = 1 Then
            cboProject.Text = cboProject.Items(0)
            ' Only counters that are not marked inactive and that belong to this node are listed.
            ' Single quotes in Node_Id are doubled for the SQL literal.
            CboCashCounter = FillComboBox(CboCashCounter, "select CashCounter Name,CashcounterCode Code from CashCounter where isnull(Active,'')<>'N' and isnull(Node_id,'')='" & Replace(Trim(Node_Id), "'", "''") & "'", MainCon, "")
            If CboCashCounter.Items.Count > 0 Then CboCashCounter.Text = CboCashCounter.Items(0)
            Call CboCashCounter_KeyDown(CboCashCounter, E1)

        Else
            cboProject.Focus() : SendKeys.Send("{F4}")
        End If
    End Sub

    Private Sub CboCashCounter_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboCashCounter.Enter
        BackColorSk(sender, 1)
    End Sub

    Private Sub CboCashCounter_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CboCashCounter.KeyDown
        If e.KeyCode = Keys.Return Then
            If Trim(CboCashCounter.Text) <> "" Then
                ' For the two company codes tested here, a branch already shown goes straight to
                ' the branch handler. An empty branch list is filled from the MULTYBRANCHCODE
                ' parameter, or from DefaultBranch when that parameter is blank, and is then
                ' opened for picking, which exits early.
                If UCase(Trim(compcode)) = "SRR09" Or UCase(Trim(compcode)) = "SRR15" Then
                    If Trim(CboBranch.Text) <> "" Then
                        Call CboBranch_KeyDown(CboBranch, e)
                    ElseIf Trim(CboBranch.Text) = "" Then
                        CboBranch = FillComboBox1(CboBranch, "Select Branch Name,BranchCode Code from Branch where isnull(active,'')<>'N' and BranchCode in(" & IIf(Trim(SKPARAMCONTROL("MULTYBRANCHCODE", "ParamText")) = "", Val(DefaultBranch), Trim(SKPARAMCONTROL("MULTYBRANCHCODE", "ParamText"))) & ") ", MainCon, "", 1)
                        CboBranch.Focus() : SendKeys.Send("{F4}") : Exit Sub
                    End If
                Else
                    ' For other companies the branch list is loaded only when no branch is shown.
                    ' It holds all active branches, or only the DEFAULTBRANCHCODE branch when that
                    ' parameter is nonzero.
                    If Trim(CboBranch.Text) = "" Then CboBranch = FillComboBox(CboBranch, IIf(Val(Trim(SKPARAMCONTROL("DEFAULTBRANCHCODE", "PARAMLONG"))) = 0, "select Branch Name,BranchCode Code from Branch where isnull(active,'')<>'N' order by Branch", "select Branch Name,BranchCode Code,1 Rno from Branch where isnull(active,'')<>'N' and branchcode in(" & Val(Trim(SKPARAMCONTROL("DEFAULTBRANCHCODE", "PARAMLONG"))) & ") order by rno"), MainCon, "")
                    ' With several branches the user chooses. A single branch is selected and its
                    ' handler runs, and with none the method stops with a message.
                    If CboBranch.Items.Count > 1 Then
                    ElseIf CboBranch.Items.Count = 1 Then
                        CboBranch.Text = CboBranch.Items(0)
                        Call CboBranch_KeyDown(CboBranch, E1)
                    Else
                        MsgBox("Please Create Branch") : Exit Sub
                    End If
                End If
                ' This is reached once a branch is settled, on every path except the early exits.
                CboSubProduct.Focus() : SendKeys.Send("{F4}")
            Else
                MsgBox("Please Fill CashCounter") : CboCashCounter.Focus() : SendKeys.Send("{F4}")
            End If
        End If
    End Sub

    Private Sub Tot()
        TxtTotal.Text = ""
        If Val(TxtTotal.Text) = 0 Then TxtTotal.Text = ""
    End Sub

    Private Sub CmdView_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmdView.Click
        Dim CON As New SqlConnection
        CON.ConnectionString = TranStr
        CON.Open()
        Dim DAAGST As SqlDataAdapter
        Dim DSAGST As DataSet

        Dim Str As String
        Dim ChkStr As String = "", ChkStr1 As String = ""

        ' Each node has its own work table, SKPurV plus Node_Id, which the SELECT INTO below
        ' creates, so views on different nodes use different tables.
        SKCLEAR("SKPurV" & Trim(Node_Id), TranCon)
        ' Builds one row per bill and material in the date range, with the grouping set by the
        ' GROUP BY below. Rows with RecIss 'R' add and all others subtract, so R 1000 and I 200
        ' give 800. Only flag 'P' material purchase rows that are not deleted and not BType 'BR'
        ' are taken. TotalAmount sums the matching flag 'D' rows of the same bill.
        Str = "select RecIssNo,BillType,(Select Top 1 SubProName from " & MAINDB & ".Dbo.SubProduct where Subcode=S.Subcode) MeterialName,CONVERT(VARCHAR(10), RDATE, 103) RDATE1,CONVERT(VARCHAR(10), BILLDATE, 103) BILLDATE1,INVOICENO INVNO,SUM(CASE WHEN RECISS='R' THEN TOTALAMT ELSE -TOTALAMT END) AMOUNT,SUM(CASE WHEN RECISS='R' THEN DISCOUNT ELSE -DISCOUNT END) DISCOUNT,SUM(CASE WHEN RECISS='R' THEN WDISCAMT ELSE -WDISCAMT END) BEFOREDISC,BILLNO,Node_ID,count(*) Item,isnull(sum(Pieces),0) Qty,isnull((select isnull(sum(TOTALAMT),0) from DPurchase where BillNo=S.BillNo and YearControl=S.YearControl and RDate=S.RDate and RecIssNo=S.RecIssNo and Branch=S.Branch and isnull(de,'')<>'Y' and flag='D'),0) TotalAmount,RefNo,YearControl,Null CusCode,branch,CashCounterCode,Rdate,BillDate,0 Sno,isnull(SerNo,0) SerNo into SKPurV" & Trim(Node_Id) & " from DPURCHASE S where isnull(de,'')<>'Y' and Rdate between '" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' and flag='P'  and isnull(BType,'') not in('BR') and EntryPoint='METERIAL PURCHASE' "
        ' Bill numbers that start with PR are excluded.
        Str = Str & " and BillNo not like 'PR%' "
        Str = Str & ChkStr

        Str = Str & " GROUP BY Billtype,RDATE,BILLDATE,INVOICENO,BILLNO,CashCounterCode,branch,RecIssNo,Node_ID,SubCode,RefNo,YearControl,isnull(SerNo,0)"
        ' If the work table cannot be created, the connection is closed and the grid keeps its old
        ' contents.
        If SKCREATE(Str, TranCon) = False Then
            CON.Close() : MsgBox("Create Error Kindly ReTry") : Exit Sub
        Else
            Str = "Select * From SKPurV" & Trim(Node_Id) & " "
            ' The total row is added with UNION ALL, which takes its column names from the first
            ' SELECT, so 'Total' ends up under MeterialName. Its Sno of 1, against 0 on every data
            ' row, sorts it last.
            Str = Str & " union all select Null RecIssNo,Null BillType,'Total' CusName,Null RDATE1,Null BILLDATE1,Null INVNO,SUM(AMOUNT) Amount,SUM(DISCOUNT) Discount,SUM(BEFOREDISC) BEFOREDISC,Null BILLNO,Null Node_ID,count(*) Item,isnull(sum(Qty),0) Pieces,isnull(sum(TOTALAmount),0) Totals,Null RefNo,Null YearControl,Null CusCode,Null branch,Null CashCounterCode,Null Rdate,Null BillDate,1 Sno,Null SerNo from SKPurV" & Trim(Node_Id) & " "
            Str = Str & " order by Sno,Rdate,RecIssNo "
            DAAGST = New SqlDataAdapter(Str, CON)
            DSAGST = New DataSet
            DAAGST.Fill(DSAGST, "SKPurView" & Node_Id)
            CON.Close()
            With MsfReport
                .DataSource = Nothing
                .DataSource = DSAGST.Tables("SKPurView" & Node_Id)
                ' Grid columns are set by index, so the column order of the work-table SELECT
                ' decides which values are shown and which are hidden.
                .Refresh() : .Cols(0).Width = 75 : .Cols(1).Visible = False : .Cols(2).Width = 250 : .Cols(3).Visible = False : .Cols(4).Width = 85
                .Cols(5).Visible = False : .Cols(6).Visible = False : .Cols(7).Visible = False : .Cols(8).Visible = False : .Cols(9).Visible = False : .Cols(10).Visible = False : .Cols(11).Visible = False : .Cols(12).Width = 125 : .Cols(13).Width = 150

                ' Every column from index 14 onward is hidden.
                For colind As Integer = 14 To .Cols.Count - 1 : .Cols(colind).Visible = False : Next
                .Refresh()
            End With
        End If
    End Sub

    Private Sub DataProduct_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles DataProduct.Enter
        LblHelp.Text = "[DELETE] DELETE THE RECORD"
    End Sub

    Private Sub DataProduct_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles DataProduct.KeyDown
        With DataProduct
            ' Escape is ignored here so that it does not fall through to the delete check.
            If e.KeyCode = Keys.Escape Then Exit Sub
            If e.KeyCode = Keys.Delete Then
                ' The current row is flagged deleted in CollTran first, matched on cash counter,
                ' RecIssNo, node, RefNo and YearControl. Collection is flagged only if that update
                ' succeeds. The two updates are separate calls, so a failure in the second leaves
                ' the first in place. After both succeed, the view is rebuilt.
                If SKCREATE("UpDate CollTran set Transfered='',de='Y',destaff=" & Val(Trim(frmSKSUNMAIN.lblusercode.Text)) & ",dedated='" & Now.ToString("dd/MMM/yyyy") & "',detime='" & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "' where CashCounterCode='" & Replace(Trim(.Item("CashCounterCode", .CurrentRow.Index).Value), "'", "''") & "' and RecIssno=" & Val(.Item("RecIssNo", .CurrentRow.Index).Value) & " and node_id='" & Replace(Trim(.Item("Node_Id", .CurrentRow.Index).Value), "'", "''") & "' and RefNo=" & Val(.Item("RefNo", .CurrentRow.Index).Value) & " and YearControl='" & Replace(Trim(.Item("YearControl", .CurrentRow.Index).Value), "'", "''") & "'", TranCon) = True Then
                    If SKCREATE("UpDate Collection set Transfered='',de='Y',destaff=" & Val(Trim(frmSKSUNMAIN.lblusercode.Text)) & ",dedated='" & Now.ToString("dd/MMM/yyyy") & "',detime='" & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "' where CashCounterCode='" & Replace(Trim(.Item("CashCounterCode", .CurrentRow.Index).Value), "'", "''") & "' and RecIssno=" & Val(.Item("RecIssNo", .CurrentRow.Index).Value) & " and node_id='" & Replace(Trim(.Item("Node_Id", .CurrentRow.Index).Value), "'", "''") & "' AND RefNo=" & Val(.Item("RefNo", .CurrentRow.Index).Value) & " and YearControl='" & Replace(Trim(.Item("YearControl", .CurrentRow.Index).Value), "'", "''") & "'  and EntryPoint='METERIAL PURCHASE'", TranCon) = True Then
                        MsgBox("Delete Sucess") : Call CmdView_Click(CmdView, SKClick)
                    Else
                        MsgBox("Failure")
                    End If
                Else
                    MsgBox("Failure")
                End If
            End If
        End With
    End Sub

    Private Sub CboTranType_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboTranType.Enter
        BackColorSk(sender, 1) : LblHelp.Text = "SELECT THE TYPE (RECEIPT/PAYMENT)"
    End Sub

    Private Sub CboTranType_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CboTranType.KeyDown
        If e.KeyCode = Keys.Return Then
            ' For the same two company codes, Enter runs the date handler with this key event
            ' instead of just moving focus to the date.
            If UCase(Trim(compcode)) = "SRR09" Or UCase(Trim(compcode)) = "SRR15" Then
                Call DtpDate_KeyDown(DtpDate, e)
            Else
                DtpDate.Focus()
            End If
        End If
    End Sub

    Private Sub CboSubProduct_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboSubProduct.Enter
        BackColorSk(sender, 1) : LblHelp.Text = "[F1] REFRESH [F4] EXPAND/SHRINK"
    End Sub

    Private Sub CboSubProduct_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CboSubProduct.KeyDown
        If e.KeyCode = Keys.Return Then
            ' A blank material stops here. Otherwise the name must match a SubProduct that is
            ' marked Sales and not inactive, and it is passed as a parameter, so quotes in the
            ' name need no doubling.
            If Trim(CboSubProduct.Text) = "" Then MsgBox("Meterial Name Invalid") : CboSubProduct.Focus() : Exit Sub
            MainForm.StrSql = New SqlCommand("select * from SubProduct where isnull(Sales,'')='Y' and isnull(Active,'')<>'N' and SubProName=@SubProName", MainCon)
            MainForm.StrSql.Parameters.AddWithValue("@SubProName", Trim(CboSubProduct.Text))
            If MainForm.StrSql.Connection.State Then MainForm.StrSql.Connection.Close()
            MainForm.StrSql.Connection.Open() : MainForm.StrSql.ExecuteNonQuery()
            MainForm.RSS = MainForm.StrSql.ExecuteReader()
            If MainForm.RSS.Read = False Then MsgBox("Meterial Name Invalid") : CboSubProduct.Focus() : Exit Sub
            TxtPieces.Focus()
        ElseIf e.KeyCode = Keys.Escape And LstAdd.Items.Count > 0 Then
            Calc() : SAV()
        ElseIf e.KeyCode = Keys.F1 Then
            ' F1 reloads the active sales materials in SOrder and then name order, and opens the
            ' list.
            CboSubProduct = FillComboBoxNormal(CboSubProduct, "select SubProName Name,Sorder from SubProduct where isnull(Active,'')<>'N' AND ISNULL(Sales,'')='Y' Order By SOrder,Name", MainCon, "") : SendKeys.Send("{F4}")
        End If
    End Sub

    Private Sub CboSubProduct_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboSubProduct.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub TxtPieces_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtPieces.Enter
        BackColorSk(sender, 1) : TxtPieces.SelectionStart = 0 : TxtPieces.SelectionLength = Len(TxtPieces.Text) : LblHelp.Text = "ENTER THE QTY"
    End Sub

    Private Sub TxtPieces_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtPieces.KeyDown
        If e.KeyCode = Keys.Return Then
            ' Zero, negative or non-numeric quantities give the message. A positive quantity
            ' passes without further action here.
            If Val(TxtPieces.Text) > 0 Then
            Else
                MsgBox("Invalid Qty")
            End If
        ElseIf e.KeyCode = Keys.Escape Then
            CboSubProduct.Focus()
        End If
    End Sub

    Private Sub TxtPieces_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtPieces.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub TxtTotal_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtTotal.KeyPress
        ' Every keypress is marked handled, so the total cannot be typed into.
        e.Handled = True
    End Sub

    Private Sub cmdMaster_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdMaster.Click
        ' Focus goes back to the material combo before the party form opens. ReturnSet is set to
        ' "CASHREC" for that form.
        CboSubProduct.Focus() : ReturnSet = "CASHREC" : MainForm.Picture1.Visible = False : MainForm.VISIBLES()
        ' The party form is shown only the first time, as tracked by VFrmPartyMarketting. Later
        ' calls restore its window and start a new party through its Add handler.
        If VFrmPartyMarketting = False Then FrmPartyMarketting.Show()
        VFrmPartyMarketting = True : FrmPartyMarketting.WindowState = FormWindowState.Normal : Call FrmPartyMarketting.CmdAdd_Click(FrmPartyMarketting.CmdAdd, e)
    End Sub

    Private Sub CboNode_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboNode.Enter
        BackColorSk(sender, 1)
    End Sub

    Private Sub CboNode_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CboNode.KeyDown
        If e.KeyCode = Keys.F1 Then
            ' F1 loads each distinct Node_ID from Cashcounter, with "ALL" passed to the fill call.
            ' Enter refreshes the view.
            CboNode = FillComboBoxNormal(CboNode, "select distinct Node_ID from Cashcounter order by Node_Id", MainCon, "ALL")
        ElseIf e.KeyCode = Keys.Return Then
            CmdView_Click(CmdView, SKClick)
        End If
    End Sub
End Class
