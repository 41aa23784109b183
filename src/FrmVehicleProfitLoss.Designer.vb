Partial Class FrmVehicleProfitLoss
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FrmVehicleProfitLoss))
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.RadioPetrol = New System.Windows.Forms.RadioButton()
        Me.RadioHrs = New System.Windows.Forms.RadioButton()
        Me.RadioPL = New System.Windows.Forms.RadioButton()
        Me.RadioDiesel = New System.Windows.Forms.RadioButton()
        Me.RadioKM = New System.Windows.Forms.RadioButton()
        Me.RadioGas = New System.Windows.Forms.RadioButton()
        Me.Msf = New C1.Win.C1FlexGrid.C1FlexGrid()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.ChkOpening = New System.Windows.Forms.CheckBox()
        Me.DtpFrDate = New System.Windows.Forms.DateTimePicker()
        Me.Label27 = New System.Windows.Forms.Label()
        Me.CboSubProduct = New System.Windows.Forms.ComboBox()
        Me.DtpToDate = New System.Windows.Forms.DateTimePicker()
        Me.CmdView = New System.Windows.Forms.Button()
        Me.PhotoPicture = New System.Windows.Forms.PictureBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.TxtPassengers = New System.Windows.Forms.TextBox()
        Me.CboCategory = New System.Windows.Forms.ComboBox()
        Me.Label18 = New System.Windows.Forms.Label()
        Me.CboProduct = New System.Windows.Forms.ComboBox()
        Me.CmdExit = New System.Windows.Forms.Button()
        Me.LblSo = New System.Windows.Forms.Label()
        Me.Label16 = New System.Windows.Forms.Label()
        Me.TxtPictPath = New System.Windows.Forms.TextBox()
        Me.Label25 = New System.Windows.Forms.Label()
        Me.SKPrint = New System.Drawing.Printing.PrintDocument()
        Me.SKPrintDialog = New System.Windows.Forms.PrintDialog()
        Me.LblTrans = New System.Windows.Forms.Label()
        Me.SKSaveFileDialog = New System.Windows.Forms.SaveFileDialog()
        Me.SKOpenFileDialog = New System.Windows.Forms.OpenFileDialog()
        Me.SkTimer = New System.Windows.Forms.Timer(Me.components)
        Me.ChkRemarks = New System.Windows.Forms.CheckBox()
        Me.Panel1.SuspendLayout()
        CType(Me.Msf, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox1.SuspendLayout()
        CType(Me.PhotoPicture, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.RadioPetrol)
        Me.Panel1.Controls.Add(Me.RadioHrs)
        Me.Panel1.Controls.Add(Me.RadioPL)
        Me.Panel1.Controls.Add(Me.RadioDiesel)
        Me.Panel1.Controls.Add(Me.RadioKM)
        Me.Panel1.Controls.Add(Me.RadioGas)
        Me.Panel1.Location = New System.Drawing.Point(10, 14)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(171, 178)
        Me.Panel1.TabIndex = 327
        '
        'RadioPetrol
        '
        Me.RadioPetrol.AutoSize = True
        Me.RadioPetrol.Font = New System.Drawing.Font("Times New Roman", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.RadioPetrol.ForeColor = System.Drawing.Color.Blue
        Me.RadioPetrol.Location = New System.Drawing.Point(12, 93)
        Me.RadioPetrol.Name = "RadioPetrol"
        Me.RadioPetrol.Size = New System.Drawing.Size(69, 18)
        Me.RadioPetrol.TabIndex = 2
        Me.RadioPetrol.TabStop = True
        Me.RadioPetrol.Text = "PETROL"
        Me.RadioPetrol.UseVisualStyleBackColor = True
        '
        'RadioHrs
        '
        Me.RadioHrs.AutoSize = True
        Me.RadioHrs.Font = New System.Drawing.Font("Times New Roman", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.RadioHrs.ForeColor = System.Drawing.Color.Blue
        Me.RadioHrs.Location = New System.Drawing.Point(12, 33)
        Me.RadioHrs.Name = "RadioHrs"
        Me.RadioHrs.Size = New System.Drawing.Size(61, 18)
        Me.RadioHrs.TabIndex = 1
        Me.RadioHrs.TabStop = True
        Me.RadioHrs.Text = "HOURS"
        Me.RadioHrs.UseVisualStyleBackColor = True
        '
        'RadioPL
        '
        Me.RadioPL.AutoSize = True
        Me.RadioPL.Checked = True
        Me.RadioPL.Font = New System.Drawing.Font("Times New Roman", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.RadioPL.ForeColor = System.Drawing.Color.Blue
        Me.RadioPL.Location = New System.Drawing.Point(12, 3)
        Me.RadioPL.Name = "RadioPL"
        Me.RadioPL.Size = New System.Drawing.Size(45, 18)
        Me.RadioPL.TabIndex = 0
        Me.RadioPL.TabStop = True
        Me.RadioPL.Text = "P_L"
        Me.RadioPL.UseVisualStyleBackColor = True
        '
        'RadioDiesel
        '
        Me.RadioDiesel.AutoSize = True
        Me.RadioDiesel.Font = New System.Drawing.Font("Times New Roman", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.RadioDiesel.ForeColor = System.Drawing.Color.Blue
        Me.RadioDiesel.Location = New System.Drawing.Point(12, 153)
        Me.RadioDiesel.Name = "RadioDiesel"
        Me.RadioDiesel.Size = New System.Drawing.Size(63, 18)
        Me.RadioDiesel.TabIndex = 5
        Me.RadioDiesel.TabStop = True
        Me.RadioDiesel.Text = "DIESEL"
        Me.RadioDiesel.UseVisualStyleBackColor = True
        '
        'RadioKM
        '
        Me.RadioKM.AutoSize = True
        Me.RadioKM.Font = New System.Drawing.Font("Times New Roman", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.RadioKM.ForeColor = System.Drawing.Color.Blue
        Me.RadioKM.Location = New System.Drawing.Point(12, 63)
        Me.RadioKM.Name = "RadioKM"
        Me.RadioKM.Size = New System.Drawing.Size(43, 18)
        Me.RadioKM.TabIndex = 3
        Me.RadioKM.TabStop = True
        Me.RadioKM.Text = "KM"
        Me.RadioKM.UseVisualStyleBackColor = True
        '
        'RadioGas
        '
        Me.RadioGas.AutoSize = True
        Me.RadioGas.Font = New System.Drawing.Font("Times New Roman", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.RadioGas.ForeColor = System.Drawing.Color.Blue
        Me.RadioGas.Location = New System.Drawing.Point(12, 123)
        Me.RadioGas.Name = "RadioGas"
        Me.RadioGas.Size = New System.Drawing.Size(45, 18)
        Me.RadioGas.TabIndex = 4
        Me.RadioGas.TabStop = True
        Me.RadioGas.Text = "GAS"
        Me.RadioGas.UseVisualStyleBackColor = True
        '
        'Msf
        '
        Me.Msf.BackColor = System.Drawing.Color.White
        Me.Msf.ColumnInfo = "15,0,0,0,0,115,Columns:"
        Me.Msf.FocusRect = C1.Win.C1FlexGrid.FocusRectEnum.None
        Me.Msf.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Msf.Location = New System.Drawing.Point(10, 197)
        Me.Msf.Name = "Msf"
        Me.Msf.Rows.DefaultSize = 23
        Me.Msf.SelectionMode = C1.Win.C1FlexGrid.SelectionModeEnum.Row
        Me.Msf.Size = New System.Drawing.Size(978, 436)
        Me.Msf.StyleInfo = resources.GetString("Msf.StyleInfo")
        Me.Msf.TabIndex = 325
        '
        'GroupBox1
        '
        Me.GroupBox1.BackColor = System.Drawing.Color.Transparent
        Me.GroupBox1.Controls.Add(Me.ChkRemarks)
        Me.GroupBox1.Controls.Add(Me.Panel1)
        Me.GroupBox1.Controls.Add(Me.Msf)
        Me.GroupBox1.Controls.Add(Me.ChkOpening)
        Me.GroupBox1.Controls.Add(Me.DtpFrDate)
        Me.GroupBox1.Controls.Add(Me.Label27)
        Me.GroupBox1.Controls.Add(Me.CboSubProduct)
        Me.GroupBox1.Controls.Add(Me.DtpToDate)
        Me.GroupBox1.Controls.Add(Me.CmdView)
        Me.GroupBox1.Controls.Add(Me.PhotoPicture)
        Me.GroupBox1.Controls.Add(Me.Label2)
        Me.GroupBox1.Controls.Add(Me.TxtPassengers)
        Me.GroupBox1.Controls.Add(Me.CboCategory)
        Me.GroupBox1.Controls.Add(Me.Label18)
        Me.GroupBox1.Controls.Add(Me.CboProduct)
        Me.GroupBox1.Controls.Add(Me.CmdExit)
        Me.GroupBox1.Controls.Add(Me.LblSo)
        Me.GroupBox1.Controls.Add(Me.Label16)
        Me.GroupBox1.Controls.Add(Me.TxtPictPath)
        Me.GroupBox1.Controls.Add(Me.Label25)
        Me.GroupBox1.Location = New System.Drawing.Point(12, 35)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(996, 638)
        Me.GroupBox1.TabIndex = 309
        Me.GroupBox1.TabStop = False
        '
        'ChkOpening
        '
        Me.ChkOpening.AutoSize = True
        Me.ChkOpening.Checked = True
        Me.ChkOpening.CheckState = System.Windows.Forms.CheckState.Checked
        Me.ChkOpening.Font = New System.Drawing.Font("Times New Roman", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ChkOpening.ForeColor = System.Drawing.Color.Blue
        Me.ChkOpening.Location = New System.Drawing.Point(304, 166)
        Me.ChkOpening.Name = "ChkOpening"
        Me.ChkOpening.Size = New System.Drawing.Size(92, 18)
        Me.ChkOpening.TabIndex = 7
        Me.ChkOpening.Text = "With Opening"
        Me.ChkOpening.UseVisualStyleBackColor = True
        '
        'DtpFrDate
        '
        Me.DtpFrDate.CustomFormat = "dd/MMM/yyyy"
        Me.DtpFrDate.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DtpFrDate.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.DtpFrDate.Location = New System.Drawing.Point(304, 130)
        Me.DtpFrDate.Name = "DtpFrDate"
        Me.DtpFrDate.Size = New System.Drawing.Size(123, 22)
        Me.DtpFrDate.TabIndex = 5
        '
        'Label27
        '
        Me.Label27.AutoSize = True
        Me.Label27.BackColor = System.Drawing.Color.Transparent
        Me.Label27.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label27.Font = New System.Drawing.Font("Times New Roman", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label27.ForeColor = System.Drawing.Color.Blue
        Me.Label27.Location = New System.Drawing.Point(196, 135)
        Me.Label27.Name = "Label27"
        Me.Label27.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label27.Size = New System.Drawing.Size(74, 14)
        Me.Label27.TabIndex = 323
        Me.Label27.Text = "FROM_DATE"
        '
        'CboSubProduct
        '
        Me.CboSubProduct.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.CboSubProduct.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CboSubProduct.FormattingEnabled = True
        Me.CboSubProduct.Location = New System.Drawing.Point(304, 92)
        Me.CboSubProduct.Name = "CboSubProduct"
        Me.CboSubProduct.Size = New System.Drawing.Size(312, 23)
        Me.CboSubProduct.Sorted = True
        Me.CboSubProduct.TabIndex = 4
        '
        'DtpToDate
        '
        Me.DtpToDate.CustomFormat = "dd/MMM/yyyy"
        Me.DtpToDate.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DtpToDate.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.DtpToDate.Location = New System.Drawing.Point(493, 130)
        Me.DtpToDate.Name = "DtpToDate"
        Me.DtpToDate.Size = New System.Drawing.Size(123, 22)
        Me.DtpToDate.TabIndex = 6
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
        Me.CmdView.FlatAppearance.BorderColor = System.Drawing.Color.DeepSkyBlue
        Me.CmdView.FlatAppearance.CheckedBackColor = System.Drawing.Color.Transparent
        Me.CmdView.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.CmdView.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CmdView.ForeColor = System.Drawing.Color.Blue
        Me.CmdView.Image = CType(resources.GetObject("CmdView.Image"), System.Drawing.Image)
        Me.CmdView.Location = New System.Drawing.Point(440, 163)
        Me.CmdView.Name = "CmdView"
        Me.CmdView.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CmdView.Size = New System.Drawing.Size(81, 26)
        Me.CmdView.TabIndex = 5
        Me.CmdView.Text = "&VIEW"
        Me.CmdView.UseVisualStyleBackColor = False
        '
        'PhotoPicture
        '
        Me.PhotoPicture.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.PhotoPicture.Image = CType(resources.GetObject("PhotoPicture.Image"), System.Drawing.Image)
        Me.PhotoPicture.Location = New System.Drawing.Point(627, 14)
        Me.PhotoPicture.Name = "PhotoPicture"
        Me.PhotoPicture.Size = New System.Drawing.Size(149, 177)
        Me.PhotoPicture.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PhotoPicture.TabIndex = 257
        Me.PhotoPicture.TabStop = False
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.BackColor = System.Drawing.Color.Transparent
        Me.Label2.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.ForeColor = System.Drawing.Color.Black
        Me.Label2.Location = New System.Drawing.Point(644, 72)
        Me.Label2.Name = "Label2"
        Me.Label2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label2.Size = New System.Drawing.Size(72, 13)
        Me.Label2.TabIndex = 267
        Me.Label2.Text = "Passangers"
        Me.Label2.Visible = False
        '
        'TxtPassengers
        '
        Me.TxtPassengers.AcceptsReturn = True
        Me.TxtPassengers.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtPassengers.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TxtPassengers.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtPassengers.ForeColor = System.Drawing.SystemColors.WindowText
        Me.TxtPassengers.Location = New System.Drawing.Point(661, 76)
        Me.TxtPassengers.MaxLength = 0
        Me.TxtPassengers.Name = "TxtPassengers"
        Me.TxtPassengers.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TxtPassengers.Size = New System.Drawing.Size(45, 22)
        Me.TxtPassengers.TabIndex = 266
        Me.TxtPassengers.Visible = False
        '
        'CboCategory
        '
        Me.CboCategory.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.CboCategory.Cursor = System.Windows.Forms.Cursors.Default
        Me.CboCategory.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CboCategory.ForeColor = System.Drawing.SystemColors.WindowText
        Me.CboCategory.Location = New System.Drawing.Point(304, 14)
        Me.CboCategory.Name = "CboCategory"
        Me.CboCategory.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CboCategory.Size = New System.Drawing.Size(312, 24)
        Me.CboCategory.TabIndex = 1
        '
        'Label18
        '
        Me.Label18.AutoSize = True
        Me.Label18.Font = New System.Drawing.Font("Times New Roman", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label18.ForeColor = System.Drawing.Color.Blue
        Me.Label18.Location = New System.Drawing.Point(196, 58)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(40, 14)
        Me.Label18.TabIndex = 262
        Me.Label18.Text = "NAME"
        '
        'CboProduct
        '
        Me.CboProduct.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.CboProduct.Cursor = System.Windows.Forms.Cursors.Default
        Me.CboProduct.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CboProduct.ForeColor = System.Drawing.SystemColors.WindowText
        Me.CboProduct.Location = New System.Drawing.Point(304, 53)
        Me.CboProduct.Name = "CboProduct"
        Me.CboProduct.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CboProduct.Size = New System.Drawing.Size(312, 24)
        Me.CboProduct.TabIndex = 3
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
        Me.CmdExit.FlatAppearance.BorderColor = System.Drawing.Color.DeepSkyBlue
        Me.CmdExit.FlatAppearance.CheckedBackColor = System.Drawing.Color.Transparent
        Me.CmdExit.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.CmdExit.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CmdExit.ForeColor = System.Drawing.Color.Blue
        Me.CmdExit.Image = CType(resources.GetObject("CmdExit.Image"), System.Drawing.Image)
        Me.CmdExit.Location = New System.Drawing.Point(535, 163)
        Me.CmdExit.Name = "CmdExit"
        Me.CmdExit.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CmdExit.Size = New System.Drawing.Size(81, 26)
        Me.CmdExit.TabIndex = 6
        Me.CmdExit.Text = "E&XIT"
        Me.CmdExit.UseVisualStyleBackColor = False
        '
        'LblSo
        '
        Me.LblSo.AutoSize = True
        Me.LblSo.BackColor = System.Drawing.Color.Transparent
        Me.LblSo.Cursor = System.Windows.Forms.Cursors.Default
        Me.LblSo.Font = New System.Drawing.Font("Times New Roman", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LblSo.ForeColor = System.Drawing.Color.Blue
        Me.LblSo.Location = New System.Drawing.Point(196, 97)
        Me.LblSo.Name = "LblSo"
        Me.LblSo.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LblSo.Size = New System.Drawing.Size(73, 14)
        Me.LblSo.TabIndex = 98
        Me.LblSo.Text = "VEHICLE NO"
        '
        'Label16
        '
        Me.Label16.AutoSize = True
        Me.Label16.Font = New System.Drawing.Font("Times New Roman", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label16.ForeColor = System.Drawing.Color.Blue
        Me.Label16.Location = New System.Drawing.Point(196, 19)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(65, 14)
        Me.Label16.TabIndex = 1
        Me.Label16.Text = "CATEGORY"
        '
        'TxtPictPath
        '
        Me.TxtPictPath.Location = New System.Drawing.Point(661, 47)
        Me.TxtPictPath.Name = "TxtPictPath"
        Me.TxtPictPath.Size = New System.Drawing.Size(55, 20)
        Me.TxtPictPath.TabIndex = 280
        Me.TxtPictPath.Visible = False
        '
        'Label25
        '
        Me.Label25.AutoSize = True
        Me.Label25.BackColor = System.Drawing.Color.Transparent
        Me.Label25.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label25.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label25.ForeColor = System.Drawing.Color.Blue
        Me.Label25.Location = New System.Drawing.Point(432, 135)
        Me.Label25.Name = "Label25"
        Me.Label25.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label25.Size = New System.Drawing.Size(57, 13)
        Me.Label25.TabIndex = 316
        Me.Label25.Text = "TO_DATE"
        '
        'SKPrintDialog
        '
        Me.SKPrintDialog.UseEXDialog = True
        '
        'LblTrans
        '
        Me.LblTrans.BackColor = System.Drawing.Color.Transparent
        Me.LblTrans.Font = New System.Drawing.Font("Times New Roman", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LblTrans.ForeColor = System.Drawing.Color.Blue
        Me.LblTrans.Location = New System.Drawing.Point(0, 0)
        Me.LblTrans.Name = "LblTrans"
        Me.LblTrans.Size = New System.Drawing.Size(1020, 32)
        Me.LblTrans.TabIndex = 310
        Me.LblTrans.Text = "VEHICLE PROFIT AND LOSS REPORT"
        Me.LblTrans.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'SKOpenFileDialog
        '
        Me.SKOpenFileDialog.FileName = "OpenFileDialog1"
        '
        'SkTimer
        '
        Me.SkTimer.Interval = 1000
        '
        'ChkRemarks
        '
        Me.ChkRemarks.AutoSize = True
        Me.ChkRemarks.Font = New System.Drawing.Font("Times New Roman", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ChkRemarks.ForeColor = System.Drawing.Color.Blue
        Me.ChkRemarks.Location = New System.Drawing.Point(187, 166)
        Me.ChkRemarks.Name = "ChkRemarks"
        Me.ChkRemarks.Size = New System.Drawing.Size(93, 18)
        Me.ChkRemarks.TabIndex = 328
        Me.ChkRemarks.Text = "With Remarks"
        Me.ChkRemarks.UseVisualStyleBackColor = True
        '
        'FrmVehicleProfitLoss
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackgroundImage = My.Resources.Resources._30
        Me.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.ClientSize = New System.Drawing.Size(1020, 685)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.LblTrans)
        Me.DoubleBuffered = True
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.Name = "FrmVehicleProfitLoss"
        Me.Text = "FrmVehicleProfitLoss"
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        CType(Me.Msf, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        CType(Me.PhotoPicture, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents RadioDiesel As System.Windows.Forms.RadioButton
End Class
