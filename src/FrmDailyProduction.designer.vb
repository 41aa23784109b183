Partial Class FrmDailyProduction
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FrmDailyProduction))
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.CmdSave = New System.Windows.Forms.Button()
        Me.CmdView = New System.Windows.Forms.Button()
        Me.CmdEdit = New System.Windows.Forms.Button()
        Me.CmdDelete = New System.Windows.Forms.Button()
        Me.CmdExit = New System.Windows.Forms.Button()
        Me.cmdMain = New System.Windows.Forms.Button()
        Me.CmdAdd = New System.Windows.Forms.Button()
        Me.Label26 = New System.Windows.Forms.Label()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.DtpTime = New System.Windows.Forms.DateTimePicker()
        Me.CboSalesMan = New System.Windows.Forms.ComboBox()
        Me.Label100 = New System.Windows.Forms.Label()
        Me.CboShift = New System.Windows.Forms.ComboBox()
        Me.Label84 = New System.Windows.Forms.Label()
        Me.TxtTime = New System.Windows.Forms.TextBox()
        Me.DtpTranDate = New System.Windows.Forms.DateTimePicker()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.Label23 = New System.Windows.Forms.Label()
        Me.GroupBox3 = New System.Windows.Forms.GroupBox()
        Me.TxtTotalQty = New System.Windows.Forms.TextBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.TxtMachineQty = New System.Windows.Forms.TextBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.TxtStockQty = New System.Windows.Forms.TextBox()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.TxtStockToMachine = New System.Windows.Forms.TextBox()
        Me.RectangleShape1 = New Microsoft.VisualBasic.PowerPacks.RectangleShape()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.TxtResult = New System.Windows.Forms.TextBox()
        Me.TxtMachineAvgProduction = New System.Windows.Forms.TextBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.GroupBox4 = New System.Windows.Forms.GroupBox()
        Me.MsfEquipment = New C1.Win.C1FlexGrid.C1FlexGrid()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.GroupBox5 = New System.Windows.Forms.GroupBox()
        Me.ChkStock = New System.Windows.Forms.CheckBox()
        Me.cboProject = New System.Windows.Forms.ComboBox()
        Me.CboCashCounter = New System.Windows.Forms.ComboBox()
        Me.CboBranch = New System.Windows.Forms.ComboBox()
        Me.MsfStock = New C1.Win.C1FlexGrid.C1FlexGrid()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.SkTimer = New System.Windows.Forms.Timer(Me.components)
        Me.Label12 = New System.Windows.Forms.Label()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.LineShape1 = New Microsoft.VisualBasic.PowerPacks.LineShape()
        Me.ShapeContainer3 = New Microsoft.VisualBasic.PowerPacks.ShapeContainer()
        Me.ShapeContainer1 = New Microsoft.VisualBasic.PowerPacks.ShapeContainer()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.TxtIdealHrs = New System.Windows.Forms.TextBox()
        Me.lblMachineProduction = New System.Windows.Forms.Label()
        Me.LblDGAvgHrs = New System.Windows.Forms.Label()
        Me.TxtDGHourUsage = New System.Windows.Forms.TextBox()
        Me.LblDGHourUsage = New System.Windows.Forms.Label()
        Me.GroupBox1.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.GroupBox3.SuspendLayout()
        Me.GroupBox4.SuspendLayout()
        CType(Me.MsfEquipment, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox5.SuspendLayout()
        CType(Me.MsfStock, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'GroupBox1
        '
        Me.GroupBox1.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.GroupBox1.BackColor = System.Drawing.Color.Transparent
        Me.GroupBox1.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.GroupBox1.Controls.Add(Me.CmdSave)
        Me.GroupBox1.Controls.Add(Me.CmdView)
        Me.GroupBox1.Controls.Add(Me.CmdEdit)
        Me.GroupBox1.Controls.Add(Me.CmdDelete)
        Me.GroupBox1.Controls.Add(Me.CmdExit)
        Me.GroupBox1.Controls.Add(Me.cmdMain)
        Me.GroupBox1.Controls.Add(Me.CmdAdd)
        Me.GroupBox1.Location = New System.Drawing.Point(10, 34)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(1224, 55)
        Me.GroupBox1.TabIndex = 2
        Me.GroupBox1.TabStop = False
        '
        'CmdSave
        '
        Me.CmdSave.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.CmdSave.AutoEllipsis = True
        Me.CmdSave.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.CmdSave.BackColor = System.Drawing.Color.Transparent
        Me.CmdSave.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.CmdSave.Cursor = System.Windows.Forms.Cursors.Hand
        Me.CmdSave.FlatAppearance.BorderSize = 2
        Me.CmdSave.FlatAppearance.CheckedBackColor = System.Drawing.Color.Transparent
        Me.CmdSave.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.CmdSave.Font = New System.Drawing.Font("Times New Roman", 12.0!, System.Drawing.FontStyle.Bold)
        Me.CmdSave.ForeColor = System.Drawing.Color.Blue
        Me.CmdSave.Location = New System.Drawing.Point(293, 10)
        Me.CmdSave.Name = "CmdSave"
        Me.CmdSave.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CmdSave.Size = New System.Drawing.Size(151, 42)
        Me.CmdSave.TabIndex = 1
        Me.CmdSave.Text = "&SAVE"
        Me.CmdSave.UseVisualStyleBackColor = False
        '
        'CmdView
        '
        Me.CmdView.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.CmdView.AutoEllipsis = True
        Me.CmdView.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.CmdView.BackColor = System.Drawing.Color.Transparent
        Me.CmdView.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.CmdView.Cursor = System.Windows.Forms.Cursors.Hand
        Me.CmdView.FlatAppearance.BorderSize = 2
        Me.CmdView.FlatAppearance.CheckedBackColor = System.Drawing.Color.Transparent
        Me.CmdView.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.CmdView.Font = New System.Drawing.Font("Times New Roman", 12.0!, System.Drawing.FontStyle.Bold)
        Me.CmdView.ForeColor = System.Drawing.Color.Blue
        Me.CmdView.Location = New System.Drawing.Point(749, 10)
        Me.CmdView.Name = "CmdView"
        Me.CmdView.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CmdView.Size = New System.Drawing.Size(151, 42)
        Me.CmdView.TabIndex = 4
        Me.CmdView.Text = "&VIEW"
        Me.CmdView.UseVisualStyleBackColor = False
        '
        'CmdEdit
        '
        Me.CmdEdit.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.CmdEdit.AutoEllipsis = True
        Me.CmdEdit.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.CmdEdit.BackColor = System.Drawing.Color.Transparent
        Me.CmdEdit.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.CmdEdit.Cursor = System.Windows.Forms.Cursors.Hand
        Me.CmdEdit.FlatAppearance.BorderSize = 2
        Me.CmdEdit.FlatAppearance.CheckedBackColor = System.Drawing.Color.Transparent
        Me.CmdEdit.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.CmdEdit.Font = New System.Drawing.Font("Times New Roman", 12.0!, System.Drawing.FontStyle.Bold)
        Me.CmdEdit.ForeColor = System.Drawing.Color.Blue
        Me.CmdEdit.Location = New System.Drawing.Point(445, 10)
        Me.CmdEdit.Name = "CmdEdit"
        Me.CmdEdit.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CmdEdit.Size = New System.Drawing.Size(151, 42)
        Me.CmdEdit.TabIndex = 2
        Me.CmdEdit.Text = "&EDIT"
        Me.CmdEdit.UseVisualStyleBackColor = False
        '
        'CmdDelete
        '
        Me.CmdDelete.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.CmdDelete.AutoEllipsis = True
        Me.CmdDelete.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.CmdDelete.BackColor = System.Drawing.Color.Transparent
        Me.CmdDelete.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.CmdDelete.Cursor = System.Windows.Forms.Cursors.Hand
        Me.CmdDelete.FlatAppearance.BorderSize = 2
        Me.CmdDelete.FlatAppearance.CheckedBackColor = System.Drawing.Color.Transparent
        Me.CmdDelete.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.CmdDelete.Font = New System.Drawing.Font("Times New Roman", 12.0!, System.Drawing.FontStyle.Bold)
        Me.CmdDelete.ForeColor = System.Drawing.Color.Blue
        Me.CmdDelete.Location = New System.Drawing.Point(597, 10)
        Me.CmdDelete.Name = "CmdDelete"
        Me.CmdDelete.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CmdDelete.Size = New System.Drawing.Size(151, 42)
        Me.CmdDelete.TabIndex = 3
        Me.CmdDelete.Text = "&DELETE"
        Me.CmdDelete.UseVisualStyleBackColor = False
        '
        'CmdExit
        '
        Me.CmdExit.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.CmdExit.AutoEllipsis = True
        Me.CmdExit.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.CmdExit.BackColor = System.Drawing.Color.Transparent
        Me.CmdExit.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.CmdExit.Cursor = System.Windows.Forms.Cursors.Hand
        Me.CmdExit.FlatAppearance.BorderSize = 2
        Me.CmdExit.FlatAppearance.CheckedBackColor = System.Drawing.Color.Transparent
        Me.CmdExit.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.CmdExit.Font = New System.Drawing.Font("Times New Roman", 12.0!, System.Drawing.FontStyle.Bold)
        Me.CmdExit.ForeColor = System.Drawing.Color.Blue
        Me.CmdExit.Location = New System.Drawing.Point(901, 10)
        Me.CmdExit.Name = "CmdExit"
        Me.CmdExit.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CmdExit.Size = New System.Drawing.Size(151, 42)
        Me.CmdExit.TabIndex = 5
        Me.CmdExit.Text = "HOME"
        Me.CmdExit.UseVisualStyleBackColor = False
        '
        'cmdMain
        '
        Me.cmdMain.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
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
        Me.cmdMain.Location = New System.Drawing.Point(101, 8)
        Me.cmdMain.Name = "cmdMain"
        Me.cmdMain.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdMain.Size = New System.Drawing.Size(10, 37)
        Me.cmdMain.TabIndex = 98
        Me.cmdMain.Text = "Main"
        Me.cmdMain.UseVisualStyleBackColor = False
        Me.cmdMain.Visible = False
        '
        'CmdAdd
        '
        Me.CmdAdd.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.CmdAdd.AutoEllipsis = True
        Me.CmdAdd.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.CmdAdd.BackColor = System.Drawing.Color.Transparent
        Me.CmdAdd.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.CmdAdd.Cursor = System.Windows.Forms.Cursors.Hand
        Me.CmdAdd.FlatAppearance.BorderSize = 2
        Me.CmdAdd.FlatAppearance.CheckedBackColor = System.Drawing.Color.Transparent
        Me.CmdAdd.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.CmdAdd.Font = New System.Drawing.Font("Times New Roman", 12.0!, System.Drawing.FontStyle.Bold)
        Me.CmdAdd.ForeColor = System.Drawing.Color.Blue
        Me.CmdAdd.Location = New System.Drawing.Point(141, 10)
        Me.CmdAdd.Name = "CmdAdd"
        Me.CmdAdd.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CmdAdd.Size = New System.Drawing.Size(151, 42)
        Me.CmdAdd.TabIndex = 0
        Me.CmdAdd.Text = "&ADD"
        Me.CmdAdd.UseVisualStyleBackColor = False
        '
        'Label26
        '
        Me.Label26.BackColor = System.Drawing.Color.Transparent
        Me.Label26.Font = New System.Drawing.Font("Times New Roman", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label26.ForeColor = System.Drawing.Color.Blue
        Me.Label26.Location = New System.Drawing.Point(10, 6)
        Me.Label26.Name = "Label26"
        Me.Label26.Size = New System.Drawing.Size(1224, 27)
        Me.Label26.TabIndex = 265
        Me.Label26.Text = "DAILY PRODUCTION REPORT"
        Me.Label26.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'GroupBox2
        '
        Me.GroupBox2.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.GroupBox2.BackColor = System.Drawing.Color.Transparent
        Me.GroupBox2.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.GroupBox2.Controls.Add(Me.DtpTime)
        Me.GroupBox2.Controls.Add(Me.CboSalesMan)
        Me.GroupBox2.Controls.Add(Me.Label100)
        Me.GroupBox2.Controls.Add(Me.CboShift)
        Me.GroupBox2.Controls.Add(Me.Label84)
        Me.GroupBox2.Controls.Add(Me.TxtTime)
        Me.GroupBox2.Controls.Add(Me.DtpTranDate)
        Me.GroupBox2.Controls.Add(Me.Label11)
        Me.GroupBox2.Controls.Add(Me.Label23)
        Me.GroupBox2.Location = New System.Drawing.Point(10, 92)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(1224, 52)
        Me.GroupBox2.TabIndex = 266
        Me.GroupBox2.TabStop = False
        '
        'DtpTime
        '
        Me.DtpTime.CalendarTitleForeColor = System.Drawing.SystemColors.Window
        Me.DtpTime.CustomFormat = "hh:mm:ss tt"
        Me.DtpTime.Enabled = False
        Me.DtpTime.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DtpTime.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.DtpTime.Location = New System.Drawing.Point(391, 19)
        Me.DtpTime.Name = "DtpTime"
        Me.DtpTime.Size = New System.Drawing.Size(216, 26)
        Me.DtpTime.TabIndex = 1070
        '
        'CboSalesMan
        '
        Me.CboSalesMan.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.Suggest
        Me.CboSalesMan.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.CboSalesMan.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CboSalesMan.FormattingEnabled = True
        Me.CboSalesMan.Location = New System.Drawing.Point(925, 19)
        Me.CboSalesMan.Name = "CboSalesMan"
        Me.CboSalesMan.Size = New System.Drawing.Size(290, 26)
        Me.CboSalesMan.TabIndex = 1069
        '
        'Label100
        '
        Me.Label100.AutoSize = True
        Me.Label100.BackColor = System.Drawing.Color.Transparent
        Me.Label100.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label100.ForeColor = System.Drawing.Color.Blue
        Me.Label100.Location = New System.Drawing.Point(836, 23)
        Me.Label100.Name = "Label100"
        Me.Label100.Size = New System.Drawing.Size(79, 18)
        Me.Label100.TabIndex = 1068
        Me.Label100.Text = "RBM Sup"
        Me.Label100.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'CboShift
        '
        Me.CboShift.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CboShift.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.CboShift.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CboShift.FormattingEnabled = True
        Me.CboShift.Location = New System.Drawing.Point(677, 20)
        Me.CboShift.Name = "CboShift"
        Me.CboShift.Size = New System.Drawing.Size(159, 24)
        Me.CboShift.TabIndex = 1043
        '
        'Label84
        '
        Me.Label84.AutoSize = True
        Me.Label84.BackColor = System.Drawing.Color.Transparent
        Me.Label84.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label84.ForeColor = System.Drawing.Color.Blue
        Me.Label84.Location = New System.Drawing.Point(299, 22)
        Me.Label84.Name = "Label84"
        Me.Label84.Size = New System.Drawing.Size(51, 20)
        Me.Label84.TabIndex = 1041
        Me.Label84.Text = "TIME"
        Me.Label84.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'TxtTime
        '
        Me.TxtTime.Enabled = False
        Me.TxtTime.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!)
        Me.TxtTime.Location = New System.Drawing.Point(391, -24)
        Me.TxtTime.Name = "TxtTime"
        Me.TxtTime.Size = New System.Drawing.Size(216, 26)
        Me.TxtTime.TabIndex = 1040
        '
        'DtpTranDate
        '
        Me.DtpTranDate.CalendarTitleForeColor = System.Drawing.SystemColors.Window
        Me.DtpTranDate.CustomFormat = "dd/MMM/yyyy"
        Me.DtpTranDate.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DtpTranDate.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.DtpTranDate.Location = New System.Drawing.Point(141, 19)
        Me.DtpTranDate.Name = "DtpTranDate"
        Me.DtpTranDate.Size = New System.Drawing.Size(152, 26)
        Me.DtpTranDate.TabIndex = 1037
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.BackColor = System.Drawing.Color.Transparent
        Me.Label11.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label11.ForeColor = System.Drawing.Color.Blue
        Me.Label11.Location = New System.Drawing.Point(15, 22)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(56, 20)
        Me.Label11.TabIndex = 1038
        Me.Label11.Text = "DATE"
        Me.Label11.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label23
        '
        Me.Label23.AutoSize = True
        Me.Label23.BackColor = System.Drawing.Color.Transparent
        Me.Label23.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label23.ForeColor = System.Drawing.Color.Blue
        Me.Label23.Location = New System.Drawing.Point(605, 22)
        Me.Label23.Name = "Label23"
        Me.Label23.Size = New System.Drawing.Size(61, 20)
        Me.Label23.TabIndex = 1042
        Me.Label23.Text = "SHIFT"
        Me.Label23.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'GroupBox3
        '
        Me.GroupBox3.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.GroupBox3.BackColor = System.Drawing.Color.Transparent
        Me.GroupBox3.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.GroupBox3.Controls.Add(Me.LblDGHourUsage)
        Me.GroupBox3.Controls.Add(Me.TxtDGHourUsage)
        Me.GroupBox3.Controls.Add(Me.LblDGAvgHrs)
        Me.GroupBox3.Controls.Add(Me.lblMachineProduction)
        Me.GroupBox3.Controls.Add(Me.TxtIdealHrs)
        Me.GroupBox3.Controls.Add(Me.TxtResult)
        Me.GroupBox3.Controls.Add(Me.TxtMachineAvgProduction)
        Me.GroupBox3.Controls.Add(Me.Label13)
        Me.GroupBox3.Controls.Add(Me.Label7)
        Me.GroupBox3.Controls.Add(Me.Label6)
        Me.GroupBox3.Controls.Add(Me.TxtTotalQty)
        Me.GroupBox3.Controls.Add(Me.Label12)
        Me.GroupBox3.Controls.Add(Me.Label2)
        Me.GroupBox3.Controls.Add(Me.Label10)
        Me.GroupBox3.Controls.Add(Me.Label3)
        Me.GroupBox3.Controls.Add(Me.TxtMachineQty)
        Me.GroupBox3.Controls.Add(Me.Label4)
        Me.GroupBox3.Controls.Add(Me.TxtStockQty)
        Me.GroupBox3.Controls.Add(Me.Label5)
        Me.GroupBox3.Controls.Add(Me.Label9)
        Me.GroupBox3.Controls.Add(Me.TxtStockToMachine)
        Me.GroupBox3.Controls.Add(Me.Label1)
        Me.GroupBox3.Controls.Add(Me.ShapeContainer1)
        Me.GroupBox3.Location = New System.Drawing.Point(10, 150)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(1224, 162)
        Me.GroupBox3.TabIndex = 267
        Me.GroupBox3.TabStop = False
        '
        'TxtTotalQty
        '
        Me.TxtTotalQty.Enabled = False
        Me.TxtTotalQty.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!)
        Me.TxtTotalQty.Location = New System.Drawing.Point(810, 55)
        Me.TxtTotalQty.Name = "TxtTotalQty"
        Me.TxtTotalQty.Size = New System.Drawing.Size(110, 26)
        Me.TxtTotalQty.TabIndex = 1074
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.BackColor = System.Drawing.Color.Transparent
        Me.Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.ForeColor = System.Drawing.Color.Blue
        Me.Label2.Location = New System.Drawing.Point(324, 58)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(233, 20)
        Me.Label2.TabIndex = 1042
        Me.Label2.Text = "QUARRY TO STOCK POINT"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.BackColor = System.Drawing.Color.Transparent
        Me.Label3.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.ForeColor = System.Drawing.Color.Blue
        Me.Label3.Location = New System.Drawing.Point(9, 58)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(199, 20)
        Me.Label3.TabIndex = 1041
        Me.Label3.Text = "QUARRY TO MACHINE"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'TxtMachineQty
        '
        Me.TxtMachineQty.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!)
        Me.TxtMachineQty.Location = New System.Drawing.Point(211, 55)
        Me.TxtMachineQty.Name = "TxtMachineQty"
        Me.TxtMachineQty.Size = New System.Drawing.Size(110, 26)
        Me.TxtMachineQty.TabIndex = 1040
        '
        'Label4
        '
        Me.Label4.BackColor = System.Drawing.Color.Transparent
        Me.Label4.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.ForeColor = System.Drawing.Color.Red
        Me.Label4.Location = New System.Drawing.Point(9, 9)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(234, 26)
        Me.Label4.TabIndex = 1038
        Me.Label4.Text = "BOULDERS PRODUCTION"
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'TxtStockQty
        '
        Me.TxtStockQty.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!)
        Me.TxtStockQty.Location = New System.Drawing.Point(560, 55)
        Me.TxtStockQty.Name = "TxtStockQty"
        Me.TxtStockQty.Size = New System.Drawing.Size(110, 26)
        Me.TxtStockQty.TabIndex = 1073
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.BackColor = System.Drawing.Color.Transparent
        Me.Label9.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label9.ForeColor = System.Drawing.Color.Blue
        Me.Label9.Location = New System.Drawing.Point(923, 58)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(181, 20)
        Me.Label9.TabIndex = 1078
        Me.Label9.Text = "STOCK TO MACHINE"
        Me.Label9.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'TxtStockToMachine
        '
        Me.TxtStockToMachine.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!)
        Me.TxtStockToMachine.Location = New System.Drawing.Point(1107, 55)
        Me.TxtStockToMachine.Name = "TxtStockToMachine"
        Me.TxtStockToMachine.Size = New System.Drawing.Size(110, 26)
        Me.TxtStockToMachine.TabIndex = 1079
        '
        'RectangleShape1
        '
        Me.RectangleShape1.BorderColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.RectangleShape1.CornerRadius = 20
        Me.RectangleShape1.FillColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.RectangleShape1.FillGradientColor = System.Drawing.Color.White
        Me.RectangleShape1.FillGradientStyle = Microsoft.VisualBasic.PowerPacks.FillGradientStyle.Vertical
        Me.RectangleShape1.FillStyle = Microsoft.VisualBasic.PowerPacks.FillStyle.Solid
        Me.RectangleShape1.Location = New System.Drawing.Point(1066, -10)
        Me.RectangleShape1.Name = "RectangleShape1"
        Me.RectangleShape1.Size = New System.Drawing.Size(151, 43)
        Me.RectangleShape1.Visible = False
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.BackColor = System.Drawing.Color.Transparent
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.ForeColor = System.Drawing.Color.Blue
        Me.Label1.Location = New System.Drawing.Point(673, 59)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(134, 18)
        Me.Label1.TabIndex = 1068
        Me.Label1.Text = "QUARRY TOTAL"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'TxtResult
        '
        Me.TxtResult.Enabled = False
        Me.TxtResult.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!)
        Me.TxtResult.Location = New System.Drawing.Point(729, 104)
        Me.TxtResult.Name = "TxtResult"
        Me.TxtResult.Size = New System.Drawing.Size(113, 26)
        Me.TxtResult.TabIndex = 1077
        '
        'TxtMachineAvgProduction
        '
        Me.TxtMachineAvgProduction.Enabled = False
        Me.TxtMachineAvgProduction.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!)
        Me.TxtMachineAvgProduction.Location = New System.Drawing.Point(498, 116)
        Me.TxtMachineAvgProduction.Name = "TxtMachineAvgProduction"
        Me.TxtMachineAvgProduction.Size = New System.Drawing.Size(113, 26)
        Me.TxtMachineAvgProduction.TabIndex = 1075
        '
        'Label5
        '
        Me.Label5.BackColor = System.Drawing.Color.Transparent
        Me.Label5.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.ForeColor = System.Drawing.Color.Blue
        Me.Label5.Location = New System.Drawing.Point(6, 106)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(119, 47)
        Me.Label5.TabIndex = 1070
        Me.Label5.Text = "ACTUAL PRODUCTION"
        Me.Label5.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'GroupBox4
        '
        Me.GroupBox4.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.GroupBox4.BackColor = System.Drawing.Color.Transparent
        Me.GroupBox4.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.GroupBox4.Controls.Add(Me.MsfEquipment)
        Me.GroupBox4.Controls.Add(Me.Label14)
        Me.GroupBox4.Location = New System.Drawing.Point(10, 312)
        Me.GroupBox4.Name = "GroupBox4"
        Me.GroupBox4.Size = New System.Drawing.Size(842, 299)
        Me.GroupBox4.TabIndex = 268
        Me.GroupBox4.TabStop = False
        '
        'MsfEquipment
        '
        Me.MsfEquipment.BackColor = System.Drawing.Color.White
        Me.MsfEquipment.ColumnInfo = "4,0,0,0,0,110,Columns:"
        Me.MsfEquipment.FocusRect = C1.Win.C1FlexGrid.FocusRectEnum.Solid
        Me.MsfEquipment.Font = New System.Drawing.Font("Times New Roman", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.MsfEquipment.Location = New System.Drawing.Point(18, 45)
        Me.MsfEquipment.Name = "MsfEquipment"
        Me.MsfEquipment.Rows.DefaultSize = 22
        Me.MsfEquipment.SelectionMode = C1.Win.C1FlexGrid.SelectionModeEnum.Row
        Me.MsfEquipment.Size = New System.Drawing.Size(818, 248)
        Me.MsfEquipment.StyleInfo = resources.GetString("MsfEquipment.StyleInfo")
        Me.MsfEquipment.TabIndex = 1039
        '
        'Label14
        '
        Me.Label14.BackColor = System.Drawing.Color.Transparent
        Me.Label14.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label14.ForeColor = System.Drawing.Color.Red
        Me.Label14.Location = New System.Drawing.Point(15, 16)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(288, 26)
        Me.Label14.TabIndex = 1038
        Me.Label14.Text = "EQUIPMENT REPORT"
        Me.Label14.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'GroupBox5
        '
        Me.GroupBox5.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.GroupBox5.BackColor = System.Drawing.Color.Transparent
        Me.GroupBox5.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.GroupBox5.Controls.Add(Me.MsfStock)
        Me.GroupBox5.Controls.Add(Me.Label8)
        Me.GroupBox5.Controls.Add(Me.CboBranch)
        Me.GroupBox5.Controls.Add(Me.CboCashCounter)
        Me.GroupBox5.Controls.Add(Me.ChkStock)
        Me.GroupBox5.Controls.Add(Me.cboProject)
        Me.GroupBox5.Location = New System.Drawing.Point(858, 239)
        Me.GroupBox5.Name = "GroupBox5"
        Me.GroupBox5.Size = New System.Drawing.Size(376, 372)
        Me.GroupBox5.TabIndex = 269
        Me.GroupBox5.TabStop = False
        '
        'ChkStock
        '
        Me.ChkStock.Appearance = System.Windows.Forms.Appearance.Button
        Me.ChkStock.BackColor = System.Drawing.Color.Red
        Me.ChkStock.CheckAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.ChkStock.FlatAppearance.BorderSize = 0
        Me.ChkStock.FlatAppearance.CheckedBackColor = System.Drawing.Color.LimeGreen
        Me.ChkStock.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.ChkStock.Font = New System.Drawing.Font("Times New Roman", 15.0!, System.Drawing.FontStyle.Bold)
        Me.ChkStock.Location = New System.Drawing.Point(249, 69)
        Me.ChkStock.Name = "ChkStock"
        Me.ChkStock.Size = New System.Drawing.Size(25, 21)
        Me.ChkStock.TabIndex = 1042
        Me.ChkStock.Text = " "
        Me.ChkStock.UseVisualStyleBackColor = False
        Me.ChkStock.Visible = False
        '
        'cboProject
        '
        Me.cboProject.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.cboProject.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboProject.Enabled = False
        Me.cboProject.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.cboProject.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cboProject.FormattingEnabled = True
        Me.cboProject.Location = New System.Drawing.Point(53, 136)
        Me.cboProject.Name = "cboProject"
        Me.cboProject.Size = New System.Drawing.Size(371, 28)
        Me.cboProject.TabIndex = 818
        Me.cboProject.Visible = False
        '
        'CboCashCounter
        '
        Me.CboCashCounter.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.CboCashCounter.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CboCashCounter.Enabled = False
        Me.CboCashCounter.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.CboCashCounter.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CboCashCounter.FormattingEnabled = True
        Me.CboCashCounter.Location = New System.Drawing.Point(73, 202)
        Me.CboCashCounter.Name = "CboCashCounter"
        Me.CboCashCounter.Size = New System.Drawing.Size(230, 28)
        Me.CboCashCounter.TabIndex = 1040
        Me.CboCashCounter.Visible = False
        '
        'CboBranch
        '
        Me.CboBranch.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.CboBranch.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CboBranch.Enabled = False
        Me.CboBranch.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.CboBranch.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CboBranch.FormattingEnabled = True
        Me.CboBranch.Location = New System.Drawing.Point(3, 202)
        Me.CboBranch.Name = "CboBranch"
        Me.CboBranch.Size = New System.Drawing.Size(371, 28)
        Me.CboBranch.TabIndex = 1041
        Me.CboBranch.Visible = False
        '
        'MsfStock
        '
        Me.MsfStock.BackColor = System.Drawing.Color.White
        Me.MsfStock.ColumnInfo = "4,0,0,0,0,110,Columns:"
        Me.MsfStock.FocusRect = C1.Win.C1FlexGrid.FocusRectEnum.Solid
        Me.MsfStock.Font = New System.Drawing.Font("Times New Roman", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.MsfStock.Location = New System.Drawing.Point(7, 45)
        Me.MsfStock.Name = "MsfStock"
        Me.MsfStock.Rows.DefaultSize = 22
        Me.MsfStock.SelectionMode = C1.Win.C1FlexGrid.SelectionModeEnum.Row
        Me.MsfStock.Size = New System.Drawing.Size(362, 321)
        Me.MsfStock.StyleInfo = resources.GetString("MsfStock.StyleInfo")
        Me.MsfStock.TabIndex = 1039
        '
        'Label8
        '
        Me.Label8.BackColor = System.Drawing.Color.Transparent
        Me.Label8.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label8.ForeColor = System.Drawing.Color.Red
        Me.Label8.Location = New System.Drawing.Point(15, 16)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(348, 26)
        Me.Label8.TabIndex = 1038
        Me.Label8.Text = "TOTAL STOCK"
        Me.Label8.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'SkTimer
        '
        Me.SkTimer.Interval = 1000
        '
        'Label12
        '
        Me.Label12.BackColor = System.Drawing.Color.Transparent
        Me.Label12.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label12.ForeColor = System.Drawing.Color.Blue
        Me.Label12.Location = New System.Drawing.Point(611, 106)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(122, 22)
        Me.Label12.TabIndex = 1080
        Me.Label12.Text = "PRO_TON/130"
        Me.Label12.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label10
        '
        Me.Label10.BackColor = System.Drawing.Color.Transparent
        Me.Label10.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label10.ForeColor = System.Drawing.Color.Blue
        Me.Label10.Location = New System.Drawing.Point(148, 106)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(205, 22)
        Me.Label10.TabIndex = 1079
        Me.Label10.Text = "MACHINE PRODUCTION"
        Me.Label10.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'LineShape1
        '
        Me.LineShape1.Name = "LineShape1"
        Me.LineShape1.X1 = 142
        Me.LineShape1.X2 = 490
        Me.LineShape1.Y1 = 112
        Me.LineShape1.Y2 = 112
        '
        'ShapeContainer3
        '
        Me.ShapeContainer3.Location = New System.Drawing.Point(0, 0)
        Me.ShapeContainer3.Margin = New System.Windows.Forms.Padding(0)
        Me.ShapeContainer3.Name = "ShapeContainer3"
        Me.ShapeContainer3.Shapes.AddRange(New Microsoft.VisualBasic.PowerPacks.Shape() {Me.RectangleShape1})
        Me.ShapeContainer3.Size = New System.Drawing.Size(1244, 622)
        Me.ShapeContainer3.TabIndex = 1041
        Me.ShapeContainer3.TabStop = False
        '
        'ShapeContainer1
        '
        Me.ShapeContainer1.Location = New System.Drawing.Point(3, 16)
        Me.ShapeContainer1.Margin = New System.Windows.Forms.Padding(0)
        Me.ShapeContainer1.Name = "ShapeContainer1"
        Me.ShapeContainer1.Shapes.AddRange(New Microsoft.VisualBasic.PowerPacks.Shape() {Me.LineShape1})
        Me.ShapeContainer1.Size = New System.Drawing.Size(1218, 143)
        Me.ShapeContainer1.TabIndex = 1081
        Me.ShapeContainer1.TabStop = False
        '
        'Label6
        '
        Me.Label6.BackColor = System.Drawing.Color.Transparent
        Me.Label6.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label6.ForeColor = System.Drawing.Color.Blue
        Me.Label6.Location = New System.Drawing.Point(148, 131)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(205, 22)
        Me.Label6.TabIndex = 1082
        Me.Label6.Text = "DG USAGE"
        Me.Label6.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label7
        '
        Me.Label7.BackColor = System.Drawing.Color.Transparent
        Me.Label7.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label7.ForeColor = System.Drawing.Color.Blue
        Me.Label7.Location = New System.Drawing.Point(131, 106)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(21, 47)
        Me.Label7.TabIndex = 1083
        Me.Label7.Text = "="
        Me.Label7.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label13
        '
        Me.Label13.BackColor = System.Drawing.Color.Transparent
        Me.Label13.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label13.ForeColor = System.Drawing.Color.Blue
        Me.Label13.Location = New System.Drawing.Point(611, 131)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(122, 22)
        Me.Label13.TabIndex = 1084
        Me.Label13.Text = "IDEAL HOURS"
        Me.Label13.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'TxtIdealHrs
        '
        Me.TxtIdealHrs.Enabled = False
        Me.TxtIdealHrs.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!)
        Me.TxtIdealHrs.Location = New System.Drawing.Point(729, 129)
        Me.TxtIdealHrs.Name = "TxtIdealHrs"
        Me.TxtIdealHrs.Size = New System.Drawing.Size(113, 26)
        Me.TxtIdealHrs.TabIndex = 1085
        '
        'lblMachineProduction
        '
        Me.lblMachineProduction.BackColor = System.Drawing.Color.Transparent
        Me.lblMachineProduction.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblMachineProduction.ForeColor = System.Drawing.Color.Blue
        Me.lblMachineProduction.Location = New System.Drawing.Point(351, 106)
        Me.lblMachineProduction.Name = "lblMachineProduction"
        Me.lblMachineProduction.Size = New System.Drawing.Size(140, 22)
        Me.lblMachineProduction.TabIndex = 1086
        Me.lblMachineProduction.Text = "MACHINE"
        Me.lblMachineProduction.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'LblDGAvgHrs
        '
        Me.LblDGAvgHrs.BackColor = System.Drawing.Color.Transparent
        Me.LblDGAvgHrs.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LblDGAvgHrs.ForeColor = System.Drawing.Color.Blue
        Me.LblDGAvgHrs.Location = New System.Drawing.Point(1053, 16)
        Me.LblDGAvgHrs.Name = "LblDGAvgHrs"
        Me.LblDGAvgHrs.Size = New System.Drawing.Size(140, 22)
        Me.LblDGAvgHrs.TabIndex = 1087
        Me.LblDGAvgHrs.Text = "MACHINE"
        Me.LblDGAvgHrs.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.LblDGAvgHrs.Visible = False
        '
        'TxtDGHourUsage
        '
        Me.TxtDGHourUsage.Enabled = False
        Me.TxtDGHourUsage.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!)
        Me.TxtDGHourUsage.Location = New System.Drawing.Point(901, 19)
        Me.TxtDGHourUsage.Name = "TxtDGHourUsage"
        Me.TxtDGHourUsage.Size = New System.Drawing.Size(110, 26)
        Me.TxtDGHourUsage.TabIndex = 1088
        Me.TxtDGHourUsage.Visible = False
        '
        'LblDGHourUsage
        '
        Me.LblDGHourUsage.BackColor = System.Drawing.Color.Transparent
        Me.LblDGHourUsage.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LblDGHourUsage.ForeColor = System.Drawing.Color.Blue
        Me.LblDGHourUsage.Location = New System.Drawing.Point(351, 131)
        Me.LblDGHourUsage.Name = "LblDGHourUsage"
        Me.LblDGHourUsage.Size = New System.Drawing.Size(140, 22)
        Me.LblDGHourUsage.TabIndex = 1089
        Me.LblDGHourUsage.Text = "MACHINE"
        Me.LblDGHourUsage.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'FrmDailyProduction
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackgroundImage = My.Resources.Resources._30
        Me.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.ClientSize = New System.Drawing.Size(1244, 622)
        Me.Controls.Add(Me.Label26)
        Me.Controls.Add(Me.GroupBox5)
        Me.Controls.Add(Me.GroupBox4)
        Me.Controls.Add(Me.GroupBox3)
        Me.Controls.Add(Me.GroupBox2)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.ShapeContainer3)
        Me.DoubleBuffered = True
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.Name = "FrmDailyProduction"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "DAILY PRODUCTION REPORT"
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.GroupBox3.ResumeLayout(False)
        Me.GroupBox3.PerformLayout()
        Me.GroupBox4.ResumeLayout(False)
        CType(Me.MsfEquipment, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox5.ResumeLayout(False)
        CType(Me.MsfStock, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
End Class
