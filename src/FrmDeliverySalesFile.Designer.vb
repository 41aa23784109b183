<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmDeliverySalesFile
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FrmDeliverySalesFile))
        Me.TxtToKM = New System.Windows.Forms.ComboBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.TxtFrKM = New System.Windows.Forms.ComboBox()
        Me.DtpStartTime = New System.Windows.Forms.DateTimePicker()
        Me.CmdAdd = New System.Windows.Forms.Button()
        Me.CmdSave = New System.Windows.Forms.Button()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.DtpEndDate = New System.Windows.Forms.DateTimePicker()
        Me.Label83 = New System.Windows.Forms.Label()
        Me.CboDriver = New System.Windows.Forms.ComboBox()
        Me.Label79 = New System.Windows.Forms.Label()
        Me.CboVehicle = New System.Windows.Forms.ComboBox()
        Me.Label27 = New System.Windows.Forms.Label()
        Me.Label34 = New System.Windows.Forms.Label()
        Me.MsfReport = New C1.Win.C1FlexGrid.C1FlexGrid()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.CmbParty = New System.Windows.Forms.ComboBox()
        Me.cmdPending = New System.Windows.Forms.Button()
        Me.TxtPictPath = New System.Windows.Forms.ComboBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.TxtRefNo = New System.Windows.Forms.TextBox()
        Me.PhotoPicture = New System.Windows.Forms.PictureBox()
        Me.CmdImage = New System.Windows.Forms.Button()
        Me.SKOpenFileDialog = New System.Windows.Forms.OpenFileDialog()
        Me.SKSaveFileDialog = New System.Windows.Forms.SaveFileDialog()
        Me.PhotoPicture1 = New System.Windows.Forms.PictureBox()
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.cmdCloseCamara = New System.Windows.Forms.Button()
        Me.cmdCamara = New System.Windows.Forms.Button()
        Me.cmdphotoclear = New System.Windows.Forms.Button()
        Me.cmdSnap = New System.Windows.Forms.Button()
        Me.cmdFile = New System.Windows.Forms.Button()
        CType(Me.MsfReport, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PhotoPicture, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PhotoPicture1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel2.SuspendLayout()
        Me.SuspendLayout()
        '
        'TxtToKM
        '
        Me.TxtToKM.DropDownStyle = System.Windows.Forms.ComboBoxStyle.Simple
        Me.TxtToKM.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtToKM.FormattingEnabled = True
        Me.TxtToKM.Location = New System.Drawing.Point(390, -37)
        Me.TxtToKM.Name = "TxtToKM"
        Me.TxtToKM.Size = New System.Drawing.Size(113, 26)
        Me.TxtToKM.TabIndex = 1062
        Me.TxtToKM.Visible = False
        '
        'Label2
        '
        Me.Label2.BackColor = System.Drawing.Color.Transparent
        Me.Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.ForeColor = System.Drawing.Color.Blue
        Me.Label2.Location = New System.Drawing.Point(345, -37)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(34, 26)
        Me.Label2.TabIndex = 1061
        Me.Label2.Text = "KM"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Label2.Visible = False
        '
        'TxtFrKM
        '
        Me.TxtFrKM.DropDownStyle = System.Windows.Forms.ComboBoxStyle.Simple
        Me.TxtFrKM.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtFrKM.FormattingEnabled = True
        Me.TxtFrKM.Location = New System.Drawing.Point(23, -68)
        Me.TxtFrKM.Name = "TxtFrKM"
        Me.TxtFrKM.Size = New System.Drawing.Size(107, 26)
        Me.TxtFrKM.TabIndex = 1060
        Me.TxtFrKM.Visible = False
        '
        'DtpStartTime
        '
        Me.DtpStartTime.CustomFormat = "dd/MMM/yyyy"
        Me.DtpStartTime.Enabled = False
        Me.DtpStartTime.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!)
        Me.DtpStartTime.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.DtpStartTime.Location = New System.Drawing.Point(-3, -57)
        Me.DtpStartTime.Name = "DtpStartTime"
        Me.DtpStartTime.Size = New System.Drawing.Size(133, 24)
        Me.DtpStartTime.TabIndex = 1059
        Me.DtpStartTime.Visible = False
        '
        'CmdAdd
        '
        Me.CmdAdd.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CmdAdd.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.CmdAdd.BackColor = System.Drawing.Color.Transparent
        Me.CmdAdd.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.CmdAdd.Cursor = System.Windows.Forms.Cursors.Hand
        Me.CmdAdd.FlatAppearance.CheckedBackColor = System.Drawing.Color.Transparent
        Me.CmdAdd.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.CmdAdd.Font = New System.Drawing.Font("Times New Roman", 12.0!, System.Drawing.FontStyle.Bold)
        Me.CmdAdd.ForeColor = System.Drawing.Color.Blue
        Me.CmdAdd.Location = New System.Drawing.Point(463, 125)
        Me.CmdAdd.Name = "CmdAdd"
        Me.CmdAdd.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CmdAdd.Size = New System.Drawing.Size(131, 26)
        Me.CmdAdd.TabIndex = 1057
        Me.CmdAdd.Text = "CANCEL"
        Me.CmdAdd.UseVisualStyleBackColor = False
        '
        'CmdSave
        '
        Me.CmdSave.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CmdSave.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.CmdSave.BackColor = System.Drawing.Color.Transparent
        Me.CmdSave.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.CmdSave.Cursor = System.Windows.Forms.Cursors.Hand
        Me.CmdSave.FlatAppearance.CheckedBackColor = System.Drawing.Color.Transparent
        Me.CmdSave.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.CmdSave.Font = New System.Drawing.Font("Times New Roman", 12.0!, System.Drawing.FontStyle.Bold)
        Me.CmdSave.ForeColor = System.Drawing.Color.Blue
        Me.CmdSave.Location = New System.Drawing.Point(331, 125)
        Me.CmdSave.Name = "CmdSave"
        Me.CmdSave.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CmdSave.Size = New System.Drawing.Size(131, 26)
        Me.CmdSave.TabIndex = 1058
        Me.CmdSave.Text = "OK"
        Me.CmdSave.UseVisualStyleBackColor = False
        '
        'Label1
        '
        Me.Label1.BackColor = System.Drawing.Color.Transparent
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.ForeColor = System.Drawing.Color.Blue
        Me.Label1.Location = New System.Drawing.Point(10, -60)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(99, 26)
        Me.Label1.TabIndex = 1056
        Me.Label1.Text = "Entry Time"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Label1.Visible = False
        '
        'DtpEndDate
        '
        Me.DtpEndDate.CustomFormat = "dd/MMM/yyyy"
        Me.DtpEndDate.Enabled = False
        Me.DtpEndDate.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!)
        Me.DtpEndDate.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.DtpEndDate.Location = New System.Drawing.Point(110, -59)
        Me.DtpEndDate.Name = "DtpEndDate"
        Me.DtpEndDate.Size = New System.Drawing.Size(229, 24)
        Me.DtpEndDate.TabIndex = 1055
        Me.DtpEndDate.Visible = False
        '
        'Label83
        '
        Me.Label83.BackColor = System.Drawing.Color.Transparent
        Me.Label83.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label83.ForeColor = System.Drawing.Color.Blue
        Me.Label83.Location = New System.Drawing.Point(251, 6)
        Me.Label83.Name = "Label83"
        Me.Label83.Size = New System.Drawing.Size(72, 26)
        Me.Label83.TabIndex = 1053
        Me.Label83.Text = "Ref No"
        Me.Label83.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'CboDriver
        '
        Me.CboDriver.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.Suggest
        Me.CboDriver.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.CboDriver.Enabled = False
        Me.CboDriver.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CboDriver.FormattingEnabled = True
        Me.CboDriver.Location = New System.Drawing.Point(110, -215)
        Me.CboDriver.Name = "CboDriver"
        Me.CboDriver.Size = New System.Drawing.Size(393, 26)
        Me.CboDriver.TabIndex = 1052
        Me.CboDriver.Visible = False
        '
        'Label79
        '
        Me.Label79.BackColor = System.Drawing.Color.Transparent
        Me.Label79.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label79.ForeColor = System.Drawing.Color.Blue
        Me.Label79.Location = New System.Drawing.Point(10, -215)
        Me.Label79.Name = "Label79"
        Me.Label79.Size = New System.Drawing.Size(99, 26)
        Me.Label79.TabIndex = 1051
        Me.Label79.Text = "Driver "
        Me.Label79.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Label79.Visible = False
        '
        'CboVehicle
        '
        Me.CboVehicle.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.Suggest
        Me.CboVehicle.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.CboVehicle.Enabled = False
        Me.CboVehicle.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CboVehicle.FormattingEnabled = True
        Me.CboVehicle.Location = New System.Drawing.Point(333, 85)
        Me.CboVehicle.Name = "CboVehicle"
        Me.CboVehicle.Size = New System.Drawing.Size(393, 26)
        Me.CboVehicle.TabIndex = 1050
        '
        'Label27
        '
        Me.Label27.BackColor = System.Drawing.Color.Transparent
        Me.Label27.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label27.ForeColor = System.Drawing.Color.Blue
        Me.Label27.Location = New System.Drawing.Point(251, 83)
        Me.Label27.Name = "Label27"
        Me.Label27.Size = New System.Drawing.Size(63, 26)
        Me.Label27.TabIndex = 1049
        Me.Label27.Text = "VehNo"
        Me.Label27.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label34
        '
        Me.Label34.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Label34.Font = New System.Drawing.Font("Times New Roman", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label34.ForeColor = System.Drawing.Color.White
        Me.Label34.Location = New System.Drawing.Point(10, -173)
        Me.Label34.Name = "Label34"
        Me.Label34.Size = New System.Drawing.Size(506, 26)
        Me.Label34.TabIndex = 1048
        Me.Label34.Text = "ENTRY   PASS"
        Me.Label34.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.Label34.Visible = False
        '
        'MsfReport
        '
        Me.MsfReport.AllowEditing = False
        Me.MsfReport.BackColor = System.Drawing.Color.White
        Me.MsfReport.BorderStyle = C1.Win.C1FlexGrid.Util.BaseControls.BorderStyleEnum.XpThemes
        Me.MsfReport.ColumnInfo = "7,0,0,0,0,115,Columns:"
        Me.MsfReport.FocusRect = C1.Win.C1FlexGrid.FocusRectEnum.Solid
        Me.MsfReport.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.MsfReport.Location = New System.Drawing.Point(12, 157)
        Me.MsfReport.Name = "MsfReport"
        Me.MsfReport.Rows.DefaultSize = 23
        Me.MsfReport.SelectionMode = C1.Win.C1FlexGrid.SelectionModeEnum.Row
        Me.MsfReport.Size = New System.Drawing.Size(1220, 422)
        Me.MsfReport.StyleInfo = resources.GetString("MsfReport.StyleInfo")
        Me.MsfReport.TabIndex = 1063
        '
        'Label3
        '
        Me.Label3.BackColor = System.Drawing.Color.Transparent
        Me.Label3.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.ForeColor = System.Drawing.Color.Blue
        Me.Label3.Location = New System.Drawing.Point(251, 42)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(72, 26)
        Me.Label3.TabIndex = 1064
        Me.Label3.Text = "Party"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'CmbParty
        '
        Me.CmbParty.DropDownStyle = System.Windows.Forms.ComboBoxStyle.Simple
        Me.CmbParty.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CmbParty.FormattingEnabled = True
        Me.CmbParty.Location = New System.Drawing.Point(333, 45)
        Me.CmbParty.Name = "CmbParty"
        Me.CmbParty.Size = New System.Drawing.Size(393, 26)
        Me.CmbParty.TabIndex = 1065
        '
        'cmdPending
        '
        Me.cmdPending.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdPending.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.cmdPending.BackColor = System.Drawing.Color.Transparent
        Me.cmdPending.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.cmdPending.Cursor = System.Windows.Forms.Cursors.Hand
        Me.cmdPending.FlatAppearance.CheckedBackColor = System.Drawing.Color.Transparent
        Me.cmdPending.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdPending.Font = New System.Drawing.Font("Times New Roman", 12.0!, System.Drawing.FontStyle.Bold)
        Me.cmdPending.ForeColor = System.Drawing.Color.Blue
        Me.cmdPending.Location = New System.Drawing.Point(595, 125)
        Me.cmdPending.Name = "cmdPending"
        Me.cmdPending.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdPending.Size = New System.Drawing.Size(131, 26)
        Me.cmdPending.TabIndex = 1066
        Me.cmdPending.Text = "PENDING LIST"
        Me.cmdPending.UseVisualStyleBackColor = False
        '
        'TxtPictPath
        '
        Me.TxtPictPath.DropDownStyle = System.Windows.Forms.ComboBoxStyle.Simple
        Me.TxtPictPath.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtPictPath.FormattingEnabled = True
        Me.TxtPictPath.Location = New System.Drawing.Point(150, 157)
        Me.TxtPictPath.Name = "TxtPictPath"
        Me.TxtPictPath.Size = New System.Drawing.Size(364, 26)
        Me.TxtPictPath.TabIndex = 1068
        Me.TxtPictPath.Visible = False
        '
        'Label4
        '
        Me.Label4.BackColor = System.Drawing.Color.Transparent
        Me.Label4.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.ForeColor = System.Drawing.Color.Blue
        Me.Label4.Location = New System.Drawing.Point(77, 187)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(72, 26)
        Me.Label4.TabIndex = 1067
        Me.Label4.Text = "Image"
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Label4.Visible = False
        '
        'TxtRefNo
        '
        Me.TxtRefNo.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!)
        Me.TxtRefNo.Location = New System.Drawing.Point(333, 7)
        Me.TxtRefNo.Name = "TxtRefNo"
        Me.TxtRefNo.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.TxtRefNo.Size = New System.Drawing.Size(393, 24)
        Me.TxtRefNo.TabIndex = 0
        '
        'PhotoPicture
        '
        Me.PhotoPicture.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.PhotoPicture.Image = CType(resources.GetObject("PhotoPicture.Image"), System.Drawing.Image)
        Me.PhotoPicture.Location = New System.Drawing.Point(731, 7)
        Me.PhotoPicture.Name = "PhotoPicture"
        Me.PhotoPicture.Size = New System.Drawing.Size(195, 144)
        Me.PhotoPicture.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PhotoPicture.TabIndex = 1069
        Me.PhotoPicture.TabStop = False
        '
        'CmdImage
        '
        Me.CmdImage.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CmdImage.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.CmdImage.BackColor = System.Drawing.Color.Transparent
        Me.CmdImage.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.CmdImage.Cursor = System.Windows.Forms.Cursors.Hand
        Me.CmdImage.FlatAppearance.CheckedBackColor = System.Drawing.Color.Transparent
        Me.CmdImage.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.CmdImage.Font = New System.Drawing.Font("Times New Roman", 12.0!, System.Drawing.FontStyle.Bold)
        Me.CmdImage.ForeColor = System.Drawing.Color.Blue
        Me.CmdImage.Location = New System.Drawing.Point(124, 62)
        Me.CmdImage.Name = "CmdImage"
        Me.CmdImage.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CmdImage.Size = New System.Drawing.Size(112, 26)
        Me.CmdImage.TabIndex = 1070
        Me.CmdImage.Text = "IMAGE"
        Me.CmdImage.UseVisualStyleBackColor = False
        Me.CmdImage.Visible = False
        '
        'SKOpenFileDialog
        '
        Me.SKOpenFileDialog.FileName = "OpenFileDialog1"
        '
        'PhotoPicture1
        '
        Me.PhotoPicture1.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.PhotoPicture1.Image = CType(resources.GetObject("PhotoPicture1.Image"), System.Drawing.Image)
        Me.PhotoPicture1.Location = New System.Drawing.Point(731, 7)
        Me.PhotoPicture1.Name = "PhotoPicture1"
        Me.PhotoPicture1.Size = New System.Drawing.Size(195, 144)
        Me.PhotoPicture1.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PhotoPicture1.TabIndex = 1071
        Me.PhotoPicture1.TabStop = False
        Me.PhotoPicture1.Visible = False
        '
        'Panel2
        '
        Me.Panel2.BackColor = System.Drawing.Color.Transparent
        Me.Panel2.Controls.Add(Me.cmdFile)
        Me.Panel2.Controls.Add(Me.cmdSnap)
        Me.Panel2.Controls.Add(Me.cmdphotoclear)
        Me.Panel2.Controls.Add(Me.cmdCamara)
        Me.Panel2.Controls.Add(Me.cmdCloseCamara)
        Me.Panel2.Location = New System.Drawing.Point(932, 85)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(253, 66)
        Me.Panel2.TabIndex = 1072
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
        Me.cmdCloseCamara.Location = New System.Drawing.Point(37, 3)
        Me.cmdCloseCamara.Name = "cmdCloseCamara"
        Me.cmdCloseCamara.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdCloseCamara.Size = New System.Drawing.Size(35, 22)
        Me.cmdCloseCamara.TabIndex = 248
        Me.cmdCloseCamara.Text = "Stop"
        Me.cmdCloseCamara.UseVisualStyleBackColor = False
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
        Me.cmdCamara.Font = New System.Drawing.Font("Times New Roman", 12.0!, System.Drawing.FontStyle.Bold)
        Me.cmdCamara.ForeColor = System.Drawing.Color.Blue
        Me.cmdCamara.Image = CType(resources.GetObject("cmdCamara.Image"), System.Drawing.Image)
        Me.cmdCamara.Location = New System.Drawing.Point(97, 1)
        Me.cmdCamara.Name = "cmdCamara"
        Me.cmdCamara.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdCamara.Size = New System.Drawing.Size(92, 31)
        Me.cmdCamara.TabIndex = 240
        Me.cmdCamara.Text = "CAMARA"
        Me.cmdCamara.UseVisualStyleBackColor = False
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
        Me.cmdphotoclear.Font = New System.Drawing.Font("Times New Roman", 12.0!, System.Drawing.FontStyle.Bold)
        Me.cmdphotoclear.ForeColor = System.Drawing.Color.Blue
        Me.cmdphotoclear.Image = CType(resources.GetObject("cmdphotoclear.Image"), System.Drawing.Image)
        Me.cmdphotoclear.Location = New System.Drawing.Point(97, 33)
        Me.cmdphotoclear.Name = "cmdphotoclear"
        Me.cmdphotoclear.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdphotoclear.Size = New System.Drawing.Size(92, 31)
        Me.cmdphotoclear.TabIndex = 242
        Me.cmdphotoclear.Text = "CLEAR"
        Me.cmdphotoclear.UseVisualStyleBackColor = False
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
        Me.cmdSnap.Font = New System.Drawing.Font("Times New Roman", 12.0!, System.Drawing.FontStyle.Bold)
        Me.cmdSnap.ForeColor = System.Drawing.Color.Blue
        Me.cmdSnap.Image = CType(resources.GetObject("cmdSnap.Image"), System.Drawing.Image)
        Me.cmdSnap.Location = New System.Drawing.Point(5, 33)
        Me.cmdSnap.Name = "cmdSnap"
        Me.cmdSnap.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdSnap.Size = New System.Drawing.Size(89, 31)
        Me.cmdSnap.TabIndex = 241
        Me.cmdSnap.Text = "SNAP"
        Me.cmdSnap.UseVisualStyleBackColor = False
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
        Me.cmdFile.Font = New System.Drawing.Font("Times New Roman", 12.0!, System.Drawing.FontStyle.Bold)
        Me.cmdFile.ForeColor = System.Drawing.Color.Blue
        Me.cmdFile.Image = CType(resources.GetObject("cmdFile.Image"), System.Drawing.Image)
        Me.cmdFile.Location = New System.Drawing.Point(5, 1)
        Me.cmdFile.Name = "cmdFile"
        Me.cmdFile.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdFile.Size = New System.Drawing.Size(89, 31)
        Me.cmdFile.TabIndex = 250
        Me.cmdFile.Text = "FILE"
        Me.cmdFile.UseVisualStyleBackColor = False
        '
        'FrmDeliverySalesFile
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackgroundImage = My.Resources.Resources._30
        Me.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.ClientSize = New System.Drawing.Size(1244, 622)
        Me.Controls.Add(Me.PhotoPicture1)
        Me.Controls.Add(Me.CmdImage)
        Me.Controls.Add(Me.PhotoPicture)
        Me.Controls.Add(Me.TxtRefNo)
        Me.Controls.Add(Me.TxtPictPath)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.cmdPending)
        Me.Controls.Add(Me.CmbParty)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.MsfReport)
        Me.Controls.Add(Me.TxtToKM)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.TxtFrKM)
        Me.Controls.Add(Me.DtpStartTime)
        Me.Controls.Add(Me.CmdAdd)
        Me.Controls.Add(Me.CmdSave)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.DtpEndDate)
        Me.Controls.Add(Me.Label83)
        Me.Controls.Add(Me.CboDriver)
        Me.Controls.Add(Me.Label79)
        Me.Controls.Add(Me.CboVehicle)
        Me.Controls.Add(Me.Label27)
        Me.Controls.Add(Me.Label34)
        Me.Controls.Add(Me.Panel2)
        Me.DoubleBuffered = True
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.Name = "FrmDeliverySalesFile"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "DELIVERY SALES FILE"
        CType(Me.MsfReport, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PhotoPicture, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PhotoPicture1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel2.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents TxtToKM As System.Windows.Forms.ComboBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents TxtFrKM As System.Windows.Forms.ComboBox
    Friend WithEvents DtpStartTime As System.Windows.Forms.DateTimePicker
    Public WithEvents CmdAdd As System.Windows.Forms.Button
    Public WithEvents CmdSave As System.Windows.Forms.Button
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents DtpEndDate As System.Windows.Forms.DateTimePicker
    Friend WithEvents Label83 As System.Windows.Forms.Label
    Friend WithEvents CboDriver As System.Windows.Forms.ComboBox
    Friend WithEvents Label79 As System.Windows.Forms.Label
    Friend WithEvents CboVehicle As System.Windows.Forms.ComboBox
    Friend WithEvents Label27 As System.Windows.Forms.Label
    Friend WithEvents Label34 As System.Windows.Forms.Label
    Friend WithEvents MsfReport As C1.Win.C1FlexGrid.C1FlexGrid
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents CmbParty As System.Windows.Forms.ComboBox
    Public WithEvents cmdPending As System.Windows.Forms.Button
    Friend WithEvents TxtPictPath As System.Windows.Forms.ComboBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents TxtRefNo As System.Windows.Forms.TextBox
    Friend WithEvents PhotoPicture As System.Windows.Forms.PictureBox
    Public WithEvents CmdImage As System.Windows.Forms.Button
    Friend WithEvents SKOpenFileDialog As System.Windows.Forms.OpenFileDialog
    Friend WithEvents SKSaveFileDialog As System.Windows.Forms.SaveFileDialog
    Friend WithEvents PhotoPicture1 As System.Windows.Forms.PictureBox
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Public WithEvents cmdCloseCamara As System.Windows.Forms.Button
    Public WithEvents cmdFile As System.Windows.Forms.Button
    Public WithEvents cmdSnap As System.Windows.Forms.Button
    Public WithEvents cmdphotoclear As System.Windows.Forms.Button
    Public WithEvents cmdCamara As System.Windows.Forms.Button
End Class
