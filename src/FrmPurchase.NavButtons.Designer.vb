Partial Class FrmPurchase
    Inherits System.Windows.Forms.Form

    Public WithEvents Button1 As System.Windows.Forms.Button
    Public WithEvents cmdLast As System.Windows.Forms.Button
    Public WithEvents cmdNext As System.Windows.Forms.Button
    Public WithEvents cmdPrevious As System.Windows.Forms.Button
    Public WithEvents CmdSales As System.Windows.Forms.Button
    Public WithEvents cmdFirst As System.Windows.Forms.Button
End Class
