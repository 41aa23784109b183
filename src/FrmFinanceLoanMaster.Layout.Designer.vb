Partial Class FrmFinanceLoanMaster
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim DataGridViewCellStyle15 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle16 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FrmFinanceLoanMaster))
        Me.DataProduct = New System.Windows.Forms.DataGridView
        Me.Label40 = New System.Windows.Forms.Label
        Me.TxtBillRatePerHrs = New System.Windows.Forms.TextBox
        Me.TxtRatePerHrs = New System.Windows.Forms.TextBox
        Me.Label42 = New System.Windows.Forms.Label
        Me.Label39 = New System.Windows.Forms.Label
        Me.TxtIntAmt = New System.Windows.Forms.TextBox
        Me.Label38 = New System.Windows.Forms.Label
        Me.TxtPermitAmt = New System.Windows.Forms.TextBox
        Me.Label37 = New System.Windows.Forms.Label
        Me.TxtFcAmt = New System.Windows.Forms.TextBox
        Me.CboInsuranceCompany = New System.Windows.Forms.ComboBox
        Me.DtpRoadTaxRemainder = New System.Windows.Forms.DateTimePicker
        Me.Label34 = New System.Windows.Forms.Label
        Me.DtpRoadTax = New System.Windows.Forms.DateTimePicker
        Me.Label35 = New System.Windows.Forms.Label
        Me.TxtRegisterNo = New System.Windows.Forms.TextBox
        Me.LstAdd = New System.Windows.Forms.ListView
        Me.CboPlace = New System.Windows.Forms.ComboBox
        Me.DateTimePicker2 = New System.Windows.Forms.DateTimePicker
        Me.Label2 = New System.Windows.Forms.Label
        Me.SKPrint = New System.Drawing.Printing.PrintDocument
        Me.PhotoPicture = New System.Windows.Forms.PictureBox
        Me.PhotoPicture1 = New System.Windows.Forms.PictureBox
        Me.Label28 = New System.Windows.Forms.Label
        Me.CmdAdd = New System.Windows.Forms.Button
        Me.cmbOwner = New System.Windows.Forms.ComboBox
        Me.CmdDelete = New System.Windows.Forms.Button
        Me.DateTimePicker1 = New System.Windows.Forms.DateTimePicker
        Me.CmdExit = New System.Windows.Forms.Button
        Me.SKOpenFileDialog = New System.Windows.Forms.OpenFileDialog
        Me.cmdMain = New System.Windows.Forms.Button
        Me.SKSaveFileDialog = New System.Windows.Forms.SaveFileDialog
        Me.Label20 = New System.Windows.Forms.Label
        Me.GroupBox4 = New System.Windows.Forms.GroupBox
        Me.LblReport = New System.Windows.Forms.Label
        Me.LinkLblClear = New System.Windows.Forms.Label
        Me.LblExit = New System.Windows.Forms.Label
        Me.LblView = New System.Windows.Forms.Label
        Me.LblDelete = New System.Windows.Forms.Label
        Me.LblEdit = New System.Windows.Forms.Label
        Me.LblSave = New System.Windows.Forms.Label
        Me.LblAdd = New System.Windows.Forms.Label
        Me.CmdSave = New System.Windows.Forms.Button
        Me.CmdView = New System.Windows.Forms.Button
        Me.CmdEdit = New System.Windows.Forms.Button
        Me.DtpInsRemainder = New System.Windows.Forms.DateTimePicker
        Me.DtpFCRemainder = New System.Windows.Forms.DateTimePicker
        Me.TxtPictPath = New System.Windows.Forms.TextBox
        Me.DtpPermitRemainder = New System.Windows.Forms.DateTimePicker
        Me.DtpPermitDate = New System.Windows.Forms.DateTimePicker
        Me.Label27 = New System.Windows.Forms.Label
        Me.Label26 = New System.Windows.Forms.Label
        Me.TxtKeyNo = New System.Windows.Forms.TextBox
        Me.Label19 = New System.Windows.Forms.Label
        Me.Label25 = New System.Windows.Forms.Label
        Me.LblArea = New System.Windows.Forms.Label
        Me.LblCellNo = New System.Windows.Forms.Label
        Me.LblCity = New System.Windows.Forms.Label
        Me.SKPrintDialog = New System.Windows.Forms.PrintDialog
        Me.TxtChasisNo = New System.Windows.Forms.TextBox
        Me.TxtEngineNo = New System.Windows.Forms.TextBox
        Me.Label23 = New System.Windows.Forms.Label
        Me.TxtModel = New System.Windows.Forms.TextBox
        Me.Label22 = New System.Windows.Forms.Label
        Me.TxtInsAmount = New System.Windows.Forms.TextBox
        Me.DtpFCDate = New System.Windows.Forms.DateTimePicker
        Me.Label21 = New System.Windows.Forms.Label
        Me.DtpInsDate = New System.Windows.Forms.DateTimePicker
        Me.Label15 = New System.Windows.Forms.Label
        Me.Label14 = New System.Windows.Forms.Label
        Me.TxtRoadTaxAmt = New System.Windows.Forms.TextBox
        Me.TxtFirstDue = New System.Windows.Forms.TextBox
        Me.DtpAgreementDate = New System.Windows.Forms.DateTimePicker
        Me.Label11 = New System.Windows.Forms.Label
        Me.LstAddress = New System.Windows.Forms.ListView
        Me.Label8 = New System.Windows.Forms.Label
        Me.TxtDueAmount = New System.Windows.Forms.TextBox
        Me.TxtDue = New System.Windows.Forms.TextBox
        Me.Label9 = New System.Windows.Forms.Label
        Me.Label6 = New System.Windows.Forms.Label
        Me.TxtFinInterest = New System.Windows.Forms.TextBox
        Me.TxtFinAmount = New System.Windows.Forms.TextBox
        Me.Label7 = New System.Windows.Forms.Label
        Me.Label4 = New System.Windows.Forms.Label
        Me.cmdFile = New System.Windows.Forms.Button
        Me.cmdSnap = New System.Windows.Forms.Button
        Me.cmdphotoclear = New System.Windows.Forms.Button
        Me.lblSubcode = New System.Windows.Forms.Label
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.DtpEMIDate = New System.Windows.Forms.DateTimePicker
        Me.Label53 = New System.Windows.Forms.Label
        Me.DtpLoanEndDate = New System.Windows.Forms.DateTimePicker
        Me.Label52 = New System.Windows.Forms.Label
        Me.DtpLoanStartDate = New System.Windows.Forms.DateTimePicker
        Me.Label51 = New System.Windows.Forms.Label
        Me.TxtTotalFinance = New System.Windows.Forms.TextBox
        Me.Label50 = New System.Windows.Forms.Label
        Me.TxtInitialPer = New System.Windows.Forms.TextBox
        Me.TxtInitialAmount = New System.Windows.Forms.TextBox
        Me.Label48 = New System.Windows.Forms.Label
        Me.TxtDepAmt = New System.Windows.Forms.TextBox
        Me.CmbFinancier = New System.Windows.Forms.ComboBox
        Me.Label3 = New System.Windows.Forms.Label
        Me.CmbParty = New System.Windows.Forms.ComboBox
        Me.Label1 = New System.Windows.Forms.Label
        Me.TxtInvoiceAmount = New System.Windows.Forms.TextBox
        Me.Label18 = New System.Windows.Forms.Label
        Me.CboProduct = New System.Windows.Forms.ComboBox
        Me.Panel2 = New System.Windows.Forms.Panel
        Me.cmdCamara = New System.Windows.Forms.Button
        Me.cmdCloseCamara = New System.Windows.Forms.Button
        Me.TxtVehCode = New System.Windows.Forms.TextBox
        Me.CboActive = New System.Windows.Forms.ComboBox
        Me.Label10 = New System.Windows.Forms.Label
        Me.DtpPurchaseDate = New System.Windows.Forms.DateTimePicker
        Me.TxtInvoiceNo = New System.Windows.Forms.TextBox
        Me.LblAddress = New System.Windows.Forms.Label
        Me.LblSo = New System.Windows.Forms.Label
        Me.TxtUser_Pass = New System.Windows.Forms.TextBox
        Me.Label5 = New System.Windows.Forms.Label
        Me.Label17 = New System.Windows.Forms.Label
        Me.Label29 = New System.Windows.Forms.Label
        Me.Label32 = New System.Windows.Forms.Label
        Me.Label33 = New System.Windows.Forms.Label
        Me.Label36 = New System.Windows.Forms.Label
        Me.Label13 = New System.Windows.Forms.Label
        Me.Label30 = New System.Windows.Forms.Label
        Me.Label31 = New System.Windows.Forms.Label
        Me.Label24 = New System.Windows.Forms.Label
        Me.Label12 = New System.Windows.Forms.Label
        Me.Label41 = New System.Windows.Forms.Label
        Me.Label43 = New System.Windows.Forms.Label
        Me.Label44 = New System.Windows.Forms.Label
        Me.Label49 = New System.Windows.Forms.Label
        Me.ChkOwn = New System.Windows.Forms.CheckBox
        Me.LblCo = New System.Windows.Forms.Label
        Me.CboDivision = New System.Windows.Forms.ComboBox
        Me.CboCategory = New System.Windows.Forms.ComboBox
        Me.Label16 = New System.Windows.Forms.Label
        Me.Label54 = New System.Windows.Forms.Label
        Me.CboCashCounter = New System.Windows.Forms.ComboBox
        Me.Label55 = New System.Windows.Forms.Label
        Me.Label56 = New System.Windows.Forms.Label
        Me.CboBranch = New System.Windows.Forms.ComboBox
        Me.Label57 = New System.Windows.Forms.Label
        Me.cboProject = New System.Windows.Forms.ComboBox
        Me.TxtVehicleNo = New System.Windows.Forms.ComboBox
        Me.DtpValidDate = New System.Windows.Forms.DateTimePicker
        Me.DtpRetdDate = New System.Windows.Forms.DateTimePicker
        Me.LblPhone = New System.Windows.Forms.Label
        Me.TxtPhone = New System.Windows.Forms.TextBox
        Me.LblTrans = New System.Windows.Forms.Label
        Me.LblEmail = New System.Windows.Forms.Label
        Me.SkTimer = New System.Windows.Forms.Timer(Me.components)
        Me.DtpBirthDate = New System.Windows.Forms.DateTimePicker
        Me.TxtEmail = New System.Windows.Forms.TextBox
        Me.FrameView = New System.Windows.Forms.GroupBox
        Me.ChkActive = New System.Windows.Forms.CheckBox
        Me.LblHelp = New System.Windows.Forms.Label
        Me.PanelFind = New System.Windows.Forms.Panel
        Me.CboFind = New System.Windows.Forms.ComboBox
        Me.CboCategoryV = New System.Windows.Forms.ComboBox
        Me.CboProductV = New System.Windows.Forms.ComboBox
        Me.TxtVehNoV = New System.Windows.Forms.TextBox
        Me.Label46 = New System.Windows.Forms.Label
        Me.Label47 = New System.Windows.Forms.Label
        Me.Label45 = New System.Windows.Forms.Label
        Me.Msf = New C1.Win.C1FlexGrid.C1FlexGrid
        CType(Me.DataProduct, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PhotoPicture, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PhotoPicture1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox4.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.Panel2.SuspendLayout()
        Me.FrameView.SuspendLayout()
        Me.PanelFind.SuspendLayout()
        CType(Me.Msf, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'DataProduct
        '
        Me.DataProduct.AllowUserToDeleteRows = False
        DataGridViewCellStyle15.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer))
        DataGridViewCellStyle15.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DataProduct.AlternatingRowsDefaultCellStyle = DataGridViewCellStyle15
        Me.DataProduct.BackgroundColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.DataProduct.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DataProduct.Location = New System.Drawing.Point(3, 57)
        Me.DataProduct.Name = "DataProduct"
        Me.DataProduct.ReadOnly = True
        DataGridViewCellStyle16.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DataProduct.RowsDefaultCellStyle = DataGridViewCellStyle16
        Me.DataProduct.RowTemplate.Height = 24
        Me.DataProduct.Size = New System.Drawing.Size(1000, 524)
        Me.DataProduct.TabIndex = 268
        '
        'Label40
        '
        Me.Label40.AutoSize = True
        Me.Label40.BackColor = System.Drawing.Color.Transparent
        Me.Label40.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label40.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label40.ForeColor = System.Drawing.Color.Black
        Me.Label40.Location = New System.Drawing.Point(266, 222)
        Me.Label40.Name = "Label40"
        Me.Label40.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label40.Size = New System.Drawing.Size(0, 16)
        Me.Label40.TabIndex = 344
        '
        'TxtBillRatePerHrs
        '
        Me.TxtBillRatePerHrs.AcceptsReturn = True
        Me.TxtBillRatePerHrs.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtBillRatePerHrs.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TxtBillRatePerHrs.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtBillRatePerHrs.ForeColor = System.Drawing.SystemColors.WindowText
        Me.TxtBillRatePerHrs.Location = New System.Drawing.Point(1104, 215)
        Me.TxtBillRatePerHrs.MaxLength = 0
        Me.TxtBillRatePerHrs.Name = "TxtBillRatePerHrs"
        Me.TxtBillRatePerHrs.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TxtBillRatePerHrs.Size = New System.Drawing.Size(127, 26)
        Me.TxtBillRatePerHrs.TabIndex = 341
        Me.TxtBillRatePerHrs.Visible = False
        '
        'TxtRatePerHrs
        '
        Me.TxtRatePerHrs.AcceptsReturn = True
        Me.TxtRatePerHrs.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtRatePerHrs.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TxtRatePerHrs.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtRatePerHrs.ForeColor = System.Drawing.SystemColors.WindowText
        Me.TxtRatePerHrs.Location = New System.Drawing.Point(1104, 182)
        Me.TxtRatePerHrs.MaxLength = 0
        Me.TxtRatePerHrs.Name = "TxtRatePerHrs"
        Me.TxtRatePerHrs.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TxtRatePerHrs.Size = New System.Drawing.Size(127, 26)
        Me.TxtRatePerHrs.TabIndex = 339
        Me.TxtRatePerHrs.Visible = False
        '
        'Label42
        '
        Me.Label42.AutoSize = True
        Me.Label42.BackColor = System.Drawing.Color.Transparent
        Me.Label42.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label42.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label42.ForeColor = System.Drawing.Color.Black
        Me.Label42.Location = New System.Drawing.Point(270, 189)
        Me.Label42.Name = "Label42"
        Me.Label42.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label42.Size = New System.Drawing.Size(0, 16)
        Me.Label42.TabIndex = 342
        '
        'Label39
        '
        Me.Label39.AutoSize = True
        Me.Label39.BackColor = System.Drawing.Color.Transparent
        Me.Label39.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label39.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label39.ForeColor = System.Drawing.Color.Blue
        Me.Label39.Location = New System.Drawing.Point(506, 374)
        Me.Label39.Name = "Label39"
        Me.Label39.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label39.Size = New System.Drawing.Size(76, 16)
        Me.Label39.TabIndex = 338
        Me.Label39.Text = "INTEREST"
        '
        'TxtIntAmt
        '
        Me.TxtIntAmt.AcceptsReturn = True
        Me.TxtIntAmt.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtIntAmt.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TxtIntAmt.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtIntAmt.ForeColor = System.Drawing.SystemColors.WindowText
        Me.TxtIntAmt.Location = New System.Drawing.Point(645, 369)
        Me.TxtIntAmt.MaxLength = 0
        Me.TxtIntAmt.Name = "TxtIntAmt"
        Me.TxtIntAmt.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TxtIntAmt.Size = New System.Drawing.Size(358, 26)
        Me.TxtIntAmt.TabIndex = 337
        '
        'Label38
        '
        Me.Label38.AutoSize = True
        Me.Label38.BackColor = System.Drawing.Color.Transparent
        Me.Label38.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label38.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label38.ForeColor = System.Drawing.Color.Blue
        Me.Label38.Location = New System.Drawing.Point(725, 795)
        Me.Label38.Name = "Label38"
        Me.Label38.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label38.Size = New System.Drawing.Size(31, 16)
        Me.Label38.TabIndex = 336
        Me.Label38.Text = "Amt"
        Me.Label38.Visible = False
        '
        'TxtPermitAmt
        '
        Me.TxtPermitAmt.AcceptsReturn = True
        Me.TxtPermitAmt.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtPermitAmt.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TxtPermitAmt.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtPermitAmt.ForeColor = System.Drawing.SystemColors.WindowText
        Me.TxtPermitAmt.Location = New System.Drawing.Point(762, 789)
        Me.TxtPermitAmt.MaxLength = 0
        Me.TxtPermitAmt.Name = "TxtPermitAmt"
        Me.TxtPermitAmt.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TxtPermitAmt.Size = New System.Drawing.Size(127, 26)
        Me.TxtPermitAmt.TabIndex = 335
        Me.TxtPermitAmt.Visible = False
        '
        'Label37
        '
        Me.Label37.AutoSize = True
        Me.Label37.BackColor = System.Drawing.Color.Transparent
        Me.Label37.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label37.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label37.ForeColor = System.Drawing.Color.Blue
        Me.Label37.Location = New System.Drawing.Point(725, 760)
        Me.Label37.Name = "Label37"
        Me.Label37.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label37.Size = New System.Drawing.Size(31, 16)
        Me.Label37.TabIndex = 334
        Me.Label37.Text = "Amt"
        Me.Label37.Visible = False
        '
        'TxtFcAmt
        '
        Me.TxtFcAmt.AcceptsReturn = True
        Me.TxtFcAmt.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtFcAmt.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TxtFcAmt.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtFcAmt.ForeColor = System.Drawing.SystemColors.WindowText
        Me.TxtFcAmt.Location = New System.Drawing.Point(762, 756)
        Me.TxtFcAmt.MaxLength = 0
        Me.TxtFcAmt.Name = "TxtFcAmt"
        Me.TxtFcAmt.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TxtFcAmt.Size = New System.Drawing.Size(127, 26)
        Me.TxtFcAmt.TabIndex = 333
        Me.TxtFcAmt.Visible = False
        '
        'CboInsuranceCompany
        '
        Me.CboInsuranceCompany.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.CboInsuranceCompany.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CboInsuranceCompany.FormattingEnabled = True
        Me.CboInsuranceCompany.Location = New System.Drawing.Point(1119, 469)
        Me.CboInsuranceCompany.Name = "CboInsuranceCompany"
        Me.CboInsuranceCompany.Size = New System.Drawing.Size(532, 28)
        Me.CboInsuranceCompany.Sorted = True
        Me.CboInsuranceCompany.TabIndex = 331
        Me.CboInsuranceCompany.Visible = False
        '
        'DtpRoadTaxRemainder
        '
        Me.DtpRoadTaxRemainder.CalendarMonthBackground = System.Drawing.Color.LightCyan
        Me.DtpRoadTaxRemainder.CalendarTitleForeColor = System.Drawing.Color.LightCyan
        Me.DtpRoadTaxRemainder.Checked = False
        Me.DtpRoadTaxRemainder.CustomFormat = "dd/MMM/yyyy"
        Me.DtpRoadTaxRemainder.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DtpRoadTaxRemainder.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.DtpRoadTaxRemainder.Location = New System.Drawing.Point(578, 723)
        Me.DtpRoadTaxRemainder.Name = "DtpRoadTaxRemainder"
        Me.DtpRoadTaxRemainder.ShowCheckBox = True
        Me.DtpRoadTaxRemainder.Size = New System.Drawing.Size(148, 26)
        Me.DtpRoadTaxRemainder.TabIndex = 329
        Me.DtpRoadTaxRemainder.Visible = False
        '
        'Label34
        '
        Me.Label34.AutoSize = True
        Me.Label34.BackColor = System.Drawing.Color.Transparent
        Me.Label34.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label34.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label34.ForeColor = System.Drawing.Color.Blue
        Me.Label34.Location = New System.Drawing.Point(725, 729)
        Me.Label34.Name = "Label34"
        Me.Label34.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label34.Size = New System.Drawing.Size(31, 16)
        Me.Label34.TabIndex = 328
        Me.Label34.Text = "Amt"
        Me.Label34.Visible = False
        '
        'DtpRoadTax
        '
        Me.DtpRoadTax.CalendarMonthBackground = System.Drawing.Color.LightCyan
        Me.DtpRoadTax.CalendarTitleForeColor = System.Drawing.Color.LightCyan
        Me.DtpRoadTax.Checked = False
        Me.DtpRoadTax.CustomFormat = "dd/MMM/yyyy"
        Me.DtpRoadTax.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DtpRoadTax.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.DtpRoadTax.Location = New System.Drawing.Point(357, 723)
        Me.DtpRoadTax.Name = "DtpRoadTax"
        Me.DtpRoadTax.ShowCheckBox = True
        Me.DtpRoadTax.Size = New System.Drawing.Size(148, 26)
        Me.DtpRoadTax.TabIndex = 327
        Me.DtpRoadTax.Visible = False
        '
        'Label35
        '
        Me.Label35.AutoSize = True
        Me.Label35.BackColor = System.Drawing.Color.Transparent
        Me.Label35.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label35.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label35.ForeColor = System.Drawing.Color.Blue
        Me.Label35.Location = New System.Drawing.Point(505, 729)
        Me.Label35.Name = "Label35"
        Me.Label35.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label35.Size = New System.Drawing.Size(63, 16)
        Me.Label35.TabIndex = 330
        Me.Label35.Text = "Next Due"
        Me.Label35.Visible = False
        '
        'TxtRegisterNo
        '
        Me.TxtRegisterNo.AcceptsReturn = True
        Me.TxtRegisterNo.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtRegisterNo.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TxtRegisterNo.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtRegisterNo.ForeColor = System.Drawing.SystemColors.WindowText
        Me.TxtRegisterNo.Location = New System.Drawing.Point(645, 17)
        Me.TxtRegisterNo.MaxLength = 0
        Me.TxtRegisterNo.Name = "TxtRegisterNo"
        Me.TxtRegisterNo.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TxtRegisterNo.Size = New System.Drawing.Size(358, 26)
        Me.TxtRegisterNo.TabIndex = 325
        '
        'LstAdd
        '
        Me.LstAdd.AllowColumnReorder = True
        Me.LstAdd.AllowDrop = True
        Me.LstAdd.AutoArrange = False
        Me.LstAdd.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.LstAdd.BackgroundImageTiled = True
        Me.LstAdd.Font = New System.Drawing.Font("Courier New", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LstAdd.ForeColor = System.Drawing.Color.Black
        Me.LstAdd.FullRowSelect = True
        Me.LstAdd.GridLines = True
        Me.LstAdd.LabelEdit = True
        Me.LstAdd.Location = New System.Drawing.Point(652, 701)
        Me.LstAdd.MultiSelect = False
        Me.LstAdd.Name = "LstAdd"
        Me.LstAdd.Size = New System.Drawing.Size(218, 253)
        Me.LstAdd.TabIndex = 321
        Me.LstAdd.UseCompatibleStateImageBehavior = False
        Me.LstAdd.View = System.Windows.Forms.View.Details
        Me.LstAdd.Visible = False
        '
        'CboPlace
        '
        Me.CboPlace.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.CboPlace.Cursor = System.Windows.Forms.Cursors.Default
        Me.CboPlace.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CboPlace.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.CboPlace.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CboPlace.ForeColor = System.Drawing.SystemColors.WindowText
        Me.CboPlace.Location = New System.Drawing.Point(652, 667)
        Me.CboPlace.Name = "CboPlace"
        Me.CboPlace.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CboPlace.Size = New System.Drawing.Size(356, 28)
        Me.CboPlace.TabIndex = 320
        Me.CboPlace.Visible = False
        '
        'DateTimePicker2
        '
        Me.DateTimePicker2.CalendarMonthBackground = System.Drawing.Color.LightCyan
        Me.DateTimePicker2.CalendarTitleForeColor = System.Drawing.Color.LightCyan
        Me.DateTimePicker2.CustomFormat = "dd/MMM/yyyy"
        Me.DateTimePicker2.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DateTimePicker2.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.DateTimePicker2.Location = New System.Drawing.Point(719, 690)
        Me.DateTimePicker2.Name = "DateTimePicker2"
        Me.DateTimePicker2.Size = New System.Drawing.Size(114, 26)
        Me.DateTimePicker2.TabIndex = 267
        Me.DateTimePicker2.Visible = False
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.ForeColor = System.Drawing.Color.Blue
        Me.Label2.Location = New System.Drawing.Point(651, 643)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(111, 16)
        Me.Label2.TabIndex = 319
        Me.Label2.Text = "TYRE POSITION"
        Me.Label2.Visible = False
        '
        'PhotoPicture
        '
        Me.PhotoPicture.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.PhotoPicture.Image = CType(resources.GetObject("PhotoPicture.Image"), System.Drawing.Image)
        Me.PhotoPicture.Location = New System.Drawing.Point(876, 701)
        Me.PhotoPicture.Name = "PhotoPicture"
        Me.PhotoPicture.Size = New System.Drawing.Size(132, 148)
        Me.PhotoPicture.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PhotoPicture.TabIndex = 257
        Me.PhotoPicture.TabStop = False
        Me.PhotoPicture.Visible = False
        '
        'PhotoPicture1
        '
        Me.PhotoPicture1.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.PhotoPicture1.Image = CType(resources.GetObject("PhotoPicture1.Image"), System.Drawing.Image)
        Me.PhotoPicture1.Location = New System.Drawing.Point(855, 638)
        Me.PhotoPicture1.Name = "PhotoPicture1"
        Me.PhotoPicture1.Size = New System.Drawing.Size(132, 148)
        Me.PhotoPicture1.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PhotoPicture1.TabIndex = 254
        Me.PhotoPicture1.TabStop = False
        Me.PhotoPicture1.Visible = False
        '
        'Label28
        '
        Me.Label28.AutoSize = True
        Me.Label28.BackColor = System.Drawing.Color.Transparent
        Me.Label28.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label28.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label28.ForeColor = System.Drawing.Color.Blue
        Me.Label28.Location = New System.Drawing.Point(1012, 440)
        Me.Label28.Name = "Label28"
        Me.Label28.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label28.Size = New System.Drawing.Size(86, 16)
        Me.Label28.TabIndex = 307
        Me.Label28.Text = "Owner Name"
        Me.Label28.Visible = False
        '
        'CmdAdd
        '
        Me.CmdAdd.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CmdAdd.AutoEllipsis = True
        Me.CmdAdd.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.CmdAdd.BackColor = System.Drawing.Color.Transparent
        Me.CmdAdd.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.CmdAdd.Cursor = System.Windows.Forms.Cursors.Hand
        Me.CmdAdd.FlatAppearance.BorderColor = System.Drawing.Color.Red
        Me.CmdAdd.FlatAppearance.BorderSize = 0
        Me.CmdAdd.FlatAppearance.CheckedBackColor = System.Drawing.Color.Transparent
        Me.CmdAdd.Font = New System.Drawing.Font("Microsoft Sans Serif", 13.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.World, CType(0, Byte), True)
        Me.CmdAdd.ForeColor = System.Drawing.Color.Red
        Me.CmdAdd.Location = New System.Drawing.Point(-2, 19)
        Me.CmdAdd.Name = "CmdAdd"
        Me.CmdAdd.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CmdAdd.Size = New System.Drawing.Size(83, 10)
        Me.CmdAdd.TabIndex = 1
        Me.CmdAdd.Text = "&Add"
        Me.CmdAdd.UseVisualStyleBackColor = False
        '
        'cmbOwner
        '
        Me.cmbOwner.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.cmbOwner.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbOwner.FormattingEnabled = True
        Me.cmbOwner.Location = New System.Drawing.Point(1119, 434)
        Me.cmbOwner.Name = "cmbOwner"
        Me.cmbOwner.Size = New System.Drawing.Size(532, 28)
        Me.cmbOwner.Sorted = True
        Me.cmbOwner.TabIndex = 306
        Me.cmbOwner.Visible = False
        '
        'CmdDelete
        '
        Me.CmdDelete.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CmdDelete.AutoEllipsis = True
        Me.CmdDelete.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.CmdDelete.BackColor = System.Drawing.Color.Transparent
        Me.CmdDelete.BackgroundImage = CType(resources.GetObject("CmdDelete.BackgroundImage"), System.Drawing.Image)
        Me.CmdDelete.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.CmdDelete.Cursor = System.Windows.Forms.Cursors.Hand
        Me.CmdDelete.FlatAppearance.BorderColor = System.Drawing.Color.Red
        Me.CmdDelete.FlatAppearance.BorderSize = 0
        Me.CmdDelete.FlatAppearance.CheckedBackColor = System.Drawing.Color.Transparent
        Me.CmdDelete.Font = New System.Drawing.Font("Microsoft Sans Serif", 13.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.World, CType(0, Byte), True)
        Me.CmdDelete.ForeColor = System.Drawing.Color.Red
        Me.CmdDelete.Location = New System.Drawing.Point(322, 17)
        Me.CmdDelete.Name = "CmdDelete"
        Me.CmdDelete.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CmdDelete.Size = New System.Drawing.Size(31, 10)
        Me.CmdDelete.TabIndex = 4
        Me.CmdDelete.Text = "&Delete"
        Me.CmdDelete.UseVisualStyleBackColor = False
        '
        'DateTimePicker1
        '
        Me.DateTimePicker1.CalendarMonthBackground = System.Drawing.Color.LightCyan
        Me.DateTimePicker1.CalendarTitleForeColor = System.Drawing.Color.LightCyan
        Me.DateTimePicker1.CustomFormat = "dd/MMM/yyyy"
        Me.DateTimePicker1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DateTimePicker1.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.DateTimePicker1.Location = New System.Drawing.Point(61, 675)
        Me.DateTimePicker1.Name = "DateTimePicker1"
        Me.DateTimePicker1.Size = New System.Drawing.Size(114, 21)
        Me.DateTimePicker1.TabIndex = 295
        Me.DateTimePicker1.Visible = False
        '
        'CmdExit
        '
        Me.CmdExit.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CmdExit.AutoEllipsis = True
        Me.CmdExit.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.CmdExit.BackColor = System.Drawing.Color.Transparent
        Me.CmdExit.BackgroundImage = CType(resources.GetObject("CmdExit.BackgroundImage"), System.Drawing.Image)
        Me.CmdExit.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.CmdExit.Cursor = System.Windows.Forms.Cursors.Hand
        Me.CmdExit.FlatAppearance.BorderColor = System.Drawing.Color.Red
        Me.CmdExit.FlatAppearance.BorderSize = 0
        Me.CmdExit.FlatAppearance.CheckedBackColor = System.Drawing.Color.Transparent
        Me.CmdExit.Font = New System.Drawing.Font("Microsoft Sans Serif", 13.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.World, CType(0, Byte), True)
        Me.CmdExit.ForeColor = System.Drawing.Color.Red
        Me.CmdExit.Location = New System.Drawing.Point(503, 17)
        Me.CmdExit.Name = "CmdExit"
        Me.CmdExit.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CmdExit.Size = New System.Drawing.Size(32, 12)
        Me.CmdExit.TabIndex = 6
        Me.CmdExit.Text = "E&xit"
        Me.CmdExit.UseVisualStyleBackColor = False
        '
        'SKOpenFileDialog
        '
        Me.SKOpenFileDialog.FileName = "OpenFileDialog1"
        '
        'cmdMain
        '
        Me.cmdMain.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdMain.AutoEllipsis = True
        Me.cmdMain.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.cmdMain.BackColor = System.Drawing.Color.Transparent
        Me.cmdMain.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.cmdMain.Cursor = System.Windows.Forms.Cursors.Hand
        Me.cmdMain.FlatAppearance.BorderColor = System.Drawing.Color.Red
        Me.cmdMain.FlatAppearance.BorderSize = 0
        Me.cmdMain.FlatAppearance.CheckedBackColor = System.Drawing.Color.Transparent
        Me.cmdMain.Font = New System.Drawing.Font("Microsoft Sans Serif", 13.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.World, CType(0, Byte), True)
        Me.cmdMain.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.cmdMain.Location = New System.Drawing.Point(109, 8)
        Me.cmdMain.Name = "cmdMain"
        Me.cmdMain.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdMain.Size = New System.Drawing.Size(62, 19)
        Me.cmdMain.TabIndex = 98
        Me.cmdMain.Text = "Main"
        Me.cmdMain.UseVisualStyleBackColor = False
        '
        'Label20
        '
        Me.Label20.AutoSize = True
        Me.Label20.BackColor = System.Drawing.Color.Transparent
        Me.Label20.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label20.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label20.ForeColor = System.Drawing.Color.Black
        Me.Label20.Location = New System.Drawing.Point(32, 650)
        Me.Label20.Name = "Label20"
        Me.Label20.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label20.Size = New System.Drawing.Size(50, 13)
        Me.Label20.TabIndex = 296
        Me.Label20.Text = "Ins_Date"
        Me.Label20.Visible = False
        '
        'GroupBox4
        '
        Me.GroupBox4.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.GroupBox4.BackColor = System.Drawing.Color.Transparent
        Me.GroupBox4.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.GroupBox4.Controls.Add(Me.LblReport)
        Me.GroupBox4.Controls.Add(Me.LinkLblClear)
        Me.GroupBox4.Controls.Add(Me.LblExit)
        Me.GroupBox4.Controls.Add(Me.LblView)
        Me.GroupBox4.Controls.Add(Me.LblDelete)
        Me.GroupBox4.Controls.Add(Me.LblEdit)
        Me.GroupBox4.Controls.Add(Me.LblSave)
        Me.GroupBox4.Controls.Add(Me.LblAdd)
        Me.GroupBox4.Controls.Add(Me.CmdSave)
        Me.GroupBox4.Controls.Add(Me.CmdView)
        Me.GroupBox4.Controls.Add(Me.CmdAdd)
        Me.GroupBox4.Controls.Add(Me.CmdEdit)
        Me.GroupBox4.Controls.Add(Me.CmdDelete)
        Me.GroupBox4.Controls.Add(Me.CmdExit)
        Me.GroupBox4.Controls.Add(Me.cmdMain)
        Me.GroupBox4.Location = New System.Drawing.Point(174, 36)
        Me.GroupBox4.Name = "GroupBox4"
        Me.GroupBox4.Size = New System.Drawing.Size(668, 33)
        Me.GroupBox4.TabIndex = 291
        Me.GroupBox4.TabStop = False
        '
        'LblReport
        '
        Me.LblReport.BackColor = System.Drawing.Color.Transparent
        Me.LblReport.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LblReport.ForeColor = System.Drawing.Color.Blue
        Me.LblReport.Image = CType(resources.GetObject("LblReport.Image"), System.Drawing.Image)
        Me.LblReport.Location = New System.Drawing.Point(570, 7)
        Me.LblReport.Name = "LblReport"
        Me.LblReport.Size = New System.Drawing.Size(93, 23)
        Me.LblReport.TabIndex = 106
        Me.LblReport.Text = "REPORT"
        Me.LblReport.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'LinkLblClear
        '
        Me.LinkLblClear.BackColor = System.Drawing.Color.Transparent
        Me.LinkLblClear.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LinkLblClear.ForeColor = System.Drawing.Color.Blue
        Me.LinkLblClear.Image = CType(resources.GetObject("LinkLblClear.Image"), System.Drawing.Image)
        Me.LinkLblClear.Location = New System.Drawing.Point(190, 7)
        Me.LinkLblClear.Name = "LinkLblClear"
        Me.LinkLblClear.Size = New System.Drawing.Size(93, 23)
        Me.LinkLblClear.TabIndex = 105
        Me.LinkLblClear.Text = "&CLEAR"
        Me.LinkLblClear.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'LblExit
        '
        Me.LblExit.BackColor = System.Drawing.Color.Transparent
        Me.LblExit.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LblExit.ForeColor = System.Drawing.Color.Blue
        Me.LblExit.Image = CType(resources.GetObject("LblExit.Image"), System.Drawing.Image)
        Me.LblExit.Location = New System.Drawing.Point(475, 7)
        Me.LblExit.Name = "LblExit"
        Me.LblExit.Size = New System.Drawing.Size(93, 23)
        Me.LblExit.TabIndex = 104
        Me.LblExit.Text = "E&XIT"
        Me.LblExit.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'LblView
        '
        Me.LblView.BackColor = System.Drawing.Color.Transparent
        Me.LblView.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LblView.ForeColor = System.Drawing.Color.Blue
        Me.LblView.Image = CType(resources.GetObject("LblView.Image"), System.Drawing.Image)
        Me.LblView.Location = New System.Drawing.Point(380, 7)
        Me.LblView.Name = "LblView"
        Me.LblView.Size = New System.Drawing.Size(93, 23)
        Me.LblView.TabIndex = 103
        Me.LblView.Text = "&VIEW"
        Me.LblView.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'LblDelete
        '
        Me.LblDelete.BackColor = System.Drawing.Color.Transparent
        Me.LblDelete.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LblDelete.ForeColor = System.Drawing.Color.Blue
        Me.LblDelete.Image = CType(resources.GetObject("LblDelete.Image"), System.Drawing.Image)
        Me.LblDelete.Location = New System.Drawing.Point(285, 7)
        Me.LblDelete.Name = "LblDelete"
        Me.LblDelete.Size = New System.Drawing.Size(93, 23)
        Me.LblDelete.TabIndex = 102
        Me.LblDelete.Text = "&DELETE"
        Me.LblDelete.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'LblEdit
        '
        Me.LblEdit.BackColor = System.Drawing.Color.Transparent
        Me.LblEdit.Font = New System.Drawing.Font("Monotype Corsiva", 14.25!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Italic), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LblEdit.ForeColor = System.Drawing.SystemColors.ControlText
        Me.LblEdit.Image = CType(resources.GetObject("LblEdit.Image"), System.Drawing.Image)
        Me.LblEdit.Location = New System.Drawing.Point(190, 7)
        Me.LblEdit.Name = "LblEdit"
        Me.LblEdit.Size = New System.Drawing.Size(93, 23)
        Me.LblEdit.TabIndex = 101
        Me.LblEdit.Text = "&Edit"
        Me.LblEdit.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'LblSave
        '
        Me.LblSave.BackColor = System.Drawing.Color.Transparent
        Me.LblSave.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LblSave.ForeColor = System.Drawing.Color.Blue
        Me.LblSave.Image = CType(resources.GetObject("LblSave.Image"), System.Drawing.Image)
        Me.LblSave.Location = New System.Drawing.Point(95, 7)
        Me.LblSave.Name = "LblSave"
        Me.LblSave.Size = New System.Drawing.Size(93, 23)
        Me.LblSave.TabIndex = 100
        Me.LblSave.Text = "&SAVE"
        Me.LblSave.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'LblAdd
        '
        Me.LblAdd.BackColor = System.Drawing.Color.Transparent
        Me.LblAdd.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LblAdd.ForeColor = System.Drawing.Color.Blue
        Me.LblAdd.Image = CType(resources.GetObject("LblAdd.Image"), System.Drawing.Image)
        Me.LblAdd.Location = New System.Drawing.Point(0, 7)
        Me.LblAdd.Name = "LblAdd"
        Me.LblAdd.Size = New System.Drawing.Size(93, 23)
        Me.LblAdd.TabIndex = 99
        Me.LblAdd.Text = "&ADD"
        Me.LblAdd.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'CmdSave
        '
        Me.CmdSave.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CmdSave.AutoEllipsis = True
        Me.CmdSave.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.CmdSave.BackColor = System.Drawing.Color.Transparent
        Me.CmdSave.BackgroundImage = CType(resources.GetObject("CmdSave.BackgroundImage"), System.Drawing.Image)
        Me.CmdSave.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.CmdSave.Cursor = System.Windows.Forms.Cursors.Hand
        Me.CmdSave.Enabled = False
        Me.CmdSave.FlatAppearance.BorderColor = System.Drawing.Color.Red
        Me.CmdSave.FlatAppearance.BorderSize = 0
        Me.CmdSave.FlatAppearance.CheckedBackColor = System.Drawing.Color.Transparent
        Me.CmdSave.Font = New System.Drawing.Font("Microsoft Sans Serif", 13.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.World, CType(0, Byte), True)
        Me.CmdSave.ForeColor = System.Drawing.Color.Red
        Me.CmdSave.Location = New System.Drawing.Point(128, 8)
        Me.CmdSave.Name = "CmdSave"
        Me.CmdSave.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CmdSave.Size = New System.Drawing.Size(37, 19)
        Me.CmdSave.TabIndex = 2
        Me.CmdSave.Text = "&Save"
        Me.CmdSave.UseVisualStyleBackColor = False
        '
        'CmdView
        '
        Me.CmdView.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CmdView.AutoEllipsis = True
        Me.CmdView.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.CmdView.BackColor = System.Drawing.Color.Transparent
        Me.CmdView.BackgroundImage = CType(resources.GetObject("CmdView.BackgroundImage"), System.Drawing.Image)
        Me.CmdView.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.CmdView.Cursor = System.Windows.Forms.Cursors.Hand
        Me.CmdView.FlatAppearance.BorderColor = System.Drawing.Color.Red
        Me.CmdView.FlatAppearance.BorderSize = 0
        Me.CmdView.FlatAppearance.CheckedBackColor = System.Drawing.Color.Transparent
        Me.CmdView.Font = New System.Drawing.Font("Microsoft Sans Serif", 13.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.World, CType(0, Byte), True)
        Me.CmdView.ForeColor = System.Drawing.Color.Red
        Me.CmdView.Location = New System.Drawing.Point(384, 10)
        Me.CmdView.Name = "CmdView"
        Me.CmdView.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CmdView.Size = New System.Drawing.Size(42, 21)
        Me.CmdView.TabIndex = 5
        Me.CmdView.Text = "&View"
        Me.CmdView.UseVisualStyleBackColor = False
        '
        'CmdEdit
        '
        Me.CmdEdit.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CmdEdit.AutoEllipsis = True
        Me.CmdEdit.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.CmdEdit.BackColor = System.Drawing.Color.Transparent
        Me.CmdEdit.BackgroundImage = CType(resources.GetObject("CmdEdit.BackgroundImage"), System.Drawing.Image)
        Me.CmdEdit.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.CmdEdit.Cursor = System.Windows.Forms.Cursors.Hand
        Me.CmdEdit.Enabled = False
        Me.CmdEdit.FlatAppearance.BorderColor = System.Drawing.Color.Red
        Me.CmdEdit.FlatAppearance.BorderSize = 0
        Me.CmdEdit.FlatAppearance.CheckedBackColor = System.Drawing.Color.Transparent
        Me.CmdEdit.Font = New System.Drawing.Font("Microsoft Sans Serif", 13.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.World, CType(0, Byte), True)
        Me.CmdEdit.ForeColor = System.Drawing.Color.Red
        Me.CmdEdit.Location = New System.Drawing.Point(202, 10)
        Me.CmdEdit.Name = "CmdEdit"
        Me.CmdEdit.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CmdEdit.Size = New System.Drawing.Size(55, 10)
        Me.CmdEdit.TabIndex = 3
        Me.CmdEdit.Text = "&Edit"
        Me.CmdEdit.UseVisualStyleBackColor = False
        '
        'DtpInsRemainder
        '
        Me.DtpInsRemainder.CalendarMonthBackground = System.Drawing.Color.LightCyan
        Me.DtpInsRemainder.CalendarTitleForeColor = System.Drawing.Color.LightCyan
        Me.DtpInsRemainder.Checked = False
        Me.DtpInsRemainder.CustomFormat = "dd/MMM/yyyy"
        Me.DtpInsRemainder.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DtpInsRemainder.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.DtpInsRemainder.Location = New System.Drawing.Point(578, 690)
        Me.DtpInsRemainder.Name = "DtpInsRemainder"
        Me.DtpInsRemainder.ShowCheckBox = True
        Me.DtpInsRemainder.Size = New System.Drawing.Size(148, 26)
        Me.DtpInsRemainder.TabIndex = 305
        Me.DtpInsRemainder.Visible = False
        '
        'DtpFCRemainder
        '
        Me.DtpFCRemainder.CalendarMonthBackground = System.Drawing.Color.LightCyan
        Me.DtpFCRemainder.CalendarTitleForeColor = System.Drawing.Color.LightCyan
        Me.DtpFCRemainder.Checked = False
        Me.DtpFCRemainder.CustomFormat = "dd/MMM/yyyy"
        Me.DtpFCRemainder.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DtpFCRemainder.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.DtpFCRemainder.Location = New System.Drawing.Point(578, 756)
        Me.DtpFCRemainder.Name = "DtpFCRemainder"
        Me.DtpFCRemainder.ShowCheckBox = True
        Me.DtpFCRemainder.Size = New System.Drawing.Size(148, 26)
        Me.DtpFCRemainder.TabIndex = 304
        Me.DtpFCRemainder.Visible = False
        '
        'TxtPictPath
        '
        Me.TxtPictPath.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtPictPath.Location = New System.Drawing.Point(796, -34)
        Me.TxtPictPath.Name = "TxtPictPath"
        Me.TxtPictPath.Size = New System.Drawing.Size(218, 26)
        Me.TxtPictPath.TabIndex = 298
        Me.TxtPictPath.Visible = False
        '
        'DtpPermitRemainder
        '
        Me.DtpPermitRemainder.CalendarMonthBackground = System.Drawing.Color.LightCyan
        Me.DtpPermitRemainder.CalendarTitleForeColor = System.Drawing.Color.LightCyan
        Me.DtpPermitRemainder.Checked = False
        Me.DtpPermitRemainder.CustomFormat = "dd/MMM/yyyy"
        Me.DtpPermitRemainder.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DtpPermitRemainder.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.DtpPermitRemainder.Location = New System.Drawing.Point(578, 789)
        Me.DtpPermitRemainder.Name = "DtpPermitRemainder"
        Me.DtpPermitRemainder.ShowCheckBox = True
        Me.DtpPermitRemainder.Size = New System.Drawing.Size(148, 26)
        Me.DtpPermitRemainder.TabIndex = 303
        Me.DtpPermitRemainder.Visible = False
        '
        'DtpPermitDate
        '
        Me.DtpPermitDate.CalendarMonthBackground = System.Drawing.Color.LightCyan
        Me.DtpPermitDate.CalendarTitleForeColor = System.Drawing.Color.LightCyan
        Me.DtpPermitDate.Checked = False
        Me.DtpPermitDate.CustomFormat = "dd/MMM/yyyy"
        Me.DtpPermitDate.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DtpPermitDate.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.DtpPermitDate.Location = New System.Drawing.Point(357, 789)
        Me.DtpPermitDate.Name = "DtpPermitDate"
        Me.DtpPermitDate.ShowCheckBox = True
        Me.DtpPermitDate.Size = New System.Drawing.Size(148, 26)
        Me.DtpPermitDate.TabIndex = 302
        Me.DtpPermitDate.Visible = False
        '
        'Label27
        '
        Me.Label27.AutoSize = True
        Me.Label27.BackColor = System.Drawing.Color.Transparent
        Me.Label27.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label27.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label27.ForeColor = System.Drawing.Color.Blue
        Me.Label27.Location = New System.Drawing.Point(250, 795)
        Me.Label27.Name = "Label27"
        Me.Label27.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label27.Size = New System.Drawing.Size(78, 16)
        Me.Label27.TabIndex = 301
        Me.Label27.Text = "Permit Date"
        Me.Label27.Visible = False
        '
        'Label26
        '
        Me.Label26.AutoSize = True
        Me.Label26.BackColor = System.Drawing.Color.Transparent
        Me.Label26.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label26.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label26.ForeColor = System.Drawing.Color.Black
        Me.Label26.Location = New System.Drawing.Point(1178, 344)
        Me.Label26.Name = "Label26"
        Me.Label26.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label26.Size = New System.Drawing.Size(42, 14)
        Me.Label26.TabIndex = 300
        Me.Label26.Text = "Key No"
        Me.Label26.Visible = False
        '
        'TxtKeyNo
        '
        Me.TxtKeyNo.AcceptsReturn = True
        Me.TxtKeyNo.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtKeyNo.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TxtKeyNo.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtKeyNo.ForeColor = System.Drawing.SystemColors.WindowText
        Me.TxtKeyNo.Location = New System.Drawing.Point(128, 61)
        Me.TxtKeyNo.MaxLength = 0
        Me.TxtKeyNo.Name = "TxtKeyNo"
        Me.TxtKeyNo.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TxtKeyNo.Size = New System.Drawing.Size(377, 26)
        Me.TxtKeyNo.TabIndex = 299
        '
        'Label19
        '
        Me.Label19.AutoSize = True
        Me.Label19.BackColor = System.Drawing.Color.Transparent
        Me.Label19.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label19.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label19.ForeColor = System.Drawing.Color.Black
        Me.Label19.Location = New System.Drawing.Point(1096, 388)
        Me.Label19.Name = "Label19"
        Me.Label19.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label19.Size = New System.Drawing.Size(36, 13)
        Me.Label19.TabIndex = 294
        Me.Label19.Text = "FC To"
        Me.Label19.Visible = False
        '
        'Label25
        '
        Me.Label25.AutoSize = True
        Me.Label25.BackColor = System.Drawing.Color.Transparent
        Me.Label25.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label25.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label25.ForeColor = System.Drawing.Color.Blue
        Me.Label25.Location = New System.Drawing.Point(-2, 154)
        Me.Label25.Name = "Label25"
        Me.Label25.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label25.Size = New System.Drawing.Size(80, 16)
        Me.Label25.TabIndex = 298
        Me.Label25.Text = "CHASIS NO"
        '
        'LblArea
        '
        Me.LblArea.AutoSize = True
        Me.LblArea.BackColor = System.Drawing.Color.Transparent
        Me.LblArea.Cursor = System.Windows.Forms.Cursors.Default
        Me.LblArea.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LblArea.ForeColor = System.Drawing.Color.Black
        Me.LblArea.Location = New System.Drawing.Point(1116, 357)
        Me.LblArea.Name = "LblArea"
        Me.LblArea.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LblArea.Size = New System.Drawing.Size(46, 13)
        Me.LblArea.TabIndex = 282
        Me.LblArea.Text = "FC From"
        Me.LblArea.Visible = False
        '
        'LblCellNo
        '
        Me.LblCellNo.AutoSize = True
        Me.LblCellNo.BackColor = System.Drawing.Color.Transparent
        Me.LblCellNo.Cursor = System.Windows.Forms.Cursors.Default
        Me.LblCellNo.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LblCellNo.ForeColor = System.Drawing.Color.Black
        Me.LblCellNo.Location = New System.Drawing.Point(118, 608)
        Me.LblCellNo.Name = "LblCellNo"
        Me.LblCellNo.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LblCellNo.Size = New System.Drawing.Size(51, 13)
        Me.LblCellNo.TabIndex = 284
        Me.LblCellNo.Text = "Tax Date"
        Me.LblCellNo.Visible = False
        '
        'LblCity
        '
        Me.LblCity.AutoSize = True
        Me.LblCity.BackColor = System.Drawing.Color.Transparent
        Me.LblCity.Cursor = System.Windows.Forms.Cursors.Default
        Me.LblCity.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LblCity.ForeColor = System.Drawing.Color.Blue
        Me.LblCity.Location = New System.Drawing.Point(-2, 242)
        Me.LblCity.Name = "LblCity"
        Me.LblCity.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LblCity.Size = New System.Drawing.Size(96, 16)
        Me.LblCity.TabIndex = 283
        Me.LblCity.Text = "ASSET PRICE"
        '
        'SKPrintDialog
        '
        Me.SKPrintDialog.UseEXDialog = True
        '
        'TxtChasisNo
        '
        Me.TxtChasisNo.AcceptsReturn = True
        Me.TxtChasisNo.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtChasisNo.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TxtChasisNo.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtChasisNo.ForeColor = System.Drawing.SystemColors.WindowText
        Me.TxtChasisNo.Location = New System.Drawing.Point(128, 149)
        Me.TxtChasisNo.MaxLength = 0
        Me.TxtChasisNo.Name = "TxtChasisNo"
        Me.TxtChasisNo.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TxtChasisNo.Size = New System.Drawing.Size(377, 26)
        Me.TxtChasisNo.TabIndex = 297
        '
        'TxtEngineNo
        '
        Me.TxtEngineNo.AcceptsReturn = True
        Me.TxtEngineNo.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtEngineNo.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TxtEngineNo.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtEngineNo.ForeColor = System.Drawing.SystemColors.WindowText
        Me.TxtEngineNo.Location = New System.Drawing.Point(128, 105)
        Me.TxtEngineNo.MaxLength = 0
        Me.TxtEngineNo.Name = "TxtEngineNo"
        Me.TxtEngineNo.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TxtEngineNo.Size = New System.Drawing.Size(377, 26)
        Me.TxtEngineNo.TabIndex = 295
        '
        'Label23
        '
        Me.Label23.AutoSize = True
        Me.Label23.BackColor = System.Drawing.Color.Transparent
        Me.Label23.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label23.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label23.ForeColor = System.Drawing.Color.Blue
        Me.Label23.Location = New System.Drawing.Point(-2, 198)
        Me.Label23.Name = "Label23"
        Me.Label23.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label23.Size = New System.Drawing.Size(102, 16)
        Me.Label23.TabIndex = 294
        Me.Label23.Text = "MODEL / YEAR"
        '
        'TxtModel
        '
        Me.TxtModel.AcceptsReturn = True
        Me.TxtModel.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtModel.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TxtModel.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtModel.ForeColor = System.Drawing.SystemColors.WindowText
        Me.TxtModel.Location = New System.Drawing.Point(128, 193)
        Me.TxtModel.MaxLength = 0
        Me.TxtModel.Name = "TxtModel"
        Me.TxtModel.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TxtModel.Size = New System.Drawing.Size(377, 26)
        Me.TxtModel.TabIndex = 293
        '
        'Label22
        '
        Me.Label22.AutoSize = True
        Me.Label22.BackColor = System.Drawing.Color.Transparent
        Me.Label22.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label22.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label22.ForeColor = System.Drawing.Color.Blue
        Me.Label22.Location = New System.Drawing.Point(725, 696)
        Me.Label22.Name = "Label22"
        Me.Label22.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label22.Size = New System.Drawing.Size(31, 16)
        Me.Label22.TabIndex = 292
        Me.Label22.Text = "Amt"
        Me.Label22.Visible = False
        '
        'TxtInsAmount
        '
        Me.TxtInsAmount.AcceptsReturn = True
        Me.TxtInsAmount.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtInsAmount.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TxtInsAmount.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtInsAmount.ForeColor = System.Drawing.SystemColors.WindowText
        Me.TxtInsAmount.Location = New System.Drawing.Point(762, 690)
        Me.TxtInsAmount.MaxLength = 0
        Me.TxtInsAmount.Name = "TxtInsAmount"
        Me.TxtInsAmount.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TxtInsAmount.Size = New System.Drawing.Size(127, 26)
        Me.TxtInsAmount.TabIndex = 291
        Me.TxtInsAmount.Visible = False
        '
        'DtpFCDate
        '
        Me.DtpFCDate.CalendarMonthBackground = System.Drawing.Color.LightCyan
        Me.DtpFCDate.CalendarTitleForeColor = System.Drawing.Color.LightCyan
        Me.DtpFCDate.Checked = False
        Me.DtpFCDate.CustomFormat = "dd/MMM/yyyy"
        Me.DtpFCDate.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DtpFCDate.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.DtpFCDate.Location = New System.Drawing.Point(357, 756)
        Me.DtpFCDate.Name = "DtpFCDate"
        Me.DtpFCDate.ShowCheckBox = True
        Me.DtpFCDate.Size = New System.Drawing.Size(148, 26)
        Me.DtpFCDate.TabIndex = 290
        Me.DtpFCDate.Visible = False
        '
        'Label21
        '
        Me.Label21.AutoSize = True
        Me.Label21.BackColor = System.Drawing.Color.Transparent
        Me.Label21.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label21.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label21.ForeColor = System.Drawing.Color.Blue
        Me.Label21.Location = New System.Drawing.Point(250, 760)
        Me.Label21.Name = "Label21"
        Me.Label21.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label21.Size = New System.Drawing.Size(57, 16)
        Me.Label21.TabIndex = 289
        Me.Label21.Text = "FC Date"
        Me.Label21.Visible = False
        '
        'DtpInsDate
        '
        Me.DtpInsDate.CalendarMonthBackground = System.Drawing.Color.LightCyan
        Me.DtpInsDate.CalendarTitleForeColor = System.Drawing.Color.LightCyan
        Me.DtpInsDate.Checked = False
        Me.DtpInsDate.CustomFormat = "dd/MMM/yyyy"
        Me.DtpInsDate.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DtpInsDate.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.DtpInsDate.Location = New System.Drawing.Point(357, 690)
        Me.DtpInsDate.Name = "DtpInsDate"
        Me.DtpInsDate.ShowCheckBox = True
        Me.DtpInsDate.Size = New System.Drawing.Size(148, 26)
        Me.DtpInsDate.TabIndex = 288
        Me.DtpInsDate.Visible = False
        '
        'Label15
        '
        Me.Label15.AutoSize = True
        Me.Label15.BackColor = System.Drawing.Color.Transparent
        Me.Label15.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label15.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label15.ForeColor = System.Drawing.Color.Blue
        Me.Label15.Location = New System.Drawing.Point(250, 696)
        Me.Label15.Name = "Label15"
        Me.Label15.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label15.Size = New System.Drawing.Size(95, 16)
        Me.Label15.TabIndex = 287
        Me.Label15.Text = "InsurenceDate"
        Me.Label15.Visible = False
        '
        'Label14
        '
        Me.Label14.AutoSize = True
        Me.Label14.BackColor = System.Drawing.Color.Transparent
        Me.Label14.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label14.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label14.ForeColor = System.Drawing.Color.Blue
        Me.Label14.Location = New System.Drawing.Point(250, 729)
        Me.Label14.Name = "Label14"
        Me.Label14.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label14.Size = New System.Drawing.Size(68, 16)
        Me.Label14.TabIndex = 286
        Me.Label14.Text = "Road Tax"
        Me.Label14.Visible = False
        '
        'TxtRoadTaxAmt
        '
        Me.TxtRoadTaxAmt.AcceptsReturn = True
        Me.TxtRoadTaxAmt.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtRoadTaxAmt.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TxtRoadTaxAmt.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtRoadTaxAmt.ForeColor = System.Drawing.SystemColors.WindowText
        Me.TxtRoadTaxAmt.Location = New System.Drawing.Point(762, 723)
        Me.TxtRoadTaxAmt.MaxLength = 0
        Me.TxtRoadTaxAmt.Name = "TxtRoadTaxAmt"
        Me.TxtRoadTaxAmt.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TxtRoadTaxAmt.Size = New System.Drawing.Size(127, 26)
        Me.TxtRoadTaxAmt.TabIndex = 285
        Me.TxtRoadTaxAmt.Visible = False
        '
        'TxtFirstDue
        '
        Me.TxtFirstDue.AcceptsReturn = True
        Me.TxtFirstDue.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtFirstDue.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TxtFirstDue.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtFirstDue.ForeColor = System.Drawing.SystemColors.WindowText
        Me.TxtFirstDue.Location = New System.Drawing.Point(-3, 586)
        Me.TxtFirstDue.MaxLength = 0
        Me.TxtFirstDue.Name = "TxtFirstDue"
        Me.TxtFirstDue.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TxtFirstDue.Size = New System.Drawing.Size(148, 26)
        Me.TxtFirstDue.TabIndex = 283
        Me.TxtFirstDue.Visible = False
        '
        'DtpAgreementDate
        '
        Me.DtpAgreementDate.CalendarMonthBackground = System.Drawing.Color.LightCyan
        Me.DtpAgreementDate.CalendarTitleForeColor = System.Drawing.Color.LightCyan
        Me.DtpAgreementDate.Checked = False
        Me.DtpAgreementDate.CustomFormat = "dd/MMM/yyyy"
        Me.DtpAgreementDate.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DtpAgreementDate.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.DtpAgreementDate.Location = New System.Drawing.Point(-20, 617)
        Me.DtpAgreementDate.Name = "DtpAgreementDate"
        Me.DtpAgreementDate.ShowCheckBox = True
        Me.DtpAgreementDate.Size = New System.Drawing.Size(160, 26)
        Me.DtpAgreementDate.TabIndex = 282
        Me.DtpAgreementDate.Visible = False
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.BackColor = System.Drawing.Color.Transparent
        Me.Label11.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label11.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label11.ForeColor = System.Drawing.Color.Blue
        Me.Label11.Location = New System.Drawing.Point(24, 598)
        Me.Label11.Name = "Label11"
        Me.Label11.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label11.Size = New System.Drawing.Size(73, 16)
        Me.Label11.TabIndex = 281
        Me.Label11.Text = "Agre_Date"
        Me.Label11.Visible = False
        '
        'LstAddress
        '
        Me.LstAddress.AllowColumnReorder = True
        Me.LstAddress.AllowDrop = True
        Me.LstAddress.AutoArrange = False
        Me.LstAddress.BackColor = System.Drawing.Color.FromArgb(CType(CType(204, Byte), Integer), CType(CType(225, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.LstAddress.BackgroundImageTiled = True
        Me.LstAddress.Font = New System.Drawing.Font("Courier New", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LstAddress.ForeColor = System.Drawing.Color.Black
        Me.LstAddress.FullRowSelect = True
        Me.LstAddress.GridLines = True
        Me.LstAddress.LabelEdit = True
        Me.LstAddress.Location = New System.Drawing.Point(645, 105)
        Me.LstAddress.MultiSelect = False
        Me.LstAddress.Name = "LstAddress"
        Me.LstAddress.Size = New System.Drawing.Size(358, 114)
        Me.LstAddress.TabIndex = 268
        Me.LstAddress.UseCompatibleStateImageBehavior = False
        Me.LstAddress.View = System.Windows.Forms.View.Details
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.BackColor = System.Drawing.Color.Transparent
        Me.Label8.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label8.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!)
        Me.Label8.ForeColor = System.Drawing.Color.Blue
        Me.Label8.Location = New System.Drawing.Point(-2, 418)
        Me.Label8.Name = "Label8"
        Me.Label8.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label8.Size = New System.Drawing.Size(93, 16)
        Me.Label8.TabIndex = 279
        Me.Label8.Text = "EMI AMOUNT"
        '
        'TxtDueAmount
        '
        Me.TxtDueAmount.AcceptsReturn = True
        Me.TxtDueAmount.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtDueAmount.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TxtDueAmount.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtDueAmount.ForeColor = System.Drawing.SystemColors.WindowText
        Me.TxtDueAmount.Location = New System.Drawing.Point(128, 413)
        Me.TxtDueAmount.MaxLength = 0
        Me.TxtDueAmount.Name = "TxtDueAmount"
        Me.TxtDueAmount.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TxtDueAmount.Size = New System.Drawing.Size(377, 26)
        Me.TxtDueAmount.TabIndex = 278
        '
        'TxtDue
        '
        Me.TxtDue.AcceptsReturn = True
        Me.TxtDue.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtDue.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TxtDue.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtDue.ForeColor = System.Drawing.SystemColors.WindowText
        Me.TxtDue.Location = New System.Drawing.Point(128, 369)
        Me.TxtDue.MaxLength = 0
        Me.TxtDue.Name = "TxtDue"
        Me.TxtDue.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TxtDue.Size = New System.Drawing.Size(377, 26)
        Me.TxtDue.TabIndex = 276
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.BackColor = System.Drawing.Color.Transparent
        Me.Label9.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label9.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!)
        Me.Label9.ForeColor = System.Drawing.Color.Blue
        Me.Label9.Location = New System.Drawing.Point(-2, 374)
        Me.Label9.Name = "Label9"
        Me.Label9.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label9.Size = New System.Drawing.Size(104, 16)
        Me.Label9.TabIndex = 277
        Me.Label9.Text = "LOAN TENURE"
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.BackColor = System.Drawing.Color.Transparent
        Me.Label6.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label6.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!)
        Me.Label6.ForeColor = System.Drawing.Color.Blue
        Me.Label6.Location = New System.Drawing.Point(-2, 286)
        Me.Label6.Name = "Label6"
        Me.Label6.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label6.Size = New System.Drawing.Size(76, 16)
        Me.Label6.TabIndex = 275
        Me.Label6.Text = "MARGIN %"
        '
        'TxtFinInterest
        '
        Me.TxtFinInterest.AcceptsReturn = True
        Me.TxtFinInterest.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtFinInterest.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TxtFinInterest.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtFinInterest.ForeColor = System.Drawing.SystemColors.WindowText
        Me.TxtFinInterest.Location = New System.Drawing.Point(128, 281)
        Me.TxtFinInterest.MaxLength = 0
        Me.TxtFinInterest.Name = "TxtFinInterest"
        Me.TxtFinInterest.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TxtFinInterest.Size = New System.Drawing.Size(377, 26)
        Me.TxtFinInterest.TabIndex = 274
        '
        'TxtFinAmount
        '
        Me.TxtFinAmount.AcceptsReturn = True
        Me.TxtFinAmount.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtFinAmount.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TxtFinAmount.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtFinAmount.ForeColor = System.Drawing.SystemColors.WindowText
        Me.TxtFinAmount.Location = New System.Drawing.Point(128, 325)
        Me.TxtFinAmount.MaxLength = 0
        Me.TxtFinAmount.Name = "TxtFinAmount"
        Me.TxtFinAmount.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TxtFinAmount.Size = New System.Drawing.Size(377, 26)
        Me.TxtFinAmount.TabIndex = 272
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.BackColor = System.Drawing.Color.Transparent
        Me.Label7.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label7.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!)
        Me.Label7.ForeColor = System.Drawing.Color.Blue
        Me.Label7.Location = New System.Drawing.Point(-2, 330)
        Me.Label7.Name = "Label7"
        Me.Label7.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label7.Size = New System.Drawing.Size(106, 16)
        Me.Label7.TabIndex = 273
        Me.Label7.Text = "LOAN AMOUNT"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.BackColor = System.Drawing.Color.Transparent
        Me.Label4.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label4.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.ForeColor = System.Drawing.Color.Blue
        Me.Label4.Location = New System.Drawing.Point(506, 66)
        Me.Label4.Name = "Label4"
        Me.Label4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label4.Size = New System.Drawing.Size(136, 16)
        Me.Label4.TabIndex = 271
        Me.Label4.Text = "HYPOTHICATED TO"
        '
        'cmdFile
        '
        Me.cmdFile.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdFile.AutoEllipsis = True
        Me.cmdFile.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.cmdFile.BackColor = System.Drawing.Color.LightGray
        Me.cmdFile.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.cmdFile.Cursor = System.Windows.Forms.Cursors.Hand
        Me.cmdFile.FlatAppearance.BorderColor = System.Drawing.Color.DeepSkyBlue
        Me.cmdFile.FlatAppearance.CheckedBackColor = System.Drawing.Color.Transparent
        Me.cmdFile.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdFile.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdFile.ForeColor = System.Drawing.Color.Blue
        Me.cmdFile.Image = CType(resources.GetObject("cmdFile.Image"), System.Drawing.Image)
        Me.cmdFile.Location = New System.Drawing.Point(5, 1)
        Me.cmdFile.Name = "cmdFile"
        Me.cmdFile.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdFile.Size = New System.Drawing.Size(65, 22)
        Me.cmdFile.TabIndex = 250
        Me.cmdFile.Text = "File"
        Me.cmdFile.UseVisualStyleBackColor = False
        '
        'cmdSnap
        '
        Me.cmdSnap.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdSnap.AutoEllipsis = True
        Me.cmdSnap.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.cmdSnap.BackColor = System.Drawing.Color.LightGray
        Me.cmdSnap.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.cmdSnap.Cursor = System.Windows.Forms.Cursors.Hand
        Me.cmdSnap.FlatAppearance.BorderColor = System.Drawing.Color.DeepSkyBlue
        Me.cmdSnap.FlatAppearance.CheckedBackColor = System.Drawing.Color.Transparent
        Me.cmdSnap.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdSnap.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdSnap.ForeColor = System.Drawing.Color.Blue
        Me.cmdSnap.Image = CType(resources.GetObject("cmdSnap.Image"), System.Drawing.Image)
        Me.cmdSnap.Location = New System.Drawing.Point(5, 22)
        Me.cmdSnap.Name = "cmdSnap"
        Me.cmdSnap.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdSnap.Size = New System.Drawing.Size(65, 22)
        Me.cmdSnap.TabIndex = 241
        Me.cmdSnap.Text = "Snap"
        Me.cmdSnap.UseVisualStyleBackColor = False
        '
        'cmdphotoclear
        '
        Me.cmdphotoclear.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdphotoclear.AutoEllipsis = True
        Me.cmdphotoclear.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.cmdphotoclear.BackColor = System.Drawing.Color.LightGray
        Me.cmdphotoclear.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.cmdphotoclear.Cursor = System.Windows.Forms.Cursors.Hand
        Me.cmdphotoclear.FlatAppearance.BorderColor = System.Drawing.Color.DeepSkyBlue
        Me.cmdphotoclear.FlatAppearance.CheckedBackColor = System.Drawing.Color.Transparent
        Me.cmdphotoclear.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdphotoclear.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdphotoclear.ForeColor = System.Drawing.Color.Blue
        Me.cmdphotoclear.Image = CType(resources.GetObject("cmdphotoclear.Image"), System.Drawing.Image)
        Me.cmdphotoclear.Location = New System.Drawing.Point(72, 22)
        Me.cmdphotoclear.Name = "cmdphotoclear"
        Me.cmdphotoclear.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdphotoclear.Size = New System.Drawing.Size(65, 22)
        Me.cmdphotoclear.TabIndex = 242
        Me.cmdphotoclear.Text = "Clear"
        Me.cmdphotoclear.UseVisualStyleBackColor = False
        '
        'lblSubcode
        '
        Me.lblSubcode.AutoSize = True
        Me.lblSubcode.Location = New System.Drawing.Point(480, 337)
        Me.lblSubcode.Name = "lblSubcode"
        Me.lblSubcode.Size = New System.Drawing.Size(57, 13)
        Me.lblSubcode.TabIndex = 297
        Me.lblSubcode.Text = "ShorName"
        '
        'GroupBox1
        '
        Me.GroupBox1.BackColor = System.Drawing.Color.Transparent
        Me.GroupBox1.Controls.Add(Me.DtpEMIDate)
        Me.GroupBox1.Controls.Add(Me.Label53)
        Me.GroupBox1.Controls.Add(Me.DtpLoanEndDate)
        Me.GroupBox1.Controls.Add(Me.Label52)
        Me.GroupBox1.Controls.Add(Me.DtpLoanStartDate)
        Me.GroupBox1.Controls.Add(Me.LblCellNo)
        Me.GroupBox1.Controls.Add(Me.Label51)
        Me.GroupBox1.Controls.Add(Me.TxtTotalFinance)
        Me.GroupBox1.Controls.Add(Me.Label50)
        Me.GroupBox1.Controls.Add(Me.TxtInitialPer)
        Me.GroupBox1.Controls.Add(Me.Label19)
        Me.GroupBox1.Controls.Add(Me.TxtInitialAmount)
        Me.GroupBox1.Controls.Add(Me.LblArea)
        Me.GroupBox1.Controls.Add(Me.Label48)
        Me.GroupBox1.Controls.Add(Me.Label20)
        Me.GroupBox1.Controls.Add(Me.TxtDepAmt)
        Me.GroupBox1.Controls.Add(Me.PhotoPicture)
        Me.GroupBox1.Controls.Add(Me.PhotoPicture1)
        Me.GroupBox1.Controls.Add(Me.Label40)
        Me.GroupBox1.Controls.Add(Me.TxtBillRatePerHrs)
        Me.GroupBox1.Controls.Add(Me.TxtRatePerHrs)
        Me.GroupBox1.Controls.Add(Me.Label42)
        Me.GroupBox1.Controls.Add(Me.TxtIntAmt)
        Me.GroupBox1.Controls.Add(Me.Label38)
        Me.GroupBox1.Controls.Add(Me.TxtPermitAmt)
        Me.GroupBox1.Controls.Add(Me.Label37)
        Me.GroupBox1.Controls.Add(Me.TxtFcAmt)
        Me.GroupBox1.Controls.Add(Me.CboInsuranceCompany)
        Me.GroupBox1.Controls.Add(Me.DtpRoadTaxRemainder)
        Me.GroupBox1.Controls.Add(Me.Label34)
        Me.GroupBox1.Controls.Add(Me.DtpRoadTax)
        Me.GroupBox1.Controls.Add(Me.Label35)
        Me.GroupBox1.Controls.Add(Me.TxtRegisterNo)
        Me.GroupBox1.Controls.Add(Me.LstAdd)
        Me.GroupBox1.Controls.Add(Me.CboPlace)
        Me.GroupBox1.Controls.Add(Me.DateTimePicker2)
        Me.GroupBox1.Controls.Add(Me.Label28)
        Me.GroupBox1.Controls.Add(Me.cmbOwner)
        Me.GroupBox1.Controls.Add(Me.DtpInsRemainder)
        Me.GroupBox1.Controls.Add(Me.DtpFCRemainder)
        Me.GroupBox1.Controls.Add(Me.DtpPermitRemainder)
        Me.GroupBox1.Controls.Add(Me.DtpPermitDate)
        Me.GroupBox1.Controls.Add(Me.Label27)
        Me.GroupBox1.Controls.Add(Me.Label26)
        Me.GroupBox1.Controls.Add(Me.TxtKeyNo)
        Me.GroupBox1.Controls.Add(Me.Label25)
        Me.GroupBox1.Controls.Add(Me.TxtChasisNo)
        Me.GroupBox1.Controls.Add(Me.TxtEngineNo)
        Me.GroupBox1.Controls.Add(Me.Label23)
        Me.GroupBox1.Controls.Add(Me.TxtModel)
        Me.GroupBox1.Controls.Add(Me.Label22)
        Me.GroupBox1.Controls.Add(Me.TxtInsAmount)
        Me.GroupBox1.Controls.Add(Me.DtpFCDate)
        Me.GroupBox1.Controls.Add(Me.Label21)
        Me.GroupBox1.Controls.Add(Me.DtpInsDate)
        Me.GroupBox1.Controls.Add(Me.Label15)
        Me.GroupBox1.Controls.Add(Me.Label14)
        Me.GroupBox1.Controls.Add(Me.TxtRoadTaxAmt)
        Me.GroupBox1.Controls.Add(Me.TxtFirstDue)
        Me.GroupBox1.Controls.Add(Me.DtpAgreementDate)
        Me.GroupBox1.Controls.Add(Me.Label11)
        Me.GroupBox1.Controls.Add(Me.LstAddress)
        Me.GroupBox1.Controls.Add(Me.Label8)
        Me.GroupBox1.Controls.Add(Me.TxtDueAmount)
        Me.GroupBox1.Controls.Add(Me.TxtDue)
        Me.GroupBox1.Controls.Add(Me.Label9)
        Me.GroupBox1.Controls.Add(Me.Label6)
        Me.GroupBox1.Controls.Add(Me.TxtFinInterest)
        Me.GroupBox1.Controls.Add(Me.TxtFinAmount)
        Me.GroupBox1.Controls.Add(Me.Label7)
        Me.GroupBox1.Controls.Add(Me.Label4)
        Me.GroupBox1.Controls.Add(Me.CmbFinancier)
        Me.GroupBox1.Controls.Add(Me.Label3)
        Me.GroupBox1.Controls.Add(Me.CmbParty)
        Me.GroupBox1.Controls.Add(Me.Label1)
        Me.GroupBox1.Controls.Add(Me.TxtInvoiceAmount)
        Me.GroupBox1.Controls.Add(Me.Label18)
        Me.GroupBox1.Controls.Add(Me.CboProduct)
        Me.GroupBox1.Controls.Add(Me.Panel2)
        Me.GroupBox1.Controls.Add(Me.TxtVehCode)
        Me.GroupBox1.Controls.Add(Me.CboActive)
        Me.GroupBox1.Controls.Add(Me.Label10)
        Me.GroupBox1.Controls.Add(Me.DtpPurchaseDate)
        Me.GroupBox1.Controls.Add(Me.TxtInvoiceNo)
        Me.GroupBox1.Controls.Add(Me.LblAddress)
        Me.GroupBox1.Controls.Add(Me.LblSo)
        Me.GroupBox1.Controls.Add(Me.TxtUser_Pass)
        Me.GroupBox1.Controls.Add(Me.Label5)
        Me.GroupBox1.Controls.Add(Me.Label17)
        Me.GroupBox1.Controls.Add(Me.Label29)
        Me.GroupBox1.Controls.Add(Me.Label32)
        Me.GroupBox1.Controls.Add(Me.Label33)
        Me.GroupBox1.Controls.Add(Me.Label36)
        Me.GroupBox1.Controls.Add(Me.Label13)
        Me.GroupBox1.Controls.Add(Me.Label30)
        Me.GroupBox1.Controls.Add(Me.Label31)
        Me.GroupBox1.Controls.Add(Me.Label24)
        Me.GroupBox1.Controls.Add(Me.Label12)
        Me.GroupBox1.Controls.Add(Me.Label41)
        Me.GroupBox1.Controls.Add(Me.Label43)
        Me.GroupBox1.Controls.Add(Me.LblCity)
        Me.GroupBox1.Controls.Add(Me.Label39)
        Me.GroupBox1.Controls.Add(Me.Label44)
        Me.GroupBox1.Controls.Add(Me.Label49)
        Me.GroupBox1.Controls.Add(Me.Label2)
        Me.GroupBox1.Controls.Add(Me.ChkOwn)
        Me.GroupBox1.Controls.Add(Me.LblCo)
        Me.GroupBox1.Controls.Add(Me.CboDivision)
        Me.GroupBox1.Controls.Add(Me.CboCategory)
        Me.GroupBox1.Controls.Add(Me.Label16)
        Me.GroupBox1.Controls.Add(Me.Label54)
        Me.GroupBox1.Controls.Add(Me.CboCashCounter)
        Me.GroupBox1.Controls.Add(Me.Label55)
        Me.GroupBox1.Controls.Add(Me.Label56)
        Me.GroupBox1.Controls.Add(Me.CboBranch)
        Me.GroupBox1.Controls.Add(Me.Label57)
        Me.GroupBox1.Controls.Add(Me.cboProject)
        Me.GroupBox1.Controls.Add(Me.TxtVehicleNo)
        Me.GroupBox1.Location = New System.Drawing.Point(6, 75)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(1004, 451)
        Me.GroupBox1.TabIndex = 293
        Me.GroupBox1.TabStop = False
        '
        'DtpEMIDate
        '
        Me.DtpEMIDate.CalendarMonthBackground = System.Drawing.Color.LightCyan
        Me.DtpEMIDate.CalendarTitleForeColor = System.Drawing.Color.LightCyan
        Me.DtpEMIDate.Checked = False
        Me.DtpEMIDate.CustomFormat = "dd/MMM/yyyy"
        Me.DtpEMIDate.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DtpEMIDate.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.DtpEMIDate.Location = New System.Drawing.Point(645, 325)
        Me.DtpEMIDate.Name = "DtpEMIDate"
        Me.DtpEMIDate.Size = New System.Drawing.Size(358, 26)
        Me.DtpEMIDate.TabIndex = 362
        '
        'Label53
        '
        Me.Label53.AutoSize = True
        Me.Label53.BackColor = System.Drawing.Color.Transparent
        Me.Label53.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label53.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label53.ForeColor = System.Drawing.Color.Blue
        Me.Label53.Location = New System.Drawing.Point(506, 330)
        Me.Label53.Name = "Label53"
        Me.Label53.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label53.Size = New System.Drawing.Size(71, 16)
        Me.Label53.TabIndex = 361
        Me.Label53.Text = "EMI DATE"
        '
        'DtpLoanEndDate
        '
        Me.DtpLoanEndDate.CalendarMonthBackground = System.Drawing.Color.LightCyan
        Me.DtpLoanEndDate.CalendarTitleForeColor = System.Drawing.Color.LightCyan
        Me.DtpLoanEndDate.Checked = False
        Me.DtpLoanEndDate.CustomFormat = "dd/MMM/yyyy"
        Me.DtpLoanEndDate.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DtpLoanEndDate.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.DtpLoanEndDate.Location = New System.Drawing.Point(645, 281)
        Me.DtpLoanEndDate.Name = "DtpLoanEndDate"
        Me.DtpLoanEndDate.Size = New System.Drawing.Size(358, 26)
        Me.DtpLoanEndDate.TabIndex = 360
        '
        'Label52
        '
        Me.Label52.AutoSize = True
        Me.Label52.BackColor = System.Drawing.Color.Transparent
        Me.Label52.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label52.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label52.ForeColor = System.Drawing.Color.Blue
        Me.Label52.Location = New System.Drawing.Point(506, 286)
        Me.Label52.Name = "Label52"
        Me.Label52.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label52.Size = New System.Drawing.Size(116, 16)
        Me.Label52.TabIndex = 359
        Me.Label52.Text = "LOAN END DATE"
        '
        'DtpLoanStartDate
        '
        Me.DtpLoanStartDate.CalendarMonthBackground = System.Drawing.Color.LightCyan
        Me.DtpLoanStartDate.CalendarTitleForeColor = System.Drawing.Color.LightCyan
        Me.DtpLoanStartDate.Checked = False
        Me.DtpLoanStartDate.CustomFormat = "dd/MMM/yyyy"
        Me.DtpLoanStartDate.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DtpLoanStartDate.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.DtpLoanStartDate.Location = New System.Drawing.Point(645, 237)
        Me.DtpLoanStartDate.Name = "DtpLoanStartDate"
        Me.DtpLoanStartDate.Size = New System.Drawing.Size(358, 26)
        Me.DtpLoanStartDate.TabIndex = 355
        '
        'Label51
        '
        Me.Label51.AutoSize = True
        Me.Label51.BackColor = System.Drawing.Color.Transparent
        Me.Label51.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label51.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label51.ForeColor = System.Drawing.Color.Blue
        Me.Label51.Location = New System.Drawing.Point(506, 242)
        Me.Label51.Name = "Label51"
        Me.Label51.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label51.Size = New System.Drawing.Size(133, 16)
        Me.Label51.TabIndex = 354
        Me.Label51.Text = "LOAN START DATE"
        '
        'TxtTotalFinance
        '
        Me.TxtTotalFinance.AcceptsReturn = True
        Me.TxtTotalFinance.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtTotalFinance.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TxtTotalFinance.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtTotalFinance.ForeColor = System.Drawing.SystemColors.WindowText
        Me.TxtTotalFinance.Location = New System.Drawing.Point(645, 413)
        Me.TxtTotalFinance.MaxLength = 0
        Me.TxtTotalFinance.Name = "TxtTotalFinance"
        Me.TxtTotalFinance.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TxtTotalFinance.Size = New System.Drawing.Size(358, 26)
        Me.TxtTotalFinance.TabIndex = 352
        '
        'Label50
        '
        Me.Label50.AutoSize = True
        Me.Label50.BackColor = System.Drawing.Color.Transparent
        Me.Label50.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label50.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label50.ForeColor = System.Drawing.Color.Blue
        Me.Label50.Location = New System.Drawing.Point(506, 418)
        Me.Label50.Name = "Label50"
        Me.Label50.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label50.Size = New System.Drawing.Size(114, 16)
        Me.Label50.TabIndex = 353
        Me.Label50.Text = "TOTAL AMOUNT"
        '
        'TxtInitialPer
        '
        Me.TxtInitialPer.AcceptsReturn = True
        Me.TxtInitialPer.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtInitialPer.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TxtInitialPer.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtInitialPer.ForeColor = System.Drawing.SystemColors.WindowText
        Me.TxtInitialPer.Location = New System.Drawing.Point(143, 617)
        Me.TxtInitialPer.MaxLength = 0
        Me.TxtInitialPer.Name = "TxtInitialPer"
        Me.TxtInitialPer.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TxtInitialPer.Size = New System.Drawing.Size(50, 26)
        Me.TxtInitialPer.TabIndex = 351
        Me.TxtInitialPer.Visible = False
        '
        'TxtInitialAmount
        '
        Me.TxtInitialAmount.AcceptsReturn = True
        Me.TxtInitialAmount.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtInitialAmount.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TxtInitialAmount.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtInitialAmount.ForeColor = System.Drawing.SystemColors.WindowText
        Me.TxtInitialAmount.Location = New System.Drawing.Point(194, 617)
        Me.TxtInitialAmount.MaxLength = 0
        Me.TxtInitialAmount.Name = "TxtInitialAmount"
        Me.TxtInitialAmount.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TxtInitialAmount.Size = New System.Drawing.Size(122, 26)
        Me.TxtInitialAmount.TabIndex = 348
        Me.TxtInitialAmount.Visible = False
        '
        'Label48
        '
        Me.Label48.AutoSize = True
        Me.Label48.BackColor = System.Drawing.Color.Transparent
        Me.Label48.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label48.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label48.ForeColor = System.Drawing.Color.Blue
        Me.Label48.Location = New System.Drawing.Point(211, 598)
        Me.Label48.Name = "Label48"
        Me.Label48.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label48.Size = New System.Drawing.Size(94, 16)
        Me.Label48.TabIndex = 349
        Me.Label48.Text = "Initial Payment"
        Me.Label48.Visible = False
        '
        'TxtDepAmt
        '
        Me.TxtDepAmt.AcceptsReturn = True
        Me.TxtDepAmt.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtDepAmt.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TxtDepAmt.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtDepAmt.ForeColor = System.Drawing.SystemColors.WindowText
        Me.TxtDepAmt.Location = New System.Drawing.Point(1189, 215)
        Me.TxtDepAmt.MaxLength = 0
        Me.TxtDepAmt.Name = "TxtDepAmt"
        Me.TxtDepAmt.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TxtDepAmt.Size = New System.Drawing.Size(127, 26)
        Me.TxtDepAmt.TabIndex = 347
        Me.TxtDepAmt.Visible = False
        '
        'CmbFinancier
        '
        Me.CmbFinancier.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.CmbFinancier.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CmbFinancier.FormattingEnabled = True
        Me.CmbFinancier.Location = New System.Drawing.Point(645, 60)
        Me.CmbFinancier.Name = "CmbFinancier"
        Me.CmbFinancier.Size = New System.Drawing.Size(358, 28)
        Me.CmbFinancier.Sorted = True
        Me.CmbFinancier.TabIndex = 270
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.BackColor = System.Drawing.Color.Transparent
        Me.Label3.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label3.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.ForeColor = System.Drawing.Color.Blue
        Me.Label3.Location = New System.Drawing.Point(1003, 149)
        Me.Label3.Name = "Label3"
        Me.Label3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label3.Size = New System.Drawing.Size(52, 16)
        Me.Label3.TabIndex = 269
        Me.Label3.Text = "Vendor"
        Me.Label3.Visible = False
        '
        'CmbParty
        '
        Me.CmbParty.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.CmbParty.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CmbParty.FormattingEnabled = True
        Me.CmbParty.Location = New System.Drawing.Point(1069, 143)
        Me.CmbParty.Name = "CmbParty"
        Me.CmbParty.Size = New System.Drawing.Size(532, 28)
        Me.CmbParty.Sorted = True
        Me.CmbParty.TabIndex = 268
        Me.CmbParty.Visible = False
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.BackColor = System.Drawing.Color.Transparent
        Me.Label1.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.ForeColor = System.Drawing.Color.Blue
        Me.Label1.Location = New System.Drawing.Point(1122, 251)
        Me.Label1.Name = "Label1"
        Me.Label1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label1.Size = New System.Drawing.Size(31, 16)
        Me.Label1.TabIndex = 265
        Me.Label1.Text = "Amt"
        Me.Label1.Visible = False
        '
        'TxtInvoiceAmount
        '
        Me.TxtInvoiceAmount.AcceptsReturn = True
        Me.TxtInvoiceAmount.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtInvoiceAmount.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TxtInvoiceAmount.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtInvoiceAmount.ForeColor = System.Drawing.SystemColors.WindowText
        Me.TxtInvoiceAmount.Location = New System.Drawing.Point(128, 237)
        Me.TxtInvoiceAmount.MaxLength = 0
        Me.TxtInvoiceAmount.Name = "TxtInvoiceAmount"
        Me.TxtInvoiceAmount.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TxtInvoiceAmount.Size = New System.Drawing.Size(377, 26)
        Me.TxtInvoiceAmount.TabIndex = 264
        '
        'Label18
        '
        Me.Label18.AutoSize = True
        Me.Label18.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label18.ForeColor = System.Drawing.Color.Blue
        Me.Label18.Location = New System.Drawing.Point(-2, -61)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(96, 16)
        Me.Label18.TabIndex = 262
        Me.Label18.Text = "HSN Code / ID"
        Me.Label18.Visible = False
        '
        'CboProduct
        '
        Me.CboProduct.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.CboProduct.Cursor = System.Windows.Forms.Cursors.Default
        Me.CboProduct.Enabled = False
        Me.CboProduct.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CboProduct.ForeColor = System.Drawing.SystemColors.WindowText
        Me.CboProduct.Location = New System.Drawing.Point(105, -67)
        Me.CboProduct.Name = "CboProduct"
        Me.CboProduct.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CboProduct.Size = New System.Drawing.Size(532, 28)
        Me.CboProduct.TabIndex = 261
        Me.CboProduct.Visible = False
        '
        'Panel2
        '
        Me.Panel2.BackColor = System.Drawing.Color.Transparent
        Me.Panel2.Controls.Add(Me.cmdFile)
        Me.Panel2.Controls.Add(Me.cmdSnap)
        Me.Panel2.Controls.Add(Me.cmdphotoclear)
        Me.Panel2.Controls.Add(Me.cmdCamara)
        Me.Panel2.Controls.Add(Me.cmdCloseCamara)
        Me.Panel2.Location = New System.Drawing.Point(868, 872)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(141, 45)
        Me.Panel2.TabIndex = 258
        Me.Panel2.Visible = False
        '
        'cmdCamara
        '
        Me.cmdCamara.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdCamara.AutoEllipsis = True
        Me.cmdCamara.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.cmdCamara.BackColor = System.Drawing.Color.LightGray
        Me.cmdCamara.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.cmdCamara.Cursor = System.Windows.Forms.Cursors.Hand
        Me.cmdCamara.FlatAppearance.BorderColor = System.Drawing.Color.DeepSkyBlue
        Me.cmdCamara.FlatAppearance.CheckedBackColor = System.Drawing.Color.Transparent
        Me.cmdCamara.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdCamara.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdCamara.ForeColor = System.Drawing.Color.Blue
        Me.cmdCamara.Image = CType(resources.GetObject("cmdCamara.Image"), System.Drawing.Image)
        Me.cmdCamara.Location = New System.Drawing.Point(72, 1)
        Me.cmdCamara.Name = "cmdCamara"
        Me.cmdCamara.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdCamara.Size = New System.Drawing.Size(65, 22)
        Me.cmdCamara.TabIndex = 240
        Me.cmdCamara.Text = "Camara"
        Me.cmdCamara.UseVisualStyleBackColor = False
        '
        'cmdCloseCamara
        '
        Me.cmdCloseCamara.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdCloseCamara.AutoEllipsis = True
        Me.cmdCloseCamara.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.cmdCloseCamara.BackColor = System.Drawing.Color.LightGray
        Me.cmdCloseCamara.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.cmdCloseCamara.Cursor = System.Windows.Forms.Cursors.Hand
        Me.cmdCloseCamara.FlatAppearance.BorderColor = System.Drawing.Color.Red
        Me.cmdCloseCamara.FlatAppearance.BorderSize = 0
        Me.cmdCloseCamara.FlatAppearance.CheckedBackColor = System.Drawing.Color.Transparent
        Me.cmdCloseCamara.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdCloseCamara.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdCloseCamara.Location = New System.Drawing.Point(73, 1)
        Me.cmdCloseCamara.Name = "cmdCloseCamara"
        Me.cmdCloseCamara.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdCloseCamara.Size = New System.Drawing.Size(60, 22)
        Me.cmdCloseCamara.TabIndex = 248
        Me.cmdCloseCamara.Text = "Stop"
        Me.cmdCloseCamara.UseVisualStyleBackColor = False
        '
        'TxtVehCode
        '
        Me.TxtVehCode.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtVehCode.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtVehCode.Location = New System.Drawing.Point(642, 717)
        Me.TxtVehCode.Name = "TxtVehCode"
        Me.TxtVehCode.Size = New System.Drawing.Size(114, 26)
        Me.TxtVehCode.TabIndex = 9
        Me.TxtVehCode.Visible = False
        '
        'CboActive
        '
        Me.CboActive.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.CboActive.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CboActive.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.CboActive.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CboActive.FormattingEnabled = True
        Me.CboActive.Location = New System.Drawing.Point(487, 586)
        Me.CboActive.Name = "CboActive"
        Me.CboActive.Size = New System.Drawing.Size(148, 28)
        Me.CboActive.TabIndex = 119
        Me.CboActive.Visible = False
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label10.ForeColor = System.Drawing.Color.Blue
        Me.Label10.Location = New System.Drawing.Point(541, 568)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(45, 16)
        Me.Label10.TabIndex = 114
        Me.Label10.Text = "Active"
        Me.Label10.Visible = False
        '
        'DtpPurchaseDate
        '
        Me.DtpPurchaseDate.CalendarMonthBackground = System.Drawing.Color.LightCyan
        Me.DtpPurchaseDate.CalendarTitleForeColor = System.Drawing.Color.LightCyan
        Me.DtpPurchaseDate.CustomFormat = "dd/MMM/yyyy"
        Me.DtpPurchaseDate.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DtpPurchaseDate.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.DtpPurchaseDate.Location = New System.Drawing.Point(1189, 81)
        Me.DtpPurchaseDate.Name = "DtpPurchaseDate"
        Me.DtpPurchaseDate.Size = New System.Drawing.Size(127, 26)
        Me.DtpPurchaseDate.TabIndex = 111
        Me.DtpPurchaseDate.Visible = False
        '
        'TxtInvoiceNo
        '
        Me.TxtInvoiceNo.AcceptsReturn = True
        Me.TxtInvoiceNo.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtInvoiceNo.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TxtInvoiceNo.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtInvoiceNo.ForeColor = System.Drawing.SystemColors.WindowText
        Me.TxtInvoiceNo.Location = New System.Drawing.Point(1155, 130)
        Me.TxtInvoiceNo.MaxLength = 0
        Me.TxtInvoiceNo.Name = "TxtInvoiceNo"
        Me.TxtInvoiceNo.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TxtInvoiceNo.Size = New System.Drawing.Size(148, 26)
        Me.TxtInvoiceNo.TabIndex = 90
        Me.TxtInvoiceNo.Visible = False
        '
        'LblAddress
        '
        Me.LblAddress.AutoSize = True
        Me.LblAddress.BackColor = System.Drawing.Color.Transparent
        Me.LblAddress.Cursor = System.Windows.Forms.Cursors.Default
        Me.LblAddress.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LblAddress.ForeColor = System.Drawing.Color.Blue
        Me.LblAddress.Location = New System.Drawing.Point(1048, 136)
        Me.LblAddress.Name = "LblAddress"
        Me.LblAddress.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LblAddress.Size = New System.Drawing.Size(72, 16)
        Me.LblAddress.TabIndex = 99
        Me.LblAddress.Text = "Invoice No"
        Me.LblAddress.Visible = False
        '
        'LblSo
        '
        Me.LblSo.AutoSize = True
        Me.LblSo.BackColor = System.Drawing.Color.Transparent
        Me.LblSo.Cursor = System.Windows.Forms.Cursors.Default
        Me.LblSo.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LblSo.ForeColor = System.Drawing.Color.Blue
        Me.LblSo.Location = New System.Drawing.Point(1198, 230)
        Me.LblSo.Name = "LblSo"
        Me.LblSo.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LblSo.Size = New System.Drawing.Size(74, 16)
        Me.LblSo.TabIndex = 98
        Me.LblSo.Text = "Vehicle No"
        Me.LblSo.Visible = False
        '
        'TxtUser_Pass
        '
        Me.TxtUser_Pass.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtUser_Pass.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtUser_Pass.Location = New System.Drawing.Point(1194, 26)
        Me.TxtUser_Pass.Name = "TxtUser_Pass"
        Me.TxtUser_Pass.PasswordChar = Global.Microsoft.VisualBasic.ChrW(35)
        Me.TxtUser_Pass.Size = New System.Drawing.Size(133, 26)
        Me.TxtUser_Pass.TabIndex = 8
        Me.TxtUser_Pass.Visible = False
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.ForeColor = System.Drawing.Color.Blue
        Me.Label5.Location = New System.Drawing.Point(1222, 11)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(70, 16)
        Me.Label5.TabIndex = 7
        Me.Label5.Text = "User_Pwd"
        Me.Label5.Visible = False
        '
        'Label17
        '
        Me.Label17.AutoSize = True
        Me.Label17.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label17.ForeColor = System.Drawing.Color.Black
        Me.Label17.Location = New System.Drawing.Point(1109, 174)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(57, 13)
        Me.Label17.TabIndex = 0
        Me.Label17.Text = "Veh_Code"
        Me.Label17.Visible = False
        '
        'Label29
        '
        Me.Label29.AutoSize = True
        Me.Label29.BackColor = System.Drawing.Color.Transparent
        Me.Label29.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label29.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label29.ForeColor = System.Drawing.Color.Blue
        Me.Label29.Location = New System.Drawing.Point(505, 696)
        Me.Label29.Name = "Label29"
        Me.Label29.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label29.Size = New System.Drawing.Size(63, 16)
        Me.Label29.TabIndex = 308
        Me.Label29.Text = "Next Due"
        Me.Label29.Visible = False
        '
        'Label32
        '
        Me.Label32.AutoSize = True
        Me.Label32.Font = New System.Drawing.Font("Lucida Console", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label32.ForeColor = System.Drawing.Color.Blue
        Me.Label32.Location = New System.Drawing.Point(870, 930)
        Me.Label32.Name = "Label32"
        Me.Label32.Size = New System.Drawing.Size(142, 15)
        Me.Label32.TabIndex = 323
        Me.Label32.Text = "VEHICLE PICTURE"
        Me.Label32.Visible = False
        '
        'Label33
        '
        Me.Label33.AutoSize = True
        Me.Label33.BackColor = System.Drawing.Color.Transparent
        Me.Label33.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label33.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label33.ForeColor = System.Drawing.Color.Blue
        Me.Label33.Location = New System.Drawing.Point(506, 22)
        Me.Label33.Name = "Label33"
        Me.Label33.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label33.Size = New System.Drawing.Size(67, 16)
        Me.Label33.TabIndex = 326
        Me.Label33.Text = "LOAN NO"
        '
        'Label36
        '
        Me.Label36.AutoSize = True
        Me.Label36.BackColor = System.Drawing.Color.Transparent
        Me.Label36.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label36.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label36.ForeColor = System.Drawing.Color.Blue
        Me.Label36.Location = New System.Drawing.Point(1012, 475)
        Me.Label36.Name = "Label36"
        Me.Label36.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label36.Size = New System.Drawing.Size(102, 16)
        Me.Label36.TabIndex = 332
        Me.Label36.Text = "InsuranceComp"
        Me.Label36.Visible = False
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.BackColor = System.Drawing.Color.Transparent
        Me.Label13.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label13.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label13.ForeColor = System.Drawing.Color.Blue
        Me.Label13.Location = New System.Drawing.Point(41, 568)
        Me.Label13.Name = "Label13"
        Me.Label13.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label13.Size = New System.Drawing.Size(61, 16)
        Me.Label13.TabIndex = 284
        Me.Label13.Text = "First Due"
        Me.Label13.Visible = False
        '
        'Label30
        '
        Me.Label30.AutoSize = True
        Me.Label30.BackColor = System.Drawing.Color.Transparent
        Me.Label30.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label30.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label30.ForeColor = System.Drawing.Color.Blue
        Me.Label30.Location = New System.Drawing.Point(505, 760)
        Me.Label30.Name = "Label30"
        Me.Label30.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label30.Size = New System.Drawing.Size(63, 16)
        Me.Label30.TabIndex = 309
        Me.Label30.Text = "Next Due"
        Me.Label30.Visible = False
        '
        'Label31
        '
        Me.Label31.AutoSize = True
        Me.Label31.BackColor = System.Drawing.Color.Transparent
        Me.Label31.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label31.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label31.ForeColor = System.Drawing.Color.Blue
        Me.Label31.Location = New System.Drawing.Point(505, 795)
        Me.Label31.Name = "Label31"
        Me.Label31.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label31.Size = New System.Drawing.Size(63, 16)
        Me.Label31.TabIndex = 310
        Me.Label31.Text = "Next Due"
        Me.Label31.Visible = False
        '
        'Label24
        '
        Me.Label24.AutoSize = True
        Me.Label24.BackColor = System.Drawing.Color.Transparent
        Me.Label24.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label24.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label24.ForeColor = System.Drawing.Color.Blue
        Me.Label24.Location = New System.Drawing.Point(-2, 110)
        Me.Label24.Name = "Label24"
        Me.Label24.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label24.Size = New System.Drawing.Size(82, 16)
        Me.Label24.TabIndex = 296
        Me.Label24.Text = "ENGINE NO"
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.BackColor = System.Drawing.Color.Transparent
        Me.Label12.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label12.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label12.ForeColor = System.Drawing.Color.Blue
        Me.Label12.Location = New System.Drawing.Point(-2, 66)
        Me.Label12.Name = "Label12"
        Me.Label12.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label12.Size = New System.Drawing.Size(78, 16)
        Me.Label12.TabIndex = 324
        Me.Label12.Text = "SERIAL NO"
        '
        'Label41
        '
        Me.Label41.AutoSize = True
        Me.Label41.BackColor = System.Drawing.Color.Transparent
        Me.Label41.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label41.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label41.ForeColor = System.Drawing.Color.Blue
        Me.Label41.Location = New System.Drawing.Point(1031, 188)
        Me.Label41.Name = "Label41"
        Me.Label41.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label41.Size = New System.Drawing.Size(62, 16)
        Me.Label41.TabIndex = 340
        Me.Label41.Text = "Rate/Hrs"
        Me.Label41.Visible = False
        '
        'Label43
        '
        Me.Label43.AutoSize = True
        Me.Label43.BackColor = System.Drawing.Color.Transparent
        Me.Label43.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label43.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label43.ForeColor = System.Drawing.Color.Blue
        Me.Label43.Location = New System.Drawing.Point(1031, 221)
        Me.Label43.Name = "Label43"
        Me.Label43.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label43.Size = New System.Drawing.Size(76, 16)
        Me.Label43.TabIndex = 345
        Me.Label43.Text = "BillRateHrs"
        Me.Label43.Visible = False
        '
        'Label44
        '
        Me.Label44.AutoSize = True
        Me.Label44.BackColor = System.Drawing.Color.Transparent
        Me.Label44.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label44.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label44.ForeColor = System.Drawing.Color.Blue
        Me.Label44.Location = New System.Drawing.Point(1129, 221)
        Me.Label44.Name = "Label44"
        Me.Label44.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label44.Size = New System.Drawing.Size(64, 16)
        Me.Label44.TabIndex = 346
        Me.Label44.Text = "DepriAmt"
        Me.Label44.Visible = False
        '
        'Label49
        '
        Me.Label49.AutoSize = True
        Me.Label49.BackColor = System.Drawing.Color.Transparent
        Me.Label49.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label49.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label49.ForeColor = System.Drawing.Color.Blue
        Me.Label49.Location = New System.Drawing.Point(140, 598)
        Me.Label49.Name = "Label49"
        Me.Label49.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label49.Size = New System.Drawing.Size(53, 16)
        Me.Label49.TabIndex = 350
        Me.Label49.Text = "Initial %"
        Me.Label49.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.Label49.Visible = False
        '
        'ChkOwn
        '
        Me.ChkOwn.AutoSize = True
        Me.ChkOwn.Checked = True
        Me.ChkOwn.CheckState = System.Windows.Forms.CheckState.Checked
        Me.ChkOwn.Location = New System.Drawing.Point(660, 631)
        Me.ChkOwn.Name = "ChkOwn"
        Me.ChkOwn.Size = New System.Drawing.Size(53, 17)
        Me.ChkOwn.TabIndex = 356
        Me.ChkOwn.Text = "OWN"
        Me.ChkOwn.UseVisualStyleBackColor = True
        Me.ChkOwn.Visible = False
        '
        'LblCo
        '
        Me.LblCo.AutoSize = True
        Me.LblCo.BackColor = System.Drawing.Color.Transparent
        Me.LblCo.Cursor = System.Windows.Forms.Cursors.Default
        Me.LblCo.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LblCo.ForeColor = System.Drawing.Color.Blue
        Me.LblCo.Location = New System.Drawing.Point(1130, 87)
        Me.LblCo.Name = "LblCo"
        Me.LblCo.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LblCo.Size = New System.Drawing.Size(64, 16)
        Me.LblCo.TabIndex = 97
        Me.LblCo.Text = "Pur_Date"
        Me.LblCo.Visible = False
        '
        'CboDivision
        '
        Me.CboDivision.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.CboDivision.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CboDivision.FormattingEnabled = True
        Me.CboDivision.Location = New System.Drawing.Point(105, -30)
        Me.CboDivision.Name = "CboDivision"
        Me.CboDivision.Size = New System.Drawing.Size(532, 28)
        Me.CboDivision.TabIndex = 358
        Me.CboDivision.Visible = False
        '
        'CboCategory
        '
        Me.CboCategory.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.CboCategory.Cursor = System.Windows.Forms.Cursors.Default
        Me.CboCategory.Enabled = False
        Me.CboCategory.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CboCategory.ForeColor = System.Drawing.SystemColors.WindowText
        Me.CboCategory.Location = New System.Drawing.Point(105, -42)
        Me.CboCategory.Name = "CboCategory"
        Me.CboCategory.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CboCategory.Size = New System.Drawing.Size(532, 28)
        Me.CboCategory.TabIndex = 263
        Me.CboCategory.Visible = False
        '
        'Label16
        '
        Me.Label16.AutoSize = True
        Me.Label16.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label16.ForeColor = System.Drawing.Color.Blue
        Me.Label16.Location = New System.Drawing.Point(-2, 22)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(62, 16)
        Me.Label16.TabIndex = 1
        Me.Label16.Text = "ASSETS"
        '
        'Label54
        '
        Me.Label54.AutoSize = True
        Me.Label54.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label54.ForeColor = System.Drawing.Color.Blue
        Me.Label54.Location = New System.Drawing.Point(506, 110)
        Me.Label54.Name = "Label54"
        Me.Label54.Size = New System.Drawing.Size(74, 16)
        Me.Label54.TabIndex = 363
        Me.Label54.Text = "ADDRESS"
        '
        'CboCashCounter
        '
        Me.CboCashCounter.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.CboCashCounter.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CboCashCounter.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.CboCashCounter.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CboCashCounter.FormattingEnabled = True
        Me.CboCashCounter.Location = New System.Drawing.Point(764, 164)
        Me.CboCashCounter.Name = "CboCashCounter"
        Me.CboCashCounter.Size = New System.Drawing.Size(198, 21)
        Me.CboCashCounter.TabIndex = 368
        Me.CboCashCounter.Visible = False
        '
        'Label55
        '
        Me.Label55.AutoSize = True
        Me.Label55.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label55.ForeColor = System.Drawing.Color.Blue
        Me.Label55.Location = New System.Drawing.Point(738, 173)
        Me.Label55.Name = "Label55"
        Me.Label55.Size = New System.Drawing.Size(52, 13)
        Me.Label55.TabIndex = 365
        Me.Label55.Text = "BRANCH"
        Me.Label55.Visible = False
        '
        'Label56
        '
        Me.Label56.AutoSize = True
        Me.Label56.BackColor = System.Drawing.Color.Transparent
        Me.Label56.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label56.ForeColor = System.Drawing.Color.Blue
        Me.Label56.Location = New System.Drawing.Point(738, 173)
        Me.Label56.Name = "Label56"
        Me.Label56.Size = New System.Drawing.Size(36, 13)
        Me.Label56.TabIndex = 369
        Me.Label56.Text = "CASH"
        Me.Label56.Visible = False
        '
        'CboBranch
        '
        Me.CboBranch.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.CboBranch.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CboBranch.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.CboBranch.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CboBranch.FormattingEnabled = True
        Me.CboBranch.Location = New System.Drawing.Point(729, 147)
        Me.CboBranch.Name = "CboBranch"
        Me.CboBranch.Size = New System.Drawing.Size(198, 23)
        Me.CboBranch.TabIndex = 364
        Me.CboBranch.Visible = False
        '
        'Label57
        '
        Me.Label57.AutoSize = True
        Me.Label57.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label57.ForeColor = System.Drawing.Color.Blue
        Me.Label57.Location = New System.Drawing.Point(702, 167)
        Me.Label57.Name = "Label57"
        Me.Label57.Size = New System.Drawing.Size(56, 13)
        Me.Label57.TabIndex = 367
        Me.Label57.Text = "PROJECT"
        Me.Label57.Visible = False
        '
        'cboProject
        '
        Me.cboProject.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.cboProject.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboProject.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.cboProject.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cboProject.FormattingEnabled = True
        Me.cboProject.Location = New System.Drawing.Point(649, 152)
        Me.cboProject.Name = "cboProject"
        Me.cboProject.Size = New System.Drawing.Size(247, 23)
        Me.cboProject.TabIndex = 366
        Me.cboProject.Visible = False
        '
        'TxtVehicleNo
        '
        Me.TxtVehicleNo.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtVehicleNo.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtVehicleNo.FormattingEnabled = True
        Me.TxtVehicleNo.Location = New System.Drawing.Point(128, 16)
        Me.TxtVehicleNo.Name = "TxtVehicleNo"
        Me.TxtVehicleNo.Size = New System.Drawing.Size(377, 28)
        Me.TxtVehicleNo.Sorted = True
        Me.TxtVehicleNo.TabIndex = 370
        '
        'DtpValidDate
        '
        Me.DtpValidDate.CalendarMonthBackground = System.Drawing.Color.LightCyan
        Me.DtpValidDate.CalendarTitleForeColor = System.Drawing.Color.LightCyan
        Me.DtpValidDate.CustomFormat = "dd/MMM/yyyy"
        Me.DtpValidDate.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DtpValidDate.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.DtpValidDate.Location = New System.Drawing.Point(25, 253)
        Me.DtpValidDate.Name = "DtpValidDate"
        Me.DtpValidDate.Size = New System.Drawing.Size(114, 21)
        Me.DtpValidDate.TabIndex = 290
        Me.DtpValidDate.Visible = False
        '
        'DtpRetdDate
        '
        Me.DtpRetdDate.CalendarMonthBackground = System.Drawing.Color.LightCyan
        Me.DtpRetdDate.CalendarTitleForeColor = System.Drawing.Color.LightCyan
        Me.DtpRetdDate.CustomFormat = "dd/MMM/yyyy"
        Me.DtpRetdDate.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DtpRetdDate.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.DtpRetdDate.Location = New System.Drawing.Point(41, 380)
        Me.DtpRetdDate.Name = "DtpRetdDate"
        Me.DtpRetdDate.Size = New System.Drawing.Size(114, 21)
        Me.DtpRetdDate.TabIndex = 287
        Me.DtpRetdDate.Visible = False
        '
        'LblPhone
        '
        Me.LblPhone.AutoSize = True
        Me.LblPhone.BackColor = System.Drawing.Color.Transparent
        Me.LblPhone.Cursor = System.Windows.Forms.Cursors.Default
        Me.LblPhone.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LblPhone.ForeColor = System.Drawing.Color.Black
        Me.LblPhone.Location = New System.Drawing.Point(79, 419)
        Me.LblPhone.Name = "LblPhone"
        Me.LblPhone.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LblPhone.Size = New System.Drawing.Size(24, 14)
        Me.LblPhone.TabIndex = 289
        Me.LblPhone.Text = "Tax"
        Me.LblPhone.Visible = False
        '
        'TxtPhone
        '
        Me.TxtPhone.AcceptsReturn = True
        Me.TxtPhone.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtPhone.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TxtPhone.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtPhone.ForeColor = System.Drawing.SystemColors.WindowText
        Me.TxtPhone.Location = New System.Drawing.Point(41, 435)
        Me.TxtPhone.MaxLength = 0
        Me.TxtPhone.Name = "TxtPhone"
        Me.TxtPhone.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TxtPhone.Size = New System.Drawing.Size(114, 22)
        Me.TxtPhone.TabIndex = 288
        Me.TxtPhone.Visible = False
        '
        'LblTrans
        '
        Me.LblTrans.BackColor = System.Drawing.Color.Transparent
        Me.LblTrans.Font = New System.Drawing.Font("Times New Roman", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LblTrans.ForeColor = System.Drawing.Color.Blue
        Me.LblTrans.Location = New System.Drawing.Point(-2, 1)
        Me.LblTrans.Name = "LblTrans"
        Me.LblTrans.Size = New System.Drawing.Size(1020, 32)
        Me.LblTrans.TabIndex = 292
        Me.LblTrans.Text = "LOAN ACCOUNTS"
        Me.LblTrans.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'LblEmail
        '
        Me.LblEmail.AutoSize = True
        Me.LblEmail.BackColor = System.Drawing.Color.Transparent
        Me.LblEmail.Cursor = System.Windows.Forms.Cursors.Default
        Me.LblEmail.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LblEmail.ForeColor = System.Drawing.Color.Black
        Me.LblEmail.Location = New System.Drawing.Point(58, 536)
        Me.LblEmail.Name = "LblEmail"
        Me.LblEmail.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LblEmail.Size = New System.Drawing.Size(93, 13)
        Me.LblEmail.TabIndex = 285
        Me.LblEmail.Text = "Insurance Amount"
        Me.LblEmail.Visible = False
        '
        'SkTimer
        '
        Me.SkTimer.Interval = 1000
        '
        'DtpBirthDate
        '
        Me.DtpBirthDate.CalendarMonthBackground = System.Drawing.Color.LightCyan
        Me.DtpBirthDate.CalendarTitleForeColor = System.Drawing.Color.LightCyan
        Me.DtpBirthDate.CustomFormat = "dd/MMM/yyyy"
        Me.DtpBirthDate.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DtpBirthDate.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.DtpBirthDate.Location = New System.Drawing.Point(25, 321)
        Me.DtpBirthDate.Name = "DtpBirthDate"
        Me.DtpBirthDate.Size = New System.Drawing.Size(114, 21)
        Me.DtpBirthDate.TabIndex = 286
        Me.DtpBirthDate.Visible = False
        '
        'TxtEmail
        '
        Me.TxtEmail.AcceptsReturn = True
        Me.TxtEmail.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtEmail.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TxtEmail.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtEmail.ForeColor = System.Drawing.SystemColors.WindowText
        Me.TxtEmail.Location = New System.Drawing.Point(61, 564)
        Me.TxtEmail.MaxLength = 0
        Me.TxtEmail.Name = "TxtEmail"
        Me.TxtEmail.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TxtEmail.Size = New System.Drawing.Size(114, 22)
        Me.TxtEmail.TabIndex = 281
        Me.TxtEmail.Visible = False
        '
        'FrameView
        '
        Me.FrameView.BackColor = System.Drawing.Color.Transparent
        Me.FrameView.Controls.Add(Me.ChkActive)
        Me.FrameView.Controls.Add(Me.LblHelp)
        Me.FrameView.Controls.Add(Me.PanelFind)
        Me.FrameView.Controls.Add(Me.CboCategoryV)
        Me.FrameView.Controls.Add(Me.CboProductV)
        Me.FrameView.Controls.Add(Me.TxtVehNoV)
        Me.FrameView.Controls.Add(Me.Label46)
        Me.FrameView.Controls.Add(Me.Label47)
        Me.FrameView.Controls.Add(Me.DataProduct)
        Me.FrameView.Controls.Add(Me.Label45)
        Me.FrameView.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(8, Byte), Integer))
        Me.FrameView.Location = New System.Drawing.Point(6, 5)
        Me.FrameView.Name = "FrameView"
        Me.FrameView.Size = New System.Drawing.Size(101, 62)
        Me.FrameView.TabIndex = 299
        Me.FrameView.TabStop = False
        Me.FrameView.Visible = False
        '
        'ChkActive
        '
        Me.ChkActive.AutoSize = True
        Me.ChkActive.Checked = True
        Me.ChkActive.CheckState = System.Windows.Forms.CheckState.Checked
        Me.ChkActive.ForeColor = System.Drawing.Color.Blue
        Me.ChkActive.Location = New System.Drawing.Point(931, 17)
        Me.ChkActive.Name = "ChkActive"
        Me.ChkActive.Size = New System.Drawing.Size(56, 17)
        Me.ChkActive.TabIndex = 487
        Me.ChkActive.Text = "Active"
        Me.ChkActive.UseVisualStyleBackColor = True
        '
        'LblHelp
        '
        Me.LblHelp.BackColor = System.Drawing.Color.Transparent
        Me.LblHelp.Cursor = System.Windows.Forms.Cursors.Default
        Me.LblHelp.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LblHelp.ForeColor = System.Drawing.Color.Blue
        Me.LblHelp.Location = New System.Drawing.Point(9, 588)
        Me.LblHelp.Name = "LblHelp"
        Me.LblHelp.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LblHelp.Size = New System.Drawing.Size(985, 26)
        Me.LblHelp.TabIndex = 486
        Me.LblHelp.Text = "[ENTER] EDIT  [ESC] EXIT  [P] PRINT  [S] SALES/SCRAP  [R] RELEASE SALES/SCRAP  [A" & _
            "] SELECT ALL  [U] UNSELECT ALL  [SPACE] SELECT/UNSELECT"
        Me.LblHelp.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'PanelFind
        '
        Me.PanelFind.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.PanelFind.Controls.Add(Me.CboFind)
        Me.PanelFind.Location = New System.Drawing.Point(315, 232)
        Me.PanelFind.Name = "PanelFind"
        Me.PanelFind.Size = New System.Drawing.Size(381, 160)
        Me.PanelFind.TabIndex = 485
        Me.PanelFind.Visible = False
        '
        'CboFind
        '
        Me.CboFind.BackColor = System.Drawing.Color.WhiteSmoke
        Me.CboFind.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CboFind.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CboFind.FormattingEnabled = True
        Me.CboFind.Location = New System.Drawing.Point(2, 0)
        Me.CboFind.Name = "CboFind"
        Me.CboFind.Size = New System.Drawing.Size(378, 23)
        Me.CboFind.TabIndex = 11
        '
        'CboCategoryV
        '
        Me.CboCategoryV.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.CboCategoryV.Cursor = System.Windows.Forms.Cursors.Default
        Me.CboCategoryV.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CboCategoryV.ForeColor = System.Drawing.SystemColors.WindowText
        Me.CboCategoryV.Location = New System.Drawing.Point(68, 13)
        Me.CboCategoryV.Name = "CboCategoryV"
        Me.CboCategoryV.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CboCategoryV.Size = New System.Drawing.Size(256, 24)
        Me.CboCategoryV.TabIndex = 274
        '
        'CboProductV
        '
        Me.CboProductV.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.CboProductV.Cursor = System.Windows.Forms.Cursors.Default
        Me.CboProductV.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CboProductV.ForeColor = System.Drawing.SystemColors.WindowText
        Me.CboProductV.Location = New System.Drawing.Point(368, 13)
        Me.CboProductV.Name = "CboProductV"
        Me.CboProductV.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CboProductV.Size = New System.Drawing.Size(310, 24)
        Me.CboProductV.TabIndex = 272
        '
        'TxtVehNoV
        '
        Me.TxtVehNoV.AcceptsReturn = True
        Me.TxtVehNoV.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtVehNoV.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TxtVehNoV.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtVehNoV.ForeColor = System.Drawing.SystemColors.WindowText
        Me.TxtVehNoV.Location = New System.Drawing.Point(749, 13)
        Me.TxtVehNoV.MaxLength = 0
        Me.TxtVehNoV.Name = "TxtVehNoV"
        Me.TxtVehNoV.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TxtVehNoV.Size = New System.Drawing.Size(178, 22)
        Me.TxtVehNoV.TabIndex = 270
        '
        'Label46
        '
        Me.Label46.AutoSize = True
        Me.Label46.BackColor = System.Drawing.Color.Transparent
        Me.Label46.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label46.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label46.ForeColor = System.Drawing.Color.Blue
        Me.Label46.Location = New System.Drawing.Point(677, 16)
        Me.Label46.Name = "Label46"
        Me.Label46.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label46.Size = New System.Drawing.Size(74, 16)
        Me.Label46.TabIndex = 271
        Me.Label46.Text = "Vehicle No"
        '
        'Label47
        '
        Me.Label47.AutoSize = True
        Me.Label47.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label47.ForeColor = System.Drawing.Color.Blue
        Me.Label47.Location = New System.Drawing.Point(6, 16)
        Me.Label47.Name = "Label47"
        Me.Label47.Size = New System.Drawing.Size(63, 16)
        Me.Label47.TabIndex = 269
        Me.Label47.Text = "Category"
        '
        'Label45
        '
        Me.Label45.AutoSize = True
        Me.Label45.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label45.ForeColor = System.Drawing.Color.Blue
        Me.Label45.Location = New System.Drawing.Point(325, 16)
        Me.Label45.Name = "Label45"
        Me.Label45.Size = New System.Drawing.Size(45, 16)
        Me.Label45.TabIndex = 273
        Me.Label45.Text = "Name"
        '
        'Msf
        '
        Me.Msf.BackColor = System.Drawing.Color.White
        Me.Msf.ColumnInfo = "15,0,0,0,0,90,Columns:"
        Me.Msf.FocusRect = C1.Win.C1FlexGrid.FocusRectEnum.None
        Me.Msf.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Msf.Location = New System.Drawing.Point(7, 74)
        Me.Msf.Name = "Msf"
        Me.Msf.Rows.Count = 1
        Me.Msf.Rows.DefaultSize = 18
        Me.Msf.SelectionMode = C1.Win.C1FlexGrid.SelectionModeEnum.Row
        Me.Msf.Size = New System.Drawing.Size(24, 15)
        Me.Msf.StyleInfo = resources.GetString("Msf.StyleInfo")
        Me.Msf.TabIndex = 314
        Me.Msf.Visible = False
        '
        'FrmFinanceLoanMaster
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackgroundImage = Global.ALNOZA.My.Resources.Resources._30
        Me.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.ClientSize = New System.Drawing.Size(1024, 522)
        Me.Controls.Add(Me.FrameView)
        Me.Controls.Add(Me.Msf)
        Me.Controls.Add(Me.DateTimePicker1)
        Me.Controls.Add(Me.GroupBox4)
        Me.Controls.Add(Me.TxtPictPath)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.DtpValidDate)
        Me.Controls.Add(Me.DtpRetdDate)
        Me.Controls.Add(Me.LblPhone)
        Me.Controls.Add(Me.TxtPhone)
        Me.Controls.Add(Me.LblTrans)
        Me.Controls.Add(Me.LblEmail)
        Me.Controls.Add(Me.DtpBirthDate)
        Me.Controls.Add(Me.TxtEmail)
        Me.Controls.Add(Me.lblSubcode)
        Me.DoubleBuffered = True
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.Name = "FrmFinanceLoanMaster"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "LOAN ACCOUNTS"
        CType(Me.DataProduct, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PhotoPicture, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PhotoPicture1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox4.ResumeLayout(False)
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.Panel2.ResumeLayout(False)
        Me.FrameView.ResumeLayout(False)
        Me.FrameView.PerformLayout()
        Me.PanelFind.ResumeLayout(False)
        CType(Me.Msf, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
