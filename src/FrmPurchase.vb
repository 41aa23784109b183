' Each time it is activated, the form resets its size and previews keys; on closing, it shows the
' main form's picture, clears the flag and refreshes the view.
Partial Public Class FrmPurchase
    Inherits System.Windows.Forms.Form

    Private Sub FrmPurchase_Activated(sender As Object, e As EventArgs) Handles Me.Activated
        ' Runs on every activation, so a user resize is undone whenever the form regains focus.
        Me.Width = 1014
        Me.Height = 500
        Me.KeyPreview = True
    End Sub

    Private Sub FrmPurchase_FormClosed(sender As Object, e As FormClosedEventArgs) Handles Me.FormClosed
        MainForm.Picture1.Visible = True
        VFrmPurchase = False
        MainForm.ViewSet()
    End Sub
End Class
