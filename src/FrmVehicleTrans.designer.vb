Partial Class FrmVehicleTrans
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FrmVehicleTrans))
        Dim DataGridViewCellStyle4 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle5 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle3 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Me.DataView = New System.Windows.Forms.DataGridView
        Me.CboSubPit = New System.Windows.Forms.ComboBox
        Me.DtpFr1Date = New System.Windows.Forms.DateTimePicker
        Me.ChkOpening = New System.Windows.Forms.CheckBox
        Me.ComboBox1 = New System.Windows.Forms.ComboBox
        Me.GroupBox4 = New System.Windows.Forms.GroupBox
        Me.CmdSMS = New System.Windows.Forms.Button
        Me.CmdSave = New System.Windows.Forms.Button
        Me.CmdView = New System.Windows.Forms.Button
        Me.CmdAdd = New System.Windows.Forms.Button
        Me.CmdEdit = New System.Windows.Forms.Button
        Me.CmdDelete = New System.Windows.Forms.Button
        Me.CmdExit = New System.Windows.Forms.Button
        Me.cmdMain = New System.Windows.Forms.Button
        Me.CboBranch = New System.Windows.Forms.ComboBox
        Me.Label26 = New System.Windows.Forms.Label
        Me.Label33 = New System.Windows.Forms.Label
        Me.DtpFrDate = New System.Windows.Forms.DateTimePicker
        Me.DtpToDate = New System.Windows.Forms.DateTimePicker
        Me.Msf1 = New C1.Win.C1FlexGrid.C1FlexGrid
        Me.SKSaveFileDialog = New System.Windows.Forms.SaveFileDialog
        Me.lblSubcode = New System.Windows.Forms.Label
        Me.SKPrintDialog = New System.Windows.Forms.PrintDialog
        Me.TxtRemark2 = New System.Windows.Forms.TextBox
        Me.SKOpenFileDialog = New System.Windows.Forms.OpenFileDialog
        Me.LblTrans = New System.Windows.Forms.Label
        Me.Label32 = New System.Windows.Forms.Label
        Me.SKPrint = New System.Drawing.Printing.PrintDocument
        Me.TxtRemark1 = New System.Windows.Forms.TextBox
        Me.CboManager = New System.Windows.Forms.ComboBox
        Me.Label30 = New System.Windows.Forms.Label
        Me.SkTimer = New System.Windows.Forms.Timer(Me.components)
        Me.CboRoadMaintainer = New System.Windows.Forms.ComboBox
        Me.Label29 = New System.Windows.Forms.Label
        Me.CboHelper = New System.Windows.Forms.ComboBox
        Me.Label12 = New System.Windows.Forms.Label
        Me.Label28 = New System.Windows.Forms.Label
        Me.CboSuperVisor = New System.Windows.Forms.ComboBox
        Me.TxtTrips = New System.Windows.Forms.TextBox
        Me.CboCashCounter = New System.Windows.Forms.ComboBox
        Me.Label24 = New System.Windows.Forms.Label
        Me.TxtVehAmt = New System.Windows.Forms.TextBox
        Me.TXTEMAIL = New System.Windows.Forms.TextBox
        Me.TxtVehRate = New System.Windows.Forms.TextBox
        Me.TxtMacAmt = New System.Windows.Forms.TextBox
        Me.TxtMacRate = New System.Windows.Forms.TextBox
        Me.CboMeterial = New System.Windows.Forms.ComboBox
        Me.TxtBillNo = New System.Windows.Forms.TextBox
        Me.TxtTotal = New System.Windows.Forms.TextBox
        Me.Label21 = New System.Windows.Forms.Label
        Me.TxtEndHrs = New System.Windows.Forms.TextBox
        Me.TxtStartHrs = New System.Windows.Forms.TextBox
        Me.Label1 = New System.Windows.Forms.Label
        Me.TxtAmount = New System.Windows.Forms.TextBox
        Me.TxtRate = New System.Windows.Forms.TextBox
        Me.Label11 = New System.Windows.Forms.Label
        Me.Label13 = New System.Windows.Forms.Label
        Me.CboPit = New System.Windows.Forms.ComboBox
        Me.TxtEndKM = New System.Windows.Forms.TextBox
        Me.Label9 = New System.Windows.Forms.Label
        Me.CboShift = New System.Windows.Forms.ComboBox
        Me.CboOperator = New System.Windows.Forms.ComboBox
        Me.CboDriver = New System.Windows.Forms.ComboBox
        Me.CboVehicle = New System.Windows.Forms.ComboBox
        Me.Label5 = New System.Windows.Forms.Label
        Me.Label4 = New System.Windows.Forms.Label
        Me.TxtTotTon = New System.Windows.Forms.TextBox
        Me.Msf = New C1.Win.C1FlexGrid.C1FlexGrid
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.DataProduct = New System.Windows.Forms.DataGridView
        Me.TxtTotTrips = New System.Windows.Forms.TextBox
        Me.Label2 = New System.Windows.Forms.Label
        Me.DtpTranDate = New System.Windows.Forms.DateTimePicker
        Me.TxtStartKM = New System.Windows.Forms.TextBox
        Me.TxtRemarks = New System.Windows.Forms.TextBox
        Me.TxtTon = New System.Windows.Forms.TextBox
        Me.TxtKM = New System.Windows.Forms.TextBox
        Me.CboMachine = New System.Windows.Forms.ComboBox
        Me.Label25 = New System.Windows.Forms.Label
        Me.Label3 = New System.Windows.Forms.Label
        Me.Label18 = New System.Windows.Forms.Label
        Me.Label16 = New System.Windows.Forms.Label
        Me.Label23 = New System.Windows.Forms.Label
        Me.Label6 = New System.Windows.Forms.Label
        Me.Label19 = New System.Windows.Forms.Label
        Me.TxtHrs = New System.Windows.Forms.TextBox
        Me.Label20 = New System.Windows.Forms.Label
        Me.Label10 = New System.Windows.Forms.Label
        Me.Label22 = New System.Windows.Forms.Label
        Me.Label17 = New System.Windows.Forms.Label
        Me.Label8 = New System.Windows.Forms.Label
        Me.Label27 = New System.Windows.Forms.Label
        Me.Label15 = New System.Windows.Forms.Label
        Me.Label7 = New System.Windows.Forms.Label
        Me.Label31 = New System.Windows.Forms.Label
        Me.Label34 = New System.Windows.Forms.Label
        CType(Me.DataView, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox4.SuspendLayout()
        CType(Me.Msf1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Msf, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox1.SuspendLayout()
        CType(Me.DataProduct, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'DataView
        '
        Me.DataView.AllowUserToDeleteRows = False
        DataGridViewCellStyle4.BackColor = System.Drawing.Color.PowderBlue
        DataGridViewCellStyle4.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DataView.AlternatingRowsDefaultCellStyle = DataGridViewCellStyle4
        Me.DataView.BackgroundColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.DataView.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DataView.Location = New System.Drawing.Point(0, 15)
        Me.DataView.Name = "DataView"
        Me.DataView.ReadOnly = True
        DataGridViewCellStyle5.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DataView.RowsDefaultCellStyle = DataGridViewCellStyle5
        Me.DataView.Size = New System.Drawing.Size(11, 617)
        Me.DataView.TabIndex = 356
        Me.DataView.Visible = False
        '
        'CboSubPit
        '
        Me.CboSubPit.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.CboSubPit.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CboSubPit.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CboSubPit.FormattingEnabled = True
        Me.CboSubPit.Location = New System.Drawing.Point(90, 509)
        Me.CboSubPit.Name = "CboSubPit"
        Me.CboSubPit.Size = New System.Drawing.Size(909, 28)
        Me.CboSubPit.TabIndex = 500
        Me.CboSubPit.Visible = False
        '
        'DtpFr1Date
        '
        Me.DtpFr1Date.CustomFormat = "dd/MMM/yyyy"
        Me.DtpFr1Date.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DtpFr1Date.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.DtpFr1Date.Location = New System.Drawing.Point(438, 388)
        Me.DtpFr1Date.Name = "DtpFr1Date"
        Me.DtpFr1Date.Size = New System.Drawing.Size(123, 22)
        Me.DtpFr1Date.TabIndex = 494
        Me.DtpFr1Date.Visible = False
        '
        'ChkOpening
        '
        Me.ChkOpening.AutoSize = True
        Me.ChkOpening.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ChkOpening.Location = New System.Drawing.Point(347, 365)
        Me.ChkOpening.Name = "ChkOpening"
        Me.ChkOpening.Size = New System.Drawing.Size(103, 17)
        Me.ChkOpening.TabIndex = 495
        Me.ChkOpening.Text = "With Opening"
        Me.ChkOpening.UseVisualStyleBackColor = True
        Me.ChkOpening.Visible = False
        '
        'ComboBox1
        '
        Me.ComboBox1.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.ComboBox1.Cursor = System.Windows.Forms.Cursors.Default
        Me.ComboBox1.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ComboBox1.ForeColor = System.Drawing.SystemColors.WindowText
        Me.ComboBox1.Location = New System.Drawing.Point(90, 464)
        Me.ComboBox1.Name = "ComboBox1"
        Me.ComboBox1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ComboBox1.Size = New System.Drawing.Size(244, 28)
        Me.ComboBox1.TabIndex = 498
        Me.ComboBox1.Visible = False
        '
        'GroupBox4
        '
        Me.GroupBox4.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.GroupBox4.BackColor = System.Drawing.Color.Transparent
        Me.GroupBox4.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.GroupBox4.Controls.Add(Me.CmdSMS)
        Me.GroupBox4.Controls.Add(Me.CmdSave)
        Me.GroupBox4.Controls.Add(Me.CmdView)
        Me.GroupBox4.Controls.Add(Me.CmdAdd)
        Me.GroupBox4.Controls.Add(Me.CmdEdit)
        Me.GroupBox4.Controls.Add(Me.CmdDelete)
        Me.GroupBox4.Controls.Add(Me.CmdExit)
        Me.GroupBox4.Controls.Add(Me.cmdMain)
        Me.GroupBox4.Controls.Add(Me.CboBranch)
        Me.GroupBox4.Controls.Add(Me.Label26)
        Me.GroupBox4.Location = New System.Drawing.Point(1, 35)
        Me.GroupBox4.Name = "GroupBox4"
        Me.GroupBox4.Size = New System.Drawing.Size(1006, 37)
        Me.GroupBox4.TabIndex = 494
        Me.GroupBox4.TabStop = False
        '
        'CmdSMS
        '
        Me.CmdSMS.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CmdSMS.AutoEllipsis = True
        Me.CmdSMS.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.CmdSMS.BackColor = System.Drawing.Color.Transparent
        Me.CmdSMS.BackgroundImage = CType(resources.GetObject("CmdSMS.BackgroundImage"), System.Drawing.Image)
        Me.CmdSMS.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.CmdSMS.Cursor = System.Windows.Forms.Cursors.Hand
        Me.CmdSMS.Enabled = False
        Me.CmdSMS.FlatAppearance.BorderColor = System.Drawing.Color.DeepSkyBlue
        Me.CmdSMS.FlatAppearance.CheckedBackColor = System.Drawing.Color.Transparent
        Me.CmdSMS.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.CmdSMS.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CmdSMS.ForeColor = System.Drawing.Color.Blue
        Me.CmdSMS.Image = CType(resources.GetObject("CmdSMS.Image"), System.Drawing.Image)
        Me.CmdSMS.Location = New System.Drawing.Point(498, 10)
        Me.CmdSMS.Name = "CmdSMS"
        Me.CmdSMS.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CmdSMS.Size = New System.Drawing.Size(82, 27)
        Me.CmdSMS.TabIndex = 315
        Me.CmdSMS.Text = "SMS"
        Me.CmdSMS.UseVisualStyleBackColor = False
        Me.CmdSMS.Visible = False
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
        Me.CmdSave.FlatAppearance.BorderColor = System.Drawing.Color.DeepSkyBlue
        Me.CmdSave.FlatAppearance.CheckedBackColor = System.Drawing.Color.Transparent
        Me.CmdSave.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.CmdSave.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CmdSave.ForeColor = System.Drawing.Color.Blue
        Me.CmdSave.Image = CType(resources.GetObject("CmdSave.Image"), System.Drawing.Image)
        Me.CmdSave.Location = New System.Drawing.Point(83, 10)
        Me.CmdSave.Name = "CmdSave"
        Me.CmdSave.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CmdSave.Size = New System.Drawing.Size(82, 27)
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
        Me.CmdView.FlatAppearance.BorderColor = System.Drawing.Color.DeepSkyBlue
        Me.CmdView.FlatAppearance.CheckedBackColor = System.Drawing.Color.Transparent
        Me.CmdView.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.CmdView.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CmdView.ForeColor = System.Drawing.Color.Blue
        Me.CmdView.Image = CType(resources.GetObject("CmdView.Image"), System.Drawing.Image)
        Me.CmdView.Location = New System.Drawing.Point(332, 10)
        Me.CmdView.Name = "CmdView"
        Me.CmdView.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CmdView.Size = New System.Drawing.Size(82, 27)
        Me.CmdView.TabIndex = 5
        Me.CmdView.Text = "&View"
        Me.CmdView.UseVisualStyleBackColor = False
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
        Me.CmdAdd.FlatAppearance.BorderColor = System.Drawing.Color.DeepSkyBlue
        Me.CmdAdd.FlatAppearance.CheckedBackColor = System.Drawing.Color.Transparent
        Me.CmdAdd.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.CmdAdd.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CmdAdd.ForeColor = System.Drawing.Color.Blue
        Me.CmdAdd.Image = CType(resources.GetObject("CmdAdd.Image"), System.Drawing.Image)
        Me.CmdAdd.Location = New System.Drawing.Point(0, 10)
        Me.CmdAdd.Name = "CmdAdd"
        Me.CmdAdd.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CmdAdd.Size = New System.Drawing.Size(82, 27)
        Me.CmdAdd.TabIndex = 1
        Me.CmdAdd.Text = "&Add"
        Me.CmdAdd.UseVisualStyleBackColor = False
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
        Me.CmdEdit.FlatAppearance.BorderColor = System.Drawing.Color.DeepSkyBlue
        Me.CmdEdit.FlatAppearance.CheckedBackColor = System.Drawing.Color.Transparent
        Me.CmdEdit.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.CmdEdit.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CmdEdit.ForeColor = System.Drawing.Color.Blue
        Me.CmdEdit.Image = CType(resources.GetObject("CmdEdit.Image"), System.Drawing.Image)
        Me.CmdEdit.Location = New System.Drawing.Point(166, 10)
        Me.CmdEdit.Name = "CmdEdit"
        Me.CmdEdit.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CmdEdit.Size = New System.Drawing.Size(82, 27)
        Me.CmdEdit.TabIndex = 3
        Me.CmdEdit.Text = "&Edit"
        Me.CmdEdit.UseVisualStyleBackColor = False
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
        Me.CmdDelete.FlatAppearance.BorderColor = System.Drawing.Color.DeepSkyBlue
        Me.CmdDelete.FlatAppearance.CheckedBackColor = System.Drawing.Color.Transparent
        Me.CmdDelete.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.CmdDelete.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CmdDelete.ForeColor = System.Drawing.Color.Blue
        Me.CmdDelete.Image = CType(resources.GetObject("CmdDelete.Image"), System.Drawing.Image)
        Me.CmdDelete.Location = New System.Drawing.Point(249, 10)
        Me.CmdDelete.Name = "CmdDelete"
        Me.CmdDelete.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CmdDelete.Size = New System.Drawing.Size(82, 27)
        Me.CmdDelete.TabIndex = 4
        Me.CmdDelete.Text = "&Delete"
        Me.CmdDelete.UseVisualStyleBackColor = False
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
        Me.CmdExit.Location = New System.Drawing.Point(415, 10)
        Me.CmdExit.Name = "CmdExit"
        Me.CmdExit.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CmdExit.Size = New System.Drawing.Size(82, 27)
        Me.CmdExit.TabIndex = 6
        Me.CmdExit.Text = "E&xit"
        Me.CmdExit.UseVisualStyleBackColor = False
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
        Me.cmdMain.Size = New System.Drawing.Size(0, 4)
        Me.cmdMain.TabIndex = 98
        Me.cmdMain.Text = "Main"
        Me.cmdMain.UseVisualStyleBackColor = False
        '
        'CboBranch
        '
        Me.CboBranch.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.CboBranch.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CboBranch.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.CboBranch.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CboBranch.FormattingEnabled = True
        Me.CboBranch.Location = New System.Drawing.Point(636, 10)
        Me.CboBranch.Name = "CboBranch"
        Me.CboBranch.Size = New System.Drawing.Size(366, 26)
        Me.CboBranch.TabIndex = 313
        '
        'Label26
        '
        Me.Label26.AutoSize = True
        Me.Label26.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label26.ForeColor = System.Drawing.Color.Blue
        Me.Label26.Location = New System.Drawing.Point(582, 15)
        Me.Label26.Name = "Label26"
        Me.Label26.Size = New System.Drawing.Size(52, 13)
        Me.Label26.TabIndex = 314
        Me.Label26.Text = "BRANCH"
        '
        'Label33
        '
        Me.Label33.AutoSize = True
        Me.Label33.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label33.ForeColor = System.Drawing.Color.Blue
        Me.Label33.Location = New System.Drawing.Point(3, 470)
        Me.Label33.Name = "Label33"
        Me.Label33.Size = New System.Drawing.Size(62, 16)
        Me.Label33.TabIndex = 497
        Me.Label33.Text = "HELPER"
        Me.Label33.Visible = False
        '
        'DtpFrDate
        '
        Me.DtpFrDate.CustomFormat = "dd/MMM/yyyy"
        Me.DtpFrDate.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DtpFrDate.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.DtpFrDate.Location = New System.Drawing.Point(363, 357)
        Me.DtpFrDate.Name = "DtpFrDate"
        Me.DtpFrDate.Size = New System.Drawing.Size(123, 22)
        Me.DtpFrDate.TabIndex = 495
        Me.DtpFrDate.Visible = False
        '
        'DtpToDate
        '
        Me.DtpToDate.CustomFormat = "dd/MMM/yyyy"
        Me.DtpToDate.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DtpToDate.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.DtpToDate.Location = New System.Drawing.Point(533, 359)
        Me.DtpToDate.Name = "DtpToDate"
        Me.DtpToDate.Size = New System.Drawing.Size(123, 22)
        Me.DtpToDate.TabIndex = 496
        Me.DtpToDate.Visible = False
        '
        'Msf1
        '
        Me.Msf1.AllowEditing = False
        Me.Msf1.BackColor = System.Drawing.Color.White
        Me.Msf1.ColumnInfo = "7,1,0,0,0,85,Columns:"
        Me.Msf1.FocusRect = C1.Win.C1FlexGrid.FocusRectEnum.None
        Me.Msf1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Msf1.Location = New System.Drawing.Point(502, 324)
        Me.Msf1.Name = "Msf1"
        Me.Msf1.Rows.DefaultSize = 17
        Me.Msf1.SelectionMode = C1.Win.C1FlexGrid.SelectionModeEnum.Cell
        Me.Msf1.Size = New System.Drawing.Size(3, 5)
        Me.Msf1.StyleInfo = resources.GetString("Msf1.StyleInfo")
        Me.Msf1.TabIndex = 494
        Me.Msf1.Visible = False
        '
        'lblSubcode
        '
        Me.lblSubcode.AutoSize = True
        Me.lblSubcode.Location = New System.Drawing.Point(476, 538)
        Me.lblSubcode.Name = "lblSubcode"
        Me.lblSubcode.Size = New System.Drawing.Size(57, 13)
        Me.lblSubcode.TabIndex = 497
        Me.lblSubcode.Text = "ShorName"
        Me.lblSubcode.Visible = False
        '
        'SKPrintDialog
        '
        Me.SKPrintDialog.UseEXDialog = True
        '
        'TxtRemark2
        '
        Me.TxtRemark2.AcceptsReturn = True
        Me.TxtRemark2.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtRemark2.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TxtRemark2.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtRemark2.ForeColor = System.Drawing.SystemColors.WindowText
        Me.TxtRemark2.Location = New System.Drawing.Point(765, -21)
        Me.TxtRemark2.MaxLength = 0
        Me.TxtRemark2.Name = "TxtRemark2"
        Me.TxtRemark2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TxtRemark2.Size = New System.Drawing.Size(237, 26)
        Me.TxtRemark2.TabIndex = 367
        Me.TxtRemark2.Visible = False
        '
        'SKOpenFileDialog
        '
        Me.SKOpenFileDialog.FileName = "OpenFileDialog1"
        '
        'LblTrans
        '
        Me.LblTrans.BackColor = System.Drawing.Color.Transparent
        Me.LblTrans.Font = New System.Drawing.Font("Times New Roman", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LblTrans.ForeColor = System.Drawing.Color.Blue
        Me.LblTrans.Location = New System.Drawing.Point(-6, 8)
        Me.LblTrans.Name = "LblTrans"
        Me.LblTrans.Size = New System.Drawing.Size(1020, 32)
        Me.LblTrans.TabIndex = 495
        Me.LblTrans.Text = "VEHICLE TRANSACTIONS"
        Me.LblTrans.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label32
        '
        Me.Label32.AutoSize = True
        Me.Label32.BackColor = System.Drawing.Color.Transparent
        Me.Label32.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label32.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label32.ForeColor = System.Drawing.Color.Blue
        Me.Label32.Location = New System.Drawing.Point(709, -16)
        Me.Label32.Name = "Label32"
        Me.Label32.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label32.Size = New System.Drawing.Size(52, 16)
        Me.Label32.TabIndex = 368
        Me.Label32.Text = "REM_2"
        Me.Label32.Visible = False
        '
        'SKPrint
        '
        '
        'TxtRemark1
        '
        Me.TxtRemark1.AcceptsReturn = True
        Me.TxtRemark1.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtRemark1.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TxtRemark1.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtRemark1.ForeColor = System.Drawing.SystemColors.WindowText
        Me.TxtRemark1.Location = New System.Drawing.Point(476, -21)
        Me.TxtRemark1.MaxLength = 0
        Me.TxtRemark1.Name = "TxtRemark1"
        Me.TxtRemark1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TxtRemark1.Size = New System.Drawing.Size(222, 26)
        Me.TxtRemark1.TabIndex = 365
        Me.TxtRemark1.Visible = False
        '
        'CboManager
        '
        Me.CboManager.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.CboManager.Cursor = System.Windows.Forms.Cursors.Default
        Me.CboManager.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CboManager.ForeColor = System.Drawing.SystemColors.WindowText
        Me.CboManager.Location = New System.Drawing.Point(338, 416)
        Me.CboManager.Name = "CboManager"
        Me.CboManager.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CboManager.Size = New System.Drawing.Size(329, 28)
        Me.CboManager.TabIndex = 364
        Me.CboManager.Visible = False
        '
        'Label30
        '
        Me.Label30.AutoSize = True
        Me.Label30.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label30.ForeColor = System.Drawing.Color.Blue
        Me.Label30.Location = New System.Drawing.Point(456, 398)
        Me.Label30.Name = "Label30"
        Me.Label30.Size = New System.Drawing.Size(76, 16)
        Me.Label30.TabIndex = 363
        Me.Label30.Text = "MANAGER"
        Me.Label30.Visible = False
        '
        'SkTimer
        '
        Me.SkTimer.Interval = 1000
        '
        'CboRoadMaintainer
        '
        Me.CboRoadMaintainer.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.CboRoadMaintainer.Cursor = System.Windows.Forms.Cursors.Default
        Me.CboRoadMaintainer.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CboRoadMaintainer.ForeColor = System.Drawing.SystemColors.WindowText
        Me.CboRoadMaintainer.Location = New System.Drawing.Point(338, 464)
        Me.CboRoadMaintainer.Name = "CboRoadMaintainer"
        Me.CboRoadMaintainer.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CboRoadMaintainer.Size = New System.Drawing.Size(329, 28)
        Me.CboRoadMaintainer.TabIndex = 362
        Me.CboRoadMaintainer.Visible = False
        '
        'Label29
        '
        Me.Label29.AutoSize = True
        Me.Label29.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label29.ForeColor = System.Drawing.Color.Blue
        Me.Label29.Location = New System.Drawing.Point(416, 447)
        Me.Label29.Name = "Label29"
        Me.Label29.Size = New System.Drawing.Size(133, 16)
        Me.Label29.TabIndex = 361
        Me.Label29.Text = "ROAD MAINTAINER"
        Me.Label29.Visible = False
        '
        'CboHelper
        '
        Me.CboHelper.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.CboHelper.Cursor = System.Windows.Forms.Cursors.Default
        Me.CboHelper.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CboHelper.ForeColor = System.Drawing.SystemColors.WindowText
        Me.CboHelper.Location = New System.Drawing.Point(90, -21)
        Me.CboHelper.Name = "CboHelper"
        Me.CboHelper.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CboHelper.Size = New System.Drawing.Size(293, 28)
        Me.CboHelper.TabIndex = 360
        Me.CboHelper.Visible = False
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.BackColor = System.Drawing.Color.Transparent
        Me.Label12.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label12.Location = New System.Drawing.Point(833, 52)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(35, 13)
        Me.Label12.TabIndex = 499
        Me.Label12.Text = "Cash"
        Me.Label12.Visible = False
        '
        'Label28
        '
        Me.Label28.AutoSize = True
        Me.Label28.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label28.ForeColor = System.Drawing.Color.Blue
        Me.Label28.Location = New System.Drawing.Point(3, -16)
        Me.Label28.Name = "Label28"
        Me.Label28.Size = New System.Drawing.Size(62, 16)
        Me.Label28.TabIndex = 359
        Me.Label28.Text = "HELPER"
        Me.Label28.Visible = False
        '
        'CboSuperVisor
        '
        Me.CboSuperVisor.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.CboSuperVisor.Cursor = System.Windows.Forms.Cursors.Default
        Me.CboSuperVisor.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CboSuperVisor.ForeColor = System.Drawing.SystemColors.WindowText
        Me.CboSuperVisor.Location = New System.Drawing.Point(673, 416)
        Me.CboSuperVisor.Name = "CboSuperVisor"
        Me.CboSuperVisor.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CboSuperVisor.Size = New System.Drawing.Size(329, 28)
        Me.CboSuperVisor.TabIndex = 358
        Me.CboSuperVisor.Visible = False
        '
        'TxtTrips
        '
        Me.TxtTrips.AcceptsReturn = True
        Me.TxtTrips.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtTrips.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TxtTrips.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtTrips.ForeColor = System.Drawing.SystemColors.WindowText
        Me.TxtTrips.Location = New System.Drawing.Point(837, 107)
        Me.TxtTrips.MaxLength = 0
        Me.TxtTrips.Name = "TxtTrips"
        Me.TxtTrips.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TxtTrips.Size = New System.Drawing.Size(165, 26)
        Me.TxtTrips.TabIndex = 354
        '
        'CboCashCounter
        '
        Me.CboCashCounter.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.CboCashCounter.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CboCashCounter.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CboCashCounter.FormattingEnabled = True
        Me.CboCashCounter.Location = New System.Drawing.Point(691, 36)
        Me.CboCashCounter.Name = "CboCashCounter"
        Me.CboCashCounter.Size = New System.Drawing.Size(247, 21)
        Me.CboCashCounter.TabIndex = 498
        Me.CboCashCounter.Visible = False
        '
        'Label24
        '
        Me.Label24.AutoSize = True
        Me.Label24.BackColor = System.Drawing.Color.Transparent
        Me.Label24.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label24.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label24.ForeColor = System.Drawing.Color.Blue
        Me.Label24.Location = New System.Drawing.Point(762, 111)
        Me.Label24.Name = "Label24"
        Me.Label24.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label24.Size = New System.Drawing.Size(48, 16)
        Me.Label24.TabIndex = 355
        Me.Label24.Text = "TRIPS"
        '
        'TxtVehAmt
        '
        Me.TxtVehAmt.AcceptsReturn = True
        Me.TxtVehAmt.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtVehAmt.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TxtVehAmt.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtVehAmt.ForeColor = System.Drawing.SystemColors.WindowText
        Me.TxtVehAmt.Location = New System.Drawing.Point(505, -31)
        Me.TxtVehAmt.MaxLength = 0
        Me.TxtVehAmt.Name = "TxtVehAmt"
        Me.TxtVehAmt.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TxtVehAmt.Size = New System.Drawing.Size(165, 26)
        Me.TxtVehAmt.TabIndex = 353
        Me.TxtVehAmt.Visible = False
        '
        'TXTEMAIL
        '
        Me.TXTEMAIL.Location = New System.Drawing.Point(91, 12)
        Me.TXTEMAIL.Name = "TXTEMAIL"
        Me.TXTEMAIL.Size = New System.Drawing.Size(75, 20)
        Me.TXTEMAIL.TabIndex = 500
        Me.TXTEMAIL.Visible = False
        '
        'TxtVehRate
        '
        Me.TxtVehRate.AcceptsReturn = True
        Me.TxtVehRate.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtVehRate.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TxtVehRate.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtVehRate.ForeColor = System.Drawing.SystemColors.WindowText
        Me.TxtVehRate.Location = New System.Drawing.Point(533, -48)
        Me.TxtVehRate.MaxLength = 0
        Me.TxtVehRate.Name = "TxtVehRate"
        Me.TxtVehRate.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TxtVehRate.Size = New System.Drawing.Size(97, 26)
        Me.TxtVehRate.TabIndex = 352
        Me.TxtVehRate.Visible = False
        '
        'TxtMacAmt
        '
        Me.TxtMacAmt.AcceptsReturn = True
        Me.TxtMacAmt.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtMacAmt.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TxtMacAmt.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtMacAmt.ForeColor = System.Drawing.SystemColors.WindowText
        Me.TxtMacAmt.Location = New System.Drawing.Point(90, -29)
        Me.TxtMacAmt.MaxLength = 0
        Me.TxtMacAmt.Name = "TxtMacAmt"
        Me.TxtMacAmt.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TxtMacAmt.Size = New System.Drawing.Size(19, 26)
        Me.TxtMacAmt.TabIndex = 351
        Me.TxtMacAmt.Visible = False
        '
        'TxtMacRate
        '
        Me.TxtMacRate.AcceptsReturn = True
        Me.TxtMacRate.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtMacRate.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TxtMacRate.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtMacRate.ForeColor = System.Drawing.SystemColors.WindowText
        Me.TxtMacRate.Location = New System.Drawing.Point(6, -27)
        Me.TxtMacRate.MaxLength = 0
        Me.TxtMacRate.Name = "TxtMacRate"
        Me.TxtMacRate.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TxtMacRate.Size = New System.Drawing.Size(83, 26)
        Me.TxtMacRate.TabIndex = 350
        Me.TxtMacRate.Visible = False
        '
        'CboMeterial
        '
        Me.CboMeterial.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.CboMeterial.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CboMeterial.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CboMeterial.FormattingEnabled = True
        Me.CboMeterial.Location = New System.Drawing.Point(734, 463)
        Me.CboMeterial.Name = "CboMeterial"
        Me.CboMeterial.Size = New System.Drawing.Size(265, 28)
        Me.CboMeterial.TabIndex = 348
        Me.CboMeterial.Visible = False
        '
        'TxtBillNo
        '
        Me.TxtBillNo.AcceptsReturn = True
        Me.TxtBillNo.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtBillNo.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TxtBillNo.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtBillNo.ForeColor = System.Drawing.SystemColors.WindowText
        Me.TxtBillNo.Location = New System.Drawing.Point(4, -38)
        Me.TxtBillNo.MaxLength = 0
        Me.TxtBillNo.Name = "TxtBillNo"
        Me.TxtBillNo.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TxtBillNo.Size = New System.Drawing.Size(100, 26)
        Me.TxtBillNo.TabIndex = 346
        Me.TxtBillNo.Visible = False
        '
        'TxtTotal
        '
        Me.TxtTotal.AcceptsReturn = True
        Me.TxtTotal.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtTotal.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TxtTotal.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtTotal.ForeColor = System.Drawing.SystemColors.WindowText
        Me.TxtTotal.Location = New System.Drawing.Point(774, 239)
        Me.TxtTotal.MaxLength = 0
        Me.TxtTotal.Name = "TxtTotal"
        Me.TxtTotal.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TxtTotal.Size = New System.Drawing.Size(205, 26)
        Me.TxtTotal.TabIndex = 344
        Me.TxtTotal.Visible = False
        '
        'Label21
        '
        Me.Label21.AutoSize = True
        Me.Label21.BackColor = System.Drawing.Color.Transparent
        Me.Label21.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label21.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label21.ForeColor = System.Drawing.Color.Blue
        Me.Label21.Location = New System.Drawing.Point(719, 243)
        Me.Label21.Name = "Label21"
        Me.Label21.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label21.Size = New System.Drawing.Size(52, 16)
        Me.Label21.TabIndex = 345
        Me.Label21.Text = "TOTAL"
        Me.Label21.Visible = False
        '
        'TxtEndHrs
        '
        Me.TxtEndHrs.AcceptsReturn = True
        Me.TxtEndHrs.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtEndHrs.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TxtEndHrs.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtEndHrs.ForeColor = System.Drawing.SystemColors.WindowText
        Me.TxtEndHrs.Location = New System.Drawing.Point(322, -55)
        Me.TxtEndHrs.MaxLength = 0
        Me.TxtEndHrs.Name = "TxtEndHrs"
        Me.TxtEndHrs.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TxtEndHrs.Size = New System.Drawing.Size(146, 26)
        Me.TxtEndHrs.TabIndex = 341
        Me.TxtEndHrs.Visible = False
        '
        'TxtStartHrs
        '
        Me.TxtStartHrs.AcceptsReturn = True
        Me.TxtStartHrs.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtStartHrs.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TxtStartHrs.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtStartHrs.ForeColor = System.Drawing.SystemColors.WindowText
        Me.TxtStartHrs.Location = New System.Drawing.Point(90, -55)
        Me.TxtStartHrs.MaxLength = 0
        Me.TxtStartHrs.Name = "TxtStartHrs"
        Me.TxtStartHrs.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TxtStartHrs.Size = New System.Drawing.Size(146, 26)
        Me.TxtStartHrs.TabIndex = 339
        Me.TxtStartHrs.Visible = False
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.BackColor = System.Drawing.Color.Transparent
        Me.Label1.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.ForeColor = System.Drawing.Color.Blue
        Me.Label1.Location = New System.Drawing.Point(3, 20)
        Me.Label1.Name = "Label1"
        Me.Label1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label1.Size = New System.Drawing.Size(45, 16)
        Me.Label1.TabIndex = 336
        Me.Label1.Text = "DATE"
        '
        'TxtAmount
        '
        Me.TxtAmount.AcceptsReturn = True
        Me.TxtAmount.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtAmount.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TxtAmount.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtAmount.ForeColor = System.Drawing.SystemColors.WindowText
        Me.TxtAmount.Location = New System.Drawing.Point(569, 389)
        Me.TxtAmount.MaxLength = 0
        Me.TxtAmount.Name = "TxtAmount"
        Me.TxtAmount.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TxtAmount.Size = New System.Drawing.Size(165, 26)
        Me.TxtAmount.TabIndex = 334
        Me.TxtAmount.Visible = False
        '
        'TxtRate
        '
        Me.TxtRate.AcceptsReturn = True
        Me.TxtRate.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtRate.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TxtRate.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtRate.ForeColor = System.Drawing.SystemColors.WindowText
        Me.TxtRate.Location = New System.Drawing.Point(334, 391)
        Me.TxtRate.MaxLength = 0
        Me.TxtRate.Name = "TxtRate"
        Me.TxtRate.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TxtRate.Size = New System.Drawing.Size(165, 26)
        Me.TxtRate.TabIndex = 332
        Me.TxtRate.Visible = False
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.BackColor = System.Drawing.Color.Transparent
        Me.Label11.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label11.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label11.ForeColor = System.Drawing.Color.Blue
        Me.Label11.Location = New System.Drawing.Point(274, 395)
        Me.Label11.Name = "Label11"
        Me.Label11.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label11.Size = New System.Drawing.Size(45, 16)
        Me.Label11.TabIndex = 333
        Me.Label11.Text = "RATE"
        Me.Label11.Visible = False
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.BackColor = System.Drawing.Color.Transparent
        Me.Label13.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label13.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label13.ForeColor = System.Drawing.Color.Blue
        Me.Label13.Location = New System.Drawing.Point(502, 395)
        Me.Label13.Name = "Label13"
        Me.Label13.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label13.Size = New System.Drawing.Size(67, 16)
        Me.Label13.TabIndex = 335
        Me.Label13.Text = "AMOUNT"
        Me.Label13.Visible = False
        '
        'CboPit
        '
        Me.CboPit.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.CboPit.Cursor = System.Windows.Forms.Cursors.Default
        Me.CboPit.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CboPit.ForeColor = System.Drawing.SystemColors.WindowText
        Me.CboPit.Location = New System.Drawing.Point(90, 416)
        Me.CboPit.Name = "CboPit"
        Me.CboPit.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CboPit.Size = New System.Drawing.Size(244, 28)
        Me.CboPit.TabIndex = 331
        Me.CboPit.Visible = False
        '
        'TxtEndKM
        '
        Me.TxtEndKM.AcceptsReturn = True
        Me.TxtEndKM.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtEndKM.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TxtEndKM.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtEndKM.ForeColor = System.Drawing.SystemColors.WindowText
        Me.TxtEndKM.Location = New System.Drawing.Point(374, 107)
        Me.TxtEndKM.MaxLength = 0
        Me.TxtEndKM.Name = "TxtEndKM"
        Me.TxtEndKM.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TxtEndKM.Size = New System.Drawing.Size(146, 26)
        Me.TxtEndKM.TabIndex = 329
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label9.ForeColor = System.Drawing.Color.Blue
        Me.Label9.Location = New System.Drawing.Point(272, 111)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(92, 16)
        Me.Label9.TabIndex = 328
        Me.Label9.Text = "END HRS/KM"
        '
        'CboShift
        '
        Me.CboShift.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.CboShift.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CboShift.FormattingEnabled = True
        Me.CboShift.Location = New System.Drawing.Point(308, 15)
        Me.CboShift.Name = "CboShift"
        Me.CboShift.Size = New System.Drawing.Size(523, 24)
        Me.CboShift.TabIndex = 327
        '
        'CboOperator
        '
        Me.CboOperator.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.CboOperator.Cursor = System.Windows.Forms.Cursors.Default
        Me.CboOperator.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CboOperator.ForeColor = System.Drawing.SystemColors.WindowText
        Me.CboOperator.Location = New System.Drawing.Point(604, -89)
        Me.CboOperator.Name = "CboOperator"
        Me.CboOperator.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CboOperator.Size = New System.Drawing.Size(262, 28)
        Me.CboOperator.TabIndex = 324
        Me.CboOperator.Visible = False
        '
        'CboDriver
        '
        Me.CboDriver.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.CboDriver.Cursor = System.Windows.Forms.Cursors.Default
        Me.CboDriver.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CboDriver.ForeColor = System.Drawing.SystemColors.WindowText
        Me.CboDriver.Location = New System.Drawing.Point(579, 60)
        Me.CboDriver.Name = "CboDriver"
        Me.CboDriver.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CboDriver.Size = New System.Drawing.Size(421, 28)
        Me.CboDriver.TabIndex = 322
        '
        'CboVehicle
        '
        Me.CboVehicle.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.CboVehicle.Cursor = System.Windows.Forms.Cursors.Default
        Me.CboVehicle.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CboVehicle.ForeColor = System.Drawing.SystemColors.WindowText
        Me.CboVehicle.Location = New System.Drawing.Point(111, 60)
        Me.CboVehicle.Name = "CboVehicle"
        Me.CboVehicle.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CboVehicle.Size = New System.Drawing.Size(409, 28)
        Me.CboVehicle.TabIndex = 320
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.ForeColor = System.Drawing.Color.Blue
        Me.Label5.Location = New System.Drawing.Point(3, 66)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(64, 16)
        Me.Label5.TabIndex = 319
        Me.Label5.Text = "VEHICLE"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.BackColor = System.Drawing.Color.Transparent
        Me.Label4.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label4.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.ForeColor = System.Drawing.Color.Blue
        Me.Label4.Location = New System.Drawing.Point(871, -50)
        Me.Label4.Name = "Label4"
        Me.Label4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label4.Size = New System.Drawing.Size(37, 16)
        Me.Label4.TabIndex = 318
        Me.Label4.Text = "TON"
        Me.Label4.Visible = False
        '
        'TxtTotTon
        '
        Me.TxtTotTon.AcceptsReturn = True
        Me.TxtTotTon.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtTotTon.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TxtTotTon.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtTotTon.ForeColor = System.Drawing.SystemColors.WindowText
        Me.TxtTotTon.Location = New System.Drawing.Point(912, -55)
        Me.TxtTotTon.MaxLength = 0
        Me.TxtTotTon.Name = "TxtTotTon"
        Me.TxtTotTon.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TxtTotTon.Size = New System.Drawing.Size(90, 26)
        Me.TxtTotTon.TabIndex = 317
        Me.TxtTotTon.Visible = False
        '
        'Msf
        '
        Me.Msf.AllowEditing = False
        Me.Msf.BackColor = System.Drawing.Color.White
        Me.Msf.ColumnInfo = "7,1,0,0,0,85,Columns:"
        Me.Msf.FocusRect = C1.Win.C1FlexGrid.FocusRectEnum.None
        Me.Msf.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Msf.Location = New System.Drawing.Point(8, 88)
        Me.Msf.Name = "Msf"
        Me.Msf.Rows.DefaultSize = 17
        Me.Msf.SelectionMode = C1.Win.C1FlexGrid.SelectionModeEnum.Cell
        Me.Msf.Size = New System.Drawing.Size(3, 5)
        Me.Msf.StyleInfo = resources.GetString("Msf.StyleInfo")
        Me.Msf.TabIndex = 501
        Me.Msf.Visible = False
        '
        'GroupBox1
        '
        Me.GroupBox1.BackColor = System.Drawing.Color.Transparent
        Me.GroupBox1.Controls.Add(Me.DataView)
        Me.GroupBox1.Controls.Add(Me.DataProduct)
        Me.GroupBox1.Controls.Add(Me.CboSubPit)
        Me.GroupBox1.Controls.Add(Me.DtpFr1Date)
        Me.GroupBox1.Controls.Add(Me.ChkOpening)
        Me.GroupBox1.Controls.Add(Me.ComboBox1)
        Me.GroupBox1.Controls.Add(Me.Label33)
        Me.GroupBox1.Controls.Add(Me.DtpFrDate)
        Me.GroupBox1.Controls.Add(Me.DtpToDate)
        Me.GroupBox1.Controls.Add(Me.Msf1)
        Me.GroupBox1.Controls.Add(Me.TxtRemark2)
        Me.GroupBox1.Controls.Add(Me.Label32)
        Me.GroupBox1.Controls.Add(Me.TxtRemark1)
        Me.GroupBox1.Controls.Add(Me.CboManager)
        Me.GroupBox1.Controls.Add(Me.Label30)
        Me.GroupBox1.Controls.Add(Me.CboRoadMaintainer)
        Me.GroupBox1.Controls.Add(Me.Label29)
        Me.GroupBox1.Controls.Add(Me.CboHelper)
        Me.GroupBox1.Controls.Add(Me.Label28)
        Me.GroupBox1.Controls.Add(Me.CboSuperVisor)
        Me.GroupBox1.Controls.Add(Me.TxtTrips)
        Me.GroupBox1.Controls.Add(Me.Label24)
        Me.GroupBox1.Controls.Add(Me.TxtVehAmt)
        Me.GroupBox1.Controls.Add(Me.TxtVehRate)
        Me.GroupBox1.Controls.Add(Me.TxtMacAmt)
        Me.GroupBox1.Controls.Add(Me.TxtMacRate)
        Me.GroupBox1.Controls.Add(Me.CboMeterial)
        Me.GroupBox1.Controls.Add(Me.TxtBillNo)
        Me.GroupBox1.Controls.Add(Me.TxtTotal)
        Me.GroupBox1.Controls.Add(Me.Label21)
        Me.GroupBox1.Controls.Add(Me.TxtEndHrs)
        Me.GroupBox1.Controls.Add(Me.TxtStartHrs)
        Me.GroupBox1.Controls.Add(Me.Label1)
        Me.GroupBox1.Controls.Add(Me.TxtAmount)
        Me.GroupBox1.Controls.Add(Me.TxtRate)
        Me.GroupBox1.Controls.Add(Me.Label11)
        Me.GroupBox1.Controls.Add(Me.Label13)
        Me.GroupBox1.Controls.Add(Me.CboPit)
        Me.GroupBox1.Controls.Add(Me.TxtEndKM)
        Me.GroupBox1.Controls.Add(Me.CboShift)
        Me.GroupBox1.Controls.Add(Me.CboOperator)
        Me.GroupBox1.Controls.Add(Me.CboDriver)
        Me.GroupBox1.Controls.Add(Me.CboVehicle)
        Me.GroupBox1.Controls.Add(Me.Label5)
        Me.GroupBox1.Controls.Add(Me.TxtTotTon)
        Me.GroupBox1.Controls.Add(Me.Label4)
        Me.GroupBox1.Controls.Add(Me.TxtTotTrips)
        Me.GroupBox1.Controls.Add(Me.Label2)
        Me.GroupBox1.Controls.Add(Me.DtpTranDate)
        Me.GroupBox1.Controls.Add(Me.TxtStartKM)
        Me.GroupBox1.Controls.Add(Me.TxtRemarks)
        Me.GroupBox1.Controls.Add(Me.TxtTon)
        Me.GroupBox1.Controls.Add(Me.TxtKM)
        Me.GroupBox1.Controls.Add(Me.CboMachine)
        Me.GroupBox1.Controls.Add(Me.Label25)
        Me.GroupBox1.Controls.Add(Me.Label3)
        Me.GroupBox1.Controls.Add(Me.Label18)
        Me.GroupBox1.Controls.Add(Me.Label16)
        Me.GroupBox1.Controls.Add(Me.Label23)
        Me.GroupBox1.Controls.Add(Me.Label6)
        Me.GroupBox1.Controls.Add(Me.Label19)
        Me.GroupBox1.Controls.Add(Me.TxtHrs)
        Me.GroupBox1.Controls.Add(Me.Label20)
        Me.GroupBox1.Controls.Add(Me.Label10)
        Me.GroupBox1.Controls.Add(Me.Label22)
        Me.GroupBox1.Controls.Add(Me.Label17)
        Me.GroupBox1.Controls.Add(Me.Label8)
        Me.GroupBox1.Controls.Add(Me.Label27)
        Me.GroupBox1.Controls.Add(Me.Label15)
        Me.GroupBox1.Controls.Add(Me.Label7)
        Me.GroupBox1.Controls.Add(Me.Label31)
        Me.GroupBox1.Controls.Add(Me.Label34)
        Me.GroupBox1.Controls.Add(Me.Label9)
        Me.GroupBox1.Location = New System.Drawing.Point(1, 74)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(1006, 652)
        Me.GroupBox1.TabIndex = 496
        Me.GroupBox1.TabStop = False
        '
        'DataProduct
        '
        Me.DataProduct.AllowUserToDeleteRows = False
        DataGridViewCellStyle2.BackColor = System.Drawing.Color.PowderBlue
        DataGridViewCellStyle2.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DataProduct.AlternatingRowsDefaultCellStyle = DataGridViewCellStyle2
        Me.DataProduct.BackgroundColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.DataProduct.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DataProduct.Location = New System.Drawing.Point(0, 199)
        Me.DataProduct.Name = "DataProduct"
        Me.DataProduct.ReadOnly = True
        DataGridViewCellStyle3.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DataProduct.RowsDefaultCellStyle = DataGridViewCellStyle3
        Me.DataProduct.RowTemplate.Height = 24
        Me.DataProduct.Size = New System.Drawing.Size(1002, 433)
        Me.DataProduct.TabIndex = 268
        '
        'TxtTotTrips
        '
        Me.TxtTotTrips.AcceptsReturn = True
        Me.TxtTotTrips.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtTotTrips.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TxtTotTrips.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtTotTrips.ForeColor = System.Drawing.SystemColors.WindowText
        Me.TxtTotTrips.Location = New System.Drawing.Point(900, 15)
        Me.TxtTotTrips.MaxLength = 0
        Me.TxtTotTrips.Name = "TxtTotTrips"
        Me.TxtTotTrips.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TxtTotTrips.Size = New System.Drawing.Size(99, 26)
        Me.TxtTotTrips.TabIndex = 315
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.BackColor = System.Drawing.Color.Transparent
        Me.Label2.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.ForeColor = System.Drawing.Color.Blue
        Me.Label2.Location = New System.Drawing.Point(846, 19)
        Me.Label2.Name = "Label2"
        Me.Label2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label2.Size = New System.Drawing.Size(48, 16)
        Me.Label2.TabIndex = 316
        Me.Label2.Text = "TRIPS"
        '
        'DtpTranDate
        '
        Me.DtpTranDate.CalendarMonthBackground = System.Drawing.Color.LightCyan
        Me.DtpTranDate.CalendarTitleForeColor = System.Drawing.Color.LightCyan
        Me.DtpTranDate.CustomFormat = "dd/MMM/yyyy"
        Me.DtpTranDate.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DtpTranDate.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.DtpTranDate.Location = New System.Drawing.Point(111, 15)
        Me.DtpTranDate.Name = "DtpTranDate"
        Me.DtpTranDate.Size = New System.Drawing.Size(146, 26)
        Me.DtpTranDate.TabIndex = 312
        '
        'TxtStartKM
        '
        Me.TxtStartKM.AcceptsReturn = True
        Me.TxtStartKM.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtStartKM.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TxtStartKM.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtStartKM.ForeColor = System.Drawing.SystemColors.WindowText
        Me.TxtStartKM.Location = New System.Drawing.Point(111, 107)
        Me.TxtStartKM.MaxLength = 0
        Me.TxtStartKM.Name = "TxtStartKM"
        Me.TxtStartKM.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TxtStartKM.Size = New System.Drawing.Size(146, 26)
        Me.TxtStartKM.TabIndex = 310
        '
        'TxtRemarks
        '
        Me.TxtRemarks.AcceptsReturn = True
        Me.TxtRemarks.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtRemarks.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TxtRemarks.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtRemarks.ForeColor = System.Drawing.SystemColors.WindowText
        Me.TxtRemarks.Location = New System.Drawing.Point(111, 152)
        Me.TxtRemarks.MaxLength = 100
        Me.TxtRemarks.Name = "TxtRemarks"
        Me.TxtRemarks.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TxtRemarks.Size = New System.Drawing.Size(909, 26)
        Me.TxtRemarks.TabIndex = 297
        '
        'TxtTon
        '
        Me.TxtTon.AcceptsReturn = True
        Me.TxtTon.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtTon.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TxtTon.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtTon.ForeColor = System.Drawing.SystemColors.WindowText
        Me.TxtTon.Location = New System.Drawing.Point(168, 391)
        Me.TxtTon.MaxLength = 0
        Me.TxtTon.Name = "TxtTon"
        Me.TxtTon.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TxtTon.Size = New System.Drawing.Size(87, 26)
        Me.TxtTon.TabIndex = 293
        Me.TxtTon.Visible = False
        '
        'TxtKM
        '
        Me.TxtKM.AcceptsReturn = True
        Me.TxtKM.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtKM.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TxtKM.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtKM.ForeColor = System.Drawing.SystemColors.WindowText
        Me.TxtKM.Location = New System.Drawing.Point(579, 107)
        Me.TxtKM.MaxLength = 0
        Me.TxtKM.Name = "TxtKM"
        Me.TxtKM.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TxtKM.Size = New System.Drawing.Size(165, 26)
        Me.TxtKM.TabIndex = 264
        '
        'CboMachine
        '
        Me.CboMachine.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.CboMachine.Cursor = System.Windows.Forms.Cursors.Default
        Me.CboMachine.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CboMachine.ForeColor = System.Drawing.SystemColors.WindowText
        Me.CboMachine.Location = New System.Drawing.Point(322, -89)
        Me.CboMachine.Name = "CboMachine"
        Me.CboMachine.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CboMachine.Size = New System.Drawing.Size(227, 28)
        Me.CboMachine.TabIndex = 263
        Me.CboMachine.Visible = False
        '
        'Label25
        '
        Me.Label25.AutoSize = True
        Me.Label25.BackColor = System.Drawing.Color.Transparent
        Me.Label25.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label25.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label25.ForeColor = System.Drawing.Color.Blue
        Me.Label25.Location = New System.Drawing.Point(3, 158)
        Me.Label25.Name = "Label25"
        Me.Label25.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label25.Size = New System.Drawing.Size(74, 16)
        Me.Label25.TabIndex = 298
        Me.Label25.Text = "REMARKS"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.BackColor = System.Drawing.Color.Transparent
        Me.Label3.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label3.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.ForeColor = System.Drawing.Color.Blue
        Me.Label3.Location = New System.Drawing.Point(520, 111)
        Me.Label3.Name = "Label3"
        Me.Label3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label3.Size = New System.Drawing.Size(60, 16)
        Me.Label3.TabIndex = 269
        Me.Label3.Text = "HRS/KM"
        '
        'Label18
        '
        Me.Label18.AutoSize = True
        Me.Label18.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label18.ForeColor = System.Drawing.Color.Blue
        Me.Label18.Location = New System.Drawing.Point(3, 111)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(109, 16)
        Me.Label18.TabIndex = 262
        Me.Label18.Text = "START HRS/KM"
        '
        'Label16
        '
        Me.Label16.AutoSize = True
        Me.Label16.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label16.ForeColor = System.Drawing.Color.Blue
        Me.Label16.Location = New System.Drawing.Point(247, -84)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(69, 16)
        Me.Label16.TabIndex = 1
        Me.Label16.Text = "MACHINE"
        Me.Label16.Visible = False
        '
        'Label23
        '
        Me.Label23.AutoSize = True
        Me.Label23.BackColor = System.Drawing.Color.Transparent
        Me.Label23.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label23.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label23.ForeColor = System.Drawing.Color.Blue
        Me.Label23.Location = New System.Drawing.Point(131, 396)
        Me.Label23.Name = "Label23"
        Me.Label23.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label23.Size = New System.Drawing.Size(37, 16)
        Me.Label23.TabIndex = 294
        Me.Label23.Text = "TON"
        Me.Label23.Visible = False
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label6.ForeColor = System.Drawing.Color.Blue
        Me.Label6.Location = New System.Drawing.Point(520, 66)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(59, 16)
        Me.Label6.TabIndex = 321
        Me.Label6.Text = "DRIVER"
        '
        'Label19
        '
        Me.Label19.AutoSize = True
        Me.Label19.BackColor = System.Drawing.Color.Transparent
        Me.Label19.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label19.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label19.ForeColor = System.Drawing.Color.Blue
        Me.Label19.Location = New System.Drawing.Point(1, -50)
        Me.Label19.Name = "Label19"
        Me.Label19.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label19.Size = New System.Drawing.Size(54, 16)
        Me.Label19.TabIndex = 340
        Me.Label19.Text = "START"
        Me.Label19.Visible = False
        '
        'TxtHrs
        '
        Me.TxtHrs.AcceptsReturn = True
        Me.TxtHrs.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtHrs.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TxtHrs.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtHrs.ForeColor = System.Drawing.SystemColors.WindowText
        Me.TxtHrs.Location = New System.Drawing.Point(552, -55)
        Me.TxtHrs.MaxLength = 0
        Me.TxtHrs.Name = "TxtHrs"
        Me.TxtHrs.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TxtHrs.Size = New System.Drawing.Size(146, 26)
        Me.TxtHrs.TabIndex = 349
        Me.TxtHrs.Visible = False
        '
        'Label20
        '
        Me.Label20.AutoSize = True
        Me.Label20.BackColor = System.Drawing.Color.Transparent
        Me.Label20.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label20.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label20.ForeColor = System.Drawing.Color.Blue
        Me.Label20.Location = New System.Drawing.Point(485, -50)
        Me.Label20.Name = "Label20"
        Me.Label20.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label20.Size = New System.Drawing.Size(57, 16)
        Me.Label20.TabIndex = 343
        Me.Label20.Text = "HOURS"
        Me.Label20.Visible = False
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label10.ForeColor = System.Drawing.Color.Blue
        Me.Label10.Location = New System.Drawing.Point(3, 422)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(71, 16)
        Me.Label10.TabIndex = 330
        Me.Label10.Text = "PIT NAME"
        Me.Label10.Visible = False
        '
        'Label22
        '
        Me.Label22.AutoSize = True
        Me.Label22.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label22.ForeColor = System.Drawing.Color.Blue
        Me.Label22.Location = New System.Drawing.Point(665, 470)
        Me.Label22.Name = "Label22"
        Me.Label22.Size = New System.Drawing.Size(75, 16)
        Me.Label22.TabIndex = 347
        Me.Label22.Text = "METERIAL"
        Me.Label22.Visible = False
        '
        'Label17
        '
        Me.Label17.AutoSize = True
        Me.Label17.BackColor = System.Drawing.Color.Transparent
        Me.Label17.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label17.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label17.ForeColor = System.Drawing.Color.Blue
        Me.Label17.Location = New System.Drawing.Point(247, -50)
        Me.Label17.Name = "Label17"
        Me.Label17.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label17.Size = New System.Drawing.Size(37, 16)
        Me.Label17.TabIndex = 342
        Me.Label17.Text = "END"
        Me.Label17.Visible = False
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.BackColor = System.Drawing.Color.Transparent
        Me.Label8.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label8.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label8.ForeColor = System.Drawing.Color.Blue
        Me.Label8.Location = New System.Drawing.Point(256, 20)
        Me.Label8.Name = "Label8"
        Me.Label8.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label8.Size = New System.Drawing.Size(47, 16)
        Me.Label8.TabIndex = 326
        Me.Label8.Text = "SHIFT"
        '
        'Label27
        '
        Me.Label27.AutoSize = True
        Me.Label27.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label27.ForeColor = System.Drawing.Color.Blue
        Me.Label27.Location = New System.Drawing.Point(794, 398)
        Me.Label27.Name = "Label27"
        Me.Label27.Size = New System.Drawing.Size(96, 16)
        Me.Label27.TabIndex = 357
        Me.Label27.Text = "SUPERVISOR"
        Me.Label27.Visible = False
        '
        'Label15
        '
        Me.Label15.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label15.ForeColor = System.Drawing.Color.Black
        Me.Label15.Location = New System.Drawing.Point(-5, 181)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(1016, 24)
        Me.Label15.TabIndex = 338
        Me.Label15.Text = "__________________________________________________________________________________________________________________________________________________________"
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label7.ForeColor = System.Drawing.Color.Blue
        Me.Label7.Location = New System.Drawing.Point(546, -84)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(84, 16)
        Me.Label7.TabIndex = 323
        Me.Label7.Text = "OPERATOR"
        Me.Label7.Visible = False
        '
        'Label31
        '
        Me.Label31.AutoSize = True
        Me.Label31.BackColor = System.Drawing.Color.Transparent
        Me.Label31.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label31.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label31.ForeColor = System.Drawing.Color.Blue
        Me.Label31.Location = New System.Drawing.Point(389, -15)
        Me.Label31.Name = "Label31"
        Me.Label31.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label31.Size = New System.Drawing.Size(81, 16)
        Me.Label31.TabIndex = 366
        Me.Label31.Text = "REMARKS1"
        Me.Label31.Visible = False
        '
        'Label34
        '
        Me.Label34.AutoSize = True
        Me.Label34.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label34.ForeColor = System.Drawing.Color.Blue
        Me.Label34.Location = New System.Drawing.Point(3, 515)
        Me.Label34.Name = "Label34"
        Me.Label34.Size = New System.Drawing.Size(96, 16)
        Me.Label34.TabIndex = 499
        Me.Label34.Text = "SUBPITNAME"
        Me.Label34.Visible = False
        '
        'FrmVehicleTrans
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackgroundImage = My.Resources.Resources._30
        Me.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.ClientSize = New System.Drawing.Size(1008, 730)
        Me.Controls.Add(Me.GroupBox4)
        Me.Controls.Add(Me.LblTrans)
        Me.Controls.Add(Me.Label12)
        Me.Controls.Add(Me.CboCashCounter)
        Me.Controls.Add(Me.TXTEMAIL)
        Me.Controls.Add(Me.Msf)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.lblSubcode)
        Me.DoubleBuffered = True
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "FrmVehicleTrans"
        Me.Text = "VEHICLE TRANSACTIONS"
        CType(Me.DataView, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox4.ResumeLayout(False)
        Me.GroupBox4.PerformLayout()
        CType(Me.Msf1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Msf, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        CType(Me.DataProduct, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
End Class
