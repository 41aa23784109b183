<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class MainForm
    Inherits System.Windows.Forms.Form

    Friend WithEvents SKMainMenu As MainMenu
    Friend WithEvents MnuFile, MnuClear, m1, MnuLogin, m2, MnuYearSelect, m3, MnuDataBaseUtility, m4, MnuOperatorLogRelease, MenuItem113, MnuSetup, MenuItem16, MnuExit As MenuItem
    Friend WithEvents MnuhomePage, MnuExits, MnuPrevious, MnuNext, MnuGeneralMaster, MnuSuperInventoryMaster, MnuTransaction, MnuReport, MnuAddress, MnuHelp, MnuRelease, MnuSecurityMaster As MenuItem
    Friend WithEvents MnuPartyMaster, MnuMeterialRateMaster, MnuRateMasterAll, MnuPurchaseRateMaster, MnuVehicleRateMaster, MnuSubDivisionRateMaster, MnuDOPRateMaster, MnuRateMaster, MnuRateMasterDeliverySales, MnuMeterialSalesControl, MnuOTPSettings, MnuFinanceLoanMaster, MnuVehicleDetails, MnuMasterImport, MnuDataReceive, MnuDateChange, MnuSuperSales, MnuPurchase, MnuPurchaseProduction, MnuDailyProduction, MnuVehicleTrans, MnuDieselOilExpenses, MnuDieselPurchase, MnuDieselIssue, MnuBarrelToEquipMent, MnuTravelsOrder, MnuTravelsSlip, MnuVehicleLogBook, MnuLoadBook, MnuEntryPass, MnuGatePass, MnuGate, MnuVoucher, MnuSalesOTPAdjt, MnuAuthentication, MnuDeliverySalesFile, MnuVehicleRemainder, MnuDaySummary, MnuDayReport, MnuMonthlyReport, MnuMonthlyRegister, MnuSalesRegister, MnuSalesCompareReport, MnuPartyStatement, MnuPartyDetails, MnuMareting, MnuTaxShow, MnuDriversAccount, MnuLoanReport, MnuStockReport, MnuDieselReport, MnuExplosiveReport, MnuEquipmentsReport, MnuVehicleProfitLoss, MnuVehiclePL, MnuVehiclePaymentReport, MnuCellActivationReport As MenuItem
    Friend WithEvents Picture1 As PictureBox
    Friend WithEvents MainFrame As Panel
    Friend WithEvents Timer1 As Timer
    Friend WithEvents DtpFrDate, DtpToDate, DtpServerDate, DtpFinancialYearFrDate, DtpFinancialYearToDate As DateTimePicker
    Friend WithEvents lblUserCode, lblUserName As Label
    Private components As System.ComponentModel.IContainer

    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then components.Dispose()
        MyBase.Dispose(disposing)
    End Sub

    ''' <summary>A menu item whose Tag is its security control code.</summary>
    Private Function Item(ByVal name As String, ByVal text As String) As MenuItem
        Return New MenuItem(text) With {.Name = name, .Tag = name}
    End Function

    Private Sub InitializeComponent()
        components = New System.ComponentModel.Container
        SKMainMenu = New MainMenu(components)
        MnuFile = Item("MnuFile", "&File") : MnuClear = Item("MnuClear", "Clear") : m1 = Item("m1", "-") : MnuLogin = Item("MnuLogin", "Login")
        m2 = Item("m2", "-") : MnuYearSelect = Item("MnuYearSelect", "Year Select") : m3 = Item("m3", "-") : MnuDataBaseUtility = Item("MnuDataBaseUtility", "Database Utility")
        m4 = Item("m4", "-") : MnuOperatorLogRelease = Item("MnuOperatorLogRelease", "Operator Log Release") : MenuItem113 = Item("MenuItem113", "-")
        MnuSetup = Item("MnuSetup", "Setup") : MnuSecurityMaster = Item("MnuSecurityMaster", "Security Master") : MenuItem16 = Item("MenuItem16", "-") : MnuExit = Item("MnuExit", "E&xit")
        MnuhomePage = Item("MnuhomePage", "&Home") : MnuExits = Item("MnuExits", "Exit") : MnuPrevious = Item("MnuPrevious", "<<") : MnuNext = Item("MnuNext", ">>")
        MnuGeneralMaster = Item("MnuGeneralMaster", "&Masters") : MnuSuperInventoryMaster = Item("MnuSuperInventoryMaster", "Inventory")
        MnuTransaction = Item("MnuTransaction", "&Transaction") : MnuReport = Item("MnuReport", "&Reports") : MnuAddress = Item("MnuAddress", "Address")
        MnuHelp = Item("MnuHelp", "Help") : MnuRelease = Item("MnuRelease", "Release")
        MnuPartyMaster = Item("MnuPartyMaster", "PartyMarketting")
        MnuMeterialRateMaster = Item("MnuMeterialRateMaster", "MeterialRateMaster")
        MnuRateMasterAll = Item("MnuRateMasterAll", "RateMasterAll")
        MnuPurchaseRateMaster = Item("MnuPurchaseRateMaster", "PurchaseRateMaster")
        MnuVehicleRateMaster = Item("MnuVehicleRateMaster", "VehicleRateMaster")
        MnuSubDivisionRateMaster = Item("MnuSubDivisionRateMaster", "SubDivisionRateMaster")
        MnuDOPRateMaster = Item("MnuDOPRateMaster", "DOPRateMaster")
        MnuRateMaster = Item("MnuRateMaster", "RateCreditControl")
        MnuRateMasterDeliverySales = Item("MnuRateMasterDeliverySales", "RateCreditControlDeliverySales")
        MnuMeterialSalesControl = Item("MnuMeterialSalesControl", "MeterialSalesControl")
        MnuOTPSettings = Item("MnuOTPSettings", "OTPSettings")
        MnuFinanceLoanMaster = Item("MnuFinanceLoanMaster", "FinanceLoanMaster")
        MnuVehicleDetails = Item("MnuVehicleDetails", "VehicleMilage")
        MnuMasterImport = Item("MnuMasterImport", "MasterImport")
        MnuDataReceive = Item("MnuDataReceive", "DataReceive")
        MnuDateChange = Item("MnuDateChange", "DateChange")
        MnuGeneralMaster.MenuItems.AddRange(New MenuItem() {MnuPartyMaster, MnuMeterialRateMaster, MnuRateMasterAll, MnuPurchaseRateMaster, MnuVehicleRateMaster, MnuSubDivisionRateMaster, MnuDOPRateMaster, MnuRateMaster, MnuRateMasterDeliverySales, MnuMeterialSalesControl, MnuOTPSettings, MnuFinanceLoanMaster, MnuVehicleDetails, MnuMasterImport, MnuDataReceive, MnuDateChange})
        MnuSuperSales = Item("MnuSuperSales", "CrusherSales")
        MnuPurchase = Item("MnuPurchase", "Purchase")
        MnuPurchaseProduction = Item("MnuPurchaseProduction", "PurchaseProduction")
        MnuDailyProduction = Item("MnuDailyProduction", "DailyProduction")
        MnuVehicleTrans = Item("MnuVehicleTrans", "VehicleTrans")
        MnuDieselOilExpenses = Item("MnuDieselOilExpenses", "DieselOilExpenses")
        MnuDieselPurchase = Item("MnuDieselPurchase", "DieselPurchaseAndDistribution")
        MnuDieselIssue = Item("MnuDieselIssue", "DieselIssue")
        MnuBarrelToEquipMent = Item("MnuBarrelToEquipMent", "BarrelToEquipMent")
        MnuTravelsOrder = Item("MnuTravelsOrder", "TravelsOrder")
        MnuTravelsSlip = Item("MnuTravelsSlip", "TravelsSlip")
        MnuVehicleLogBook = Item("MnuVehicleLogBook", "VehicleLogBook")
        MnuLoadBook = Item("MnuLoadBook", "LoadBook")
        MnuEntryPass = Item("MnuEntryPass", "EntryPass")
        MnuGatePass = Item("MnuGatePass", "GatePass")
        MnuGate = Item("MnuGate", "Gate")
        MnuVoucher = Item("MnuVoucher", "Voucher")
        MnuSalesOTPAdjt = Item("MnuSalesOTPAdjt", "SalesOTPAdjt")
        MnuAuthentication = Item("MnuAuthentication", "Authentication")
        MnuDeliverySalesFile = Item("MnuDeliverySalesFile", "DeliverySalesFile")
        MnuVehicleRemainder = Item("MnuVehicleRemainder", "VehicleRemainder")
        MnuTransaction.MenuItems.AddRange(New MenuItem() {MnuSuperSales, MnuPurchase, MnuPurchaseProduction, MnuDailyProduction, MnuVehicleTrans, MnuDieselOilExpenses, MnuDieselPurchase, MnuDieselIssue, MnuBarrelToEquipMent, MnuTravelsOrder, MnuTravelsSlip, MnuVehicleLogBook, MnuLoadBook, MnuEntryPass, MnuGatePass, MnuGate, MnuVoucher, MnuSalesOTPAdjt, MnuAuthentication, MnuDeliverySalesFile, MnuVehicleRemainder})
        MnuDaySummary = Item("MnuDaySummary", "DaySummary")
        MnuDayReport = Item("MnuDayReport", "DayRep")
        MnuMonthlyReport = Item("MnuMonthlyReport", "MonthlyReport")
        MnuMonthlyRegister = Item("MnuMonthlyRegister", "MonthlyRegister")
        MnuSalesRegister = Item("MnuSalesRegister", "SalesRegisterQ")
        MnuSalesCompareReport = Item("MnuSalesCompareReport", "SalesCompareReport")
        MnuPartyStatement = Item("MnuPartyStatement", "Statement")
        MnuPartyDetails = Item("MnuPartyDetails", "PartyDetails")
        MnuMareting = Item("MnuMareting", "Mareting")
        MnuTaxShow = Item("MnuTaxShow", "TaxShow")
        MnuDriversAccount = Item("MnuDriversAccount", "DriversAccount")
        MnuLoanReport = Item("MnuLoanReport", "LoanReport")
        MnuStockReport = Item("MnuStockReport", "StockReport")
        MnuDieselReport = Item("MnuDieselReport", "DieselReport")
        MnuExplosiveReport = Item("MnuExplosiveReport", "ExplosiveReport")
        MnuEquipmentsReport = Item("MnuEquipmentsReport", "EquipmentsReport")
        MnuVehicleProfitLoss = Item("MnuVehicleProfitLoss", "VehicleProfitLoss")
        MnuVehiclePL = Item("MnuVehiclePL", "VehiclePL")
        MnuVehiclePaymentReport = Item("MnuVehiclePaymentReport", "VehiclePaymentReport")
        MnuCellActivationReport = Item("MnuCellActivationReport", "CellActivationReport")
        MnuReport.MenuItems.AddRange(New MenuItem() {MnuDaySummary, MnuDayReport, MnuMonthlyReport, MnuMonthlyRegister, MnuSalesRegister, MnuSalesCompareReport, MnuPartyStatement, MnuPartyDetails, MnuMareting, MnuTaxShow, MnuDriversAccount, MnuLoanReport, MnuStockReport, MnuDieselReport, MnuExplosiveReport, MnuEquipmentsReport, MnuVehicleProfitLoss, MnuVehiclePL, MnuVehiclePaymentReport, MnuCellActivationReport})
        MnuSetup.MenuItems.Add(MnuSecurityMaster)
        MnuFile.MenuItems.AddRange(New MenuItem() {MnuClear, m1, MnuLogin, m2, MnuYearSelect, m3, MnuDataBaseUtility, m4, MnuOperatorLogRelease, MenuItem113, MnuSetup, MenuItem16, MnuExit})
        SKMainMenu.MenuItems.AddRange(New MenuItem() {MnuFile, MnuGeneralMaster, MnuSuperInventoryMaster, MnuTransaction, MnuReport, MnuAddress, MnuhomePage, MnuPrevious, MnuNext, MnuHelp, MnuRelease, MnuExits})
        Picture1 = New PictureBox With {.Dock = DockStyle.Fill, .SizeMode = PictureBoxSizeMode.StretchImage}
        MainFrame = New Panel With {.Dock = DockStyle.Right, .Width = 300, .Visible = False}
        Timer1 = New Timer(components) With {.Interval = 1000}
        DtpFrDate = New DateTimePicker : DtpToDate = New DateTimePicker : DtpServerDate = New DateTimePicker
        DtpFinancialYearFrDate = New DateTimePicker : DtpFinancialYearToDate = New DateTimePicker
        lblUserCode = New Label With {.AutoSize = True} : lblUserName = New Label With {.AutoSize = True}
        Dim status As New FlowLayoutPanel With {.Dock = DockStyle.Bottom, .Height = 28}
        status.Controls.AddRange(New Control() {lblUserName, lblUserCode, DtpServerDate, DtpFrDate, DtpToDate, DtpFinancialYearFrDate, DtpFinancialYearToDate})
        For Each d As DateTimePicker In New DateTimePicker() {DtpFrDate, DtpToDate, DtpServerDate, DtpFinancialYearFrDate, DtpFinancialYearToDate}
            d.Format = DateTimePickerFormat.Custom : d.CustomFormat = "dd/MMM/yyyy" : d.Width = 100 : d.Enabled = False
        Next
        Controls.AddRange(New Control() {Picture1, MainFrame, status})
        IsMdiContainer = True
        Menu = SKMainMenu
        Name = "MainForm" : Tag = "mainform"
        Text = "ALNOZA"
        ClientSize = New Size(1020, 685)
    End Sub
End Class
