' The bookings view's keys (DataProduct.KeyDown): Esc closes the view, as in FrmTravelsSlip.
Partial Public Class FrmTravelsOrder
    Private Sub DataProduct_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles DataProduct.KeyDown
        If e.KeyCode = Keys.Escape Then FrameView.Visible = False
    End Sub
End Class
