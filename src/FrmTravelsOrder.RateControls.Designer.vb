Partial Class FrmTravelsOrder
    Inherits System.Windows.Forms.Form

    Public WithEvents Label63 As System.Windows.Forms.Label
    Public WithEvents Label36 As System.Windows.Forms.Label
    Friend WithEvents DataSearch As System.Windows.Forms.DataGridView
    Friend WithEvents CboDriverE As System.Windows.Forms.ComboBox
    Public WithEvents Label33 As System.Windows.Forms.Label
    Friend WithEvents CboType As System.Windows.Forms.ComboBox
    Friend WithEvents CboOrderNoE As System.Windows.Forms.ComboBox
    Friend WithEvents DataAdd As System.Windows.Forms.DataGridView
    Friend WithEvents CboEndPlaceE As System.Windows.Forms.ComboBox
    Friend WithEvents CboStartPlaceE As System.Windows.Forms.ComboBox
    Friend WithEvents CboSchemeE As System.Windows.Forms.ComboBox
    Public WithEvents Label32 As System.Windows.Forms.Label
    Public WithEvents Label40 As System.Windows.Forms.Label
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents Msf As C1.Win.C1FlexGrid.C1FlexGrid
    Public WithEvents TextBox2 As System.Windows.Forms.TextBox
    Public WithEvents TextBox1 As System.Windows.Forms.TextBox
    Public WithEvents TxtStartAmt As System.Windows.Forms.TextBox
    Public WithEvents Label37 As System.Windows.Forms.Label
    Public WithEvents TxtWaitAmtHrs As System.Windows.Forms.TextBox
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
End Class
