Partial Class FrmPartyMarketting
    Inherits System.Windows.Forms.Form

    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Public WithEvents CmdSave As System.Windows.Forms.Button
    Public WithEvents CmdView As System.Windows.Forms.Button
    Public WithEvents CmdAdd As System.Windows.Forms.Button
    Public WithEvents CmdEdit As System.Windows.Forms.Button
    Public WithEvents CmdDelete As System.Windows.Forms.Button
    Public WithEvents CmdExit As System.Windows.Forms.Button
    Public WithEvents cmdMain As System.Windows.Forms.Button
    Public WithEvents Label34 As System.Windows.Forms.Label
    Public WithEvents Label15 As System.Windows.Forms.Label
    Public WithEvents LblName As System.Windows.Forms.Label
    Public WithEvents LblAddress As System.Windows.Forms.Label
    Public WithEvents LblDoorNo As System.Windows.Forms.Label
    Public WithEvents LblPincode As System.Windows.Forms.Label
    Public WithEvents LblCellNo As System.Windows.Forms.Label
    Public WithEvents TxtCellNo As System.Windows.Forms.TextBox
    Public WithEvents TxtPincode As System.Windows.Forms.TextBox
    Public WithEvents TxtName As System.Windows.Forms.TextBox
    Public WithEvents TxtDoorNo As System.Windows.Forms.TextBox
    Public WithEvents TxtAddress1 As System.Windows.Forms.TextBox
    Public WithEvents CboArea As System.Windows.Forms.ComboBox
    Public WithEvents CboCity As System.Windows.Forms.ComboBox
    Public WithEvents TxtAddress2 As System.Windows.Forms.TextBox
    Public WithEvents TxtAddress3 As System.Windows.Forms.TextBox
    Friend WithEvents cboAgent As System.Windows.Forms.ComboBox
    Public WithEvents Label7 As System.Windows.Forms.Label
    Public WithEvents CboState As System.Windows.Forms.ComboBox
    Friend WithEvents CboAreaMaster As System.Windows.Forms.ComboBox
    Public WithEvents Label1 As System.Windows.Forms.Label
    Public WithEvents fraCustomer As System.Windows.Forms.GroupBox
    Public WithEvents CboCategory As System.Windows.Forms.ComboBox
    Public WithEvents LblCategory As System.Windows.Forms.Label
    Public WithEvents LblCity As System.Windows.Forms.Label
    Public WithEvents LblArea As System.Windows.Forms.Label
    Friend WithEvents cusflx As System.Windows.Forms.ListView
    Public WithEvents ChkDelete As System.Windows.Forms.CheckBox
    Public WithEvents TxtRemarks As System.Windows.Forms.TextBox
    Friend WithEvents FrameBusiness As System.Windows.Forms.GroupBox
    Public WithEvents Label4 As System.Windows.Forms.Label
    Public WithEvents TxtReason As System.Windows.Forms.TextBox
    Public WithEvents TxtBusinessWith As System.Windows.Forms.TextBox
End Class
