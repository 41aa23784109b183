Partial Class FrmFinanceLoanMaster
    Inherits System.Windows.Forms.Form

    Public WithEvents Label1 As System.Windows.Forms.Label
    Public WithEvents TxtInvoiceAmount As System.Windows.Forms.TextBox
    Public WithEvents CboCategory As System.Windows.Forms.ComboBox
    Public WithEvents CboProduct As System.Windows.Forms.ComboBox
    Public WithEvents cmdCamara As System.Windows.Forms.Button
    Public WithEvents cmdCloseCamara As System.Windows.Forms.Button
    Public WithEvents TxtInvoiceNo As System.Windows.Forms.TextBox
    Public WithEvents LblAddress As System.Windows.Forms.Label
    Public WithEvents LblSo As System.Windows.Forms.Label
    Public WithEvents LblCo As System.Windows.Forms.Label
    Public WithEvents Label29 As System.Windows.Forms.Label
    Public WithEvents Label33 As System.Windows.Forms.Label
    Public WithEvents Label36 As System.Windows.Forms.Label
    Public WithEvents Label13 As System.Windows.Forms.Label
    Public WithEvents Label30 As System.Windows.Forms.Label
    Public WithEvents Label31 As System.Windows.Forms.Label
    Public WithEvents Label24 As System.Windows.Forms.Label
    Public WithEvents Label12 As System.Windows.Forms.Label
    Public WithEvents Label41 As System.Windows.Forms.Label
    Public WithEvents LblPhone As System.Windows.Forms.Label
    Public WithEvents TxtPhone As System.Windows.Forms.TextBox
    Public WithEvents LblEmail As System.Windows.Forms.Label
    Public WithEvents TxtEmail As System.Windows.Forms.TextBox
    Public WithEvents Label43 As System.Windows.Forms.Label
    Public WithEvents TxtDepAmt As System.Windows.Forms.TextBox
    Public WithEvents Label44 As System.Windows.Forms.Label
    Public WithEvents CboCategoryV As System.Windows.Forms.ComboBox
    Public WithEvents CboProductV As System.Windows.Forms.ComboBox
    Public WithEvents TxtVehNoV As System.Windows.Forms.TextBox
    Public WithEvents Label46 As System.Windows.Forms.Label
End Class
