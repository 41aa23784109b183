Partial Class DieselOilExpenses
    Inherits System.Windows.Forms.Form

    Friend WithEvents TxtRate1 As System.Windows.Forms.TextBox
    Friend WithEvents TxtSerialNo As System.Windows.Forms.TextBox
    Friend WithEvents CboSubProName As System.Windows.Forms.ComboBox
    Friend WithEvents DtpPrevious As System.Windows.Forms.DateTimePicker
    Friend WithEvents TxtTranAmount As System.Windows.Forms.TextBox
    Friend WithEvents LstName As System.Windows.Forms.ListView
    Friend WithEvents Label22 As System.Windows.Forms.Label
    Friend WithEvents Label21 As System.Windows.Forms.Label
    Friend WithEvents CmbParty1 As System.Windows.Forms.ComboBox
    Friend WithEvents TxtLtr As System.Windows.Forms.TextBox
    Public WithEvents CmdSave As System.Windows.Forms.Button
    Public WithEvents CmdView As System.Windows.Forms.Button
    Public WithEvents CmdAdd As System.Windows.Forms.Button
    Friend WithEvents Label19 As System.Windows.Forms.Label
    Friend WithEvents GroupBox4 As System.Windows.Forms.GroupBox
    Public WithEvents CmdEdit As System.Windows.Forms.Button
    Public WithEvents CmdDelete As System.Windows.Forms.Button
    Public WithEvents CmdExit As System.Windows.Forms.Button
    Public WithEvents cmdMain As System.Windows.Forms.Button
    Friend WithEvents Label17 As System.Windows.Forms.Label
    Friend WithEvents CboDOP As System.Windows.Forms.ComboBox
    Friend WithEvents TxtRate As System.Windows.Forms.TextBox
    Friend WithEvents Label18 As System.Windows.Forms.Label
    Friend WithEvents TxtRemarks As System.Windows.Forms.ComboBox
    Friend WithEvents CboTranNo As System.Windows.Forms.ComboBox
    Public WithEvents Label16 As System.Windows.Forms.Label
    Public WithEvents TxtNextDue As System.Windows.Forms.TextBox
    Friend WithEvents SkTimer As System.Windows.Forms.Timer
    Public WithEvents Label23 As System.Windows.Forms.Label
    Friend WithEvents DtpNextDueDate As System.Windows.Forms.DateTimePicker
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Public WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents DtpToDate As System.Windows.Forms.DateTimePicker
    Friend WithEvents DtpFrDate As System.Windows.Forms.DateTimePicker
    Friend WithEvents Label28 As System.Windows.Forms.Label
    Friend WithEvents Timer1 As System.Windows.Forms.Timer
    Friend WithEvents CboDriver As System.Windows.Forms.ComboBox
    Friend WithEvents LblTrans As System.Windows.Forms.Label
    Friend WithEvents CboSubProduct As System.Windows.Forms.ComboBox
    Friend WithEvents CboTank As System.Windows.Forms.ComboBox
    Public WithEvents LblSo As System.Windows.Forms.Label
    Friend WithEvents DataSearch As System.Windows.Forms.DataGridView
    Friend WithEvents TxtKM As System.Windows.Forms.TextBox
    Friend WithEvents CboMaintain As System.Windows.Forms.ComboBox

End Class
