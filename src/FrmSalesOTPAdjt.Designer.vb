<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmSalesOTPAdjt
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FrmSalesOTPAdjt))
        Me.CmbParty = New System.Windows.Forms.ComboBox
        Me.MsfReport = New C1.Win.C1FlexGrid.C1FlexGrid
        Me.CmdExit = New System.Windows.Forms.Button
        Me.CmdView = New System.Windows.Forms.Button
        Me.Label74 = New System.Windows.Forms.Label
        Me.Label73 = New System.Windows.Forms.Label
        Me.DtpToDate = New System.Windows.Forms.DateTimePicker
        Me.DtpFrDate = New System.Windows.Forms.DateTimePicker
        Me.Label1 = New System.Windows.Forms.Label
        Me.cmdOTP = New System.Windows.Forms.Button
        Me.cmdMD = New System.Windows.Forms.Button
        Me.cmdReSend = New System.Windows.Forms.Button
        CType(Me.MsfReport, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'CmbParty
        '
        Me.CmbParty.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.Suggest
        Me.CmbParty.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.CmbParty.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.CmbParty.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CmbParty.FormattingEnabled = True
        Me.CmbParty.Location = New System.Drawing.Point(118, 10)
        Me.CmbParty.Name = "CmbParty"
        Me.CmbParty.Size = New System.Drawing.Size(438, 24)
        Me.CmbParty.TabIndex = 704
        Me.CmbParty.Visible = False
        '
        'MsfReport
        '
        Me.MsfReport.AllowEditing = False
        Me.MsfReport.BackColor = System.Drawing.Color.White
        Me.MsfReport.BorderStyle = C1.Win.C1FlexGrid.Util.BaseControls.BorderStyleEnum.XpThemes
        Me.MsfReport.ColumnInfo = "7,0,0,0,0,95,Columns:"
        Me.MsfReport.FocusRect = C1.Win.C1FlexGrid.FocusRectEnum.Solid
        Me.MsfReport.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.MsfReport.Location = New System.Drawing.Point(12, 47)
        Me.MsfReport.Name = "MsfReport"
        Me.MsfReport.Rows.DefaultSize = 19
        Me.MsfReport.SelectionMode = C1.Win.C1FlexGrid.SelectionModeEnum.Row
        Me.MsfReport.Size = New System.Drawing.Size(1220, 536)
        Me.MsfReport.StyleInfo = resources.GetString("MsfReport.StyleInfo")
        Me.MsfReport.TabIndex = 709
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
        Me.CmdExit.Location = New System.Drawing.Point(1145, 6)
        Me.CmdExit.Name = "CmdExit"
        Me.CmdExit.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CmdExit.Size = New System.Drawing.Size(87, 32)
        Me.CmdExit.TabIndex = 708
        Me.CmdExit.Text = "E&XIT"
        Me.CmdExit.UseVisualStyleBackColor = False
        '
        'CmdView
        '
        Me.CmdView.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.CmdView.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.CmdView.BackColor = System.Drawing.Color.Transparent
        Me.CmdView.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.CmdView.Cursor = System.Windows.Forms.Cursors.Hand
        Me.CmdView.FlatAppearance.CheckedBackColor = System.Drawing.Color.Transparent
        Me.CmdView.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.CmdView.Font = New System.Drawing.Font("Times New Roman", 12.0!, System.Drawing.FontStyle.Bold)
        Me.CmdView.ForeColor = System.Drawing.Color.Blue
        Me.CmdView.Location = New System.Drawing.Point(1057, 6)
        Me.CmdView.Name = "CmdView"
        Me.CmdView.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CmdView.Size = New System.Drawing.Size(87, 32)
        Me.CmdView.TabIndex = 707
        Me.CmdView.Text = "&VIEW"
        Me.CmdView.UseVisualStyleBackColor = False
        '
        'Label74
        '
        Me.Label74.BackColor = System.Drawing.Color.Transparent
        Me.Label74.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label74.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label74.ForeColor = System.Drawing.Color.Blue
        Me.Label74.Location = New System.Drawing.Point(798, 9)
        Me.Label74.Name = "Label74"
        Me.Label74.Size = New System.Drawing.Size(99, 26)
        Me.Label74.TabIndex = 711
        Me.Label74.Text = "ToDate"
        Me.Label74.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Label74.Visible = False
        '
        'Label73
        '
        Me.Label73.BackColor = System.Drawing.Color.Transparent
        Me.Label73.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label73.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label73.ForeColor = System.Drawing.Color.Blue
        Me.Label73.Location = New System.Drawing.Point(560, 9)
        Me.Label73.Name = "Label73"
        Me.Label73.Size = New System.Drawing.Size(99, 26)
        Me.Label73.TabIndex = 710
        Me.Label73.Text = "From Date"
        Me.Label73.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Label73.Visible = False
        '
        'DtpToDate
        '
        Me.DtpToDate.CalendarTitleForeColor = System.Drawing.SystemColors.Window
        Me.DtpToDate.CustomFormat = "dd/MMM/yyyy"
        Me.DtpToDate.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DtpToDate.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.DtpToDate.Location = New System.Drawing.Point(900, 9)
        Me.DtpToDate.Name = "DtpToDate"
        Me.DtpToDate.Size = New System.Drawing.Size(139, 26)
        Me.DtpToDate.TabIndex = 706
        Me.DtpToDate.Visible = False
        '
        'DtpFrDate
        '
        Me.DtpFrDate.CalendarTitleForeColor = System.Drawing.SystemColors.Window
        Me.DtpFrDate.CustomFormat = "dd/MMM/yyyy"
        Me.DtpFrDate.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DtpFrDate.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.DtpFrDate.Location = New System.Drawing.Point(661, 9)
        Me.DtpFrDate.Name = "DtpFrDate"
        Me.DtpFrDate.Size = New System.Drawing.Size(139, 26)
        Me.DtpFrDate.TabIndex = 705
        Me.DtpFrDate.Visible = False
        '
        'Label1
        '
        Me.Label1.BackColor = System.Drawing.Color.Transparent
        Me.Label1.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.ForeColor = System.Drawing.Color.Blue
        Me.Label1.Location = New System.Drawing.Point(12, 9)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(103, 26)
        Me.Label1.TabIndex = 712
        Me.Label1.Text = "Party Name"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Label1.Visible = False
        '
        'cmdOTP
        '
        Me.cmdOTP.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.cmdOTP.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.cmdOTP.BackColor = System.Drawing.Color.Transparent
        Me.cmdOTP.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.cmdOTP.Cursor = System.Windows.Forms.Cursors.Hand
        Me.cmdOTP.FlatAppearance.CheckedBackColor = System.Drawing.Color.Transparent
        Me.cmdOTP.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdOTP.Font = New System.Drawing.Font("Times New Roman", 12.0!, System.Drawing.FontStyle.Bold)
        Me.cmdOTP.ForeColor = System.Drawing.Color.Blue
        Me.cmdOTP.Location = New System.Drawing.Point(12, 6)
        Me.cmdOTP.Name = "cmdOTP"
        Me.cmdOTP.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdOTP.Size = New System.Drawing.Size(122, 32)
        Me.cmdOTP.TabIndex = 713
        Me.cmdOTP.Text = "UPDATE"
        Me.cmdOTP.UseVisualStyleBackColor = False
        '
        'cmdMD
        '
        Me.cmdMD.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.cmdMD.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.cmdMD.BackColor = System.Drawing.Color.Transparent
        Me.cmdMD.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.cmdMD.Cursor = System.Windows.Forms.Cursors.Hand
        Me.cmdMD.FlatAppearance.CheckedBackColor = System.Drawing.Color.Transparent
        Me.cmdMD.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdMD.Font = New System.Drawing.Font("Times New Roman", 12.0!, System.Drawing.FontStyle.Bold)
        Me.cmdMD.ForeColor = System.Drawing.Color.Blue
        Me.cmdMD.Location = New System.Drawing.Point(258, 6)
        Me.cmdMD.Name = "cmdMD"
        Me.cmdMD.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdMD.Size = New System.Drawing.Size(122, 32)
        Me.cmdMD.TabIndex = 714
        Me.cmdMD.Text = "SEND TO MD"
        Me.cmdMD.UseVisualStyleBackColor = False
        '
        'cmdReSend
        '
        Me.cmdReSend.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.cmdReSend.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.cmdReSend.BackColor = System.Drawing.Color.Transparent
        Me.cmdReSend.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.cmdReSend.Cursor = System.Windows.Forms.Cursors.Hand
        Me.cmdReSend.FlatAppearance.CheckedBackColor = System.Drawing.Color.Transparent
        Me.cmdReSend.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdReSend.Font = New System.Drawing.Font("Times New Roman", 12.0!, System.Drawing.FontStyle.Bold)
        Me.cmdReSend.ForeColor = System.Drawing.Color.Blue
        Me.cmdReSend.Location = New System.Drawing.Point(135, 6)
        Me.cmdReSend.Name = "cmdReSend"
        Me.cmdReSend.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdReSend.Size = New System.Drawing.Size(122, 32)
        Me.cmdReSend.TabIndex = 715
        Me.cmdReSend.Text = "RE_SEND"
        Me.cmdReSend.UseVisualStyleBackColor = False
        '
        'FrmSalesOTPAdjt
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackgroundImage = My.Resources.Resources._30
        Me.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.ClientSize = New System.Drawing.Size(1244, 622)
        Me.Controls.Add(Me.cmdReSend)
        Me.Controls.Add(Me.cmdMD)
        Me.Controls.Add(Me.cmdOTP)
        Me.Controls.Add(Me.CmbParty)
        Me.Controls.Add(Me.MsfReport)
        Me.Controls.Add(Me.CmdExit)
        Me.Controls.Add(Me.CmdView)
        Me.Controls.Add(Me.Label74)
        Me.Controls.Add(Me.Label73)
        Me.Controls.Add(Me.DtpToDate)
        Me.Controls.Add(Me.DtpFrDate)
        Me.Controls.Add(Me.Label1)
        Me.DoubleBuffered = True
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.Name = "FrmSalesOTPAdjt"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "SALES PENDING OTP"
        CType(Me.MsfReport, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents CmbParty As System.Windows.Forms.ComboBox
    Friend WithEvents MsfReport As C1.Win.C1FlexGrid.C1FlexGrid
    Public WithEvents CmdExit As System.Windows.Forms.Button
    Public WithEvents CmdView As System.Windows.Forms.Button
    Friend WithEvents Label74 As System.Windows.Forms.Label
    Friend WithEvents Label73 As System.Windows.Forms.Label
    Friend WithEvents DtpToDate As System.Windows.Forms.DateTimePicker
    Friend WithEvents DtpFrDate As System.Windows.Forms.DateTimePicker
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Public WithEvents cmdOTP As System.Windows.Forms.Button
    Public WithEvents cmdMD As System.Windows.Forms.Button
    Public WithEvents cmdReSend As System.Windows.Forms.Button
End Class
