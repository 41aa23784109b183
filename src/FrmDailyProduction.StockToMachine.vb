' Handles the stock-to-machine field: it is highlighted while focused, Enter moves focus into the
' equipment grid, and leaving it refreshes the generator usage, the production total and the
' derived hours.
Imports ADODB
Imports VB = Microsoft.VisualBasic

Partial Public Class FrmDailyProduction
    Inherits System.Windows.Forms.Form

    Private Sub TxtStockToMachine_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtStockToMachine.Enter
        BackColorSk(sender, 1)
    End Sub

    Private Sub TxtStockToMachine_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtStockToMachine.KeyDown
        If e.KeyCode = Windows.Forms.Keys.Enter Then
            MsfEquipment.Row = 1
            MsfEquipment.Col = 4
            MsfEquipment.Focus()
        End If
    End Sub

    Private Sub TxtStockToMachine_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtStockToMachine.Leave
        ' Usage is read from the generator row (code 25) of the equipment grid.
        TxtDGHourUsage.Text = DGUsageValue()
        LblDGHourUsage.Text = TxtDGHourUsage.Text
        ' These are cleared first so stale figures disappear when the guard below skips the
        ' calculation.
        TxtResult.Text = ""
        TxtIdealHrs.Text = ""
        ' Val turns blank text into 0, so an empty field adds nothing to the total.
        lblMachineProduction.Text = Val(TxtMachineQty.Text) + Val(TxtStockToMachine.Text)
        ' The average check prevents division by zero. For example, a total of 120 over an average
        ' of 40 gives 3.00, and usage of 5 leaves ideal hours of 2.00.
        If Val(Val(TxtMachineQty.Text) + Val(TxtStockToMachine.Text)) > 0 And Val(LblDGAvgHrs.Text) <> 0 Then
            TxtResult.Text = Format((Val(TxtMachineQty.Text) + Val(TxtStockToMachine.Text)) / Val(LblDGAvgHrs.Text), "0.00")
            TxtIdealHrs.Text = Format(Val(TxtDGHourUsage.Text) - Val(TxtResult.Text), "0.00")
        End If
        ' Restores the normal colour once the field loses focus.
        BackColorSk(sender, 0)
    End Sub

End Class
