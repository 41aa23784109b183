<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmDOPRateMaster
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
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

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FrmDOPRateMaster))
        Dim DataGridViewCellStyle4 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim ChartArea1 As System.Windows.Forms.DataVisualization.Charting.ChartArea = New System.Windows.Forms.DataVisualization.Charting.ChartArea()
        Dim Legend1 As System.Windows.Forms.DataVisualization.Charting.Legend = New System.Windows.Forms.DataVisualization.Charting.Legend()
        Dim Series1 As System.Windows.Forms.DataVisualization.Charting.Series = New System.Windows.Forms.DataVisualization.Charting.Series()
        Me.CmdExit = New System.Windows.Forms.Button()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.DataProduct = New System.Windows.Forms.DataGridView()
        Me.FrameView = New System.Windows.Forms.GroupBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.CboMetalV = New System.Windows.Forms.ComboBox()
        Me.ChartSales = New System.Windows.Forms.DataVisualization.Charting.Chart()
        Me.ChkSpecial = New System.Windows.Forms.CheckBox()
        Me.CmdGraph = New System.Windows.Forms.Button()
        Me.cmdView = New System.Windows.Forms.Button()
        Me.DtpToDate = New System.Windows.Forms.DateTimePicker()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.DtpFrDate = New System.Windows.Forms.DateTimePicker()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.LstRate = New System.Windows.Forms.ListView()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.CboMetal = New System.Windows.Forms.ComboBox()
        Me.LstAdd = New System.Windows.Forms.ListView()
        Me.DtpDate = New System.Windows.Forms.DateTimePicker()
        Me.TxtGRate = New System.Windows.Forms.TextBox()
        Me.TxtUser_Pass = New System.Windows.Forms.TextBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.SkTimer = New System.Windows.Forms.Timer(Me.components)
        Me.Button1 = New System.Windows.Forms.Button()
        Me.cmdAdd = New System.Windows.Forms.Button()
        CType(Me.DataProduct, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.FrameView.SuspendLayout()
        CType(Me.ChartSales, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox1.SuspendLayout()
        Me.SuspendLayout()
        '
        'CmdExit
        '
        Me.CmdExit.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CmdExit.AutoEllipsis = True
        Me.CmdExit.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.CmdExit.BackColor = System.Drawing.Color.Transparent
        Me.CmdExit.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.CmdExit.Cursor = System.Windows.Forms.Cursors.Hand
        Me.CmdExit.FlatAppearance.BorderColor = System.Drawing.Color.DeepSkyBlue
        Me.CmdExit.FlatAppearance.CheckedBackColor = System.Drawing.Color.Transparent
        Me.CmdExit.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.CmdExit.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CmdExit.ForeColor = System.Drawing.Color.Blue
        Me.CmdExit.Image = CType(resources.GetObject("CmdExit.Image"), System.Drawing.Image)
        Me.CmdExit.Location = New System.Drawing.Point(6, 382)
        Me.CmdExit.Name = "CmdExit"
        Me.CmdExit.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CmdExit.Size = New System.Drawing.Size(96, 25)
        Me.CmdExit.TabIndex = 100
        Me.CmdExit.Text = "E&XIT"
        Me.CmdExit.UseVisualStyleBackColor = False
        Me.CmdExit.Visible = False
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label7.ForeColor = System.Drawing.Color.Blue
        Me.Label7.Location = New System.Drawing.Point(19, 79)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(37, 16)
        Me.Label7.TabIndex = 39
        Me.Label7.Text = "DOP"
        '
        'DataProduct
        '
        Me.DataProduct.AllowUserToDeleteRows = False
        DataGridViewCellStyle4.BackColor = System.Drawing.Color.PowderBlue
        Me.DataProduct.AlternatingRowsDefaultCellStyle = DataGridViewCellStyle4
        Me.DataProduct.BackgroundColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.DataProduct.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DataProduct.GridColor = System.Drawing.Color.WhiteSmoke
        Me.DataProduct.Location = New System.Drawing.Point(9, 56)
        Me.DataProduct.Name = "DataProduct"
        Me.DataProduct.ReadOnly = True
        Me.DataProduct.Size = New System.Drawing.Size(1216, 476)
        Me.DataProduct.TabIndex = 115
        Me.DataProduct.Visible = False
        '
        'FrameView
        '
        Me.FrameView.BackColor = System.Drawing.Color.Transparent
        Me.FrameView.Controls.Add(Me.Label1)
        Me.FrameView.Controls.Add(Me.CboMetalV)
        Me.FrameView.Controls.Add(Me.ChartSales)
        Me.FrameView.Controls.Add(Me.ChkSpecial)
        Me.FrameView.Controls.Add(Me.CmdGraph)
        Me.FrameView.Controls.Add(Me.cmdView)
        Me.FrameView.Controls.Add(Me.DataProduct)
        Me.FrameView.Controls.Add(Me.DtpToDate)
        Me.FrameView.Controls.Add(Me.Label10)
        Me.FrameView.Controls.Add(Me.DtpFrDate)
        Me.FrameView.Controls.Add(Me.Label9)
        Me.FrameView.Location = New System.Drawing.Point(5, 72)
        Me.FrameView.Name = "FrameView"
        Me.FrameView.Size = New System.Drawing.Size(1231, 538)
        Me.FrameView.TabIndex = 116
        Me.FrameView.TabStop = False
        Me.FrameView.Visible = False
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!)
        Me.Label1.ForeColor = System.Drawing.Color.Blue
        Me.Label1.Location = New System.Drawing.Point(9, 24)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(43, 20)
        Me.Label1.TabIndex = 634
        Me.Label1.Text = "DOP"
        '
        'CboMetalV
        '
        Me.CboMetalV.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.CboMetalV.Cursor = System.Windows.Forms.Cursors.Default
        Me.CboMetalV.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CboMetalV.ForeColor = System.Drawing.SystemColors.WindowText
        Me.CboMetalV.Location = New System.Drawing.Point(65, 20)
        Me.CboMetalV.Name = "CboMetalV"
        Me.CboMetalV.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CboMetalV.Size = New System.Drawing.Size(234, 28)
        Me.CboMetalV.TabIndex = 633
        '
        'ChartSales
        '
        Me.ChartSales.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        ChartArea1.AxisX.Interval = 1.0R
        ChartArea1.InnerPlotPosition.Auto = False
        ChartArea1.InnerPlotPosition.Height = 75.0!
        ChartArea1.InnerPlotPosition.Width = 20.0!
        ChartArea1.InnerPlotPosition.X = 6.32309!
        ChartArea1.InnerPlotPosition.Y = 1.67553!
        ChartArea1.Name = "ChartArea1"
        Me.ChartSales.ChartAreas.Add(ChartArea1)
        Legend1.Name = "Legend1"
        Me.ChartSales.Legends.Add(Legend1)
        Me.ChartSales.Location = New System.Drawing.Point(9, 56)
        Me.ChartSales.Name = "ChartSales"
        Series1.ChartArea = "ChartArea1"
        Series1.Legend = "Legend1"
        Series1.Name = "Series1"
        Me.ChartSales.Series.Add(Series1)
        Me.ChartSales.Size = New System.Drawing.Size(121, 47)
        Me.ChartSales.TabIndex = 632
        Me.ChartSales.Text = "Chart1"
        Me.ChartSales.Visible = False
        '
        'ChkSpecial
        '
        Me.ChkSpecial.AutoSize = True
        Me.ChkSpecial.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ChkSpecial.ForeColor = System.Drawing.Color.Blue
        Me.ChkSpecial.Location = New System.Drawing.Point(880, 22)
        Me.ChkSpecial.Name = "ChkSpecial"
        Me.ChkSpecial.Size = New System.Drawing.Size(96, 24)
        Me.ChkSpecial.TabIndex = 116
        Me.ChkSpecial.Text = "SPECIAL"
        Me.ChkSpecial.UseVisualStyleBackColor = True
        '
        'CmdGraph
        '
        Me.CmdGraph.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CmdGraph.AutoEllipsis = True
        Me.CmdGraph.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.CmdGraph.BackColor = System.Drawing.Color.Transparent
        Me.CmdGraph.BackgroundImage = CType(resources.GetObject("CmdGraph.BackgroundImage"), System.Drawing.Image)
        Me.CmdGraph.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.CmdGraph.Cursor = System.Windows.Forms.Cursors.Hand
        Me.CmdGraph.FlatAppearance.BorderColor = System.Drawing.Color.DeepSkyBlue
        Me.CmdGraph.FlatAppearance.BorderSize = 0
        Me.CmdGraph.FlatAppearance.CheckedBackColor = System.Drawing.Color.Transparent
        Me.CmdGraph.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.CmdGraph.Font = New System.Drawing.Font("Times New Roman", 12.0!, System.Drawing.FontStyle.Bold)
        Me.CmdGraph.ForeColor = System.Drawing.Color.Blue
        Me.CmdGraph.Location = New System.Drawing.Point(1112, 15)
        Me.CmdGraph.Name = "CmdGraph"
        Me.CmdGraph.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CmdGraph.Size = New System.Drawing.Size(110, 38)
        Me.CmdGraph.TabIndex = 107
        Me.CmdGraph.Text = "GRAPH"
        Me.CmdGraph.UseVisualStyleBackColor = False
        '
        'cmdView
        '
        Me.cmdView.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdView.AutoEllipsis = True
        Me.cmdView.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.cmdView.BackColor = System.Drawing.Color.Transparent
        Me.cmdView.BackgroundImage = CType(resources.GetObject("cmdView.BackgroundImage"), System.Drawing.Image)
        Me.cmdView.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.cmdView.Cursor = System.Windows.Forms.Cursors.Hand
        Me.cmdView.FlatAppearance.BorderColor = System.Drawing.Color.DeepSkyBlue
        Me.cmdView.FlatAppearance.BorderSize = 0
        Me.cmdView.FlatAppearance.CheckedBackColor = System.Drawing.Color.Transparent
        Me.cmdView.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdView.Font = New System.Drawing.Font("Times New Roman", 12.0!, System.Drawing.FontStyle.Bold)
        Me.cmdView.ForeColor = System.Drawing.Color.Blue
        Me.cmdView.Location = New System.Drawing.Point(989, 15)
        Me.cmdView.Name = "cmdView"
        Me.cmdView.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdView.Size = New System.Drawing.Size(110, 38)
        Me.cmdView.TabIndex = 101
        Me.cmdView.Text = "VIEW"
        Me.cmdView.UseVisualStyleBackColor = False
        '
        'DtpToDate
        '
        Me.DtpToDate.CalendarTitleForeColor = System.Drawing.SystemColors.Window
        Me.DtpToDate.CustomFormat = "dd/MMM/yyyy"
        Me.DtpToDate.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DtpToDate.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.DtpToDate.Location = New System.Drawing.Point(699, 21)
        Me.DtpToDate.Name = "DtpToDate"
        Me.DtpToDate.Size = New System.Drawing.Size(168, 26)
        Me.DtpToDate.TabIndex = 105
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!)
        Me.Label10.ForeColor = System.Drawing.Color.Blue
        Me.Label10.Location = New System.Drawing.Point(609, 24)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(77, 20)
        Me.Label10.TabIndex = 104
        Me.Label10.Text = "TO DATE"
        '
        'DtpFrDate
        '
        Me.DtpFrDate.CalendarTitleForeColor = System.Drawing.SystemColors.Window
        Me.DtpFrDate.CustomFormat = "dd/MMM/yyyy"
        Me.DtpFrDate.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DtpFrDate.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.DtpFrDate.Location = New System.Drawing.Point(428, 21)
        Me.DtpFrDate.Name = "DtpFrDate"
        Me.DtpFrDate.Size = New System.Drawing.Size(168, 26)
        Me.DtpFrDate.TabIndex = 103
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!)
        Me.Label9.ForeColor = System.Drawing.Color.Blue
        Me.Label9.Location = New System.Drawing.Point(312, 24)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(103, 20)
        Me.Label9.TabIndex = 102
        Me.Label9.Text = "FROM DATE"
        '
        'Label4
        '
        Me.Label4.BackColor = System.Drawing.Color.Transparent
        Me.Label4.Font = New System.Drawing.Font("Times New Roman", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.ForeColor = System.Drawing.Color.Blue
        Me.Label4.Location = New System.Drawing.Point(0, -52)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(1022, 37)
        Me.Label4.TabIndex = 114
        Me.Label4.Text = "DIESEL / OIL / PETROL RATE UPDATION"
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'LstRate
        '
        Me.LstRate.AllowColumnReorder = True
        Me.LstRate.AllowDrop = True
        Me.LstRate.AutoArrange = False
        Me.LstRate.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.LstRate.BackgroundImageTiled = True
        Me.LstRate.Font = New System.Drawing.Font("Courier New", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LstRate.ForeColor = System.Drawing.Color.Black
        Me.LstRate.FullRowSelect = True
        Me.LstRate.GridLines = True
        Me.LstRate.LabelEdit = True
        Me.LstRate.Location = New System.Drawing.Point(6, 199)
        Me.LstRate.MultiSelect = False
        Me.LstRate.Name = "LstRate"
        Me.LstRate.Size = New System.Drawing.Size(561, 155)
        Me.LstRate.TabIndex = 103
        Me.LstRate.UseCompatibleStateImageBehavior = False
        Me.LstRate.View = System.Windows.Forms.View.Details
        '
        'GroupBox1
        '
        Me.GroupBox1.BackColor = System.Drawing.Color.Transparent
        Me.GroupBox1.Controls.Add(Me.LstRate)
        Me.GroupBox1.Controls.Add(Me.CmdExit)
        Me.GroupBox1.Controls.Add(Me.Label7)
        Me.GroupBox1.Controls.Add(Me.CboMetal)
        Me.GroupBox1.Controls.Add(Me.LstAdd)
        Me.GroupBox1.Controls.Add(Me.DtpDate)
        Me.GroupBox1.Controls.Add(Me.TxtGRate)
        Me.GroupBox1.Controls.Add(Me.TxtUser_Pass)
        Me.GroupBox1.Controls.Add(Me.Label5)
        Me.GroupBox1.Controls.Add(Me.Label3)
        Me.GroupBox1.Controls.Add(Me.Label2)
        Me.GroupBox1.Location = New System.Drawing.Point(226, 80)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(573, 361)
        Me.GroupBox1.TabIndex = 113
        Me.GroupBox1.TabStop = False
        '
        'CboMetal
        '
        Me.CboMetal.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.CboMetal.Cursor = System.Windows.Forms.Cursors.Default
        Me.CboMetal.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CboMetal.ForeColor = System.Drawing.SystemColors.WindowText
        Me.CboMetal.Location = New System.Drawing.Point(101, 73)
        Me.CboMetal.Name = "CboMetal"
        Me.CboMetal.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CboMetal.Size = New System.Drawing.Size(145, 28)
        Me.CboMetal.TabIndex = 2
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
        Me.LstAdd.Location = New System.Drawing.Point(248, 29)
        Me.LstAdd.MultiSelect = False
        Me.LstAdd.Name = "LstAdd"
        Me.LstAdd.Size = New System.Drawing.Size(319, 155)
        Me.LstAdd.TabIndex = 7
        Me.LstAdd.UseCompatibleStateImageBehavior = False
        Me.LstAdd.View = System.Windows.Forms.View.Details
        '
        'DtpDate
        '
        Me.DtpDate.CalendarTitleForeColor = System.Drawing.SystemColors.Window
        Me.DtpDate.CustomFormat = "dd/MMM/yyyy"
        Me.DtpDate.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DtpDate.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.DtpDate.Location = New System.Drawing.Point(101, 29)
        Me.DtpDate.Name = "DtpDate"
        Me.DtpDate.Size = New System.Drawing.Size(145, 26)
        Me.DtpDate.TabIndex = 1
        '
        'TxtGRate
        '
        Me.TxtGRate.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtGRate.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtGRate.Location = New System.Drawing.Point(101, 116)
        Me.TxtGRate.Name = "TxtGRate"
        Me.TxtGRate.Size = New System.Drawing.Size(145, 26)
        Me.TxtGRate.TabIndex = 4
        '
        'TxtUser_Pass
        '
        Me.TxtUser_Pass.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtUser_Pass.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtUser_Pass.Location = New System.Drawing.Point(102, 157)
        Me.TxtUser_Pass.Name = "TxtUser_Pass"
        Me.TxtUser_Pass.PasswordChar = Global.Microsoft.VisualBasic.ChrW(35)
        Me.TxtUser_Pass.Size = New System.Drawing.Size(144, 26)
        Me.TxtUser_Pass.TabIndex = 6
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.ForeColor = System.Drawing.Color.Blue
        Me.Label5.Location = New System.Drawing.Point(19, 160)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(87, 16)
        Me.Label5.TabIndex = 7
        Me.Label5.Text = "PASSWORD"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.ForeColor = System.Drawing.Color.Blue
        Me.Label3.Location = New System.Drawing.Point(19, 121)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(45, 16)
        Me.Label3.TabIndex = 2
        Me.Label3.Text = "RATE"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.ForeColor = System.Drawing.Color.Blue
        Me.Label2.Location = New System.Drawing.Point(19, 37)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(45, 16)
        Me.Label2.TabIndex = 1
        Me.Label2.Text = "DATE"
        '
        'SkTimer
        '
        Me.SkTimer.Interval = 1000
        '
        'Button1
        '
        Me.Button1.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Button1.AutoEllipsis = True
        Me.Button1.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.Button1.BackColor = System.Drawing.Color.Transparent
        Me.Button1.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.Button1.Cursor = System.Windows.Forms.Cursors.Hand
        Me.Button1.FlatAppearance.CheckedBackColor = System.Drawing.Color.Transparent
        Me.Button1.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Button1.Font = New System.Drawing.Font("Times New Roman", 24.0!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Italic), System.Drawing.FontStyle))
        Me.Button1.ForeColor = System.Drawing.Color.Blue
        Me.Button1.Location = New System.Drawing.Point(613, 15)
        Me.Button1.Name = "Button1"
        Me.Button1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Button1.Size = New System.Drawing.Size(413, 50)
        Me.Button1.TabIndex = 117
        Me.Button1.Text = "&VIEW"
        Me.Button1.UseVisualStyleBackColor = False
        '
        'cmdAdd
        '
        Me.cmdAdd.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdAdd.AutoEllipsis = True
        Me.cmdAdd.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.cmdAdd.BackColor = System.Drawing.Color.Transparent
        Me.cmdAdd.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.cmdAdd.Cursor = System.Windows.Forms.Cursors.Hand
        Me.cmdAdd.FlatAppearance.CheckedBackColor = System.Drawing.Color.Transparent
        Me.cmdAdd.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdAdd.Font = New System.Drawing.Font("Times New Roman", 24.0!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Italic), System.Drawing.FontStyle))
        Me.cmdAdd.ForeColor = System.Drawing.Color.Blue
        Me.cmdAdd.Location = New System.Drawing.Point(194, 15)
        Me.cmdAdd.Name = "cmdAdd"
        Me.cmdAdd.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdAdd.Size = New System.Drawing.Size(413, 50)
        Me.cmdAdd.TabIndex = 118
        Me.cmdAdd.Text = "ADD"
        Me.cmdAdd.UseVisualStyleBackColor = False
        '
        'FrmDOPRateMaster
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackgroundImage = My.Resources.Resources._30
        Me.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.ClientSize = New System.Drawing.Size(1244, 622)
        Me.Controls.Add(Me.cmdAdd)
        Me.Controls.Add(Me.Button1)
        Me.Controls.Add(Me.FrameView)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.GroupBox1)
        Me.DoubleBuffered = True
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MinimizeBox = False
        Me.Name = "FrmDOPRateMaster"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "DIESEL / OIL / PETROL  RATE MASTER"
        CType(Me.DataProduct, System.ComponentModel.ISupportInitialize).EndInit()
        Me.FrameView.ResumeLayout(False)
        Me.FrameView.PerformLayout()
        CType(Me.ChartSales, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Public WithEvents CmdExit As System.Windows.Forms.Button
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents DataProduct As System.Windows.Forms.DataGridView
    Friend WithEvents FrameView As System.Windows.Forms.GroupBox
    Public WithEvents CmdGraph As System.Windows.Forms.Button
    Public WithEvents cmdView As System.Windows.Forms.Button
    Friend WithEvents DtpToDate As System.Windows.Forms.DateTimePicker
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents DtpFrDate As System.Windows.Forms.DateTimePicker
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents LstRate As System.Windows.Forms.ListView
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Public WithEvents CboMetal As System.Windows.Forms.ComboBox
    Friend WithEvents LstAdd As System.Windows.Forms.ListView
    Friend WithEvents DtpDate As System.Windows.Forms.DateTimePicker
    Friend WithEvents TxtGRate As System.Windows.Forms.TextBox
    Friend WithEvents TxtUser_Pass As System.Windows.Forms.TextBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents SkTimer As System.Windows.Forms.Timer
    Public WithEvents Button1 As Button
    Public WithEvents cmdAdd As Button
    Friend WithEvents ChkSpecial As System.Windows.Forms.CheckBox
    Friend WithEvents ChartSales As System.Windows.Forms.DataVisualization.Charting.Chart
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Public WithEvents CboMetalV As System.Windows.Forms.ComboBox

End Class
