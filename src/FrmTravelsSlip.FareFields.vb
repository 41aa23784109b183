' Handles keyboard and focus events for the fare fields of the travel slip form, plus its view and
' exit buttons. Entry handlers call BackColorSk with 1 and leave handlers call it with 0. Pressing
' Enter moves focus along fixed chains: TxtExAmtKM to TxtExAmtHrs to TxtDriverBata, and TxtFreeHrs
' to TxtHaltAmt.
Imports VB = Microsoft.VisualBasic
Imports ADODB
Imports System.Data.SqlClient
Partial Public Class FrmTravelsSlip
    Inherits System.Windows.Forms.Form

    Private Sub TxtBalance_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtBalance.KeyPress
        ' Every keypress is marked handled, so typed characters are discarded and the balance
        ' cannot be edited by typing.
        e.Handled = True
    End Sub

    Private Sub TxtBalance_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtBalance.Leave
        BackColorSk(sender, 0)
    End Sub
    Private Sub TxtBalance_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtBalance.TextChanged

    End Sub

    Private Sub TxtKM_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtKM.Leave
        BackColorSk(sender, 0)
    End Sub
    Private Sub TxtKM_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtKM.TextChanged

    End Sub

    Private Sub TxtAmount_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtAmount.Leave
        BackColorSk(sender, 0)
    End Sub
    Private Sub TxtAmount_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtAmount.TextChanged

    End Sub
    Private Sub TxtExAmtKM_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtExAmtKM.Enter
        BackColorSk(sender, 1)
    End Sub
    Private Sub TxtExAmtKM_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtExAmtKM.KeyDown
        ' Key code 13 is Enter; any other key leaves focus where it is.
        If e.KeyCode = 13 Then TxtExAmtHrs.Focus()
    End Sub
    Private Sub TxtExAmtHrs_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtExAmtHrs.Enter
        BackColorSk(sender, 1)
    End Sub
    Private Sub TxtExAmtHrs_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtExAmtHrs.KeyDown
        If e.KeyCode = 13 Then TxtDriverBata.Focus()
    End Sub

    Private Sub TxtOilKM_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtOilKM.Leave
        BackColorSk(sender, 0)
    End Sub
    Private Sub TxtOilKM_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtOilKM.TextChanged

    End Sub

    Private Sub TxtFreeHrs_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtFreeHrs.Enter
        BackColorSk(sender, 1)
    End Sub

    Private Sub TxtFreeHrs_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtFreeHrs.KeyDown
        If e.KeyCode = 13 Then TxtHaltAmt.Focus()
    End Sub

    Private Sub LblView_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles LblView.Click
        ' Passing CmdView as the sender makes a label click behave exactly like a click on the
        ' view button.
        CmdView_Click(CmdView, e)
    End Sub
    Private Sub CmdExit_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmdExit.Click
        ' Exit minimizes this form instead of closing it, so the form and its entered values stay
        ' alive while MainForm shows Picture1 and runs ViewSet.
        My.Forms.MainForm.Picture1.Visible = True
        Me.WindowState = System.Windows.Forms.FormWindowState.Minimized
        My.Forms.MainForm.ViewSet()
    End Sub

    Private Sub CmdView_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmdView.Click
        ' FrameView is shown at a fixed pixel size and position, and Refresh repaints it at once
        ' instead of waiting for the next paint cycle.
        With FrameView
            .Visible = True
            .Height = 632
            .Width = 996
            .Top = 35
            .Left = 12
            .Refresh()
        End With
        ' Both frame buttons are forced to the same 85 by 22 size before the frame is used.
        cmdViewE.Height = 22
        cmdViewE.Width = 85
        cmdViewE.Refresh()
        CmdCloseE.Height = 22
        CmdCloseE.Width = 85
        CmdCloseE.Refresh()
    End Sub
End Class
