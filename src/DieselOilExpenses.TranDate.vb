Option Explicit On
Imports Microsoft.VisualBasic.Compatibility
Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.Shared
Partial Public Class DieselOilExpenses
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Enter moves keyboard entry from the transaction date to the supplier party. Other keys are
    ''' left to the date picker, so arrow keys still change the date.
    ''' </summary>
    Private Sub DtpTranDate_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles DtpTranDate.KeyDown
        ' KeyCode ignores modifier keys, so Shift+Enter or Ctrl+Enter also moves on. The handler
        ' never sets e.Handled, so the key press is still passed on to the date picker after this
        ' check.
        If e.KeyCode = Keys.Enter Then
            ' The Boolean from Focus is not checked. If CmbParty is disabled or hidden and cannot
            ' take focus, focus simply stays on the date picker.
            CmbParty.Focus()
        End If
    End Sub

    Private Sub DtpTranDate_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DtpTranDate.ValueChanged

    End Sub


    Private Sub CboSubProName_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CboSubProName.SelectedIndexChanged

    End Sub

    Private Sub PhotoPictureLogo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PhotoPictureLogo.Click

    End Sub

    Private Sub TxtLtr_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtLtr.TextChanged

    End Sub

    Private Sub TxtRate_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtRate.TextChanged

    End Sub

    Private Sub TxtBillNo_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtBillNo.TextChanged

    End Sub

    Private Sub DtpBillDate_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DtpBillDate.ValueChanged

    End Sub
End Class
