' Handles keyboard and focus events so that pressing Enter moves through the inputs in a fixed
' order: business-with, reason, last entry date, last visit date, then last call date. The text
' boxes call BackColorSk with 1 on entering and 0 on leaving, and the import button calls
' BackColorButton the same way on hover and leave, so each pair must stay matched.
Partial Public Class FrmPartyMarketting
    Inherits System.Windows.Forms.Form

    Private Sub CmdImport_MouseHover(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmdImport.MouseHover
        BackColorButton(sender, 1)
    End Sub

    Private Sub CmdImport_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmdImport.MouseLeave
        BackColorButton(sender, 0)
    End Sub

    Private Sub DtpLastEntry_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles DtpLastEntry.KeyDown
        If e.KeyCode = Keys.Enter Then
            DtpLastVisit.Focus()
        End If
    End Sub

    Private Sub DtpLastEntry_ValueChanged(ByVal sender As Object, ByVal e As EventArgs) Handles DtpLastEntry.ValueChanged

    End Sub

    Private Sub DtpLastVisit_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles DtpLastVisit.KeyDown
        If e.KeyCode = Keys.Enter Then
            DtpLastCall.Focus()
        End If
    End Sub

    Private Sub TxtBusinessWith_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtBusinessWith.Enter
        BackColorSk(sender, 1)
    End Sub

    Private Sub TxtBusinessWith_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtBusinessWith.KeyDown
        If e.KeyCode = Keys.Enter Then
            ' Trim makes a field holding only spaces count as blank. Blank input shows the message
            ' and keeps focus here, so Enter cannot reach the reason field until something is
            ' typed, though Tab or a click still can.
            If Trim(TxtBusinessWith.Text) = "" Then
                MsgBox("Invalid Business With")
                Exit Sub
            End If
            TxtReason.Focus()
        End If
    End Sub

    Private Sub TxtBusinessWith_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtBusinessWith.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub TxtReason_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtReason.Enter
        BackColorSk(sender, 1)
    End Sub

    Private Sub TxtReason_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtReason.KeyDown
        If e.KeyCode = Keys.Enter Then
            ' Enter here fills the remarks with the reason only while the remarks are empty, so
            ' remarks typed earlier are kept.
            If Trim(TxtRemarks.Text) = "" Then TxtRemarks.Text = TxtReason.Text
            ' Focus goes straight to the last-entry date picker after the copy, so the remarks box
            ' is not part of this Enter chain.
            DtpLastEntry.Focus()
        End If
    End Sub

    Private Sub TxtReason_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtReason.Leave
        BackColorSk(sender, 0)
    End Sub
End Class
