Partial Class FrmTravelsSlip
    Inherits System.Windows.Forms.Form
#Region "Windows Form Designer generated code "
    Public WithEvents CmdCloseE As System.Windows.Forms.Button
    Public WithEvents cmdViewE As System.Windows.Forms.Button
    Friend WithEvents FrameView As System.Windows.Forms.GroupBox
    Public WithEvents Label36 As System.Windows.Forms.Label
    Public WithEvents Label35 As System.Windows.Forms.Label
    Friend WithEvents CboDriverE As System.Windows.Forms.ComboBox
    Public WithEvents Label34 As System.Windows.Forms.Label
    Friend WithEvents DataProduct As System.Windows.Forms.DataGridView
    Friend WithEvents CboType As System.Windows.Forms.ComboBox
    Friend WithEvents CboOrderNoE As System.Windows.Forms.ComboBox
    Friend WithEvents CboEndPlaceE As System.Windows.Forms.ComboBox
    Friend WithEvents CboStartPlaceE As System.Windows.Forms.ComboBox
    Public WithEvents Label40 As System.Windows.Forms.Label
    Friend WithEvents CboSchemeE As System.Windows.Forms.ComboBox
    Friend WithEvents CboSubProductE As System.Windows.Forms.ComboBox
    Friend WithEvents DtpToDate As System.Windows.Forms.DateTimePicker
    Friend WithEvents DtpFrDate As System.Windows.Forms.DateTimePicker
    Public WithEvents Label51 As System.Windows.Forms.Label
    Public WithEvents Label52 As System.Windows.Forms.Label
    Friend WithEvents CmbPartyE As System.Windows.Forms.ComboBox
    Public WithEvents Label54 As System.Windows.Forms.Label
    Public WithEvents CboCategoryE As System.Windows.Forms.ComboBox
    Friend WithEvents Label55 As System.Windows.Forms.Label
    Public WithEvents CboProductE As System.Windows.Forms.ComboBox
    Public WithEvents CboPCounterE As System.Windows.Forms.ComboBox
    Friend WithEvents CboAcNonAcE As System.Windows.Forms.ComboBox
    Friend WithEvents Label56 As System.Windows.Forms.Label
    Public WithEvents Label57 As System.Windows.Forms.Label
    Friend WithEvents Label59 As System.Windows.Forms.Label
    Friend WithEvents Label62 As System.Windows.Forms.Label
    Public WithEvents Label64 As System.Windows.Forms.Label
    Friend WithEvents Label37 As System.Windows.Forms.Label
    Public WithEvents cmdMain As System.Windows.Forms.Button
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents FrameAdvance As System.Windows.Forms.Panel
    Public WithEvents Label45 As System.Windows.Forms.Label
    Friend WithEvents DtpAdvDate As System.Windows.Forms.DateTimePicker
    Friend WithEvents Label44 As System.Windows.Forms.Label
    Friend WithEvents Label43 As System.Windows.Forms.Label
    Friend WithEvents CboRecIss As System.Windows.Forms.ComboBox
    Public WithEvents Label42 As System.Windows.Forms.Label
    Public WithEvents TxtAdvBalance As System.Windows.Forms.TextBox
    Public WithEvents Label41 As System.Windows.Forms.Label
    Public WithEvents TxtCurrent As System.Windows.Forms.TextBox
    Public WithEvents Label39 As System.Windows.Forms.Label
    Public WithEvents TxtPrevious As System.Windows.Forms.TextBox
    Public WithEvents TxtStartAmt As System.Windows.Forms.TextBox
    Public WithEvents Label38 As System.Windows.Forms.Label
    Public WithEvents TxtWaitAmtHrs As System.Windows.Forms.TextBox
    Public WithEvents Label63 As System.Windows.Forms.Label
#End Region
End Class
