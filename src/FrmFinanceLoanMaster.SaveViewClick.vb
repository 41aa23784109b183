' Routes clicks on the loan master form: the view label reuses the view button's handler with that
' button as sender, and the save button calls save.
Partial Public Class FrmFinanceLoanMaster
    Inherits System.Windows.Forms.Form

    Private Sub LblView_Click(sender As Object, e As EventArgs) Handles LblView.Click
        CmdView_Click(CmdView, e)
    End Sub

    Private Sub CmdSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdSave.Click
        save()
    End Sub

End Class
