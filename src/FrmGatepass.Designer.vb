<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmGatePass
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FrmGatePass))
        Me.CmdExit = New System.Windows.Forms.Button()
        Me.CmdEntry = New System.Windows.Forms.Button()
        Me.FrameEntry = New System.Windows.Forms.Panel()
        Me.DtpETime = New System.Windows.Forms.DateTimePicker()
        Me.CboEVehicleNo = New System.Windows.Forms.ComboBox()
        Me.CboEName = New System.Windows.Forms.ComboBox()
        Me.CmdEntryCancel = New System.Windows.Forms.Button()
        Me.CmdEntryOK = New System.Windows.Forms.Button()
        Me.LblETime = New System.Windows.Forms.Label()
        Me.LblEVehicleNo = New System.Windows.Forms.Label()
        Me.LblEName = New System.Windows.Forms.Label()
        Me.LblEType = New System.Windows.Forms.Label()
        Me.CboEType = New System.Windows.Forms.ComboBox()
        Me.FrameExit = New System.Windows.Forms.Panel()
        Me.DtpXTime = New System.Windows.Forms.DateTimePicker()
        Me.CboXVehicleNo = New System.Windows.Forms.ComboBox()
        Me.CboXName = New System.Windows.Forms.ComboBox()
        Me.CmdExitCancel = New System.Windows.Forms.Button()
        Me.CmdExitSave = New System.Windows.Forms.Button()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.LblXVehicleNo = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.CboXType = New System.Windows.Forms.ComboBox()
        Me.cmdReport = New System.Windows.Forms.Button()
        Me.FrameReport = New System.Windows.Forms.Panel()
        Me.MsfReport = New C1.Win.C1FlexGrid.C1FlexGrid()
        Me.ChkExit = New System.Windows.Forms.CheckBox()
        Me.ChkEntry = New System.Windows.Forms.CheckBox()
        Me.DtpToTime = New System.Windows.Forms.DateTimePicker()
        Me.DtpFrTime = New System.Windows.Forms.DateTimePicker()
        Me.CboVVehicleNo = New System.Windows.Forms.ComboBox()
        Me.CboVName = New System.Windows.Forms.ComboBox()
        Me.CmdView = New System.Windows.Forms.Button()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.CboVType = New System.Windows.Forms.ComboBox()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.FrameEntry.SuspendLayout()
        Me.FrameExit.SuspendLayout()
        Me.FrameReport.SuspendLayout()
        CType(Me.MsfReport, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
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
        Me.CmdExit.Font = New System.Drawing.Font("Times New Roman", 24.0!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Italic), System.Drawing.FontStyle))
        Me.CmdExit.ForeColor = System.Drawing.Color.Blue
        Me.CmdExit.Location = New System.Drawing.Point(415, 8)
        Me.CmdExit.Name = "CmdExit"
        Me.CmdExit.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CmdExit.Size = New System.Drawing.Size(413, 50)
        Me.CmdExit.TabIndex = 720
        Me.CmdExit.Text = "EXIT"
        Me.CmdExit.UseVisualStyleBackColor = False
        '
        'CmdEntry
        '
        Me.CmdEntry.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.CmdEntry.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.CmdEntry.BackColor = System.Drawing.Color.Transparent
        Me.CmdEntry.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.CmdEntry.Cursor = System.Windows.Forms.Cursors.Hand
        Me.CmdEntry.FlatAppearance.CheckedBackColor = System.Drawing.Color.Transparent
        Me.CmdEntry.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.CmdEntry.Font = New System.Drawing.Font("Times New Roman", 24.0!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Italic), System.Drawing.FontStyle))
        Me.CmdEntry.ForeColor = System.Drawing.Color.Blue
        Me.CmdEntry.Location = New System.Drawing.Point(1, 8)
        Me.CmdEntry.Name = "CmdEntry"
        Me.CmdEntry.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CmdEntry.Size = New System.Drawing.Size(413, 50)
        Me.CmdEntry.TabIndex = 719
        Me.CmdEntry.Text = "ENTRY"
        Me.CmdEntry.UseVisualStyleBackColor = False
        '
        'FrameEntry
        '
        Me.FrameEntry.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.FrameEntry.Controls.Add(Me.DtpETime)
        Me.FrameEntry.Controls.Add(Me.CboEVehicleNo)
        Me.FrameEntry.Controls.Add(Me.CboEName)
        Me.FrameEntry.Controls.Add(Me.CmdEntryCancel)
        Me.FrameEntry.Controls.Add(Me.CmdEntryOK)
        Me.FrameEntry.Controls.Add(Me.LblETime)
        Me.FrameEntry.Controls.Add(Me.LblEVehicleNo)
        Me.FrameEntry.Controls.Add(Me.LblEName)
        Me.FrameEntry.Controls.Add(Me.LblEType)
        Me.FrameEntry.Controls.Add(Me.CboEType)
        Me.FrameEntry.Location = New System.Drawing.Point(331, 184)
        Me.FrameEntry.Name = "FrameEntry"
        Me.FrameEntry.Size = New System.Drawing.Size(528, 258)
        Me.FrameEntry.TabIndex = 721
        Me.FrameEntry.Visible = False
        '
        'DtpETime
        '
        Me.DtpETime.CalendarTitleForeColor = System.Drawing.SystemColors.Window
        Me.DtpETime.CustomFormat = "dd/MMM/yyyy"
        Me.DtpETime.Enabled = False
        Me.DtpETime.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DtpETime.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.DtpETime.Location = New System.Drawing.Point(173, 153)
        Me.DtpETime.Name = "DtpETime"
        Me.DtpETime.Size = New System.Drawing.Size(349, 26)
        Me.DtpETime.TabIndex = 732
        '
        'CboEVehicleNo
        '
        Me.CboEVehicleNo.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.Suggest
        Me.CboEVehicleNo.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.CboEVehicleNo.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CboEVehicleNo.FormattingEnabled = True
        Me.CboEVehicleNo.Location = New System.Drawing.Point(173, 108)
        Me.CboEVehicleNo.Name = "CboEVehicleNo"
        Me.CboEVehicleNo.Size = New System.Drawing.Size(349, 28)
        Me.CboEVehicleNo.TabIndex = 731
        '
        'CboEName
        '
        Me.CboEName.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.Suggest
        Me.CboEName.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.CboEName.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CboEName.FormattingEnabled = True
        Me.CboEName.Location = New System.Drawing.Point(173, 63)
        Me.CboEName.Name = "CboEName"
        Me.CboEName.Size = New System.Drawing.Size(349, 28)
        Me.CboEName.TabIndex = 730
        '
        'CmdEntryCancel
        '
        Me.CmdEntryCancel.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.CmdEntryCancel.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.CmdEntryCancel.BackColor = System.Drawing.Color.Transparent
        Me.CmdEntryCancel.BackgroundImage = My.Resources.Resources._21
        Me.CmdEntryCancel.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.CmdEntryCancel.Cursor = System.Windows.Forms.Cursors.Hand
        Me.CmdEntryCancel.FlatAppearance.BorderSize = 0
        Me.CmdEntryCancel.FlatAppearance.CheckedBackColor = System.Drawing.Color.Transparent
        Me.CmdEntryCancel.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.CmdEntryCancel.Font = New System.Drawing.Font("Times New Roman", 12.0!, System.Drawing.FontStyle.Bold)
        Me.CmdEntryCancel.ForeColor = System.Drawing.Color.Blue
        Me.CmdEntryCancel.Location = New System.Drawing.Point(273, 200)
        Me.CmdEntryCancel.Name = "CmdEntryCancel"
        Me.CmdEntryCancel.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CmdEntryCancel.Size = New System.Drawing.Size(146, 46)
        Me.CmdEntryCancel.TabIndex = 729
        Me.CmdEntryCancel.Text = "CANCEL"
        Me.CmdEntryCancel.UseVisualStyleBackColor = False
        '
        'CmdEntryOK
        '
        Me.CmdEntryOK.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.CmdEntryOK.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.CmdEntryOK.BackColor = System.Drawing.Color.Transparent
        Me.CmdEntryOK.BackgroundImage = My.Resources.Resources._21
        Me.CmdEntryOK.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.CmdEntryOK.Cursor = System.Windows.Forms.Cursors.Hand
        Me.CmdEntryOK.FlatAppearance.BorderSize = 0
        Me.CmdEntryOK.FlatAppearance.CheckedBackColor = System.Drawing.Color.Transparent
        Me.CmdEntryOK.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.CmdEntryOK.Font = New System.Drawing.Font("Times New Roman", 12.0!, System.Drawing.FontStyle.Bold)
        Me.CmdEntryOK.ForeColor = System.Drawing.Color.Blue
        Me.CmdEntryOK.Location = New System.Drawing.Point(110, 200)
        Me.CmdEntryOK.Name = "CmdEntryOK"
        Me.CmdEntryOK.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CmdEntryOK.Size = New System.Drawing.Size(146, 46)
        Me.CmdEntryOK.TabIndex = 728
        Me.CmdEntryOK.Text = "OK"
        Me.CmdEntryOK.UseVisualStyleBackColor = False
        '
        'LblETime
        '
        Me.LblETime.BackColor = System.Drawing.Color.Transparent
        Me.LblETime.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LblETime.ForeColor = System.Drawing.Color.Blue
        Me.LblETime.Location = New System.Drawing.Point(6, 153)
        Me.LblETime.Name = "LblETime"
        Me.LblETime.Size = New System.Drawing.Size(162, 26)
        Me.LblETime.TabIndex = 727
        Me.LblETime.Text = "ENTRY TIME"
        Me.LblETime.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'LblEVehicleNo
        '
        Me.LblEVehicleNo.BackColor = System.Drawing.Color.Transparent
        Me.LblEVehicleNo.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LblEVehicleNo.ForeColor = System.Drawing.Color.Blue
        Me.LblEVehicleNo.Location = New System.Drawing.Point(6, 107)
        Me.LblEVehicleNo.Name = "LblEVehicleNo"
        Me.LblEVehicleNo.Size = New System.Drawing.Size(162, 26)
        Me.LblEVehicleNo.TabIndex = 726
        Me.LblEVehicleNo.Text = "VEHICLENO"
        Me.LblEVehicleNo.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'LblEName
        '
        Me.LblEName.BackColor = System.Drawing.Color.Transparent
        Me.LblEName.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LblEName.ForeColor = System.Drawing.Color.Blue
        Me.LblEName.Location = New System.Drawing.Point(6, 62)
        Me.LblEName.Name = "LblEName"
        Me.LblEName.Size = New System.Drawing.Size(162, 26)
        Me.LblEName.TabIndex = 725
        Me.LblEName.Text = "NAME"
        Me.LblEName.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'LblEType
        '
        Me.LblEType.BackColor = System.Drawing.Color.Transparent
        Me.LblEType.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LblEType.ForeColor = System.Drawing.Color.Blue
        Me.LblEType.Location = New System.Drawing.Point(6, 17)
        Me.LblEType.Name = "LblEType"
        Me.LblEType.Size = New System.Drawing.Size(162, 26)
        Me.LblEType.TabIndex = 724
        Me.LblEType.Text = "TYPE"
        Me.LblEType.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'CboEType
        '
        Me.CboEType.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.Suggest
        Me.CboEType.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.CboEType.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CboEType.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.CboEType.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CboEType.FormattingEnabled = True
        Me.CboEType.Location = New System.Drawing.Point(173, 18)
        Me.CboEType.Name = "CboEType"
        Me.CboEType.Size = New System.Drawing.Size(349, 24)
        Me.CboEType.TabIndex = 723
        '
        'FrameExit
        '
        Me.FrameExit.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.FrameExit.Controls.Add(Me.DtpXTime)
        Me.FrameExit.Controls.Add(Me.CboXVehicleNo)
        Me.FrameExit.Controls.Add(Me.CboXName)
        Me.FrameExit.Controls.Add(Me.CmdExitCancel)
        Me.FrameExit.Controls.Add(Me.CmdExitSave)
        Me.FrameExit.Controls.Add(Me.Label1)
        Me.FrameExit.Controls.Add(Me.LblXVehicleNo)
        Me.FrameExit.Controls.Add(Me.Label3)
        Me.FrameExit.Controls.Add(Me.Label4)
        Me.FrameExit.Controls.Add(Me.CboXType)
        Me.FrameExit.Location = New System.Drawing.Point(331, 184)
        Me.FrameExit.Name = "FrameExit"
        Me.FrameExit.Size = New System.Drawing.Size(528, 258)
        Me.FrameExit.TabIndex = 722
        Me.FrameExit.Visible = False
        '
        'DtpXTime
        '
        Me.DtpXTime.CalendarTitleForeColor = System.Drawing.SystemColors.Window
        Me.DtpXTime.CustomFormat = "dd/MMM/yyyy"
        Me.DtpXTime.Enabled = False
        Me.DtpXTime.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DtpXTime.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.DtpXTime.Location = New System.Drawing.Point(173, 153)
        Me.DtpXTime.Name = "DtpXTime"
        Me.DtpXTime.Size = New System.Drawing.Size(349, 26)
        Me.DtpXTime.TabIndex = 732
        '
        'CboXVehicleNo
        '
        Me.CboXVehicleNo.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.Suggest
        Me.CboXVehicleNo.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.CboXVehicleNo.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CboXVehicleNo.FormattingEnabled = True
        Me.CboXVehicleNo.Location = New System.Drawing.Point(173, 108)
        Me.CboXVehicleNo.Name = "CboXVehicleNo"
        Me.CboXVehicleNo.Size = New System.Drawing.Size(349, 28)
        Me.CboXVehicleNo.TabIndex = 731
        '
        'CboXName
        '
        Me.CboXName.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.Suggest
        Me.CboXName.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.CboXName.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CboXName.FormattingEnabled = True
        Me.CboXName.Location = New System.Drawing.Point(173, 63)
        Me.CboXName.Name = "CboXName"
        Me.CboXName.Size = New System.Drawing.Size(349, 28)
        Me.CboXName.TabIndex = 730
        '
        'CmdExitCancel
        '
        Me.CmdExitCancel.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.CmdExitCancel.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.CmdExitCancel.BackColor = System.Drawing.Color.Transparent
        Me.CmdExitCancel.BackgroundImage = My.Resources.Resources._21
        Me.CmdExitCancel.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.CmdExitCancel.Cursor = System.Windows.Forms.Cursors.Hand
        Me.CmdExitCancel.FlatAppearance.BorderSize = 0
        Me.CmdExitCancel.FlatAppearance.CheckedBackColor = System.Drawing.Color.Transparent
        Me.CmdExitCancel.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.CmdExitCancel.Font = New System.Drawing.Font("Times New Roman", 12.0!, System.Drawing.FontStyle.Bold)
        Me.CmdExitCancel.ForeColor = System.Drawing.Color.Blue
        Me.CmdExitCancel.Location = New System.Drawing.Point(273, 200)
        Me.CmdExitCancel.Name = "CmdExitCancel"
        Me.CmdExitCancel.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CmdExitCancel.Size = New System.Drawing.Size(146, 46)
        Me.CmdExitCancel.TabIndex = 729
        Me.CmdExitCancel.Text = "CANCEL"
        Me.CmdExitCancel.UseVisualStyleBackColor = False
        '
        'CmdExitSave
        '
        Me.CmdExitSave.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.CmdExitSave.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.CmdExitSave.BackColor = System.Drawing.Color.Transparent
        Me.CmdExitSave.BackgroundImage = My.Resources.Resources._21
        Me.CmdExitSave.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.CmdExitSave.Cursor = System.Windows.Forms.Cursors.Hand
        Me.CmdExitSave.FlatAppearance.BorderSize = 0
        Me.CmdExitSave.FlatAppearance.CheckedBackColor = System.Drawing.Color.Transparent
        Me.CmdExitSave.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.CmdExitSave.Font = New System.Drawing.Font("Times New Roman", 12.0!, System.Drawing.FontStyle.Bold)
        Me.CmdExitSave.ForeColor = System.Drawing.Color.Blue
        Me.CmdExitSave.Location = New System.Drawing.Point(110, 200)
        Me.CmdExitSave.Name = "CmdExitSave"
        Me.CmdExitSave.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CmdExitSave.Size = New System.Drawing.Size(146, 46)
        Me.CmdExitSave.TabIndex = 728
        Me.CmdExitSave.Text = "OK"
        Me.CmdExitSave.UseVisualStyleBackColor = False
        '
        'Label1
        '
        Me.Label1.BackColor = System.Drawing.Color.Transparent
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.ForeColor = System.Drawing.Color.Blue
        Me.Label1.Location = New System.Drawing.Point(6, 153)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(162, 26)
        Me.Label1.TabIndex = 727
        Me.Label1.Text = "EXIT TIME"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'LblXVehicleNo
        '
        Me.LblXVehicleNo.BackColor = System.Drawing.Color.Transparent
        Me.LblXVehicleNo.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LblXVehicleNo.ForeColor = System.Drawing.Color.Blue
        Me.LblXVehicleNo.Location = New System.Drawing.Point(6, 107)
        Me.LblXVehicleNo.Name = "LblXVehicleNo"
        Me.LblXVehicleNo.Size = New System.Drawing.Size(162, 26)
        Me.LblXVehicleNo.TabIndex = 726
        Me.LblXVehicleNo.Text = "VEHICLENO"
        Me.LblXVehicleNo.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label3
        '
        Me.Label3.BackColor = System.Drawing.Color.Transparent
        Me.Label3.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.ForeColor = System.Drawing.Color.Blue
        Me.Label3.Location = New System.Drawing.Point(6, 62)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(162, 26)
        Me.Label3.TabIndex = 725
        Me.Label3.Text = "NAME"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label4
        '
        Me.Label4.BackColor = System.Drawing.Color.Transparent
        Me.Label4.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.ForeColor = System.Drawing.Color.Blue
        Me.Label4.Location = New System.Drawing.Point(6, 17)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(162, 26)
        Me.Label4.TabIndex = 724
        Me.Label4.Text = "TYPE"
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'CboXType
        '
        Me.CboXType.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.Suggest
        Me.CboXType.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.CboXType.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CboXType.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.CboXType.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CboXType.FormattingEnabled = True
        Me.CboXType.Location = New System.Drawing.Point(173, 18)
        Me.CboXType.Name = "CboXType"
        Me.CboXType.Size = New System.Drawing.Size(349, 24)
        Me.CboXType.TabIndex = 723
        '
        'cmdReport
        '
        Me.cmdReport.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.cmdReport.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.cmdReport.BackColor = System.Drawing.Color.Transparent
        Me.cmdReport.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.cmdReport.Cursor = System.Windows.Forms.Cursors.Hand
        Me.cmdReport.FlatAppearance.CheckedBackColor = System.Drawing.Color.Transparent
        Me.cmdReport.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdReport.Font = New System.Drawing.Font("Times New Roman", 24.0!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Italic), System.Drawing.FontStyle))
        Me.cmdReport.ForeColor = System.Drawing.Color.Blue
        Me.cmdReport.Location = New System.Drawing.Point(829, 8)
        Me.cmdReport.Name = "cmdReport"
        Me.cmdReport.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdReport.Size = New System.Drawing.Size(413, 50)
        Me.cmdReport.TabIndex = 723
        Me.cmdReport.Text = "REPORT"
        Me.cmdReport.UseVisualStyleBackColor = False
        '
        'FrameReport
        '
        Me.FrameReport.BackColor = System.Drawing.Color.Transparent
        Me.FrameReport.Controls.Add(Me.MsfReport)
        Me.FrameReport.Controls.Add(Me.ChkExit)
        Me.FrameReport.Controls.Add(Me.ChkEntry)
        Me.FrameReport.Controls.Add(Me.DtpToTime)
        Me.FrameReport.Controls.Add(Me.DtpFrTime)
        Me.FrameReport.Controls.Add(Me.CboVVehicleNo)
        Me.FrameReport.Controls.Add(Me.CboVName)
        Me.FrameReport.Controls.Add(Me.CmdView)
        Me.FrameReport.Controls.Add(Me.Label2)
        Me.FrameReport.Controls.Add(Me.Label5)
        Me.FrameReport.Controls.Add(Me.Label6)
        Me.FrameReport.Controls.Add(Me.CboVType)
        Me.FrameReport.Controls.Add(Me.Label7)
        Me.FrameReport.Location = New System.Drawing.Point(2, 60)
        Me.FrameReport.Name = "FrameReport"
        Me.FrameReport.Size = New System.Drawing.Size(873, 332)
        Me.FrameReport.TabIndex = 724
        Me.FrameReport.Visible = False
        '
        'MsfReport
        '
        Me.MsfReport.AllowEditing = False
        Me.MsfReport.ColumnInfo = "10,0,0,0,0,95,Columns:"
        Me.MsfReport.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.MsfReport.Location = New System.Drawing.Point(14, 89)
        Me.MsfReport.Name = "MsfReport"
        Me.MsfReport.Rows.DefaultSize = 19
        Me.MsfReport.SelectionMode = C1.Win.C1FlexGrid.SelectionModeEnum.Row
        Me.MsfReport.Size = New System.Drawing.Size(1213, 423)
        Me.MsfReport.StyleInfo = resources.GetString("MsfReport.StyleInfo")
        Me.MsfReport.TabIndex = 736
        '
        'ChkExit
        '
        Me.ChkExit.AutoSize = True
        Me.ChkExit.Checked = True
        Me.ChkExit.CheckState = System.Windows.Forms.CheckState.Checked
        Me.ChkExit.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!)
        Me.ChkExit.ForeColor = System.Drawing.Color.Blue
        Me.ChkExit.Location = New System.Drawing.Point(1143, 28)
        Me.ChkExit.Name = "ChkExit"
        Me.ChkExit.Size = New System.Drawing.Size(64, 24)
        Me.ChkExit.TabIndex = 735
        Me.ChkExit.Text = "EXIT"
        Me.ChkExit.UseVisualStyleBackColor = True
        '
        'ChkEntry
        '
        Me.ChkEntry.AutoSize = True
        Me.ChkEntry.Checked = True
        Me.ChkEntry.CheckState = System.Windows.Forms.CheckState.Checked
        Me.ChkEntry.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ChkEntry.ForeColor = System.Drawing.Color.Blue
        Me.ChkEntry.Location = New System.Drawing.Point(1143, 3)
        Me.ChkEntry.Name = "ChkEntry"
        Me.ChkEntry.Size = New System.Drawing.Size(82, 24)
        Me.ChkEntry.TabIndex = 734
        Me.ChkEntry.Text = "ENTRY"
        Me.ChkEntry.UseVisualStyleBackColor = True
        '
        'DtpToTime
        '
        Me.DtpToTime.CalendarTitleForeColor = System.Drawing.SystemColors.Window
        Me.DtpToTime.CustomFormat = "dd/MMM/yyyy"
        Me.DtpToTime.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DtpToTime.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.DtpToTime.Location = New System.Drawing.Point(861, 57)
        Me.DtpToTime.Name = "DtpToTime"
        Me.DtpToTime.Size = New System.Drawing.Size(257, 26)
        Me.DtpToTime.TabIndex = 733
        '
        'DtpFrTime
        '
        Me.DtpFrTime.CalendarTitleForeColor = System.Drawing.SystemColors.Window
        Me.DtpFrTime.CustomFormat = "dd/MMM/yyyy"
        Me.DtpFrTime.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DtpFrTime.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.DtpFrTime.Location = New System.Drawing.Point(580, 57)
        Me.DtpFrTime.Name = "DtpFrTime"
        Me.DtpFrTime.Size = New System.Drawing.Size(257, 26)
        Me.DtpFrTime.TabIndex = 732
        '
        'CboVVehicleNo
        '
        Me.CboVVehicleNo.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.Suggest
        Me.CboVVehicleNo.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.CboVVehicleNo.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CboVVehicleNo.FormattingEnabled = True
        Me.CboVVehicleNo.Location = New System.Drawing.Point(146, 58)
        Me.CboVVehicleNo.Name = "CboVVehicleNo"
        Me.CboVVehicleNo.Size = New System.Drawing.Size(332, 28)
        Me.CboVVehicleNo.TabIndex = 731
        '
        'CboVName
        '
        Me.CboVName.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.Suggest
        Me.CboVName.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.CboVName.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CboVName.FormattingEnabled = True
        Me.CboVName.Location = New System.Drawing.Point(580, 19)
        Me.CboVName.Name = "CboVName"
        Me.CboVName.Size = New System.Drawing.Size(538, 28)
        Me.CboVName.TabIndex = 730
        '
        'CmdView
        '
        Me.CmdView.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.CmdView.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.CmdView.BackColor = System.Drawing.Color.Transparent
        Me.CmdView.BackgroundImage = My.Resources.Resources._21
        Me.CmdView.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.CmdView.Cursor = System.Windows.Forms.Cursors.Hand
        Me.CmdView.FlatAppearance.BorderSize = 0
        Me.CmdView.FlatAppearance.CheckedBackColor = System.Drawing.Color.Transparent
        Me.CmdView.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.CmdView.Font = New System.Drawing.Font("Times New Roman", 12.0!, System.Drawing.FontStyle.Bold)
        Me.CmdView.ForeColor = System.Drawing.Color.Blue
        Me.CmdView.Location = New System.Drawing.Point(1127, 53)
        Me.CmdView.Name = "CmdView"
        Me.CmdView.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CmdView.Size = New System.Drawing.Size(773, 274)
        Me.CmdView.TabIndex = 728
        Me.CmdView.Text = "OK"
        Me.CmdView.UseVisualStyleBackColor = False
        '
        'Label2
        '
        Me.Label2.BackColor = System.Drawing.Color.Transparent
        Me.Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.ForeColor = System.Drawing.Color.Blue
        Me.Label2.Location = New System.Drawing.Point(482, 57)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(96, 26)
        Me.Label2.TabIndex = 727
        Me.Label2.Text = "TIME"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label5
        '
        Me.Label5.BackColor = System.Drawing.Color.Transparent
        Me.Label5.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.ForeColor = System.Drawing.Color.Blue
        Me.Label5.Location = New System.Drawing.Point(10, 48)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(131, 40)
        Me.Label5.TabIndex = 726
        Me.Label5.Text = "VEHICLE / DESIGNATION"
        Me.Label5.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label6
        '
        Me.Label6.BackColor = System.Drawing.Color.Transparent
        Me.Label6.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label6.ForeColor = System.Drawing.Color.Blue
        Me.Label6.Location = New System.Drawing.Point(482, 18)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(96, 26)
        Me.Label6.TabIndex = 725
        Me.Label6.Text = "NAME"
        Me.Label6.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'CboVType
        '
        Me.CboVType.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.Suggest
        Me.CboVType.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.CboVType.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CboVType.FormattingEnabled = True
        Me.CboVType.Location = New System.Drawing.Point(146, 19)
        Me.CboVType.Name = "CboVType"
        Me.CboVType.Size = New System.Drawing.Size(332, 24)
        Me.CboVType.TabIndex = 723
        '
        'Label7
        '
        Me.Label7.BackColor = System.Drawing.Color.Transparent
        Me.Label7.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label7.ForeColor = System.Drawing.Color.Blue
        Me.Label7.Location = New System.Drawing.Point(10, 18)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(119, 26)
        Me.Label7.TabIndex = 724
        Me.Label7.Text = "TYPE"
        Me.Label7.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'FrmGatePass
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackgroundImage = My.Resources.Resources._30
        Me.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.ClientSize = New System.Drawing.Size(1244, 622)
        Me.Controls.Add(Me.FrameReport)
        Me.Controls.Add(Me.cmdReport)
        Me.Controls.Add(Me.FrameExit)
        Me.Controls.Add(Me.FrameEntry)
        Me.Controls.Add(Me.CmdExit)
        Me.Controls.Add(Me.CmdEntry)
        Me.DoubleBuffered = True
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.Name = "FrmGatePass"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "GATE PASS"
        Me.FrameEntry.ResumeLayout(False)
        Me.FrameExit.ResumeLayout(False)
        Me.FrameReport.ResumeLayout(False)
        Me.FrameReport.PerformLayout()
        CType(Me.MsfReport, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Public WithEvents CmdExit As System.Windows.Forms.Button
    Public WithEvents CmdEntry As System.Windows.Forms.Button
    Friend WithEvents FrameEntry As System.Windows.Forms.Panel
    Friend WithEvents LblEType As System.Windows.Forms.Label
    Friend WithEvents CboEType As System.Windows.Forms.ComboBox
    Public WithEvents CmdEntryCancel As System.Windows.Forms.Button
    Public WithEvents CmdEntryOK As System.Windows.Forms.Button
    Friend WithEvents LblETime As System.Windows.Forms.Label
    Friend WithEvents LblEVehicleNo As System.Windows.Forms.Label
    Friend WithEvents LblEName As System.Windows.Forms.Label
    Friend WithEvents CboEVehicleNo As System.Windows.Forms.ComboBox
    Friend WithEvents CboEName As System.Windows.Forms.ComboBox
    Friend WithEvents DtpETime As System.Windows.Forms.DateTimePicker
    Friend WithEvents FrameExit As System.Windows.Forms.Panel
    Friend WithEvents DtpXTime As System.Windows.Forms.DateTimePicker
    Friend WithEvents CboXVehicleNo As System.Windows.Forms.ComboBox
    Friend WithEvents CboXName As System.Windows.Forms.ComboBox
    Public WithEvents CmdExitCancel As System.Windows.Forms.Button
    Public WithEvents CmdExitSave As System.Windows.Forms.Button
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents LblXVehicleNo As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents CboXType As System.Windows.Forms.ComboBox
    Public WithEvents cmdReport As System.Windows.Forms.Button
    Friend WithEvents FrameReport As System.Windows.Forms.Panel
    Friend WithEvents DtpFrTime As System.Windows.Forms.DateTimePicker
    Friend WithEvents CboVVehicleNo As System.Windows.Forms.ComboBox
    Friend WithEvents CboVName As System.Windows.Forms.ComboBox
    Public WithEvents CmdView As System.Windows.Forms.Button
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents CboVType As System.Windows.Forms.ComboBox
    Friend WithEvents ChkExit As System.Windows.Forms.CheckBox
    Friend WithEvents ChkEntry As System.Windows.Forms.CheckBox
    Friend WithEvents DtpToTime As System.Windows.Forms.DateTimePicker
    Friend WithEvents MsfReport As C1.Win.C1FlexGrid.C1FlexGrid
End Class
