' Clicking CmdView shows FrameView at a fixed place and size, then focuses CboCategoryV.
Partial Public Class FrmFinanceLoanMaster
    Inherits System.Windows.Forms.Form

    Private Sub CmdView_Click(sender As Object, e As EventArgs) Handles CmdView.Click
        With FrameView
            .Visible = True
            .Top = 75
            .Left = 0
            .Height = 625
            .Width = 1010
        End With
        ' Calls the TxtVehNoV_KeyDown handler directly with E1 before focus moves.
        TxtVehNoV_KeyDown(TxtVehNoV, E1)
        CboCategoryV.Focus()

    End Sub


End Class
