Partial Class FrmTravelsSlip
    Inherits System.Windows.Forms.Form

    Friend WithEvents DataAdd As System.Windows.Forms.DataGridView
    Friend WithEvents DataSearch As System.Windows.Forms.DataGridView
    Public WithEvents Label33 As System.Windows.Forms.Label
    Friend WithEvents CboDriver As System.Windows.Forms.ComboBox
    Public WithEvents Label32 As System.Windows.Forms.Label
    Public WithEvents TxtFreeHrs As System.Windows.Forms.TextBox
    Public WithEvents TxtExAmtHrs As System.Windows.Forms.TextBox
    Public WithEvents Label30 As System.Windows.Forms.Label
    Public WithEvents Label31 As System.Windows.Forms.Label
    Public WithEvents TxtExAmtKM As System.Windows.Forms.TextBox
    Friend WithEvents DtpOrderDate As System.Windows.Forms.DateTimePicker
    Public WithEvents Label27 As System.Windows.Forms.Label
    Friend WithEvents CboOrderNo As System.Windows.Forms.ComboBox
    Public WithEvents Label21 As System.Windows.Forms.Label
    Public WithEvents TxtBalance As System.Windows.Forms.TextBox
    Friend WithEvents PhotoPictur2 As System.Windows.Forms.PictureBox
    Public WithEvents TxtDriverMsg3 As System.Windows.Forms.TextBox
    Public WithEvents TxtDriverMsg2 As System.Windows.Forms.TextBox
    Friend WithEvents CboEndPlace As System.Windows.Forms.ComboBox
    Friend WithEvents CboStartPlace As System.Windows.Forms.ComboBox
    Public WithEvents Label20 As System.Windows.Forms.Label
    Public WithEvents TxtTotal As System.Windows.Forms.TextBox
    Public WithEvents Label5 As System.Windows.Forms.Label
    Public WithEvents TxtAmount As System.Windows.Forms.TextBox
    Public WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents CboScheme As System.Windows.Forms.ComboBox
    Public WithEvents TxtDriverMsg1 As System.Windows.Forms.TextBox
    Public WithEvents Label24 As System.Windows.Forms.Label
    Public WithEvents Label23 As System.Windows.Forms.Label
    Friend WithEvents CboSubProduct As System.Windows.Forms.ComboBox
    Public WithEvents Label22 As System.Windows.Forms.Label
    Public WithEvents TxtAdvance As System.Windows.Forms.TextBox
    Public WithEvents Label19 As System.Windows.Forms.Label
    Public WithEvents TxtDriverBata As System.Windows.Forms.TextBox
    Public WithEvents Label15 As System.Windows.Forms.Label
    Public WithEvents TxtOilKM As System.Windows.Forms.TextBox
    Public WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents DtpEndDate As System.Windows.Forms.DateTimePicker
End Class
