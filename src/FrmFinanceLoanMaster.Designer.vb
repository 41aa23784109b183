<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmFinanceLoanMaster
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component List.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Friend WithEvents DataProduct As System.Windows.Forms.DataGridView
    Friend WithEvents CboInsuranceCompany As System.Windows.Forms.ComboBox
    Friend WithEvents DtpRoadTaxRemainder As System.Windows.Forms.DateTimePicker
    Friend WithEvents DtpRoadTax As System.Windows.Forms.DateTimePicker
    Friend WithEvents LstAdd As System.Windows.Forms.ListView
    Friend WithEvents DateTimePicker2 As System.Windows.Forms.DateTimePicker
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents SKPrint As System.Drawing.Printing.PrintDocument
    Friend WithEvents PhotoPicture As System.Windows.Forms.PictureBox
    Friend WithEvents PhotoPicture1 As System.Windows.Forms.PictureBox
    Friend WithEvents cmbOwner As System.Windows.Forms.ComboBox
    Friend WithEvents DateTimePicker1 As System.Windows.Forms.DateTimePicker
    Friend WithEvents SKOpenFileDialog As System.Windows.Forms.OpenFileDialog
    Friend WithEvents SKSaveFileDialog As System.Windows.Forms.SaveFileDialog
    Friend WithEvents GroupBox4 As System.Windows.Forms.GroupBox
    Friend WithEvents LinkLblClear As System.Windows.Forms.Label
    Friend WithEvents LblExit As System.Windows.Forms.Label
    Friend WithEvents LblView As System.Windows.Forms.Label
    Friend WithEvents LblDelete As System.Windows.Forms.Label
    Friend WithEvents LblEdit As System.Windows.Forms.Label
    Friend WithEvents LblSave As System.Windows.Forms.Label
    Friend WithEvents LblAdd As System.Windows.Forms.Label
    Friend WithEvents DtpInsRemainder As System.Windows.Forms.DateTimePicker
    Friend WithEvents DtpFCRemainder As System.Windows.Forms.DateTimePicker
    Friend WithEvents TxtPictPath As System.Windows.Forms.TextBox
    Friend WithEvents DtpPermitRemainder As System.Windows.Forms.DateTimePicker
    Friend WithEvents DtpPermitDate As System.Windows.Forms.DateTimePicker
    Friend WithEvents SKPrintDialog As System.Windows.Forms.PrintDialog
    Friend WithEvents DtpFCDate As System.Windows.Forms.DateTimePicker
    Friend WithEvents DtpInsDate As System.Windows.Forms.DateTimePicker
    Friend WithEvents DtpAgreementDate As System.Windows.Forms.DateTimePicker
    Friend WithEvents LstAddress As System.Windows.Forms.ListView
    Friend WithEvents lblSubcode As System.Windows.Forms.Label
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents CmbFinancier As System.Windows.Forms.ComboBox
    Friend WithEvents CmbParty As System.Windows.Forms.ComboBox
    Friend WithEvents Label18 As System.Windows.Forms.Label
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents TxtVehCode As System.Windows.Forms.TextBox
    Friend WithEvents CboActive As System.Windows.Forms.ComboBox
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents DtpPurchaseDate As System.Windows.Forms.DateTimePicker
    Friend WithEvents TxtUser_Pass As System.Windows.Forms.TextBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label17 As System.Windows.Forms.Label
    Friend WithEvents Label16 As System.Windows.Forms.Label
    Friend WithEvents Label32 As System.Windows.Forms.Label
    Friend WithEvents DtpValidDate As System.Windows.Forms.DateTimePicker
    Friend WithEvents DtpRetdDate As System.Windows.Forms.DateTimePicker
    Friend WithEvents LblTrans As System.Windows.Forms.Label
    Friend WithEvents SkTimer As System.Windows.Forms.Timer
    Friend WithEvents DtpBirthDate As System.Windows.Forms.DateTimePicker
    Friend WithEvents FrameView As System.Windows.Forms.GroupBox
    Friend WithEvents Label45 As System.Windows.Forms.Label
    Friend WithEvents Label47 As System.Windows.Forms.Label
    Friend WithEvents DtpLoanStartDate As System.Windows.Forms.DateTimePicker
    Friend WithEvents ChkOwn As System.Windows.Forms.CheckBox
    Friend WithEvents PanelFind As System.Windows.Forms.Panel
    Friend WithEvents CboFind As System.Windows.Forms.ComboBox
    Friend WithEvents LblReport As System.Windows.Forms.Label
    Friend WithEvents Msf As C1.Win.C1FlexGrid.C1FlexGrid
    Friend WithEvents ChkActive As System.Windows.Forms.CheckBox
    Friend WithEvents CboDivision As System.Windows.Forms.ComboBox
    Friend WithEvents DtpEMIDate As System.Windows.Forms.DateTimePicker
    Friend WithEvents DtpLoanEndDate As System.Windows.Forms.DateTimePicker
    Friend WithEvents Label54 As System.Windows.Forms.Label
    Friend WithEvents CboCashCounter As System.Windows.Forms.ComboBox
    Friend WithEvents cboProject As System.Windows.Forms.ComboBox
    Friend WithEvents Label55 As System.Windows.Forms.Label
    Friend WithEvents CboBranch As System.Windows.Forms.ComboBox
    Friend WithEvents Label56 As System.Windows.Forms.Label
    Friend WithEvents Label57 As System.Windows.Forms.Label
    Friend WithEvents TxtVehicleNo As System.Windows.Forms.ComboBox
End Class
