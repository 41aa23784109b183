''' <summary>
''' The MDI parent: the main menu, one item a form, and the session's dates and user that the forms read.
''' </summary>
Public Class MainForm
    Public RSS As System.Data.SqlClient.SqlDataReader
    Public StrSql, StrSqlT As System.Data.SqlClient.SqlCommand
    Public rs As DataTable

    ''' <summary>The flag of a form that keeps none of its own: always False.</summary>
    Private Property NoFlag As Boolean
        Get
            Return False
        End Get
        Set(ByVal value As Boolean)
        End Set
    End Property

    ''' <summary>Opens a form as the forms' own VFrm flags do: shown once, brought back to Normal after.</summary>
    Private Sub OpenForm(ByVal frm As Form, ByRef flag As Boolean)
        ' The home picture is hidden first so that VISIBLES also hides MainFrame; together they
        ' clear the home page before any child form appears.
        Picture1.Visible = False
        VISIBLES()
        ' The flag is False only before the first opening. At that point MdiParent is set before
        ' Show so the form opens inside this window and not as a separate top-level window.
        If flag = False Then
            frm.MdiParent = Me
            frm.Show()
        End If
        ' flag is ByRef, so this True is written back into the caller's variable (for example
        ' VFrmPurchase). Later clicks on the same item skip Show and only restore the window.
        flag = True
        ' This runs on every click, including repeats, so a child that was minimized or maximized
        ' comes back at Normal size.
        frm.WindowState = FormWindowState.Normal
    End Sub

    ''' <summary>
    ''' OpenForm calls this on every opening. It only hides MainFrame; ViewSet is what shows it
    ''' again.
    ''' </summary>
    Public Sub VISIBLES()
        MainFrame.Visible = False
    End Sub

    Public Sub ViewSet()
        ' MainFrame is shown only when Picture1 is visible and the trimmed, upper-cased compcode
        ' equals one of the two listed codes. For example, " lanvalio81 " becomes "LANVALIO81" and
        ' matches, while any other code leaves MainFrame hidden even on the home page.
        MainFrame.Visible = Picture1.Visible And (UCase(Trim(compcode)) = "LANVALIO80" Or UCase(Trim(compcode)) = "LANVALIO81")
    End Sub

    Public Sub MnuSecurityMaster_Click(ByVal sender As Object, ByVal e As EventArgs) Handles MnuSecurityMaster.Click
        ' NoFlag always reads False and drops the True written back, so this item sets MdiParent
        ' and calls Show on every click, not just the first.
        OpenForm(FrmSecurity, NoFlag)
    End Sub

    Private Sub MnuYearSelect_Click(ByVal sender As Object, ByVal e As EventArgs) Handles MnuYearSelect.Click
        ' The login form is restored to Normal first, so its year selection is not run inside a
        ' minimized window.
        frmSKSUNMAIN.WindowState = FormWindowState.Normal
        frmSKSUNMAIN.cmdyear()
    End Sub

    Private Sub MnuLogin_Click(ByVal sender As Object, ByVal e As EventArgs) Handles MnuLogin.Click
        frmSKSUNMAIN.WindowState = FormWindowState.Normal
        ' Login goes through frmSKSUNMAIN's own panel and user box; it does not go through
        ' OpenForm, so the home picture and MainFrame stay as they were.
        frmSKSUNMAIN.panellogin.Visible = True
        frmSKSUNMAIN.cbouser.Focus()
    End Sub

    Private Sub MnuhomePage_Click(ByVal sender As Object, ByVal e As EventArgs) Handles MnuhomePage.Click
        ' Picture1 must be made visible before ViewSet runs, because ViewSet reads
        ' Picture1.Visible to decide whether MainFrame shows; in the reverse order MainFrame would
        ' stay hidden.
        Picture1.Visible = True
        ViewSet()
    End Sub

    Private Sub MnuExit_Click(ByVal sender As Object, ByVal e As EventArgs) Handles MnuExit.Click, MnuExits.Click
        ' Both exit menu items run the login form's exit handler, passing its cmdexit button as
        ' sender, so exiting follows that form's own steps.
        frmSKSUNMAIN.cmdexit_Click(frmSKSUNMAIN.cmdexit, e)
    End Sub

    Public Sub MnuPartyMaster_Click(ByVal sender As Object, ByVal e As EventArgs) Handles MnuPartyMaster.Click
        ' Each VFrm variable is passed ByRef and holds True after the first opening, so repeat
        ' clicks only bring the existing form back to Normal.
        OpenForm(FrmPartyMarketting, VFrmPartyMarketting)
    End Sub

    Public Sub MnuMeterialRateMaster_Click(ByVal sender As Object, ByVal e As EventArgs) Handles MnuMeterialRateMaster.Click
        OpenForm(FrmMeterialRateMaster, VFrmMeterialRateMaster)
    End Sub

    Public Sub MnuRateMasterAll_Click(ByVal sender As Object, ByVal e As EventArgs) Handles MnuRateMasterAll.Click
        OpenForm(FrmRateMasterAll, VFrmRateMasterAll)
    End Sub

    Public Sub MnuPurchaseRateMaster_Click(ByVal sender As Object, ByVal e As EventArgs) Handles MnuPurchaseRateMaster.Click
        OpenForm(FrmPurchaseRateMaster, VFrmPurchaseRateMaster)
    End Sub

    Public Sub MnuVehicleRateMaster_Click(ByVal sender As Object, ByVal e As EventArgs) Handles MnuVehicleRateMaster.Click
        ' Like the other items opened with NoFlag, this form has no flag of its own, so each click
        ' calls Show again.
        OpenForm(FrmVehicleRateMaster, NoFlag)
    End Sub

    Public Sub MnuSubDivisionRateMaster_Click(ByVal sender As Object, ByVal e As EventArgs) Handles MnuSubDivisionRateMaster.Click
        OpenForm(FrmSubDivisionRateMaster, NoFlag)
    End Sub

    Public Sub MnuDOPRateMaster_Click(ByVal sender As Object, ByVal e As EventArgs) Handles MnuDOPRateMaster.Click
        OpenForm(FrmDOPRateMaster, VFrmDOPRateMaster)
    End Sub

    Public Sub MnuRateMaster_Click(ByVal sender As Object, ByVal e As EventArgs) Handles MnuRateMaster.Click
        OpenForm(FrmRateCreditControl, VFrmRateCreditControl)
    End Sub

    Public Sub MnuRateMasterDeliverySales_Click(ByVal sender As Object, ByVal e As EventArgs) Handles MnuRateMasterDeliverySales.Click
        OpenForm(FrmRateCreditControlDeliverySales, VFrmRateCreditControlDeliverySales)
    End Sub

    Public Sub MnuMeterialSalesControl_Click(ByVal sender As Object, ByVal e As EventArgs) Handles MnuMeterialSalesControl.Click
        OpenForm(FrmMeterialSalesControl, VFrmMeterialSalesControl)
    End Sub

    Public Sub MnuOTPSettings_Click(ByVal sender As Object, ByVal e As EventArgs) Handles MnuOTPSettings.Click
        OpenForm(FrmOTPSettings, VFrmOTPSettings)
    End Sub

    Public Sub MnuFinanceLoanMaster_Click(ByVal sender As Object, ByVal e As EventArgs) Handles MnuFinanceLoanMaster.Click
        OpenForm(FrmFinanceLoanMaster, VFrmFinanceLoanMaster)
    End Sub

    Public Sub MnuVehicleDetails_Click(ByVal sender As Object, ByVal e As EventArgs) Handles MnuVehicleDetails.Click
        OpenForm(FrmVehicleMilage, VFrmVehicleMilage)
    End Sub

    Public Sub MnuMasterImport_Click(ByVal sender As Object, ByVal e As EventArgs) Handles MnuMasterImport.Click
        OpenForm(FrmMasterImport, VFrmMasterImport)
    End Sub

    Public Sub MnuDataReceive_Click(ByVal sender As Object, ByVal e As EventArgs) Handles MnuDataReceive.Click
        ' Data receive also uses NoFlag, so it is re-shown on every click rather than only
        ' restored.
        OpenForm(FrmDataReceive, NoFlag)
    End Sub

    Public Sub MnuDateChange_Click(ByVal sender As Object, ByVal e As EventArgs) Handles MnuDateChange.Click
        OpenForm(FrmDateChange, NoFlag)
    End Sub

    Public Sub MnuSuperSales_Click(ByVal sender As Object, ByVal e As EventArgs) Handles MnuSuperSales.Click
        OpenForm(FrmCrusherSales, NoFlag)
    End Sub

    Public Sub MnuPurchase_Click(ByVal sender As Object, ByVal e As EventArgs) Handles MnuPurchase.Click
        OpenForm(FrmPurchase, VFrmPurchase)
    End Sub

    Public Sub MnuPurchaseProduction_Click(ByVal sender As Object, ByVal e As EventArgs) Handles MnuPurchaseProduction.Click
        OpenForm(FrmPurchaseProduction, VFrmPurchaseProduction)
    End Sub

    Public Sub MnuDailyProduction_Click(ByVal sender As Object, ByVal e As EventArgs) Handles MnuDailyProduction.Click
        OpenForm(FrmDailyProduction, VFrmDailyProduction)
    End Sub

    Public Sub MnuVehicleTrans_Click(ByVal sender As Object, ByVal e As EventArgs) Handles MnuVehicleTrans.Click
        OpenForm(FrmVehicleTrans, VFrmVehicleTrans)
    End Sub

    Public Sub MnuDieselOilExpenses_Click(ByVal sender As Object, ByVal e As EventArgs) Handles MnuDieselOilExpenses.Click
        ' The DieselOilExpenses form is opened with NoFlag, so it is shown on every click.
        OpenForm(DieselOilExpenses, NoFlag)
    End Sub

    Public Sub MnuDieselPurchase_Click(ByVal sender As Object, ByVal e As EventArgs) Handles MnuDieselPurchase.Click
        OpenForm(FrmDieselPurchaseAndDistribution, VFrmDieselPurchaseAndDistribution)
    End Sub

    Public Sub MnuDieselIssue_Click(ByVal sender As Object, ByVal e As EventArgs) Handles MnuDieselIssue.Click
        OpenForm(FrmDieselIssue, VFrmDieselIssue)
    End Sub

    Public Sub MnuBarrelToEquipMent_Click(ByVal sender As Object, ByVal e As EventArgs) Handles MnuBarrelToEquipMent.Click
        OpenForm(FrmBarrelToEquipMent, VFrmBarrelToEquipMent)
    End Sub

    Public Sub MnuTravelsOrder_Click(ByVal sender As Object, ByVal e As EventArgs) Handles MnuTravelsOrder.Click
        OpenForm(FrmTravelsOrder, NoFlag)
    End Sub

    Public Sub MnuTravelsSlip_Click(ByVal sender As Object, ByVal e As EventArgs) Handles MnuTravelsSlip.Click
        OpenForm(FrmTravelsSlip, NoFlag)
    End Sub

    Public Sub MnuVehicleLogBook_Click(ByVal sender As Object, ByVal e As EventArgs) Handles MnuVehicleLogBook.Click
        OpenForm(FrmVehicleLogBook, VFrmVehicleLogBook)
    End Sub

    Public Sub MnuLoadBook_Click(ByVal sender As Object, ByVal e As EventArgs) Handles MnuLoadBook.Click
        OpenForm(FrmLoadBook, NoFlag)
    End Sub

    Public Sub MnuEntryPass_Click(ByVal sender As Object, ByVal e As EventArgs) Handles MnuEntryPass.Click
        OpenForm(FrmEntryPass, VFrmEntryPass)
    End Sub

    Public Sub MnuGatePass_Click(ByVal sender As Object, ByVal e As EventArgs) Handles MnuGatePass.Click
        OpenForm(FrmGatePass, VFrmGatePass)
    End Sub

    Public Sub MnuGate_Click(ByVal sender As Object, ByVal e As EventArgs) Handles MnuGate.Click
        OpenForm(FrmGate, VFrmGate)
    End Sub

    Public Sub MnuVoucher_Click(ByVal sender As Object, ByVal e As EventArgs) Handles MnuVoucher.Click
        OpenForm(FrmVoucher, VFrmVoucher)
    End Sub

    Public Sub MnuSalesOTPAdjt_Click(ByVal sender As Object, ByVal e As EventArgs) Handles MnuSalesOTPAdjt.Click
        OpenForm(FrmSalesOTPAdjt, VFrmSalesOTPAdjt)
    End Sub

    Public Sub MnuAuthentication_Click(ByVal sender As Object, ByVal e As EventArgs) Handles MnuAuthentication.Click
        OpenForm(FrmAuthentication, VFrmAuthentication)
    End Sub

    Public Sub MnuDeliverySalesFile_Click(ByVal sender As Object, ByVal e As EventArgs) Handles MnuDeliverySalesFile.Click
        OpenForm(FrmDeliverySalesFile, VFrmDeliverySalesFile)
    End Sub

    Public Sub MnuVehicleRemainder_Click(ByVal sender As Object, ByVal e As EventArgs) Handles MnuVehicleRemainder.Click
        OpenForm(FrmVehicleRemainder, VFrmVehicleRemainder)
    End Sub

    Public Sub MnuDaySummary_Click(ByVal sender As Object, ByVal e As EventArgs) Handles MnuDaySummary.Click
        OpenForm(FrmDaySummary, VFrmDaySummary)
    End Sub

    Public Sub MnuDayReport_Click(ByVal sender As Object, ByVal e As EventArgs) Handles MnuDayReport.Click
        OpenForm(FrmDayRep, VFrmDayRep)
    End Sub

    Public Sub MnuMonthlyReport_Click(ByVal sender As Object, ByVal e As EventArgs) Handles MnuMonthlyReport.Click
        OpenForm(FrmMonthlyReport, VFrmMonthlyReport)
    End Sub

    Public Sub MnuMonthlyRegister_Click(ByVal sender As Object, ByVal e As EventArgs) Handles MnuMonthlyRegister.Click
        OpenForm(FrmMonthlyRegister, VFrmMonthlyRegister)
    End Sub

    Public Sub MnuSalesRegister_Click(ByVal sender As Object, ByVal e As EventArgs) Handles MnuSalesRegister.Click
        ' The sales register item opens FrmSalesRegisterQ but records its first opening in
        ' VFrmSalesRegister.
        OpenForm(FrmSalesRegisterQ, VFrmSalesRegister)
    End Sub

    Public Sub MnuSalesCompareReport_Click(ByVal sender As Object, ByVal e As EventArgs) Handles MnuSalesCompareReport.Click
        OpenForm(FrmSalesCompareReport, VFrmSalesCompareReport)
    End Sub

    Public Sub MnuPartyStatement_Click(ByVal sender As Object, ByVal e As EventArgs) Handles MnuPartyStatement.Click
        OpenForm(FrmStatement, VFrmStatement)
    End Sub

    Public Sub MnuPartyDetails_Click(ByVal sender As Object, ByVal e As EventArgs) Handles MnuPartyDetails.Click
        OpenForm(FrmPartyDetails, VFrmPartyDetails)
    End Sub

    Public Sub MnuMareting_Click(ByVal sender As Object, ByVal e As EventArgs) Handles MnuMareting.Click
        OpenForm(FrmMareting, VFrmMareting)
    End Sub

    Public Sub MnuTaxShow_Click(ByVal sender As Object, ByVal e As EventArgs) Handles MnuTaxShow.Click
        OpenForm(FrmTaxShow, VFrmTaxShow)
    End Sub

    Public Sub MnuDriversAccount_Click(ByVal sender As Object, ByVal e As EventArgs) Handles MnuDriversAccount.Click
        OpenForm(FrmDriversAccount, VFrmDriversAccount)
    End Sub

    Public Sub MnuLoanReport_Click(ByVal sender As Object, ByVal e As EventArgs) Handles MnuLoanReport.Click
        OpenForm(FrmLoanReport, VFrmLoanReport)
    End Sub

    Public Sub MnuStockReport_Click(ByVal sender As Object, ByVal e As EventArgs) Handles MnuStockReport.Click
        OpenForm(FrmStockReport, VFrmStockReport)
    End Sub

    Public Sub MnuDieselReport_Click(ByVal sender As Object, ByVal e As EventArgs) Handles MnuDieselReport.Click
        OpenForm(FrmDieselReport, VFrmDieselReport)
    End Sub

    Public Sub MnuExplosiveReport_Click(ByVal sender As Object, ByVal e As EventArgs) Handles MnuExplosiveReport.Click
        OpenForm(FrmExplosiveReport, VFrmExplosiveReport)
    End Sub

    Public Sub MnuEquipmentsReport_Click(ByVal sender As Object, ByVal e As EventArgs) Handles MnuEquipmentsReport.Click
        ' Four company codes, compared trimmed and upper-cased, get FrmEquipmentReportS with its
        ' own flag VFrmEquipmentsReports. Any other code, for example "SRR83", gets
        ' FrmEquipmentsReport. Each variant's opening is tracked separately, so switching codes
        ' within a session shows the other form fresh.
        If UCase(Trim(compcode)) = "SRR80" Or UCase(Trim(compcode)) = "SRR81" Or UCase(Trim(compcode)) = "SRR82" Or UCase(Trim(compcode)) = "SRRAP" Then
            OpenForm(FrmEquipmentReportS, VFrmEquipmentsReports)
        Else
            OpenForm(FrmEquipmentsReport, VFrmEquipmentsReport)
        End If
    End Sub

    Public Sub MnuVehicleProfitLoss_Click(ByVal sender As Object, ByVal e As EventArgs) Handles MnuVehicleProfitLoss.Click
        ' Vehicle profit and loss uses NoFlag, while the separate VehiclePL item below keeps its
        ' own VFrmVehiclePL flag.
        OpenForm(FrmVehicleProfitLoss, NoFlag)
    End Sub

    Public Sub MnuVehiclePL_Click(ByVal sender As Object, ByVal e As EventArgs) Handles MnuVehiclePL.Click
        OpenForm(FrmVehiclePL, VFrmVehiclePL)
    End Sub

    Public Sub MnuVehiclePaymentReport_Click(ByVal sender As Object, ByVal e As EventArgs) Handles MnuVehiclePaymentReport.Click
        OpenForm(FrmVehiclePaymentReport, VFrmVehiclePaymentReport)
    End Sub

    Public Sub MnuCellActivationReport_Click(ByVal sender As Object, ByVal e As EventArgs) Handles MnuCellActivationReport.Click
        ' The cell activation report, the last item, also uses NoFlag and is shown again on each
        ' click.
        OpenForm(FrmCellActivationReport, NoFlag)
    End Sub
End Class
