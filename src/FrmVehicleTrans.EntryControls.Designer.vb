Partial Class FrmVehicleTrans
	Inherits System.Windows.Forms.Form

    Public WithEvents TxtStartHrs As System.Windows.Forms.TextBox
    Public WithEvents Label1 As System.Windows.Forms.Label
    Public WithEvents TxtAmount As System.Windows.Forms.TextBox
    Public WithEvents TxtRate As System.Windows.Forms.TextBox
    Public WithEvents Label11 As System.Windows.Forms.Label
    Public WithEvents Label13 As System.Windows.Forms.Label
    Public WithEvents CboPit As System.Windows.Forms.ComboBox
    Public WithEvents TxtEndKM As System.Windows.Forms.TextBox
    Friend WithEvents Label9 As System.Windows.Forms.Label
	Friend WithEvents CboShift As System.Windows.Forms.ComboBox
	Public WithEvents CboOperator As System.Windows.Forms.ComboBox
	Public WithEvents CboDriver As System.Windows.Forms.ComboBox
	Public WithEvents CboVehicle As System.Windows.Forms.ComboBox
	Friend WithEvents Label5 As System.Windows.Forms.Label
	Public WithEvents Label4 As System.Windows.Forms.Label
	Public WithEvents TxtTotTon As System.Windows.Forms.TextBox
	Friend WithEvents Msf As C1.Win.C1FlexGrid.C1FlexGrid
	Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
	Public WithEvents TxtTotTrips As System.Windows.Forms.TextBox
	Public WithEvents Label2 As System.Windows.Forms.Label
	Friend WithEvents DtpTranDate As System.Windows.Forms.DateTimePicker
	Friend WithEvents DataProduct As System.Windows.Forms.DataGridView
	Public WithEvents TxtStartKM As System.Windows.Forms.TextBox
	Public WithEvents TxtRemarks As System.Windows.Forms.TextBox
	Public WithEvents TxtTon As System.Windows.Forms.TextBox
	Public WithEvents TxtKM As System.Windows.Forms.TextBox
	Public WithEvents CboMachine As System.Windows.Forms.ComboBox
	Public WithEvents Label25 As System.Windows.Forms.Label
	Public WithEvents Label3 As System.Windows.Forms.Label
	Friend WithEvents Label18 As System.Windows.Forms.Label
	Friend WithEvents Label16 As System.Windows.Forms.Label
	Public WithEvents Label23 As System.Windows.Forms.Label
	Friend WithEvents Label6 As System.Windows.Forms.Label
	Public WithEvents Label19 As System.Windows.Forms.Label
	Public WithEvents TxtHrs As System.Windows.Forms.TextBox
	Public WithEvents Label20 As System.Windows.Forms.Label
	Friend WithEvents Label10 As System.Windows.Forms.Label
	Friend WithEvents Label22 As System.Windows.Forms.Label
	Public WithEvents Label17 As System.Windows.Forms.Label
	Public WithEvents Label8 As System.Windows.Forms.Label
	Friend WithEvents Label27 As System.Windows.Forms.Label
	Friend WithEvents Label15 As System.Windows.Forms.Label
End Class
