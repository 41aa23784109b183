' Declares the form's command buttons as WithEvents fields so Handles clauses can bind their
' events, and fixes the form's size and key handling.
Partial Public Class FrmDailyProduction
    Inherits System.Windows.Forms.Form

    Public WithEvents CmdSave As System.Windows.Forms.Button
    Public WithEvents CmdView As System.Windows.Forms.Button
    Public WithEvents CmdAdd As System.Windows.Forms.Button
    Public WithEvents CmdEdit As System.Windows.Forms.Button
    Public WithEvents CmdDelete As System.Windows.Forms.Button
    Public WithEvents CmdExit As System.Windows.Forms.Button
    Public WithEvents cmdMain As System.Windows.Forms.Button

    ''' <summary>
    ''' Runs on every activation, so any user resize is undone to 1250 by 650 whenever the form
    ''' regains focus.
    ''' </summary>
    Private Sub FrmDailyProduction_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Activated
        Me.Width = 1250
        Me.Height = 650
        ' Form key events fire before the focused control's.
        Me.KeyPreview = True
    End Sub

End Class
