' Lets the user pick a driver, then one of that driver's unsettled bills from the outstanding
' ledger. F1 in the driver box loads active operators. Enter takes the code after the backtick in
' the driver text and lists that driver's open bills in the bill box. Escape in either box ends in
' Save. Each box calls BackColorSk with 1 on entry and 0 on exit.
Partial Public Class DieselOilExpenses
    Inherits System.Windows.Forms.Form

    Private Sub TxtRemarks_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtRemarks.Leave

        BackColorSk(sender, 0)
    End Sub


    Private Sub TxtRemarks_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtRemarks.SelectedIndexChanged

    End Sub

    Private Sub CboDriver_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboDriver.Enter

        BackColorSk(sender, 1)
    End Sub

    Private Sub CboDriver_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CboDriver.KeyDown
        If e.KeyCode = Keys.Enter Then
            ' The driver text must contain a backtick, because the number after it is the customer
            ' code; for "Name`12", Val(Mid(...)) gives 12. Without a backtick, a message is shown
            ' and no bills are loaded.
            If InStr(Trim(CboDriver.Text), "`") <= 0 Then MsgBox("Invalid Driver") : Exit Sub
            ' A bill is listed only when its R amounts minus all other amounts total below zero.
            ' For example, R 500 against 800 nets to -300 and is listed, while a net of 0 is
            ' dropped. Rows marked deleted and blank bill numbers are skipped.
            CboTranNo = FillComboBoxNormal(CboTranNo, "Select distinct Billno from outstanding where isnull(de,'')<>'Y'  and CusCode=" & Val(Trim(Mid(CboDriver.Text, InStr(Trim(CboDriver.Text), "`") + 1))) & " and Flag='DRIV' and isnull(billno,'')<>'' group by billno having sum(case when reciss='R' then amount else -amount end)<0 Order by  BillNo", TranCon, "")
            CboTranNo.Focus()
        ElseIf e.KeyCode = Keys.F1 Then
            ' For these company codes every active operator is offered; for all others, only rows
            ' whose OperType is DRIVER.
            If UCase(Trim(compcode)) = "ANNAI" Or UCase(Trim(compcode)) = "HOANN" Or UCase(Trim(compcode)) = "KOVIL" Or UCase(Trim(compcode)) = "CPRPP" Or UCase(Trim(compcode)) = "CPRVK" _
            Or UCase(Trim(compcode)) = "CPRPK" Or UCase(Trim(compcode)) = "CPRRP" Or UCase(Trim(compcode)) = "CPRSK" Or UCase(Trim(compcode)) = "CPRSY" Then
                CboDriver = FillComboBox1(CboDriver, "select OperName Name,cuscode Code from Operator where isnull(Retd,'')<>'Y' and isnull(de,'')<>'Y' order by opername", MainCon, "", 1)
            Else
                CboDriver = FillComboBox1(CboDriver, "select OperName Name,cuscode Code from Operator where isnull(Retd,'')<>'Y' and isnull(de,'')<>'Y' and isnull(OperType,'')='DRIVER' order by opername", MainCon, "", 1)
            End If
        ElseIf e.KeyCode = Keys.Escape Then
            ' Clears the bill box and passes the same Escape key on, so the bill handler runs
            ' Save.
            CboTranNo.Text = "" : CboTranNo_KeyDown(CboTranNo, e)
        End If
    End Sub

    Private Sub CboDriver_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboDriver.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub CboDriver_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboDriver.SelectedIndexChanged

    End Sub

    Private Sub CboTranNo_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboTranNo.Enter
        BackColorSk(sender, 1)
    End Sub

    Private Sub CboTranNo_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CboTranNo.KeyDown
        If e.KeyCode = Keys.Escape Then
            Save()
        ElseIf e.KeyCode = Keys.F1 Then
            CboTranNo = FillComboBoxNormal(CboTranNo, "Select distinct Billno from outstanding where isnull(de,'')<>'Y'  and CusCode=" & Val(Trim(Mid(CboDriver.Text, InStr(Trim(CboDriver.Text), "`") + 1))) & " and Flag='DRIV' and isnull(billno,'')<>'' group by billno having sum(case when reciss='R' then amount else -amount end)<0 Order by  BillNo", TranCon, "")
        End If
    End Sub

    Private Sub CmdExit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdExit.Click
        ' Shows the main form's picture and minimises this form instead of closing it.
        MainForm.Picture1.Visible = True : WindowState = FormWindowState.Minimized : MainForm.ViewSet()
    End Sub
End Class
