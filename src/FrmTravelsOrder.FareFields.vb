' Handles keys, focus and buttons for the fare fields of the travels order form. The balance and
' amount boxes discard typed keys. Fields call BackColorSk with 1 on Enter and 0 on Leave. The
' Return key moves focus through a fixed order of fields. The view label reuses the view button's
' handler, which shows and sizes FrameView. Exit minimizes this form and hands the display back to
' MainForm.
Option Strict Off
Option Explicit On

Partial Public Class FrmTravelsOrder
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Marking every key press as handled discards typed characters, so the balance can only change
    ''' when code sets its text.
    ''' </summary>
    Private Sub TxtBalance_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtBalance.KeyPress
        e.Handled = True
    End Sub

    ''' <summary>
    ''' Passing 0 here pairs with the 1 that the Enter handlers pass to BackColorSk.
    ''' </summary>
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

    ''' <summary>
    ''' Like the balance box, the amount box discards typed characters.
    ''' </summary>
    Private Sub TxtAmount_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtAmount.KeyPress
        e.Handled = True
    End Sub

    Private Sub TxtAmount_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtAmount.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub TxtAmount_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtAmount.TextChanged

    End Sub

    Private Sub TxtExAmtKM_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtExAmtKM.Enter
        BackColorSk(sender, 1)
    End Sub

    ''' <summary>
    ''' Return moves focus from kilometres to hours, and the hours handler then moves it on to
    ''' TxtDriverBata. Other keys are left alone.
    ''' </summary>
    Private Sub TxtExAmtKM_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtExAmtKM.KeyDown
        If e.KeyCode = Keys.Return Then
            TxtExAmtHrs.Focus()
        End If
    End Sub

    Private Sub TxtExAmtHrs_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtExAmtHrs.Enter
        BackColorSk(sender, 1)
    End Sub

    Private Sub TxtExAmtHrs_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtExAmtHrs.KeyDown
        If e.KeyCode = Keys.Return Then
            TxtDriverBata.Focus()
        End If
    End Sub

    Private Sub TxtOilKM_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtOilKM.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub TxtOilKM_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtOilKM.TextChanged

    End Sub

    Private Sub TxtFreeHrs_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtFreeHrs.Enter
        BackColorSk(sender, 1)
    End Sub

    ''' <summary>
    ''' Return jumps from free hours straight to TxtHaltAmt.
    ''' </summary>
    Private Sub TxtFreeHrs_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtFreeHrs.KeyDown
        If e.KeyCode = Keys.Return Then
            TxtHaltAmt.Focus()
        End If
    End Sub

    ''' <summary>
    ''' CmdView is passed as the sender, so the shared handler sees the button and not the label.
    ''' </summary>
    Private Sub LblView_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles LblView.Click
        CmdView_Click(CmdView, e)
    End Sub

    ''' <summary>
    ''' The form is minimized rather than closed, so its fields keep their values. MainForm shows
    ''' Picture1 again and then runs ViewSet.
    ''' </summary>
    Private Sub CmdExit_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmdExit.Click
        My.Forms.MainForm.Picture1.Visible = True
        Me.WindowState = FormWindowState.Minimized
        My.Forms.MainForm.ViewSet()
    End Sub

    ''' <summary>
    ''' FrameView is placed at a fixed size and position, and both of its buttons are set to 85 by
    ''' 22. Each Refresh repaints at once.
    ''' </summary>
    Private Sub CmdView_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdView.Click
        With FrameView
            .Visible = True
            .Height = 632
            .Width = 996
            .Top = 35
            .Left = 12
            .Refresh()
        End With
        With cmdViewE
            .Height = 22
            .Width = 85
            .Refresh()
        End With
        With CmdCloseE
            .Height = 22
            .Width = 85
            .Refresh()
        End With
    End Sub

End Class
