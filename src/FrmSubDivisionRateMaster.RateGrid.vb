' Handles keyboard actions on the DataView grid of sub-division rate rows, plus focus colour calls
' for three combos. Delete marks the current row inactive in SubRateMaster and then runs the
' CmdView click handler; Enter moves the current cell across visible columns and wraps back to
' column 3; F1 copies the row's amount or percentage columns into the rate text boxes, checks them
' and writes them back for the row's product; Escape hides the grid. Shared form state
' (EnterValue, currentColumn, currentRow, ViewDate) steers navigation and visibility. Every
' database write goes through SKCREATE on MainCon, and its Boolean result picks the message shown.
Imports System.Data
Imports System.Data.SqlClient
Imports System.Windows.Forms.MessageBox
Partial Public Class FrmSubDivisionRateMaster
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Passed as the sender when the Delete key path calls CmdView_Click directly after a
    ''' successful delete.
    ''' </summary>
    Public WithEvents CmdView As System.Windows.Forms.Button

    ''' <summary>
    ''' Each branch handles one key and exits, so only one action runs per key press; keys other
    ''' than Delete, Enter, F1 and Escape fall through with no effect.
    ''' </summary>
    Private Sub DataView_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles DataView.KeyDown
        Dim exitfor As Boolean
        Dim rowIndex As Integer
        If e.KeyCode = Keys.Delete Then
            If MsgBox("Confirm Delete", vbYesNo, "M.Rajan") = vbYes Then
                ' The row is not removed. Active becomes 'N', de becomes 'Y', Transfered is
                ' cleared, and the deleting user's code and the time are stored. The row is
                ' matched on both rno and ProCode of the current grid row.
                exitfor = SKCREATE("Update SubRateMaster set Transfered='',Active='N',de='Y',DeStaff=" & Val(Trim(frmSKSUNMAIN.lblusercode.Text)) & ",DeTime='" & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "' where rno=" & Val(DataView.Item("rno", DataView.CurrentRow.Index).Value) & " and ProCode=" & Val(DataView.Item("ProCode", DataView.CurrentRow.Index).Value), MainCon)
                If exitfor = True Then
                    ' Runs the same handler as a CmdView click, only when SKCREATE reports
                    ' success.
                    CmdView_Click(CmdView, SKClick)
                Else
                    MsgBox("Fail")
                End If
            End If
            Exit Sub
        End If
        If e.KeyCode = Keys.Enter Then
            With DataView
                ' When EnterValue is already True, the else branch at the bottom runs instead of
                ' moving right.
                If EnterValue = False Then
                    ' Column 3 is the starting column of the cycle. From there the cursor moves
                    ' right to the next visible column on the same row.
                    If .CurrentCell.ColumnIndex = 3 Then
                        rowIndex = .CurrentCell.RowIndex
                        currentColumn = .CurrentCell.ColumnIndex + 1
                        ' Skips hidden columns. For example, from column 3 with columns 4 and 5
                        ' hidden, currentColumn ends at 6.
                        Do While .Columns(currentColumn).Visible = False
                            currentColumn = currentColumn + 1
                        Loop
                        If rowIndex > 0 Then
                            .CurrentCell = .Item(currentColumn, rowIndex)
                            e.Handled = True
                        Else
                            ' On the first row, currentRow is reset and EnterValue is raised
                            ' before moving to the same cell the other branch would pick.
                            currentRow = 0
                            EnterValue = True
                            .CurrentCell = .Item(currentColumn, 0)
                            e.Handled = True
                        End If
                    Else
                        rowIndex = .CurrentCell.RowIndex
                        currentColumn = .CurrentCell.ColumnIndex + 1
                        Do While .Columns(currentColumn).Visible = False
                            currentColumn = currentColumn + 1
                        Loop
                        ' Column indexes below 23 stay in the row. Reaching 23 or beyond wraps the
                        ' cursor back to column 3 of the same row.
                        If currentColumn < 23 Then
                            ' Both branches select the same cell; the row index check changes
                            ' nothing here.
                            If rowIndex > 0 Then
                                .CurrentCell = .Item(currentColumn, rowIndex)
                                e.Handled = True
                            Else
                                .CurrentCell = .Item(currentColumn, 0)
                                e.Handled = True
                            End If
                        Else
                            If rowIndex > 0 Then
                                .CurrentCell = .Item(3, rowIndex)
                                e.Handled = True
                            Else
                                .CurrentCell = .Item(3, 0)
                                e.Handled = True
                            End If
                        End If
                    End If
                Else
                    e.Handled = True
                    ' Goes to column 3 of the row above the current one.
                    .CurrentCell = .Item(3, .CurrentCell.RowIndex - 1)
                    e.Handled = True
                End If
                ' Cleared after every Enter press, whichever branch ran.
                EnterValue = False
            End With
            Exit Sub
        End If
        If e.KeyCode = Keys.F1 Then
            ' Declining the prompt shows "No Record Save" and leaves the database unchanged.
            If (MsgBox("Do You Want UpDate Record", vbYesNo, "M.Rajan") = vbYes) Then
                If Trim(CboType.Text) = "" Then MsgBox("Invalid Type") : CboType.Focus() : Exit Sub
                ' "AMOUNT" reads the grid's AMT columns and stores PerAmt='A'. Any other non-blank
                ' type reads the % columns and stores PerAmt='P'.
                If Trim(CboType.Text) = "AMOUNT" Then
                    TxtMRP.Text = Val(DataView.Item("MRP AMT", DataView.CurrentRow.Index).Value)
                    TxtSalRate.Text = Val(DataView.Item("SAL AMT", DataView.CurrentRow.Index).Value)
                    TxtWholeSaleRate1.Text = Val(DataView.Item("CASH AMT", DataView.CurrentRow.Index).Value)
                    TxtWholeSaleRate2.Text = Val(DataView.Item("CREDIT AMT", DataView.CurrentRow.Index).Value)
                    TxtWholeSaleRate3.Text = Val(DataView.Item("FUNC AMT", DataView.CurrentRow.Index).Value)
                    TxtWholeSaleRate4.Text = Val(DataView.Item("Staff AMT", DataView.CurrentRow.Index).Value)
                    TxtWholeSaleRate5.Text = Val(DataView.Item("Commission AMT", DataView.CurrentRow.Index).Value)
                    ' Val gives 0 for blank or non-numeric text, so such values are rejected here.
                    ' MRP is the only rate allowed to be 0.
                    If Val(TxtSalRate.Text) <= 0 Then MsgBox("Invalid SalRate") : Exit Sub
                    If Val(TxtWholeSaleRate1.Text) <= 0 Then MsgBox("Invalid Cash Rate") : Exit Sub
                    If Val(TxtWholeSaleRate2.Text) <= 0 Then MsgBox("Invalid Credit Rate") : Exit Sub
                    If Val(TxtWholeSaleRate3.Text) <= 0 Then MsgBox("Invalid Function Rate") : Exit Sub
                    If Val(TxtWholeSaleRate4.Text) <= 0 Then MsgBox("Invalid Staff Rate") : Exit Sub
                    If Val(TxtWholeSaleRate5.Text) <= 0 Then MsgBox("Invalid Commission Rate") : Exit Sub
                    ' The two branches differ only in MRPAmt. With an MRP of 0 both write 0.
                    If Val(TxtMRP.Text) = 0 Then
                        ' Amounts are written and every Per column is zeroed. The WHERE clause
                        ' uses ProCode alone, so every row of that product not marked Active='N'
                        ' gets the same rates, not just the selected rno. The date is formatted
                        ' dd/MMM/yyyy and the time is unpadded, so 9:05:07 is stored as 9:5:7.
                        ' Single quotes in the user name are doubled before they go into the SQL
                        ' text.
                        exitfor = SKCREATE("update " & MAINDB & ".dbo.SubRateMaster set Transfered='',PerAmt='A',MRPPer=0,MRPAmt=0,SalRatePer=0,SalRateAmt=" & Val(TxtSalRate.Text) & _
                                            ",WholeSale1Per=0,WholeSale1Amt=" & Val(TxtWholeSaleRate1.Text) & ",WholeSale2Per=0,WholeSale2Amt=" & Val(TxtWholeSaleRate2.Text) & _
                                            ",WholeSale3Per=0,WholeSale3Amt=" & Val(TxtWholeSaleRate3.Text) & ",WholeSale4Per=0,WholeSale4Amt=" & Val(TxtWholeSaleRate4.Text) & ",WholeSale5Per=0,WholeSale5Amt=" & Val(TxtWholeSaleRate5.Text) & _
                                           ",Edistaff='" & Replace(Trim(frmSKSUNMAIN.LBLUSERNAME.Text), "'", "''") & "',Edidated='" & Now.ToString("dd/MMM/yyyy") & "',Editime='" & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "'" & _
                                           " where ProCode=" & Val(DataView.Item("ProCode", DataView.CurrentRow.Index).Value) & " and isnull(active,'')<>'N' ", MainCon)
                        If exitfor = True Then
                            MsgBox("Success")
                        Else
                            MsgBox("FAIL")
                        End If
                    Else
                        exitfor = SKCREATE("update " & MAINDB & ".dbo.SubRateMaster set Transfered='',PerAmt='A',MRPPer=0,MRPAmt=" & Val(TxtMRP.Text) & ",SalRatePer=0,SalRateAmt=" & Val(TxtSalRate.Text) & _
                                            ",WholeSale1Per=0,WholeSale1Amt=" & Val(TxtWholeSaleRate1.Text) & ",WholeSale2Per=0,WholeSale2Amt=" & Val(TxtWholeSaleRate2.Text) & _
                                            ",WholeSale3Per=0,WholeSale3Amt=" & Val(TxtWholeSaleRate3.Text) & ",WholeSale4Per=0,WholeSale4Amt=" & Val(TxtWholeSaleRate4.Text) & ",WholeSale5Per=0,WholeSale5Amt=" & Val(TxtWholeSaleRate5.Text) & _
                                           ",Edistaff='" & Replace(Trim(frmSKSUNMAIN.LBLUSERNAME.Text), "'", "''") & "',Edidated='" & Now.ToString("dd/MMM/yyyy") & "',Editime='" & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "'" & _
                                           " where ProCode=" & Val(DataView.Item("ProCode", DataView.CurrentRow.Index).Value) & " and isnull(active,'')<>'N' ", MainCon)
                        If exitfor = True Then
                            MsgBox("Success")
                        Else
                            MsgBox("FAIL")
                        End If
                    End If
                Else
                    ' Percentage mode mirrors the amount branch. It reads the % columns into the
                    ' same text boxes, so those boxes hold percentages from here on.
                    TxtMRP.Text = Val(DataView.Item("MRP %", DataView.CurrentRow.Index).Value)
                    TxtSalRate.Text = Val(DataView.Item("SAL %", DataView.CurrentRow.Index).Value)
                    TxtWholeSaleRate1.Text = Val(DataView.Item("CASH %", DataView.CurrentRow.Index).Value)
                    TxtWholeSaleRate2.Text = Val(DataView.Item("CREDIT %", DataView.CurrentRow.Index).Value)
                    TxtWholeSaleRate3.Text = Val(DataView.Item("FUNC %", DataView.CurrentRow.Index).Value)
                    TxtWholeSaleRate4.Text = Val(DataView.Item("Staff %", DataView.CurrentRow.Index).Value)
                    TxtWholeSaleRate5.Text = Val(DataView.Item("Commission %", DataView.CurrentRow.Index).Value)
                    ' The same checks as the amount path: each of the six sale rates must be above
                    ' 0.
                    If Val(TxtSalRate.Text) <= 0 Then MsgBox("Invalid SalRate") : Exit Sub
                    If Val(TxtWholeSaleRate1.Text) <= 0 Then MsgBox("Invalid Cash Rate") : Exit Sub
                    If Val(TxtWholeSaleRate2.Text) <= 0 Then MsgBox("Invalid Credit Rate") : Exit Sub
                    If Val(TxtWholeSaleRate3.Text) <= 0 Then MsgBox("Invalid Function Rate") : Exit Sub
                    If Val(TxtWholeSaleRate4.Text) <= 0 Then MsgBox("Invalid Staff Rate") : Exit Sub
                    If Val(TxtWholeSaleRate5.Text) <= 0 Then MsgBox("Invalid Commission Rate") : Exit Sub
                    If Val(TxtMRP.Text) = 0 Then

                        ' Percentages are written and every Amt column is zeroed, the reverse of
                        ' the amount update. It touches the same set of rows for the product.
                        exitfor = SKCREATE("update " & MAINDB & ".dbo.SubRateMaster set Transfered='',PerAmt='P',MRPAmt=0,MRPPer=0,SalRateAmt=0,SalRatePer=" & Val(TxtSalRate.Text) & _
                                            ",WholeSale1Amt=0,WholeSale1Per=" & Val(TxtWholeSaleRate1.Text) & ",WholeSale2amt=0,WholeSale2Per=" & Val(TxtWholeSaleRate2.Text) & _
                                            ",WholeSale3Amt=0,WholeSale3Per=" & Val(TxtWholeSaleRate3.Text) & ",WholeSale4Amt=0,WholeSale4Per=" & Val(TxtWholeSaleRate4.Text) & ",WholeSale5Amt=0,WholeSale5Per=" & Val(TxtWholeSaleRate5.Text) & _
                                           ",Edistaff='" & Replace(Trim(frmSKSUNMAIN.LBLUSERNAME.Text), "'", "''") & "',Edidated='" & Now.ToString("dd/MMM/yyyy") & "',Editime='" & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "'" & _
                                           " where ProCode=" & Val(DataView.Item("ProCode", DataView.CurrentRow.Index).Value) & " and isnull(active,'')<>'N' ", MainCon)
                        If exitfor = True Then
                            MsgBox("Success")
                        Else
                            MsgBox("FAIL")
                        End If
                    Else
                        ' Same as the update above except that MRPPer takes the entered MRP
                        ' percentage.
                        exitfor = SKCREATE("update " & MAINDB & ".dbo.SubRateMaster set Transfered='',PerAmt='P',MRPAmt=0,MRPPer=" & Val(TxtMRP.Text) & ",SalRateAmt=0,SalRatePer=" & Val(TxtSalRate.Text) & _
                                            ",WholeSale1Amt=0,WholeSale1Per=" & Val(TxtWholeSaleRate1.Text) & ",WholeSale2amt=0,WholeSale2Per=" & Val(TxtWholeSaleRate2.Text) & _
                                            ",WholeSale3Amt=0,WholeSale3Per=" & Val(TxtWholeSaleRate3.Text) & ",WholeSale4Amt=0,WholeSale4Per=" & Val(TxtWholeSaleRate4.Text) & ",WholeSale5Amt=0,WholeSale5Per=" & Val(TxtWholeSaleRate5.Text) & _
                                           ",Edistaff='" & Replace(Trim(frmSKSUNMAIN.LBLUSERNAME.Text), "'", "''") & "',Edidated='" & Now.ToString("dd/MMM/yyyy") & "',Editime='" & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "'" & _
                                           " where ProCode=" & Val(DataView.Item("ProCode", DataView.CurrentRow.Index).Value) & " and isnull(active,'')<>'N' ", MainCon)
                        If exitfor = True Then
                            MsgBox("Success")
                        Else
                            MsgBox("FAIL")
                        End If
                    End If
                End If
            Else
                MsgBox("No Record Save")
            End If
            Exit Sub
        End If
        If e.KeyCode = Keys.Escape Then
            ' Hiding the grid ends the view. ViewDate is cleared together with it.
            ViewDate = False
            DataView.Visible = False
            Exit Sub
        End If
    End Sub

    Private Sub CboProduct_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboProduct.Leave
        ' Leave passes 0 and CboType's Enter passes 1 to the same helper.
        BackColorSk(sender, 0)
    End Sub

    Private Sub CboDivision_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboDivision.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub DataView_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles DataView.KeyPress
        ' Every character key press on the grid is marked handled, so typed characters get no
        ' further processing. Navigation and commands are left to the KeyDown handler.
        e.Handled = True
    End Sub

    Private Sub CboType_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboType.Enter
        ' The counterpart of the Leave handlers, which pass 0.
        BackColorSk(sender, 1)
    End Sub
End Class
