<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmStatement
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FrmStatement))
        Me.CmbParty = New System.Windows.Forms.ComboBox()
        Me.MsfReport = New C1.Win.C1FlexGrid.C1FlexGrid()
        Me.CmdExit = New System.Windows.Forms.Button()
        Me.CmdView = New System.Windows.Forms.Button()
        Me.Label74 = New System.Windows.Forms.Label()
        Me.Label73 = New System.Windows.Forms.Label()
        Me.DtpToDate = New System.Windows.Forms.DateTimePicker()
        Me.DtpFrDate = New System.Windows.Forms.DateTimePicker()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.CboMeterial = New System.Windows.Forms.ComboBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Button1 = New System.Windows.Forms.Button()
        Me.PhotoPicture = New System.Windows.Forms.PictureBox()
        Me.TxtPictPath = New System.Windows.Forms.ComboBox()
        Me.SKPrint = New System.Drawing.Printing.PrintDocument()
        Me.SKPrintDialog = New System.Windows.Forms.PrintDialog()
        Me.SKSaveFileDialog = New System.Windows.Forms.SaveFileDialog()
        Me.cmdZoom = New System.Windows.Forms.Button()
        Me.CmdNormal = New System.Windows.Forms.Button()
        Me.Timer1 = New System.Windows.Forms.Timer(Me.components)
        Me.LblStaffName = New System.Windows.Forms.Label()
        Me.LblScanedBy = New System.Windows.Forms.Label()
        Me.LblEditReason = New System.Windows.Forms.Label()
        Me.LblManualBill = New System.Windows.Forms.Label()
        CType(Me.MsfReport, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PhotoPicture, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'CmbParty
        '
        Me.CmbParty.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.CmbParty.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CmbParty.FormattingEnabled = True
        Me.CmbParty.Location = New System.Drawing.Point(118, 9)
        Me.CmbParty.Name = "CmbParty"
        Me.CmbParty.Size = New System.Drawing.Size(438, 24)
        Me.CmbParty.TabIndex = 704
        '
        'MsfReport
        '
        Me.MsfReport.AllowEditing = False
        Me.MsfReport.BackColor = System.Drawing.Color.White
        Me.MsfReport.BorderStyle = C1.Win.C1FlexGrid.Util.BaseControls.BorderStyleEnum.XpThemes
        Me.MsfReport.ColumnInfo = "7,0,0,0,0,95,Columns:"
        Me.MsfReport.FocusRect = C1.Win.C1FlexGrid.FocusRectEnum.Solid
        Me.MsfReport.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.MsfReport.Location = New System.Drawing.Point(12, 176)
        Me.MsfReport.Name = "MsfReport"
        Me.MsfReport.Rows.DefaultSize = 19
        Me.MsfReport.SelectionMode = C1.Win.C1FlexGrid.SelectionModeEnum.Row
        Me.MsfReport.Size = New System.Drawing.Size(1220, 406)
        Me.MsfReport.StyleInfo = resources.GetString("MsfReport.StyleInfo")
        Me.MsfReport.TabIndex = 709
        '
        'CmdExit
        '
        Me.CmdExit.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CmdExit.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.CmdExit.BackColor = System.Drawing.Color.Transparent
        Me.CmdExit.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.CmdExit.Cursor = System.Windows.Forms.Cursors.Hand
        Me.CmdExit.FlatAppearance.CheckedBackColor = System.Drawing.Color.Transparent
        Me.CmdExit.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.CmdExit.Font = New System.Drawing.Font("Times New Roman", 12.0!, System.Drawing.FontStyle.Bold)
        Me.CmdExit.ForeColor = System.Drawing.Color.Blue
        Me.CmdExit.Location = New System.Drawing.Point(249, 198)
        Me.CmdExit.Name = "CmdExit"
        Me.CmdExit.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CmdExit.Size = New System.Drawing.Size(127, 32)
        Me.CmdExit.TabIndex = 708
        Me.CmdExit.Text = "E&XIT"
        Me.CmdExit.UseVisualStyleBackColor = False
        Me.CmdExit.Visible = False
        '
        'CmdView
        '
        Me.CmdView.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CmdView.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.CmdView.BackColor = System.Drawing.Color.Transparent
        Me.CmdView.BackgroundImage = CType(resources.GetObject("CmdView.BackgroundImage"), System.Drawing.Image)
        Me.CmdView.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.CmdView.Cursor = System.Windows.Forms.Cursors.Hand
        Me.CmdView.FlatAppearance.BorderSize = 0
        Me.CmdView.FlatAppearance.CheckedBackColor = System.Drawing.Color.Transparent
        Me.CmdView.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.CmdView.Font = New System.Drawing.Font("Times New Roman", 18.0!, System.Drawing.FontStyle.Bold)
        Me.CmdView.ForeColor = System.Drawing.Color.Blue
        Me.CmdView.Location = New System.Drawing.Point(118, 122)
        Me.CmdView.Name = "CmdView"
        Me.CmdView.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CmdView.Size = New System.Drawing.Size(168, 44)
        Me.CmdView.TabIndex = 707
        Me.CmdView.Text = "View"
        Me.CmdView.UseVisualStyleBackColor = False
        '
        'Label74
        '
        Me.Label74.BackColor = System.Drawing.Color.Transparent
        Me.Label74.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label74.ForeColor = System.Drawing.Color.Blue
        Me.Label74.Location = New System.Drawing.Point(287, 83)
        Me.Label74.Name = "Label74"
        Me.Label74.Size = New System.Drawing.Size(99, 26)
        Me.Label74.TabIndex = 711
        Me.Label74.Text = "ToDate"
        Me.Label74.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label73
        '
        Me.Label73.BackColor = System.Drawing.Color.Transparent
        Me.Label73.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label73.ForeColor = System.Drawing.Color.Blue
        Me.Label73.Location = New System.Drawing.Point(12, 83)
        Me.Label73.Name = "Label73"
        Me.Label73.Size = New System.Drawing.Size(103, 26)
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
        Me.DtpToDate.Location = New System.Drawing.Point(387, 83)
        Me.DtpToDate.Name = "DtpToDate"
        Me.DtpToDate.Size = New System.Drawing.Size(168, 26)
        Me.DtpToDate.TabIndex = 706
        '
        'DtpFrDate
        '
        Me.DtpFrDate.CalendarTitleForeColor = System.Drawing.SystemColors.Window
        Me.DtpFrDate.CustomFormat = "dd/MMM/yyyy"
        Me.DtpFrDate.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DtpFrDate.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.DtpFrDate.Location = New System.Drawing.Point(118, 83)
        Me.DtpFrDate.Name = "DtpFrDate"
        Me.DtpFrDate.Size = New System.Drawing.Size(168, 26)
        Me.DtpFrDate.TabIndex = 705
        '
        'Label1
        '
        Me.Label1.BackColor = System.Drawing.Color.Transparent
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.ForeColor = System.Drawing.Color.Blue
        Me.Label1.Location = New System.Drawing.Point(12, 8)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(103, 26)
        Me.Label1.TabIndex = 712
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
        Me.CboMeterial.Location = New System.Drawing.Point(118, 46)
        Me.CboMeterial.Name = "CboMeterial"
        Me.CboMeterial.Size = New System.Drawing.Size(438, 24)
        Me.CboMeterial.TabIndex = 713
        '
        'Label2
        '
        Me.Label2.BackColor = System.Drawing.Color.Transparent
        Me.Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.ForeColor = System.Drawing.Color.Blue
        Me.Label2.Location = New System.Drawing.Point(12, 45)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(103, 26)
        Me.Label2.TabIndex = 714
        Me.Label2.Text = "Meterial"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Button1
        '
        Me.Button1.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Button1.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.Button1.BackColor = System.Drawing.Color.Transparent
        Me.Button1.BackgroundImage = My.Resources.Resources.index
        Me.Button1.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.Button1.Cursor = System.Windows.Forms.Cursors.Hand
        Me.Button1.FlatAppearance.BorderSize = 0
        Me.Button1.FlatAppearance.CheckedBackColor = System.Drawing.Color.Transparent
        Me.Button1.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Button1.Font = New System.Drawing.Font("Times New Roman", 18.0!, System.Drawing.FontStyle.Bold)
        Me.Button1.ForeColor = System.Drawing.Color.Blue
        Me.Button1.Location = New System.Drawing.Point(292, 123)
        Me.Button1.Name = "Button1"
        Me.Button1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Button1.Size = New System.Drawing.Size(263, 44)
        Me.Button1.TabIndex = 715
        Me.Button1.Text = "Delivery Slip Print"
        Me.Button1.UseVisualStyleBackColor = False
        '
        'PhotoPicture
        '
        Me.PhotoPicture.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.PhotoPicture.Image = CType(resources.GetObject("PhotoPicture.Image"), System.Drawing.Image)
        Me.PhotoPicture.Location = New System.Drawing.Point(562, 9)
        Me.PhotoPicture.Name = "PhotoPicture"
        Me.PhotoPicture.Size = New System.Drawing.Size(423, 161)
        Me.PhotoPicture.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PhotoPicture.TabIndex = 1070
        Me.PhotoPicture.TabStop = False
        '
        'TxtPictPath
        '
        Me.TxtPictPath.DropDownStyle = System.Windows.Forms.ComboBoxStyle.Simple
        Me.TxtPictPath.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtPictPath.FormattingEnabled = True
        Me.TxtPictPath.Location = New System.Drawing.Point(440, 298)
        Me.TxtPictPath.Name = "TxtPictPath"
        Me.TxtPictPath.Size = New System.Drawing.Size(364, 26)
        Me.TxtPictPath.TabIndex = 1071
        Me.TxtPictPath.Visible = False
        '
        'SKPrintDialog
        '
        Me.SKPrintDialog.UseEXDialog = True
        '
        'cmdZoom
        '
        Me.cmdZoom.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdZoom.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.cmdZoom.BackColor = System.Drawing.Color.Transparent
        Me.cmdZoom.BackgroundImage = CType(resources.GetObject("cmdZoom.BackgroundImage"), System.Drawing.Image)
        Me.cmdZoom.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.cmdZoom.Cursor = System.Windows.Forms.Cursors.Hand
        Me.cmdZoom.FlatAppearance.BorderSize = 0
        Me.cmdZoom.FlatAppearance.CheckedBackColor = System.Drawing.Color.Transparent
        Me.cmdZoom.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdZoom.Font = New System.Drawing.Font("Times New Roman", 14.0!, System.Drawing.FontStyle.Bold)
        Me.cmdZoom.ForeColor = System.Drawing.Color.Blue
        Me.cmdZoom.Location = New System.Drawing.Point(991, 135)
        Me.cmdZoom.Name = "cmdZoom"
        Me.cmdZoom.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdZoom.Size = New System.Drawing.Size(118, 32)
        Me.cmdZoom.TabIndex = 1072
        Me.cmdZoom.Text = "ZOOM"
        Me.cmdZoom.UseVisualStyleBackColor = False
        '
        'CmdNormal
        '
        Me.CmdNormal.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CmdNormal.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.CmdNormal.BackColor = System.Drawing.Color.Transparent
        Me.CmdNormal.BackgroundImage = CType(resources.GetObject("CmdNormal.BackgroundImage"), System.Drawing.Image)
        Me.CmdNormal.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.CmdNormal.Cursor = System.Windows.Forms.Cursors.Hand
        Me.CmdNormal.FlatAppearance.BorderSize = 0
        Me.CmdNormal.FlatAppearance.CheckedBackColor = System.Drawing.Color.Transparent
        Me.CmdNormal.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.CmdNormal.Font = New System.Drawing.Font("Times New Roman", 14.0!, System.Drawing.FontStyle.Bold)
        Me.CmdNormal.ForeColor = System.Drawing.Color.Blue
        Me.CmdNormal.Location = New System.Drawing.Point(1114, 135)
        Me.CmdNormal.Name = "CmdNormal"
        Me.CmdNormal.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CmdNormal.Size = New System.Drawing.Size(118, 32)
        Me.CmdNormal.TabIndex = 1073
        Me.CmdNormal.Text = "NORMAL"
        Me.CmdNormal.UseVisualStyleBackColor = False
        '
        'Timer1
        '
        Me.Timer1.Enabled = True
        '
        'LblStaffName
        '
        Me.LblStaffName.BackColor = System.Drawing.Color.Transparent
        Me.LblStaffName.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LblStaffName.ForeColor = System.Drawing.Color.Blue
        Me.LblStaffName.Location = New System.Drawing.Point(987, 4)
        Me.LblStaffName.Name = "LblStaffName"
        Me.LblStaffName.Size = New System.Drawing.Size(254, 26)
        Me.LblStaffName.TabIndex = 1074
        Me.LblStaffName.Text = "Billed    By :"
        Me.LblStaffName.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'LblScanedBy
        '
        Me.LblScanedBy.BackColor = System.Drawing.Color.Transparent
        Me.LblScanedBy.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LblScanedBy.ForeColor = System.Drawing.Color.Blue
        Me.LblScanedBy.Location = New System.Drawing.Point(987, 34)
        Me.LblScanedBy.Name = "LblScanedBy"
        Me.LblScanedBy.Size = New System.Drawing.Size(254, 26)
        Me.LblScanedBy.TabIndex = 1075
        Me.LblScanedBy.Text = "Scaned By :"
        Me.LblScanedBy.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'LblEditReason
        '
        Me.LblEditReason.BackColor = System.Drawing.Color.Transparent
        Me.LblEditReason.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LblEditReason.ForeColor = System.Drawing.Color.Blue
        Me.LblEditReason.Location = New System.Drawing.Point(988, 97)
        Me.LblEditReason.Name = "LblEditReason"
        Me.LblEditReason.Size = New System.Drawing.Size(254, 34)
        Me.LblEditReason.TabIndex = 1077
        '
        'LblManualBill
        '
        Me.LblManualBill.BackColor = System.Drawing.Color.Transparent
        Me.LblManualBill.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LblManualBill.ForeColor = System.Drawing.Color.Blue
        Me.LblManualBill.Location = New System.Drawing.Point(988, 65)
        Me.LblManualBill.Name = "LblManualBill"
        Me.LblManualBill.Size = New System.Drawing.Size(254, 34)
        Me.LblManualBill.TabIndex = 1076
        '
        'FrmStatement
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackgroundImage = My.Resources.Resources._30
        Me.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.ClientSize = New System.Drawing.Size(1244, 622)
        Me.Controls.Add(Me.LblEditReason)
        Me.Controls.Add(Me.LblManualBill)
        Me.Controls.Add(Me.PhotoPicture)
        Me.Controls.Add(Me.LblScanedBy)
        Me.Controls.Add(Me.LblStaffName)
        Me.Controls.Add(Me.CmdNormal)
        Me.Controls.Add(Me.cmdZoom)
        Me.Controls.Add(Me.Button1)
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
        Me.Controls.Add(Me.TxtPictPath)
        Me.DoubleBuffered = True
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.Name = "FrmStatement"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "FrmStatement"
        CType(Me.MsfReport, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PhotoPicture, System.ComponentModel.ISupportInitialize).EndInit()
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
    Friend WithEvents CboMeterial As System.Windows.Forms.ComboBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Public WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents PhotoPicture As System.Windows.Forms.PictureBox
    Friend WithEvents TxtPictPath As System.Windows.Forms.ComboBox
    Friend WithEvents SKPrint As System.Drawing.Printing.PrintDocument
    Friend WithEvents SKPrintDialog As System.Windows.Forms.PrintDialog
    Friend WithEvents SKSaveFileDialog As System.Windows.Forms.SaveFileDialog
    Public WithEvents cmdZoom As System.Windows.Forms.Button
    Public WithEvents CmdNormal As System.Windows.Forms.Button
    Friend WithEvents Timer1 As System.Windows.Forms.Timer
    Friend WithEvents LblStaffName As System.Windows.Forms.Label
    Friend WithEvents LblScanedBy As System.Windows.Forms.Label
    Friend WithEvents LblEditReason As System.Windows.Forms.Label
    Friend WithEvents LblManualBill As System.Windows.Forms.Label
End Class
