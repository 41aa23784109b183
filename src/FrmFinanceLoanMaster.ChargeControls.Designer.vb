Partial Class FrmFinanceLoanMaster
    Inherits System.Windows.Forms.Form

    Public WithEvents Label40 As System.Windows.Forms.Label
    Public WithEvents TxtBillRatePerHrs As System.Windows.Forms.TextBox
    Public WithEvents TxtRatePerHrs As System.Windows.Forms.TextBox
    Public WithEvents Label42 As System.Windows.Forms.Label
    Public WithEvents Label39 As System.Windows.Forms.Label
    Public WithEvents TxtIntAmt As System.Windows.Forms.TextBox
    Public WithEvents Label38 As System.Windows.Forms.Label
    Public WithEvents TxtPermitAmt As System.Windows.Forms.TextBox
    Public WithEvents Label37 As System.Windows.Forms.Label
    Public WithEvents TxtFcAmt As System.Windows.Forms.TextBox
    Public WithEvents Label34 As System.Windows.Forms.Label
    Public WithEvents Label35 As System.Windows.Forms.Label
    Public WithEvents TxtRegisterNo As System.Windows.Forms.TextBox
    Public WithEvents CboPlace As System.Windows.Forms.ComboBox
    Public WithEvents Label28 As System.Windows.Forms.Label
    Public WithEvents CmdAdd As System.Windows.Forms.Button
    Public WithEvents CmdDelete As System.Windows.Forms.Button
    Public WithEvents CmdExit As System.Windows.Forms.Button
    Public WithEvents cmdMain As System.Windows.Forms.Button
    Public WithEvents Label20 As System.Windows.Forms.Label
    Public WithEvents CmdSave As System.Windows.Forms.Button
    Public WithEvents CmdView As System.Windows.Forms.Button
    Public WithEvents CmdEdit As System.Windows.Forms.Button
End Class
