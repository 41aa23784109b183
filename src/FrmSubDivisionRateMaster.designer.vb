Partial Class FrmSubDivisionRateMaster
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FrmSubDivisionRateMaster))
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle3 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Me.Timer1 = New System.Windows.Forms.Timer(Me.components)
        Me.Label36 = New System.Windows.Forms.Label()
        Me.CboType = New System.Windows.Forms.ComboBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label35 = New System.Windows.Forms.Label()
        Me.CboDivision = New System.Windows.Forms.ListView()
        Me.Label34 = New System.Windows.Forms.Label()
        Me.CboSubProduct = New System.Windows.Forms.ListView()
        Me.CboProduct = New System.Windows.Forms.ListView()
        Me.CmdEdit = New System.Windows.Forms.Button()
        Me.TxtSalRate = New System.Windows.Forms.TextBox()
        Me.TxtPurRate = New System.Windows.Forms.TextBox()
        Me.CmdDelete = New System.Windows.Forms.Button()
        Me.cmdMain = New System.Windows.Forms.Button()
        Me.TxtMRP = New System.Windows.Forms.TextBox()
        Me.Label19 = New System.Windows.Forms.Label()
        Me.Label27 = New System.Windows.Forms.Label()
        Me.CmdExit = New System.Windows.Forms.Button()
        Me.CmdAdd = New System.Windows.Forms.Button()
        Me.Label22 = New System.Windows.Forms.Label()
        Me.Label25 = New System.Windows.Forms.Label()
        Me.GroupBox4 = New System.Windows.Forms.GroupBox()
        Me.CmdSave = New System.Windows.Forms.Button()
        Me.CmdView = New System.Windows.Forms.Button()
        Me.Label23 = New System.Windows.Forms.Label()
        Me.Label24 = New System.Windows.Forms.Label()
        Me.CboTagType = New System.Windows.Forms.ListView()
        Me.CboDepartment = New System.Windows.Forms.ComboBox()
        Me.TxtToWt = New System.Windows.Forms.TextBox()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.TxtFrWt = New System.Windows.Forms.TextBox()
        Me.SkTimer = New System.Windows.Forms.Timer(Me.components)
        Me.DataSearch = New System.Windows.Forms.DataGridView()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.DataView = New System.Windows.Forms.DataGridView()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.DataGridView1 = New System.Windows.Forms.DataGridView()
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.Label26 = New System.Windows.Forms.Label()
        Me.TxtWholeSaleRate1 = New System.Windows.Forms.TextBox()
        Me.TxtWholeSaleRate2 = New System.Windows.Forms.TextBox()
        Me.TxtWholeSaleRate3 = New System.Windows.Forms.TextBox()
        Me.TxtWholeSaleRate4 = New System.Windows.Forms.TextBox()
        Me.TxtWholeSaleRate5 = New System.Windows.Forms.TextBox()
        Me.TxtSearch = New System.Windows.Forms.ComboBox()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.lblShow = New System.Windows.Forms.Label()
        Me.CheckWOFix = New System.Windows.Forms.CheckBox()
        Me.GroupBox4.SuspendLayout()
        CType(Me.DataSearch, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DataView, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel1.SuspendLayout()
        CType(Me.DataGridView1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel2.SuspendLayout()
        Me.SuspendLayout()
        'Timer1
        Me.Timer1.Interval = 1000
        'Label36
        Me.Label36.AutoSize = True
        Me.Label36.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label36.ForeColor = System.Drawing.Color.Blue
        Me.Label36.Location = New System.Drawing.Point(33, 38)
        Me.Label36.Name = "Label36"
        Me.Label36.Size = New System.Drawing.Size(65, 13)
        Me.Label36.TabIndex = 60
        Me.Label36.Text = "PUR_RATE"
        Me.Label36.Visible = False
        'CboType
        Me.CboType.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.CboType.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CboType.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.CboType.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CboType.FormattingEnabled = True
        Me.CboType.Location = New System.Drawing.Point(269, 5)
        Me.CboType.Name = "CboType"
        Me.CboType.Size = New System.Drawing.Size(203, 24)
        Me.CboType.TabIndex = 246
        'Label4
        Me.Label4.AutoSize = True
        Me.Label4.BackColor = System.Drawing.Color.Transparent
        Me.Label4.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.ForeColor = System.Drawing.Color.Blue
        Me.Label4.Location = New System.Drawing.Point(416, 167)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(96, 16)
        Me.Label4.TabIndex = 194
        Me.Label4.Text = "SUB DIVISION"
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        'Label3
        Me.Label3.AutoSize = True
        Me.Label3.BackColor = System.Drawing.Color.Transparent
        Me.Label3.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.ForeColor = System.Drawing.Color.Blue
        Me.Label3.Location = New System.Drawing.Point(443, 8)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(65, 16)
        Me.Label3.TabIndex = 193
        Me.Label3.Text = "DIVISION"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        'Label35
        Me.Label35.AutoSize = True
        Me.Label35.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label35.ForeColor = System.Drawing.Color.Blue
        Me.Label35.Location = New System.Drawing.Point(280, 38)
        Me.Label35.Name = "Label35"
        Me.Label35.Size = New System.Drawing.Size(76, 13)
        Me.Label35.TabIndex = 59
        Me.Label35.Text = "SALES_RATE"
        'CboDivision
        Me.CboDivision.AllowColumnReorder = True
        Me.CboDivision.AllowDrop = True
        Me.CboDivision.AutoArrange = False
        Me.CboDivision.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.CboDivision.BackgroundImageTiled = True
        Me.CboDivision.CheckBoxes = True
        Me.CboDivision.Font = New System.Drawing.Font("Lucida Console", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CboDivision.ForeColor = System.Drawing.Color.Blue
        Me.CboDivision.FullRowSelect = True
        Me.CboDivision.GridLines = True
        Me.CboDivision.HeaderStyle = System.Windows.Forms.ColumnHeaderStyle.None
        Me.CboDivision.LabelEdit = True
        Me.CboDivision.Location = New System.Drawing.Point(7, 27)
        Me.CboDivision.Name = "CboDivision"
        Me.CboDivision.Size = New System.Drawing.Size(996, 132)
        Me.CboDivision.TabIndex = 192
        Me.CboDivision.UseCompatibleStateImageBehavior = False
        Me.CboDivision.View = System.Windows.Forms.View.Details
        'Label34
        Me.Label34.AutoSize = True
        Me.Label34.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label34.ForeColor = System.Drawing.Color.Blue
        Me.Label34.Location = New System.Drawing.Point(173, 38)
        Me.Label34.Name = "Label34"
        Me.Label34.Size = New System.Drawing.Size(31, 13)
        Me.Label34.TabIndex = 58
        Me.Label34.Text = "MRP"
        'CboSubProduct
        Me.CboSubProduct.AllowColumnReorder = True
        Me.CboSubProduct.AllowDrop = True
        Me.CboSubProduct.AutoArrange = False
        Me.CboSubProduct.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.CboSubProduct.BackgroundImageTiled = True
        Me.CboSubProduct.CheckBoxes = True
        Me.CboSubProduct.Font = New System.Drawing.Font("Lucida Console", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CboSubProduct.ForeColor = System.Drawing.Color.Blue
        Me.CboSubProduct.FullRowSelect = True
        Me.CboSubProduct.GridLines = True
        Me.CboSubProduct.HeaderStyle = System.Windows.Forms.ColumnHeaderStyle.None
        Me.CboSubProduct.LabelEdit = True
        Me.CboSubProduct.Location = New System.Drawing.Point(486, 65)
        Me.CboSubProduct.Name = "CboSubProduct"
        Me.CboSubProduct.Size = New System.Drawing.Size(517, 428)
        Me.CboSubProduct.TabIndex = 185
        Me.CboSubProduct.UseCompatibleStateImageBehavior = False
        Me.CboSubProduct.View = System.Windows.Forms.View.Details
        Me.CboSubProduct.Visible = False
        'CboProduct
        Me.CboProduct.AllowColumnReorder = True
        Me.CboProduct.AllowDrop = True
        Me.CboProduct.AutoArrange = False
        Me.CboProduct.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.CboProduct.BackgroundImageTiled = True
        Me.CboProduct.CheckBoxes = True
        Me.CboProduct.Font = New System.Drawing.Font("Lucida Console", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CboProduct.ForeColor = System.Drawing.Color.Blue
        Me.CboProduct.FullRowSelect = True
        Me.CboProduct.GridLines = True
        Me.CboProduct.HeaderStyle = System.Windows.Forms.ColumnHeaderStyle.None
        Me.CboProduct.LabelEdit = True
        Me.CboProduct.Location = New System.Drawing.Point(7, 186)
        Me.CboProduct.Name = "CboProduct"
        Me.CboProduct.Size = New System.Drawing.Size(996, 146)
        Me.CboProduct.TabIndex = 186
        Me.CboProduct.UseCompatibleStateImageBehavior = False
        Me.CboProduct.View = System.Windows.Forms.View.Details
        'CmdEdit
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
        Me.CmdEdit.Location = New System.Drawing.Point(197, 8)
        Me.CmdEdit.Name = "CmdEdit"
        Me.CmdEdit.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CmdEdit.Size = New System.Drawing.Size(96, 25)
        Me.CmdEdit.TabIndex = 3
        Me.CmdEdit.Text = "&EDIT"
        Me.CmdEdit.UseVisualStyleBackColor = False
        'TxtSalRate
        Me.TxtSalRate.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtSalRate.ForeColor = System.Drawing.Color.Black
        Me.TxtSalRate.Location = New System.Drawing.Point(253, 55)
        Me.TxtSalRate.Name = "TxtSalRate"
        Me.TxtSalRate.Size = New System.Drawing.Size(126, 26)
        Me.TxtSalRate.TabIndex = 56
        Me.TxtSalRate.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        'TxtPurRate
        Me.TxtPurRate.Enabled = False
        Me.TxtPurRate.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtPurRate.ForeColor = System.Drawing.Color.Black
        Me.TxtPurRate.Location = New System.Drawing.Point(1, 55)
        Me.TxtPurRate.Name = "TxtPurRate"
        Me.TxtPurRate.Size = New System.Drawing.Size(126, 26)
        Me.TxtPurRate.TabIndex = 57
        Me.TxtPurRate.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.TxtPurRate.Visible = False
        'CmdDelete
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
        Me.CmdDelete.Location = New System.Drawing.Point(295, 8)
        Me.CmdDelete.Name = "CmdDelete"
        Me.CmdDelete.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CmdDelete.Size = New System.Drawing.Size(96, 25)
        Me.CmdDelete.TabIndex = 4
        Me.CmdDelete.Text = "&DELETE"
        Me.CmdDelete.UseVisualStyleBackColor = False
        'cmdMain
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
        Me.cmdMain.Size = New System.Drawing.Size(0, 0)
        Me.cmdMain.TabIndex = 98
        Me.cmdMain.Text = "Main"
        Me.cmdMain.UseVisualStyleBackColor = False
        'TxtMRP
        Me.TxtMRP.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtMRP.ForeColor = System.Drawing.Color.Black
        Me.TxtMRP.Location = New System.Drawing.Point(127, 55)
        Me.TxtMRP.Name = "TxtMRP"
        Me.TxtMRP.Size = New System.Drawing.Size(126, 26)
        Me.TxtMRP.TabIndex = 55
        Me.TxtMRP.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        'Label19
        Me.Label19.AutoSize = True
        Me.Label19.BackColor = System.Drawing.Color.Transparent
        Me.Label19.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label19.ForeColor = System.Drawing.Color.Blue
        Me.Label19.Location = New System.Drawing.Point(590, 48)
        Me.Label19.Name = "Label19"
        Me.Label19.Size = New System.Drawing.Size(103, 16)
        Me.Label19.TabIndex = 255
        Me.Label19.Text = "DEPARTMENT"
        'Label27
        Me.Label27.AutoSize = True
        Me.Label27.BackColor = System.Drawing.Color.Transparent
        Me.Label27.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label27.ForeColor = System.Drawing.Color.Blue
        Me.Label27.Location = New System.Drawing.Point(1, 8)
        Me.Label27.Name = "Label27"
        Me.Label27.Size = New System.Drawing.Size(260, 16)
        Me.Label27.TabIndex = 54
        Me.Label27.Text = "Calculation  Base On Purchase Cost  Type"
        Me.Label27.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        'CmdExit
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
        Me.CmdExit.Location = New System.Drawing.Point(491, 8)
        Me.CmdExit.Name = "CmdExit"
        Me.CmdExit.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CmdExit.Size = New System.Drawing.Size(96, 25)
        Me.CmdExit.TabIndex = 6
        Me.CmdExit.Text = "E&XIT"
        Me.CmdExit.UseVisualStyleBackColor = False
        'CmdAdd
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
        Me.CmdAdd.Location = New System.Drawing.Point(1, 8)
        Me.CmdAdd.Name = "CmdAdd"
        Me.CmdAdd.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CmdAdd.Size = New System.Drawing.Size(96, 25)
        Me.CmdAdd.TabIndex = 1
        Me.CmdAdd.Text = "&ADD"
        Me.CmdAdd.UseVisualStyleBackColor = False
        'Label22
        Me.Label22.AutoSize = True
        Me.Label22.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label22.ForeColor = System.Drawing.Color.Blue
        Me.Label22.Location = New System.Drawing.Point(797, 38)
        Me.Label22.Name = "Label22"
        Me.Label22.Size = New System.Drawing.Size(40, 13)
        Me.Label22.TabIndex = 53
        Me.Label22.Text = "STAFF"
        'Label25
        Me.Label25.AutoSize = True
        Me.Label25.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label25.ForeColor = System.Drawing.Color.Blue
        Me.Label25.Location = New System.Drawing.Point(664, 38)
        Me.Label25.Name = "Label25"
        Me.Label25.Size = New System.Drawing.Size(62, 13)
        Me.Label25.TabIndex = 50
        Me.Label25.Text = "FUNCTION"
        'GroupBox4
        Me.GroupBox4.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.GroupBox4.BackColor = System.Drawing.Color.Transparent
        Me.GroupBox4.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.GroupBox4.Controls.Add(Me.CmdSave)
        Me.GroupBox4.Controls.Add(Me.CmdView)
        Me.GroupBox4.Controls.Add(Me.CmdAdd)
        Me.GroupBox4.Controls.Add(Me.CmdEdit)
        Me.GroupBox4.Controls.Add(Me.CmdDelete)
        Me.GroupBox4.Controls.Add(Me.cmdMain)
        Me.GroupBox4.Controls.Add(Me.CmdExit)
        Me.GroupBox4.Location = New System.Drawing.Point(3, 37)
        Me.GroupBox4.Name = "GroupBox4"
        Me.GroupBox4.Size = New System.Drawing.Size(590, 33)
        Me.GroupBox4.TabIndex = 247
        Me.GroupBox4.TabStop = False
        'CmdSave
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
        Me.CmdSave.Location = New System.Drawing.Point(99, 8)
        Me.CmdSave.Name = "CmdSave"
        Me.CmdSave.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CmdSave.Size = New System.Drawing.Size(96, 25)
        Me.CmdSave.TabIndex = 2
        Me.CmdSave.Text = "&SAVE"
        Me.CmdSave.UseVisualStyleBackColor = False
        'CmdView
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
        Me.CmdView.Location = New System.Drawing.Point(393, 8)
        Me.CmdView.Name = "CmdView"
        Me.CmdView.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CmdView.Size = New System.Drawing.Size(96, 25)
        Me.CmdView.TabIndex = 5
        Me.CmdView.Text = "&VIEW"
        Me.CmdView.UseVisualStyleBackColor = False
        'Label23
        Me.Label23.AutoSize = True
        Me.Label23.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label23.ForeColor = System.Drawing.Color.Blue
        Me.Label23.Location = New System.Drawing.Point(509, 38)
        Me.Label23.Name = "Label23"
        Me.Label23.Size = New System.Drawing.Size(120, 13)
        Me.Label23.TabIndex = 52
        Me.Label23.Text = "WHOLE SALE CREDIT"
        'Label24
        Me.Label24.AutoSize = True
        Me.Label24.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label24.ForeColor = System.Drawing.Color.Blue
        Me.Label24.Location = New System.Drawing.Point(904, 38)
        Me.Label24.Name = "Label24"
        Me.Label24.Size = New System.Drawing.Size(76, 13)
        Me.Label24.TabIndex = 51
        Me.Label24.Text = "COMMISSION"
        'CboTagType
        Me.CboTagType.AllowColumnReorder = True
        Me.CboTagType.AllowDrop = True
        Me.CboTagType.AutoArrange = False
        Me.CboTagType.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.CboTagType.BackgroundImageTiled = True
        Me.CboTagType.CheckBoxes = True
        Me.CboTagType.Font = New System.Drawing.Font("Lucida Console", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CboTagType.ForeColor = System.Drawing.Color.Blue
        Me.CboTagType.FullRowSelect = True
        Me.CboTagType.GridLines = True
        Me.CboTagType.HeaderStyle = System.Windows.Forms.ColumnHeaderStyle.None
        Me.CboTagType.LabelEdit = True
        Me.CboTagType.Location = New System.Drawing.Point(7, 354)
        Me.CboTagType.Name = "CboTagType"
        Me.CboTagType.Size = New System.Drawing.Size(473, 139)
        Me.CboTagType.TabIndex = 198
        Me.CboTagType.UseCompatibleStateImageBehavior = False
        Me.CboTagType.View = System.Windows.Forms.View.Details
        Me.CboTagType.Visible = False
        'CboDepartment
        Me.CboDepartment.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.CboDepartment.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CboDepartment.FormattingEnabled = True
        Me.CboDepartment.Location = New System.Drawing.Point(689, 45)
        Me.CboDepartment.Name = "CboDepartment"
        Me.CboDepartment.Size = New System.Drawing.Size(320, 24)
        Me.CboDepartment.TabIndex = 254
        'TxtToWt
        Me.TxtToWt.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtToWt.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtToWt.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtToWt.Location = New System.Drawing.Point(503, 41)
        Me.TxtToWt.Name = "TxtToWt"
        Me.TxtToWt.Size = New System.Drawing.Size(72, 20)
        Me.TxtToWt.TabIndex = 250
        Me.TxtToWt.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.TxtToWt.Visible = False
        'Label13
        Me.Label13.BackColor = System.Drawing.Color.Transparent
        Me.Label13.Font = New System.Drawing.Font("Times New Roman", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label13.ForeColor = System.Drawing.Color.Black
        Me.Label13.Location = New System.Drawing.Point(326, 38)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(77, 23)
        Me.Label13.TabIndex = 251
        Me.Label13.Text = "Fr_Wt/Amt"
        Me.Label13.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.Label13.Visible = False
        'TxtFrWt
        Me.TxtFrWt.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtFrWt.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtFrWt.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtFrWt.Location = New System.Drawing.Point(404, 41)
        Me.TxtFrWt.Name = "TxtFrWt"
        Me.TxtFrWt.Size = New System.Drawing.Size(72, 20)
        Me.TxtFrWt.TabIndex = 249
        Me.TxtFrWt.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.TxtFrWt.Visible = False
        'SkTimer
        Me.SkTimer.Interval = 1000
        'DataSearch
        Me.DataSearch.AllowUserToDeleteRows = False
        Me.DataSearch.AllowUserToResizeColumns = False
        Me.DataSearch.AllowUserToResizeRows = False
        Me.DataSearch.BackgroundColor = System.Drawing.Color.LightSteelBlue
        Me.DataSearch.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DataSearch.ColumnHeadersVisible = False
        Me.DataSearch.Location = New System.Drawing.Point(6, 65)
        Me.DataSearch.MultiSelect = False
        Me.DataSearch.Name = "DataSearch"
        Me.DataSearch.ReadOnly = True
        Me.DataSearch.RowHeadersVisible = False
        DataGridViewCellStyle1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DataSearch.RowsDefaultCellStyle = DataGridViewCellStyle1
        Me.DataSearch.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.DataSearch.Size = New System.Drawing.Size(111, 58)
        Me.DataSearch.TabIndex = 197
        Me.DataSearch.Visible = False
        'Label12
        Me.Label12.AutoSize = True
        Me.Label12.BackColor = System.Drawing.Color.Transparent
        Me.Label12.Font = New System.Drawing.Font("Times New Roman", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label12.ForeColor = System.Drawing.Color.Black
        Me.Label12.Location = New System.Drawing.Point(482, 43)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(71, 15)
        Me.Label12.TabIndex = 252
        Me.Label12.Text = "To_Wt/Amt"
        Me.Label12.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.Label12.Visible = False
        'DataView
        Me.DataView.AllowUserToDeleteRows = False
        Me.DataView.BackgroundColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.DataView.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DataView.Location = New System.Drawing.Point(3, 587)
        Me.DataView.Name = "DataView"
        DataGridViewCellStyle2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DataView.RowsDefaultCellStyle = DataGridViewCellStyle2
        Me.DataView.Size = New System.Drawing.Size(1000, 14)
        Me.DataView.TabIndex = 184
        'Label8
        Me.Label8.AutoSize = True
        Me.Label8.BackColor = System.Drawing.Color.Transparent
        Me.Label8.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label8.ForeColor = System.Drawing.Color.Blue
        Me.Label8.Location = New System.Drawing.Point(46, 335)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(899, 16)
        Me.Label8.TabIndex = 199
        Me.Label8.Text = "ALREADY FIXING RATE MASTER AS PER SUB DIVISION - ITEM MASTER REFER FOR YOU ARE UP" & _
            "DATE SUB DIVISION RATE MASTER FIXING"
        Me.Label8.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        'Panel1
        Me.Panel1.BackColor = System.Drawing.Color.Transparent
        Me.Panel1.Controls.Add(Me.DataView)
        Me.Panel1.Controls.Add(Me.DataSearch)
        Me.Panel1.Controls.Add(Me.DataGridView1)
        Me.Panel1.Controls.Add(Me.Panel2)
        Me.Panel1.Controls.Add(Me.Label8)
        Me.Panel1.Controls.Add(Me.CboTagType)
        Me.Panel1.Controls.Add(Me.TxtSearch)
        Me.Panel1.Controls.Add(Me.Label6)
        Me.Panel1.Controls.Add(Me.Label4)
        Me.Panel1.Controls.Add(Me.Label3)
        Me.Panel1.Controls.Add(Me.CboDivision)
        Me.Panel1.Controls.Add(Me.CboSubProduct)
        Me.Panel1.Controls.Add(Me.CboProduct)
        Me.Panel1.Controls.Add(Me.CheckWOFix)
        Me.Panel1.Location = New System.Drawing.Point(0, 79)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(1009, 604)
        Me.Panel1.TabIndex = 253
        'DataGridView1
        Me.DataGridView1.AllowUserToDeleteRows = False
        Me.DataGridView1.BackgroundColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.DataGridView1.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DataGridView1.Location = New System.Drawing.Point(6, 354)
        Me.DataGridView1.Name = "DataGridView1"
        DataGridViewCellStyle3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DataGridView1.RowsDefaultCellStyle = DataGridViewCellStyle3
        Me.DataGridView1.Size = New System.Drawing.Size(1000, 144)
        Me.DataGridView1.TabIndex = 201
        'Panel2
        Me.Panel2.BackColor = System.Drawing.Color.Transparent
        Me.Panel2.Controls.Add(Me.CboType)
        Me.Panel2.Controls.Add(Me.Label36)
        Me.Panel2.Controls.Add(Me.Label35)
        Me.Panel2.Controls.Add(Me.Label34)
        Me.Panel2.Controls.Add(Me.TxtPurRate)
        Me.Panel2.Controls.Add(Me.TxtSalRate)
        Me.Panel2.Controls.Add(Me.TxtMRP)
        Me.Panel2.Controls.Add(Me.Label27)
        Me.Panel2.Controls.Add(Me.Label22)
        Me.Panel2.Controls.Add(Me.Label23)
        Me.Panel2.Controls.Add(Me.Label24)
        Me.Panel2.Controls.Add(Me.Label25)
        Me.Panel2.Controls.Add(Me.Label26)
        Me.Panel2.Controls.Add(Me.TxtWholeSaleRate1)
        Me.Panel2.Controls.Add(Me.TxtWholeSaleRate2)
        Me.Panel2.Controls.Add(Me.TxtWholeSaleRate3)
        Me.Panel2.Controls.Add(Me.TxtWholeSaleRate4)
        Me.Panel2.Controls.Add(Me.TxtWholeSaleRate5)
        Me.Panel2.Location = New System.Drawing.Point(7, 499)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(1011, 87)
        Me.Panel2.TabIndex = 200
        'Label26
        Me.Label26.AutoSize = True
        Me.Label26.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label26.ForeColor = System.Drawing.Color.Blue
        Me.Label26.Location = New System.Drawing.Point(385, 38)
        Me.Label26.Name = "Label26"
        Me.Label26.Size = New System.Drawing.Size(116, 13)
        Me.Label26.TabIndex = 49
        Me.Label26.Text = "WHOLE SALES CASH"
        'TxtWholeSaleRate1
        Me.TxtWholeSaleRate1.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtWholeSaleRate1.ForeColor = System.Drawing.Color.Black
        Me.TxtWholeSaleRate1.Location = New System.Drawing.Point(379, 55)
        Me.TxtWholeSaleRate1.Name = "TxtWholeSaleRate1"
        Me.TxtWholeSaleRate1.Size = New System.Drawing.Size(126, 26)
        Me.TxtWholeSaleRate1.TabIndex = 42
        Me.TxtWholeSaleRate1.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        'TxtWholeSaleRate2
        Me.TxtWholeSaleRate2.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtWholeSaleRate2.ForeColor = System.Drawing.Color.Black
        Me.TxtWholeSaleRate2.Location = New System.Drawing.Point(505, 55)
        Me.TxtWholeSaleRate2.Name = "TxtWholeSaleRate2"
        Me.TxtWholeSaleRate2.Size = New System.Drawing.Size(126, 26)
        Me.TxtWholeSaleRate2.TabIndex = 43
        Me.TxtWholeSaleRate2.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        'TxtWholeSaleRate3
        Me.TxtWholeSaleRate3.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtWholeSaleRate3.ForeColor = System.Drawing.Color.Black
        Me.TxtWholeSaleRate3.Location = New System.Drawing.Point(631, 55)
        Me.TxtWholeSaleRate3.Name = "TxtWholeSaleRate3"
        Me.TxtWholeSaleRate3.Size = New System.Drawing.Size(126, 26)
        Me.TxtWholeSaleRate3.TabIndex = 44
        Me.TxtWholeSaleRate3.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        'TxtWholeSaleRate4
        Me.TxtWholeSaleRate4.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtWholeSaleRate4.ForeColor = System.Drawing.Color.Black
        Me.TxtWholeSaleRate4.Location = New System.Drawing.Point(757, 55)
        Me.TxtWholeSaleRate4.Name = "TxtWholeSaleRate4"
        Me.TxtWholeSaleRate4.Size = New System.Drawing.Size(126, 26)
        Me.TxtWholeSaleRate4.TabIndex = 45
        Me.TxtWholeSaleRate4.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        'TxtWholeSaleRate5
        Me.TxtWholeSaleRate5.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtWholeSaleRate5.ForeColor = System.Drawing.Color.Black
        Me.TxtWholeSaleRate5.Location = New System.Drawing.Point(883, 55)
        Me.TxtWholeSaleRate5.Name = "TxtWholeSaleRate5"
        Me.TxtWholeSaleRate5.Size = New System.Drawing.Size(119, 26)
        Me.TxtWholeSaleRate5.TabIndex = 46
        Me.TxtWholeSaleRate5.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        'TxtSearch
        Me.TxtSearch.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtSearch.DropDownStyle = System.Windows.Forms.ComboBoxStyle.Simple
        Me.TxtSearch.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtSearch.FormattingEnabled = True
        Me.TxtSearch.Location = New System.Drawing.Point(486, 29)
        Me.TxtSearch.Name = "TxtSearch"
        Me.TxtSearch.Size = New System.Drawing.Size(517, 30)
        Me.TxtSearch.TabIndex = 196
        Me.TxtSearch.Visible = False
        'Label6
        Me.Label6.AutoSize = True
        Me.Label6.BackColor = System.Drawing.Color.Transparent
        Me.Label6.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label6.ForeColor = System.Drawing.Color.Blue
        Me.Label6.Location = New System.Drawing.Point(676, 8)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(82, 16)
        Me.Label6.TabIndex = 195
        Me.Label6.Text = "ITEM NAME"
        Me.Label6.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.Label6.Visible = False
        'lblShow
        Me.lblShow.BackColor = System.Drawing.Color.Transparent
        Me.lblShow.Font = New System.Drawing.Font("Times New Roman", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblShow.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.lblShow.Location = New System.Drawing.Point(-4, 4)
        Me.lblShow.Name = "lblShow"
        Me.lblShow.Size = New System.Drawing.Size(1024, 28)
        Me.lblShow.TabIndex = 248
        Me.lblShow.Text = "SUB DIVIOSN RATE MASTER"
        Me.lblShow.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        'CheckWOFix
        Me.CheckWOFix.AutoSize = True
        Me.CheckWOFix.BackColor = System.Drawing.Color.Transparent
        Me.CheckWOFix.ForeColor = System.Drawing.Color.Blue
        Me.CheckWOFix.Location = New System.Drawing.Point(7, 165)
        Me.CheckWOFix.Name = "CheckWOFix"
        Me.CheckWOFix.Size = New System.Drawing.Size(207, 17)
        Me.CheckWOFix.TabIndex = 256
        Me.CheckWOFix.Text = "With Out Fix Sub Division Rate Master"
        Me.CheckWOFix.UseVisualStyleBackColor = False
        'FrmSubDivisionRateMaster
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackgroundImage = My.Resources.Resources._30
        Me.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.ClientSize = New System.Drawing.Size(1016, 734)
        Me.Controls.Add(Me.GroupBox4)
        Me.Controls.Add(Me.CboDepartment)
        Me.Controls.Add(Me.TxtToWt)
        Me.Controls.Add(Me.Label13)
        Me.Controls.Add(Me.TxtFrWt)
        Me.Controls.Add(Me.Label12)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.lblShow)
        Me.Controls.Add(Me.Label19)
        Me.DoubleBuffered = True
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "FrmSubDivisionRateMaster"
        Me.Text = "SUB DIVISION RATE MASTER"
        Me.GroupBox4.ResumeLayout(False)
        CType(Me.DataSearch, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DataView, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        CType(Me.DataGridView1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel2.ResumeLayout(False)
        Me.Panel2.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
End Class
