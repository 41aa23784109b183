<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmDayRep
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FrmDayRep))
        Me.MsfReport = New C1.Win.C1FlexGrid.C1FlexGrid()
        Me.CboProject = New System.Windows.Forms.ListView()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.CboBranch = New System.Windows.Forms.ListView()
        Me.TxtToPage = New System.Windows.Forms.TextBox()
        Me.TxtFrPage = New System.Windows.Forms.TextBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.TxtAmount = New System.Windows.Forms.TextBox()
        Me.SkTimer = New System.Windows.Forms.Timer(Me.components)
        Me.ChkSummary = New System.Windows.Forms.CheckBox()
        Me.SKPrintDialog = New System.Windows.Forms.PrintDialog()
        Me.SKPrint = New System.Drawing.Printing.PrintDocument()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.MsfSales = New C1.Win.C1FlexGrid.C1FlexGrid()
        Me.ChkOpeningBreakUp = New System.Windows.Forms.CheckBox()
        Me.CmdExit = New System.Windows.Forms.Button()
        Me.CmdOK = New System.Windows.Forms.Button()
        Me.Label74 = New System.Windows.Forms.Label()
        Me.Label73 = New System.Windows.Forms.Label()
        Me.DtpToDate = New System.Windows.Forms.DateTimePicker()
        Me.DtpFrDate = New System.Windows.Forms.DateTimePicker()
        CType(Me.MsfReport, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox2.SuspendLayout()
        CType(Me.MsfSales, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'MsfReport
        '
        Me.MsfReport.BackColor = System.Drawing.Color.White
        Me.MsfReport.ColumnInfo = "15,0,0,0,0,95,Columns:"
        Me.MsfReport.FocusRect = C1.Win.C1FlexGrid.FocusRectEnum.None
        Me.MsfReport.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.MsfReport.Location = New System.Drawing.Point(6, 267)
        Me.MsfReport.Name = "MsfReport"
        Me.MsfReport.Rows.DefaultSize = 19
        Me.MsfReport.SelectionMode = C1.Win.C1FlexGrid.SelectionModeEnum.Row
        Me.MsfReport.Size = New System.Drawing.Size(1232, 305)
        Me.MsfReport.StyleInfo = resources.GetString("MsfReport.StyleInfo")
        Me.MsfReport.TabIndex = 651
        Me.MsfReport.Visible = False
        '
        'CboProject
        '
        Me.CboProject.AllowColumnReorder = True
        Me.CboProject.AllowDrop = True
        Me.CboProject.AutoArrange = False
        Me.CboProject.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.CboProject.BackgroundImageTiled = True
        Me.CboProject.CheckBoxes = True
        Me.CboProject.Font = New System.Drawing.Font("Lucida Console", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CboProject.ForeColor = System.Drawing.Color.Black
        Me.CboProject.FullRowSelect = True
        Me.CboProject.GridLines = True
        Me.CboProject.HeaderStyle = System.Windows.Forms.ColumnHeaderStyle.None
        Me.CboProject.LabelEdit = True
        Me.CboProject.Location = New System.Drawing.Point(3, 8)
        Me.CboProject.Name = "CboProject"
        Me.CboProject.Size = New System.Drawing.Size(37, 120)
        Me.CboProject.TabIndex = 0
        Me.CboProject.UseCompatibleStateImageBehavior = False
        Me.CboProject.View = System.Windows.Forms.View.Details
        Me.CboProject.Visible = False
        '
        'GroupBox2
        '
        Me.GroupBox2.BackColor = System.Drawing.Color.Transparent
        Me.GroupBox2.Controls.Add(Me.CboBranch)
        Me.GroupBox2.Controls.Add(Me.TxtToPage)
        Me.GroupBox2.Controls.Add(Me.TxtFrPage)
        Me.GroupBox2.Controls.Add(Me.Label5)
        Me.GroupBox2.Controls.Add(Me.Label1)
        Me.GroupBox2.Controls.Add(Me.TxtAmount)
        Me.GroupBox2.Controls.Add(Me.CboProject)
        Me.GroupBox2.Location = New System.Drawing.Point(-40, -15)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(16, 147)
        Me.GroupBox2.TabIndex = 645
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Visible = False
        '
        'CboBranch
        '
        Me.CboBranch.AllowColumnReorder = True
        Me.CboBranch.AllowDrop = True
        Me.CboBranch.AutoArrange = False
        Me.CboBranch.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.CboBranch.BackgroundImageTiled = True
        Me.CboBranch.CheckBoxes = True
        Me.CboBranch.Font = New System.Drawing.Font("Lucida Console", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CboBranch.ForeColor = System.Drawing.Color.Blue
        Me.CboBranch.FullRowSelect = True
        Me.CboBranch.GridLines = True
        Me.CboBranch.HeaderStyle = System.Windows.Forms.ColumnHeaderStyle.None
        Me.CboBranch.LabelEdit = True
        Me.CboBranch.Location = New System.Drawing.Point(211, 8)
        Me.CboBranch.Name = "CboBranch"
        Me.CboBranch.Size = New System.Drawing.Size(10, 131)
        Me.CboBranch.TabIndex = 150
        Me.CboBranch.UseCompatibleStateImageBehavior = False
        Me.CboBranch.View = System.Windows.Forms.View.Details
        Me.CboBranch.Visible = False
        '
        'TxtToPage
        '
        Me.TxtToPage.Location = New System.Drawing.Point(723, 125)
        Me.TxtToPage.Name = "TxtToPage"
        Me.TxtToPage.Size = New System.Drawing.Size(46, 20)
        Me.TxtToPage.TabIndex = 148
        Me.TxtToPage.Visible = False
        '
        'TxtFrPage
        '
        Me.TxtFrPage.Location = New System.Drawing.Point(632, 125)
        Me.TxtFrPage.Name = "TxtFrPage"
        Me.TxtFrPage.Size = New System.Drawing.Size(46, 20)
        Me.TxtFrPage.TabIndex = 147
        Me.TxtFrPage.Visible = False
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.ForeColor = System.Drawing.Color.Blue
        Me.Label5.Location = New System.Drawing.Point(678, 130)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(48, 13)
        Me.Label5.TabIndex = 146
        Me.Label5.Text = "To Page"
        Me.Label5.Visible = False
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.ForeColor = System.Drawing.Color.Blue
        Me.Label1.Location = New System.Drawing.Point(573, 130)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(58, 13)
        Me.Label1.TabIndex = 145
        Me.Label1.Text = "From Page"
        Me.Label1.Visible = False
        '
        'TxtAmount
        '
        Me.TxtAmount.BackColor = System.Drawing.Color.WhiteSmoke
        Me.TxtAmount.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtAmount.Font = New System.Drawing.Font("Lucida Console", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtAmount.Location = New System.Drawing.Point(73, -18)
        Me.TxtAmount.Name = "TxtAmount"
        Me.TxtAmount.Size = New System.Drawing.Size(84, 18)
        Me.TxtAmount.TabIndex = 142
        Me.TxtAmount.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'SkTimer
        '
        Me.SkTimer.Interval = 1000
        '
        'ChkSummary
        '
        Me.ChkSummary.AutoSize = True
        Me.ChkSummary.BackColor = System.Drawing.Color.Transparent
        Me.ChkSummary.Checked = True
        Me.ChkSummary.CheckState = System.Windows.Forms.CheckState.Checked
        Me.ChkSummary.ForeColor = System.Drawing.Color.Blue
        Me.ChkSummary.Location = New System.Drawing.Point(-81, 65)
        Me.ChkSummary.Name = "ChkSummary"
        Me.ChkSummary.Size = New System.Drawing.Size(69, 17)
        Me.ChkSummary.TabIndex = 650
        Me.ChkSummary.Text = "Summary"
        Me.ChkSummary.UseVisualStyleBackColor = False
        Me.ChkSummary.Visible = False
        '
        'SKPrintDialog
        '
        Me.SKPrintDialog.UseEXDialog = True
        '
        'SKPrint
        '
        '
        'Label9
        '
        Me.Label9.BackColor = System.Drawing.Color.Transparent
        Me.Label9.Font = New System.Drawing.Font("Times New Roman", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label9.ForeColor = System.Drawing.Color.Blue
        Me.Label9.Location = New System.Drawing.Point(190, -42)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(561, 24)
        Me.Label9.TabIndex = 648
        Me.Label9.Text = "DayBook"
        Me.Label9.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'MsfSales
        '
        Me.MsfSales.BackColor = System.Drawing.Color.White
        Me.MsfSales.ColumnInfo = "15,0,0,0,0,95,Columns:"
        Me.MsfSales.FocusRect = C1.Win.C1FlexGrid.FocusRectEnum.None
        Me.MsfSales.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold)
        Me.MsfSales.Location = New System.Drawing.Point(6, 38)
        Me.MsfSales.Name = "MsfSales"
        Me.MsfSales.Rows.DefaultSize = 19
        Me.MsfSales.SelectionMode = C1.Win.C1FlexGrid.SelectionModeEnum.Row
        Me.MsfSales.Size = New System.Drawing.Size(1232, 223)
        Me.MsfSales.StyleInfo = resources.GetString("MsfSales.StyleInfo")
        Me.MsfSales.TabIndex = 313
        '
        'ChkOpeningBreakUp
        '
        Me.ChkOpeningBreakUp.AutoSize = True
        Me.ChkOpeningBreakUp.BackColor = System.Drawing.Color.Transparent
        Me.ChkOpeningBreakUp.ForeColor = System.Drawing.Color.Blue
        Me.ChkOpeningBreakUp.Location = New System.Drawing.Point(-188, 65)
        Me.ChkOpeningBreakUp.Name = "ChkOpeningBreakUp"
        Me.ChkOpeningBreakUp.Size = New System.Drawing.Size(111, 17)
        Me.ChkOpeningBreakUp.TabIndex = 649
        Me.ChkOpeningBreakUp.Text = "Opening BreakUp"
        Me.ChkOpeningBreakUp.UseVisualStyleBackColor = False
        Me.ChkOpeningBreakUp.Visible = False
        '
        'CmdExit
        '
        Me.CmdExit.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.CmdExit.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.CmdExit.BackColor = System.Drawing.Color.Transparent
        Me.CmdExit.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.CmdExit.Cursor = System.Windows.Forms.Cursors.Hand
        Me.CmdExit.FlatAppearance.CheckedBackColor = System.Drawing.Color.Transparent
        Me.CmdExit.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.CmdExit.Font = New System.Drawing.Font("Times New Roman", 12.0!, System.Drawing.FontStyle.Bold)
        Me.CmdExit.ForeColor = System.Drawing.Color.Blue
        Me.CmdExit.Location = New System.Drawing.Point(886, 2)
        Me.CmdExit.Name = "CmdExit"
        Me.CmdExit.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CmdExit.Size = New System.Drawing.Size(87, 32)
        Me.CmdExit.TabIndex = 713
        Me.CmdExit.Text = "E&XIT"
        Me.CmdExit.UseVisualStyleBackColor = False
        '
        'CmdOK
        '
        Me.CmdOK.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.CmdOK.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.CmdOK.BackColor = System.Drawing.Color.Transparent
        Me.CmdOK.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.CmdOK.Cursor = System.Windows.Forms.Cursors.Hand
        Me.CmdOK.FlatAppearance.CheckedBackColor = System.Drawing.Color.Transparent
        Me.CmdOK.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.CmdOK.Font = New System.Drawing.Font("Times New Roman", 12.0!, System.Drawing.FontStyle.Bold)
        Me.CmdOK.ForeColor = System.Drawing.Color.Blue
        Me.CmdOK.Location = New System.Drawing.Point(798, 2)
        Me.CmdOK.Name = "CmdOK"
        Me.CmdOK.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CmdOK.Size = New System.Drawing.Size(87, 32)
        Me.CmdOK.TabIndex = 712
        Me.CmdOK.Text = "&VIEW"
        Me.CmdOK.UseVisualStyleBackColor = False
        '
        'Label74
        '
        Me.Label74.BackColor = System.Drawing.Color.Transparent
        Me.Label74.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label74.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label74.ForeColor = System.Drawing.Color.Blue
        Me.Label74.Location = New System.Drawing.Point(539, 5)
        Me.Label74.Name = "Label74"
        Me.Label74.Size = New System.Drawing.Size(99, 26)
        Me.Label74.TabIndex = 711
        Me.Label74.Text = "ToDate"
        Me.Label74.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label73
        '
        Me.Label73.BackColor = System.Drawing.Color.Transparent
        Me.Label73.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label73.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label73.ForeColor = System.Drawing.Color.Blue
        Me.Label73.Location = New System.Drawing.Point(301, 5)
        Me.Label73.Name = "Label73"
        Me.Label73.Size = New System.Drawing.Size(99, 26)
        Me.Label73.TabIndex = 710
        Me.Label73.Text = "From Date"
        Me.Label73.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'DtpToDate
        '
        Me.DtpToDate.CalendarTitleForeColor = System.Drawing.SystemColors.Window
        Me.DtpToDate.CustomFormat = "dd/MMM/yyyy"
        Me.DtpToDate.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DtpToDate.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.DtpToDate.Location = New System.Drawing.Point(641, 5)
        Me.DtpToDate.Name = "DtpToDate"
        Me.DtpToDate.Size = New System.Drawing.Size(139, 26)
        Me.DtpToDate.TabIndex = 709
        '
        'DtpFrDate
        '
        Me.DtpFrDate.CalendarTitleForeColor = System.Drawing.SystemColors.Window
        Me.DtpFrDate.CustomFormat = "dd/MMM/yyyy"
        Me.DtpFrDate.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DtpFrDate.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.DtpFrDate.Location = New System.Drawing.Point(402, 5)
        Me.DtpFrDate.Name = "DtpFrDate"
        Me.DtpFrDate.Size = New System.Drawing.Size(139, 26)
        Me.DtpFrDate.TabIndex = 708
        '
        'FrmDayRep
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackgroundImage = My.Resources.Resources._30
        Me.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.ClientSize = New System.Drawing.Size(1244, 621)
        Me.Controls.Add(Me.CmdExit)
        Me.Controls.Add(Me.CmdOK)
        Me.Controls.Add(Me.Label74)
        Me.Controls.Add(Me.Label73)
        Me.Controls.Add(Me.DtpToDate)
        Me.Controls.Add(Me.DtpFrDate)
        Me.Controls.Add(Me.MsfSales)
        Me.Controls.Add(Me.MsfReport)
        Me.Controls.Add(Me.GroupBox2)
        Me.Controls.Add(Me.ChkSummary)
        Me.Controls.Add(Me.Label9)
        Me.Controls.Add(Me.ChkOpeningBreakUp)
        Me.DoubleBuffered = True
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.Name = "FrmDayRep"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "DAY REPORT"
        CType(Me.MsfReport, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        CType(Me.MsfSales, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents MsfReport As C1.Win.C1FlexGrid.C1FlexGrid
    Friend WithEvents CboProject As System.Windows.Forms.ListView
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents CboBranch As System.Windows.Forms.ListView
    Friend WithEvents TxtToPage As System.Windows.Forms.TextBox
    Friend WithEvents TxtFrPage As System.Windows.Forms.TextBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents TxtAmount As System.Windows.Forms.TextBox
    Friend WithEvents SkTimer As System.Windows.Forms.Timer
    Friend WithEvents ChkSummary As System.Windows.Forms.CheckBox
    Friend WithEvents SKPrintDialog As System.Windows.Forms.PrintDialog
    Friend WithEvents SKPrint As System.Drawing.Printing.PrintDocument
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents MsfSales As C1.Win.C1FlexGrid.C1FlexGrid
    Friend WithEvents ChkOpeningBreakUp As System.Windows.Forms.CheckBox
    Public WithEvents CmdExit As System.Windows.Forms.Button
    Public WithEvents CmdOK As System.Windows.Forms.Button
    Friend WithEvents Label74 As System.Windows.Forms.Label
    Friend WithEvents Label73 As System.Windows.Forms.Label
    Friend WithEvents DtpToDate As System.Windows.Forms.DateTimePicker
    Friend WithEvents DtpFrDate As System.Windows.Forms.DateTimePicker
End Class
