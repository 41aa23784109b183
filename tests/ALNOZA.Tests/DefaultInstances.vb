''' <summary>
''' The program's default form instances (My.Forms of ALNOZA), so that tests name a form as the program does.
''' </summary>
Public Module DefaultInstances
    ''' <summary>
    ''' Exposes each form's default instance, as the program's My.MyProject.Forms holds it, through
    ''' read-only module properties, so tests can write a bare form name the way the program's own
    ''' code does. Each getter only forwards to that shared collection, so a test and the program
    ''' code it drives see the same object per form type. No getter caches anything itself. State a
    ''' test leaves on a form stays there for the next test, which is one reason the test assembly
    ''' turns off xUnit's test parallelization.
    ''' </summary>
    Public ReadOnly Property DieselOilExpenses As ALNOZA.DieselOilExpenses
        Get
            ' In Visual Basic's My.Forms, reading a form property builds the form when there is
            ' none yet or the last one was disposed. The first read here therefore runs the form's
            ' constructor and InitializeComponent, and later reads return that same object.
            Return ALNOZA.My.MyProject.Forms.DieselOilExpenses
        End Get
    End Property
    ''' <summary>
    ''' The return type is written ALNOZA.FrmAuthentication because inside this module the bare name
    ''' would mean this property, not the form class. The same holds for every property below, since
    ''' each property's name equals its form type's name.
    ''' </summary>
    Public ReadOnly Property FrmAuthentication As ALNOZA.FrmAuthentication
        Get
            Return ALNOZA.My.MyProject.Forms.FrmAuthentication
        End Get
    End Property
    Public ReadOnly Property FrmBarrelToEquipMent As ALNOZA.FrmBarrelToEquipMent
        Get
            Return ALNOZA.My.MyProject.Forms.FrmBarrelToEquipMent
        End Get
    End Property
    Public ReadOnly Property FrmCellActivationReport As ALNOZA.FrmCellActivationReport
        Get
            Return ALNOZA.My.MyProject.Forms.FrmCellActivationReport
        End Get
    End Property
    Public ReadOnly Property FrmCrusherSales As ALNOZA.FrmCrusherSales
        Get
            Return ALNOZA.My.MyProject.Forms.FrmCrusherSales
        End Get
    End Property
    Public ReadOnly Property FrmDailyProduction As ALNOZA.FrmDailyProduction
        Get
            Return ALNOZA.My.MyProject.Forms.FrmDailyProduction
        End Get
    End Property
    Public ReadOnly Property FrmDataReceive As ALNOZA.FrmDataReceive
        Get
            Return ALNOZA.My.MyProject.Forms.FrmDataReceive
        End Get
    End Property
    Public ReadOnly Property FrmDateChange As ALNOZA.FrmDateChange
        Get
            Return ALNOZA.My.MyProject.Forms.FrmDateChange
        End Get
    End Property
    Public ReadOnly Property FrmDayRep As ALNOZA.FrmDayRep
        Get
            Return ALNOZA.My.MyProject.Forms.FrmDayRep
        End Get
    End Property
    Public ReadOnly Property FrmDaySummary As ALNOZA.FrmDaySummary
        Get
            Return ALNOZA.My.MyProject.Forms.FrmDaySummary
        End Get
    End Property
    ''' <summary>
    ''' Code of this form reaches the capture functions of Win32Declarations, whose handle counter
    ''' and set of open windows are module-level and never reset. The counter starts at &amp;H1000
    ''' and grows by 4 before each handle is handed out, so the first window is 4100 and the next
    ''' 4104, and the numbers keep rising across tests in one run. SendMessage to a live handle
    ''' answers 1, and after DestroyWindow the same handle answers 0.
    ''' </summary>
    Public ReadOnly Property FrmDeliverySalesFile As ALNOZA.FrmDeliverySalesFile
        Get
            Return ALNOZA.My.MyProject.Forms.FrmDeliverySalesFile
        End Get
    End Property
    Public ReadOnly Property FrmDieselIssue As ALNOZA.FrmDieselIssue
        Get
            Return ALNOZA.My.MyProject.Forms.FrmDieselIssue
        End Get
    End Property
    Public ReadOnly Property FrmDieselPurchaseAndDistribution As ALNOZA.FrmDieselPurchaseAndDistribution
        Get
            Return ALNOZA.My.MyProject.Forms.FrmDieselPurchaseAndDistribution
        End Get
    End Property
    Public ReadOnly Property FrmDieselReport As ALNOZA.FrmDieselReport
        Get
            Return ALNOZA.My.MyProject.Forms.FrmDieselReport
        End Get
    End Property
    Public ReadOnly Property FrmDOPRateMaster As ALNOZA.FrmDOPRateMaster
        Get
            Return ALNOZA.My.MyProject.Forms.FrmDOPRateMaster
        End Get
    End Property
    Public ReadOnly Property FrmDriversAccount As ALNOZA.FrmDriversAccount
        Get
            Return ALNOZA.My.MyProject.Forms.FrmDriversAccount
        End Get
    End Property
    Public ReadOnly Property FrmEntryPass As ALNOZA.FrmEntryPass
        Get
            Return ALNOZA.My.MyProject.Forms.FrmEntryPass
        End Get
    End Property
    Public ReadOnly Property FrmEquipmentReportS As ALNOZA.FrmEquipmentReportS
        Get
            Return ALNOZA.My.MyProject.Forms.FrmEquipmentReportS
        End Get
    End Property
    Public ReadOnly Property FrmEquipmentsReport As ALNOZA.FrmEquipmentsReport
        Get
            Return ALNOZA.My.MyProject.Forms.FrmEquipmentsReport
        End Get
    End Property
    Public ReadOnly Property FrmExplosiveReport As ALNOZA.FrmExplosiveReport
        Get
            Return ALNOZA.My.MyProject.Forms.FrmExplosiveReport
        End Get
    End Property
    ''' <summary>
    ''' This form's load code calls VB6.Support's PixelsToTwips functions. The screen DPI is read
    ''' once and then kept; it falls back to 96 when it cannot be read or reads as zero. So at 96
    ''' DPI a width of 100 pixels becomes 100 × 1440 / 96 = 1500 twips, whatever later tests do.
    ''' </summary>
    Public ReadOnly Property FrmFinanceLoanMaster As ALNOZA.FrmFinanceLoanMaster
        Get
            Return ALNOZA.My.MyProject.Forms.FrmFinanceLoanMaster
        End Get
    End Property
    Public ReadOnly Property FrmGate As ALNOZA.FrmGate
        Get
            Return ALNOZA.My.MyProject.Forms.FrmGate
        End Get
    End Property
    Public ReadOnly Property FrmGatePass As ALNOZA.FrmGatePass
        Get
            Return ALNOZA.My.MyProject.Forms.FrmGatePass
        End Get
    End Property
    Public ReadOnly Property FrmHelp As ALNOZA.FrmHelp
        Get
            Return ALNOZA.My.MyProject.Forms.FrmHelp
        End Get
    End Property
    Public ReadOnly Property FrmLoadBook As ALNOZA.FrmLoadBook
        Get
            Return ALNOZA.My.MyProject.Forms.FrmLoadBook
        End Get
    End Property
    Public ReadOnly Property FrmLoanReport As ALNOZA.FrmLoanReport
        Get
            Return ALNOZA.My.MyProject.Forms.FrmLoanReport
        End Get
    End Property
    Public ReadOnly Property FrmMareting As ALNOZA.FrmMareting
        Get
            Return ALNOZA.My.MyProject.Forms.FrmMareting
        End Get
    End Property
    Public ReadOnly Property FrmMasterImport As ALNOZA.FrmMasterImport
        Get
            Return ALNOZA.My.MyProject.Forms.FrmMasterImport
        End Get
    End Property
    Public ReadOnly Property FrmMeterialRateMaster As ALNOZA.FrmMeterialRateMaster
        Get
            Return ALNOZA.My.MyProject.Forms.FrmMeterialRateMaster
        End Get
    End Property
    Public ReadOnly Property FrmMeterialSalesControl As ALNOZA.FrmMeterialSalesControl
        Get
            Return ALNOZA.My.MyProject.Forms.FrmMeterialSalesControl
        End Get
    End Property
    Public ReadOnly Property FrmMonthlyRegister As ALNOZA.FrmMonthlyRegister
        Get
            Return ALNOZA.My.MyProject.Forms.FrmMonthlyRegister
        End Get
    End Property
    Public ReadOnly Property FrmMonthlyReport As ALNOZA.FrmMonthlyReport
        Get
            Return ALNOZA.My.MyProject.Forms.FrmMonthlyReport
        End Get
    End Property
    Public ReadOnly Property FrmMsgBox As ALNOZA.FrmMsgBox
        Get
            Return ALNOZA.My.MyProject.Forms.FrmMsgBox
        End Get
    End Property
    ''' <summary>
    ''' frmOperator keeps its lower-case first letter as the program names it. Visual Basic names
    ''' ignore case, so a test may write either spelling and reach the same property.
    ''' </summary>
    Public ReadOnly Property frmOperator As ALNOZA.frmOperator
        Get
            Return ALNOZA.My.MyProject.Forms.frmOperator
        End Get
    End Property
    Public ReadOnly Property FrmOTPSettings As ALNOZA.FrmOTPSettings
        Get
            Return ALNOZA.My.MyProject.Forms.FrmOTPSettings
        End Get
    End Property
    Public ReadOnly Property FrmPartyDetails As ALNOZA.FrmPartyDetails
        Get
            Return ALNOZA.My.MyProject.Forms.FrmPartyDetails
        End Get
    End Property
    Public ReadOnly Property FrmPartyMarketting As ALNOZA.FrmPartyMarketting
        Get
            Return ALNOZA.My.MyProject.Forms.FrmPartyMarketting
        End Get
    End Property
    Public ReadOnly Property FrmPurchase As ALNOZA.FrmPurchase
        Get
            Return ALNOZA.My.MyProject.Forms.FrmPurchase
        End Get
    End Property
    Public ReadOnly Property FrmPurchaseProduction As ALNOZA.FrmPurchaseProduction
        Get
            Return ALNOZA.My.MyProject.Forms.FrmPurchaseProduction
        End Get
    End Property
    Public ReadOnly Property FrmPurchaseRateMaster As ALNOZA.FrmPurchaseRateMaster
        Get
            Return ALNOZA.My.MyProject.Forms.FrmPurchaseRateMaster
        End Get
    End Property
    ''' <summary>
    ''' My.Forms refuses to build a form whose own constructor reads that form's default instance,
    ''' throwing instead of recursing. Such an error surfaces at the first read of a property here,
    ''' not later in the test.
    ''' </summary>
    Public ReadOnly Property FrmRateCreditControl As ALNOZA.FrmRateCreditControl
        Get
            Return ALNOZA.My.MyProject.Forms.FrmRateCreditControl
        End Get
    End Property
    Public ReadOnly Property FrmRateCreditControlDeliverySales As ALNOZA.FrmRateCreditControlDeliverySales
        Get
            Return ALNOZA.My.MyProject.Forms.FrmRateCreditControlDeliverySales
        End Get
    End Property
    Public ReadOnly Property FrmRateMasterAll As ALNOZA.FrmRateMasterAll
        Get
            Return ALNOZA.My.MyProject.Forms.FrmRateMasterAll
        End Get
    End Property
    Public ReadOnly Property FrmSalesCompareReport As ALNOZA.FrmSalesCompareReport
        Get
            Return ALNOZA.My.MyProject.Forms.FrmSalesCompareReport
        End Get
    End Property
    Public ReadOnly Property FrmSalesOTPAdjt As ALNOZA.FrmSalesOTPAdjt
        Get
            Return ALNOZA.My.MyProject.Forms.FrmSalesOTPAdjt
        End Get
    End Property
    Public ReadOnly Property FrmSalesRegisterQ As ALNOZA.FrmSalesRegisterQ
        Get
            Return ALNOZA.My.MyProject.Forms.FrmSalesRegisterQ
        End Get
    End Property
    Public ReadOnly Property FrmSecurity As ALNOZA.FrmSecurity
        Get
            Return ALNOZA.My.MyProject.Forms.FrmSecurity
        End Get
    End Property
    Public ReadOnly Property frmSKSUNMAIN As ALNOZA.frmSKSUNMAIN
        Get
            Return ALNOZA.My.MyProject.Forms.frmSKSUNMAIN
        End Get
    End Property
    Public ReadOnly Property FrmStatement As ALNOZA.FrmStatement
        Get
            Return ALNOZA.My.MyProject.Forms.FrmStatement
        End Get
    End Property
    Public ReadOnly Property FrmStockReport As ALNOZA.FrmStockReport
        Get
            Return ALNOZA.My.MyProject.Forms.FrmStockReport
        End Get
    End Property
    Public ReadOnly Property FrmSubDivisionRateMaster As ALNOZA.FrmSubDivisionRateMaster
        Get
            Return ALNOZA.My.MyProject.Forms.FrmSubDivisionRateMaster
        End Get
    End Property
    Public ReadOnly Property FrmTaxShow As ALNOZA.FrmTaxShow
        Get
            Return ALNOZA.My.MyProject.Forms.FrmTaxShow
        End Get
    End Property
    Public ReadOnly Property FrmTravelsOrder As ALNOZA.FrmTravelsOrder
        Get
            Return ALNOZA.My.MyProject.Forms.FrmTravelsOrder
        End Get
    End Property
    Public ReadOnly Property FrmTravelsSlip As ALNOZA.FrmTravelsSlip
        Get
            Return ALNOZA.My.MyProject.Forms.FrmTravelsSlip
        End Get
    End Property
    Public ReadOnly Property FrmVehicleLogBook As ALNOZA.FrmVehicleLogBook
        Get
            Return ALNOZA.My.MyProject.Forms.FrmVehicleLogBook
        End Get
    End Property
    Public ReadOnly Property FrmVehicleMilage As ALNOZA.FrmVehicleMilage
        Get
            Return ALNOZA.My.MyProject.Forms.FrmVehicleMilage
        End Get
    End Property
    Public ReadOnly Property FrmVehiclePaymentReport As ALNOZA.FrmVehiclePaymentReport
        Get
            Return ALNOZA.My.MyProject.Forms.FrmVehiclePaymentReport
        End Get
    End Property
    Public ReadOnly Property FrmVehiclePL As ALNOZA.FrmVehiclePL
        Get
            Return ALNOZA.My.MyProject.Forms.FrmVehiclePL
        End Get
    End Property
    Public ReadOnly Property FrmVehicleProfitLoss As ALNOZA.FrmVehicleProfitLoss
        Get
            Return ALNOZA.My.MyProject.Forms.FrmVehicleProfitLoss
        End Get
    End Property
    Public ReadOnly Property FrmVehicleRateMaster As ALNOZA.FrmVehicleRateMaster
        Get
            Return ALNOZA.My.MyProject.Forms.FrmVehicleRateMaster
        End Get
    End Property
    Public ReadOnly Property FrmVehicleRemainder As ALNOZA.FrmVehicleRemainder
        Get
            Return ALNOZA.My.MyProject.Forms.FrmVehicleRemainder
        End Get
    End Property
    Public ReadOnly Property FrmVehicleTrans As ALNOZA.FrmVehicleTrans
        Get
            Return ALNOZA.My.MyProject.Forms.FrmVehicleTrans
        End Get
    End Property
    ''' <summary>
    ''' My.MyProject.Forms is held per thread. Test code that runs on another thread, such as inside
    ''' a Task, therefore reads different form objects there than on the thread that made them.
    ''' </summary>
    Public ReadOnly Property FrmVoucher As ALNOZA.FrmVoucher
        Get
            Return ALNOZA.My.MyProject.Forms.FrmVoucher
        End Get
    End Property
    ''' <summary>
    ''' My.Forms replaces a disposed default instance. So a test that disposes MainForm, or any form
    ''' here, and then reads the property again gets a new form with its designer values. A local
    ''' reference kept from before still points at the disposed object.
    ''' </summary>
    Public ReadOnly Property MainForm As ALNOZA.MainForm
        Get
            Return ALNOZA.My.MyProject.Forms.MainForm
        End Get
    End Property
    Public ReadOnly Property RepBranchIssueReport As ALNOZA.RepBranchIssueReport
        Get
            Return ALNOZA.My.MyProject.Forms.RepBranchIssueReport
        End Get
    End Property
    Public ReadOnly Property RepPurchase As ALNOZA.RepPurchase
        Get
            Return ALNOZA.My.MyProject.Forms.RepPurchase
        End Get
    End Property
    Public ReadOnly Property RepStockReport As ALNOZA.RepStockReport
        Get
            Return ALNOZA.My.MyProject.Forms.RepStockReport
        End Get
    End Property
End Module
