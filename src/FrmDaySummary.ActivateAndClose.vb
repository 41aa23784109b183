' Pins the form at 1024 by 768 in the screen's top-left corner on each activation, and on close
' restores MainForm's picture and view.
Imports System.Data.SqlClient
Imports System.Math
Partial Public Class FrmDaySummary
    Inherits System.Windows.Forms.Form

    Public WithEvents CmdOk As System.Windows.Forms.Button
    Public WithEvents CmdExit As System.Windows.Forms.Button

    Private Sub FrmDaySummary_Activated(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Activated
        Me.Width = 1024
        Me.Height = 768
        Me.Left = 0
        Me.Top = 0
        ' With KeyPreview on, the form gets key presses before its focused control does.
        KeyPreview = True
    End Sub

    Private Sub FrmDaySummary_FormClosed(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        MainForm.Picture1.Visible = True
        VFrmDaySummary = False
        MainForm.ViewSet()
    End Sub

End Class
