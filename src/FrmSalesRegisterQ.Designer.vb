<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmSalesRegisterQ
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FrmSalesRegisterQ))
        Me.Label74 = New System.Windows.Forms.Label
        Me.Label73 = New System.Windows.Forms.Label
        Me.DtpToDate = New System.Windows.Forms.DateTimePicker
        Me.DtpFrDate = New System.Windows.Forms.DateTimePicker
        Me.CmdExit = New System.Windows.Forms.Button
        Me.CmdView = New System.Windows.Forms.Button
        Me.MsfReport = New C1.Win.C1FlexGrid.C1FlexGrid
        Me.CmbParty = New System.Windows.Forms.ComboBox
        Me.Label1 = New System.Windows.Forms.Label
        Me.CboMeterial = New System.Windows.Forms.ComboBox
        Me.Label2 = New System.Windows.Forms.Label
        Me.CboType = New System.Windows.Forms.ComboBox
        Me.Label3 = New System.Windows.Forms.Label
        Me.CboBranch = New System.Windows.Forms.ComboBox
        Me.PhotoPictureJewels = New System.Windows.Forms.PictureBox
        Me.CboVehicle = New System.Windows.Forms.ComboBox
        Me.Label4 = New System.Windows.Forms.Label
        CType(Me.MsfReport, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PhotoPictureJewels, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Label74
        '
        Me.Label74.BackColor = System.Drawing.Color.Transparent
        Me.Label74.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label74.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label74.ForeColor = System.Drawing.Color.Blue
        Me.Label74.Location = New System.Drawing.Point(816, 12)
        Me.Label74.Name = "Label74"
        Me.Label74.Size = New System.Drawing.Size(79, 26)
        Me.Label74.TabIndex = 35
        Me.Label74.Text = "ToDate"
        Me.Label74.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label73
        '
        Me.Label73.BackColor = System.Drawing.Color.Transparent
        Me.Label73.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label73.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label73.ForeColor = System.Drawing.Color.Blue
        Me.Label73.Location = New System.Drawing.Point(560, 12)
        Me.Label73.Name = "Label73"
        Me.Label73.Size = New System.Drawing.Size(99, 26)
        Me.Label73.TabIndex = 34
        Me.Label73.Text = "From Date"
        Me.Label73.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'DtpToDate
        '
        Me.DtpToDate.CalendarTitleForeColor = System.Drawing.SystemColors.Window
        Me.DtpToDate.CustomFormat = "dd/MMM/yyyy"
        Me.DtpToDate.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DtpToDate.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.DtpToDate.Location = New System.Drawing.Point(900, 12)
        Me.DtpToDate.Name = "DtpToDate"
        Me.DtpToDate.Size = New System.Drawing.Size(139, 26)
        Me.DtpToDate.TabIndex = 2
        '
        'DtpFrDate
        '
        Me.DtpFrDate.CalendarTitleForeColor = System.Drawing.SystemColors.Window
        Me.DtpFrDate.CustomFormat = "dd/MMM/yyyy"
        Me.DtpFrDate.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DtpFrDate.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.DtpFrDate.Location = New System.Drawing.Point(661, 12)
        Me.DtpFrDate.Name = "DtpFrDate"
        Me.DtpFrDate.Size = New System.Drawing.Size(150, 26)
        Me.DtpFrDate.TabIndex = 1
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
        Me.CmdExit.Location = New System.Drawing.Point(1145, 9)
        Me.CmdExit.Name = "CmdExit"
        Me.CmdExit.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CmdExit.Size = New System.Drawing.Size(87, 32)
        Me.CmdExit.TabIndex = 4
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
        Me.CmdView.Location = New System.Drawing.Point(1057, 9)
        Me.CmdView.Name = "CmdView"
        Me.CmdView.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CmdView.Size = New System.Drawing.Size(87, 32)
        Me.CmdView.TabIndex = 3
        Me.CmdView.Text = "&VIEW"
        Me.CmdView.UseVisualStyleBackColor = False
        '
        'MsfReport
        '
        Me.MsfReport.AllowEditing = False
        Me.MsfReport.BackColor = System.Drawing.Color.White
        Me.MsfReport.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.MsfReport.BorderStyle = C1.Win.C1FlexGrid.Util.BaseControls.BorderStyleEnum.XpThemes
        Me.MsfReport.ColumnInfo = "7,0,0,0,0,95,Columns:"
        Me.MsfReport.FocusRect = C1.Win.C1FlexGrid.FocusRectEnum.Solid
        Me.MsfReport.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.MsfReport.Location = New System.Drawing.Point(12, 81)
        Me.MsfReport.Name = "MsfReport"
        Me.MsfReport.Rows.DefaultSize = 19
        Me.MsfReport.SelectionMode = C1.Win.C1FlexGrid.SelectionModeEnum.Row
        Me.MsfReport.Size = New System.Drawing.Size(1220, 505)
        Me.MsfReport.StyleInfo = resources.GetString("MsfReport.StyleInfo")
        Me.MsfReport.TabIndex = 5
        '
        'CmbParty
        '
        Me.CmbParty.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.Suggest
        Me.CmbParty.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.CmbParty.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.CmbParty.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CmbParty.FormattingEnabled = True
        Me.CmbParty.Location = New System.Drawing.Point(118, 13)
        Me.CmbParty.Name = "CmbParty"
        Me.CmbParty.Size = New System.Drawing.Size(438, 24)
        Me.CmbParty.TabIndex = 0
        '
        'Label1
        '
        Me.Label1.BackColor = System.Drawing.Color.Transparent
        Me.Label1.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.ForeColor = System.Drawing.Color.Blue
        Me.Label1.Location = New System.Drawing.Point(12, 12)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(103, 26)
        Me.Label1.TabIndex = 703
        Me.Label1.Text = "Party Name"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'CboMeterial
        '
        Me.CboMeterial.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.Suggest
        Me.CboMeterial.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.CboMeterial.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.CboMeterial.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CboMeterial.FormattingEnabled = True
        Me.CboMeterial.Location = New System.Drawing.Point(118, 47)
        Me.CboMeterial.Name = "CboMeterial"
        Me.CboMeterial.Size = New System.Drawing.Size(438, 24)
        Me.CboMeterial.TabIndex = 704
        '
        'Label2
        '
        Me.Label2.BackColor = System.Drawing.Color.Transparent
        Me.Label2.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.ForeColor = System.Drawing.Color.Blue
        Me.Label2.Location = New System.Drawing.Point(12, 46)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(103, 26)
        Me.Label2.TabIndex = 705
        Me.Label2.Text = "Meterial"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'CboType
        '
        Me.CboType.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.Suggest
        Me.CboType.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.CboType.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.CboType.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CboType.FormattingEnabled = True
        Me.CboType.Location = New System.Drawing.Point(900, 47)
        Me.CboType.Name = "CboType"
        Me.CboType.Size = New System.Drawing.Size(139, 24)
        Me.CboType.TabIndex = 706
        '
        'Label3
        '
        Me.Label3.BackColor = System.Drawing.Color.Transparent
        Me.Label3.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label3.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.ForeColor = System.Drawing.Color.Blue
        Me.Label3.Location = New System.Drawing.Point(816, 46)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(83, 26)
        Me.Label3.TabIndex = 707
        Me.Label3.Text = "Bill Type"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'CboBranch
        '
        Me.CboBranch.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.Suggest
        Me.CboBranch.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.CboBranch.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.CboBranch.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CboBranch.FormattingEnabled = True
        Me.CboBranch.Location = New System.Drawing.Point(1057, 47)
        Me.CboBranch.Name = "CboBranch"
        Me.CboBranch.Size = New System.Drawing.Size(175, 24)
        Me.CboBranch.TabIndex = 708
        '
        'PhotoPictureJewels
        '
        Me.PhotoPictureJewels.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.PhotoPictureJewels.Image = CType(resources.GetObject("PhotoPictureJewels.Image"), System.Drawing.Image)
        Me.PhotoPictureJewels.Location = New System.Drawing.Point(556, 246)
        Me.PhotoPictureJewels.Name = "PhotoPictureJewels"
        Me.PhotoPictureJewels.Size = New System.Drawing.Size(132, 131)
        Me.PhotoPictureJewels.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PhotoPictureJewels.TabIndex = 709
        Me.PhotoPictureJewels.TabStop = False
        Me.PhotoPictureJewels.Visible = False
        '
        'CboVehicle
        '
        Me.CboVehicle.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.Suggest
        Me.CboVehicle.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.CboVehicle.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.CboVehicle.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CboVehicle.FormattingEnabled = True
        Me.CboVehicle.Location = New System.Drawing.Point(630, 47)
        Me.CboVehicle.Name = "CboVehicle"
        Me.CboVehicle.Size = New System.Drawing.Size(181, 24)
        Me.CboVehicle.TabIndex = 710
        '
        'Label4
        '
        Me.Label4.BackColor = System.Drawing.Color.Transparent
        Me.Label4.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label4.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.ForeColor = System.Drawing.Color.Blue
        Me.Label4.Location = New System.Drawing.Point(560, 46)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(103, 26)
        Me.Label4.TabIndex = 711
        Me.Label4.Text = "Vehicle"
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'FrmSalesRegisterQ
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackgroundImage = My.Resources.Resources._30
        Me.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.ClientSize = New System.Drawing.Size(1244, 622)
        Me.Controls.Add(Me.CboVehicle)
        Me.Controls.Add(Me.CboBranch)
        Me.Controls.Add(Me.CboType)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.CboMeterial)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.CmbParty)
        Me.Controls.Add(Me.MsfReport)
        Me.Controls.Add(Me.CmdExit)
        Me.Controls.Add(Me.CmdView)
        Me.Controls.Add(Me.Label74)
        Me.Controls.Add(Me.Label73)
        Me.Controls.Add(Me.DtpToDate)
        Me.Controls.Add(Me.DtpFrDate)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.PhotoPictureJewels)
        Me.Controls.Add(Me.Label4)
        Me.DoubleBuffered = True
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MinimizeBox = False
        Me.Name = "FrmSalesRegisterQ"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "SALES REGISTER"
        CType(Me.MsfReport, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PhotoPictureJewels, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents Label74 As System.Windows.Forms.Label
    Friend WithEvents Label73 As System.Windows.Forms.Label
    Friend WithEvents DtpToDate As System.Windows.Forms.DateTimePicker
    Friend WithEvents DtpFrDate As System.Windows.Forms.DateTimePicker
    Public WithEvents CmdExit As System.Windows.Forms.Button
    Public WithEvents CmdView As System.Windows.Forms.Button
    Friend WithEvents MsfReport As C1.Win.C1FlexGrid.C1FlexGrid
    Friend WithEvents CmbParty As System.Windows.Forms.ComboBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents CboMeterial As System.Windows.Forms.ComboBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents CboType As System.Windows.Forms.ComboBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents CboBranch As System.Windows.Forms.ComboBox
    Friend WithEvents PhotoPictureJewels As System.Windows.Forms.PictureBox
    Friend WithEvents CboVehicle As System.Windows.Forms.ComboBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
End Class
