Partial Class FrmFinanceLoanMaster
    Inherits System.Windows.Forms.Form

    Public WithEvents Label27 As System.Windows.Forms.Label
    Public WithEvents Label26 As System.Windows.Forms.Label
    Public WithEvents TxtKeyNo As System.Windows.Forms.TextBox
    Public WithEvents Label19 As System.Windows.Forms.Label
    Public WithEvents Label25 As System.Windows.Forms.Label
    Public WithEvents LblArea As System.Windows.Forms.Label
    Public WithEvents LblCellNo As System.Windows.Forms.Label
    Public WithEvents LblCity As System.Windows.Forms.Label
    Public WithEvents TxtChasisNo As System.Windows.Forms.TextBox
    Public WithEvents TxtEngineNo As System.Windows.Forms.TextBox
    Public WithEvents Label23 As System.Windows.Forms.Label
    Public WithEvents TxtModel As System.Windows.Forms.TextBox
    Public WithEvents Label22 As System.Windows.Forms.Label
    Public WithEvents TxtInsAmount As System.Windows.Forms.TextBox
    Public WithEvents Label21 As System.Windows.Forms.Label
    Public WithEvents Label15 As System.Windows.Forms.Label
    Public WithEvents Label14 As System.Windows.Forms.Label
    Public WithEvents TxtRoadTaxAmt As System.Windows.Forms.TextBox
    Public WithEvents TxtFirstDue As System.Windows.Forms.TextBox
    Public WithEvents Label11 As System.Windows.Forms.Label
    Public WithEvents Label8 As System.Windows.Forms.Label
    Public WithEvents TxtDueAmount As System.Windows.Forms.TextBox
    Public WithEvents TxtDue As System.Windows.Forms.TextBox
    Public WithEvents Label9 As System.Windows.Forms.Label
    Public WithEvents Label6 As System.Windows.Forms.Label
    Public WithEvents TxtFinInterest As System.Windows.Forms.TextBox
    Public WithEvents TxtFinAmount As System.Windows.Forms.TextBox
    Public WithEvents Label7 As System.Windows.Forms.Label
    Public WithEvents Label4 As System.Windows.Forms.Label
    Public WithEvents cmdFile As System.Windows.Forms.Button
    Public WithEvents cmdSnap As System.Windows.Forms.Button
    Public WithEvents cmdphotoclear As System.Windows.Forms.Button
    Public WithEvents Label3 As System.Windows.Forms.Label
End Class
