' Keeps this loan form at a fixed size each time it gains focus, and on closing hands the view
' back to the main form by showing its picture, clearing the conset flag for this form and calling
' ViewSet.
Partial Public Class FrmFinanceLoanMaster
    Inherits System.Windows.Forms.Form

    Public WithEvents Label51 As System.Windows.Forms.Label
    Public WithEvents TxtTotalFinance As System.Windows.Forms.TextBox
    Public WithEvents Label50 As System.Windows.Forms.Label
    Public WithEvents TxtInitialPer As System.Windows.Forms.TextBox
    Public WithEvents TxtInitialAmount As System.Windows.Forms.TextBox
    Public WithEvents Label48 As System.Windows.Forms.Label
    Public WithEvents Label49 As System.Windows.Forms.Label
    Public WithEvents LblHelp As System.Windows.Forms.Label
    Public WithEvents Label53 As System.Windows.Forms.Label
    Public WithEvents Label52 As System.Windows.Forms.Label

    Private Sub FrmFinanceLoanMaster_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Activated
        ' The size is set again on every activation, so a resize by the user is undone when the
        ' form regains focus.
        Me.Width = 1030
        Me.Height = 550
        ' With KeyPreview on, the form receives key events before the focused control does.
        Me.KeyPreview = True
    End Sub
    Private Sub FrmFinanceLoanMaster_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        My.Forms.MainForm.Picture1.Visible = True
        ' The flag is reset before ViewSet runs, so anything in that call that reads it already
        ' sees False.
        conset.VFrmFinanceLoanMaster = False
        My.Forms.MainForm.ViewSet()
    End Sub
End Class
