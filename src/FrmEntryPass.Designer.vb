<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmEntryPass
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FrmEntryPass))
        Me.Label34 = New System.Windows.Forms.Label
        Me.CboDriver = New System.Windows.Forms.ComboBox
        Me.Label79 = New System.Windows.Forms.Label
        Me.CboVehicle = New System.Windows.Forms.ComboBox
        Me.Label27 = New System.Windows.Forms.Label
        Me.TxtRefNo = New System.Windows.Forms.ComboBox
        Me.Label83 = New System.Windows.Forms.Label
        Me.DtpEndDate = New System.Windows.Forms.DateTimePicker
        Me.Label1 = New System.Windows.Forms.Label
        Me.CmdAdd = New System.Windows.Forms.Button
        Me.CmdSave = New System.Windows.Forms.Button
        Me.DtpStartTime = New System.Windows.Forms.DateTimePicker
        Me.TxtFrKM = New System.Windows.Forms.ComboBox
        Me.Label2 = New System.Windows.Forms.Label
        Me.TxtToKM = New System.Windows.Forms.ComboBox
        Me.SuspendLayout()
        '
        'Label34
        '
        Me.Label34.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Label34.Font = New System.Drawing.Font("Times New Roman", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label34.ForeColor = System.Drawing.Color.White
        Me.Label34.Location = New System.Drawing.Point(-1, 3)
        Me.Label34.Name = "Label34"
        Me.Label34.Size = New System.Drawing.Size(506, 26)
        Me.Label34.TabIndex = 758
        Me.Label34.Text = "ENTRY   PASS"
        Me.Label34.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'CboDriver
        '
        Me.CboDriver.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.Suggest
        Me.CboDriver.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.CboDriver.Enabled = False
        Me.CboDriver.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CboDriver.FormattingEnabled = True
        Me.CboDriver.Location = New System.Drawing.Point(99, -39)
        Me.CboDriver.Name = "CboDriver"
        Me.CboDriver.Size = New System.Drawing.Size(393, 26)
        Me.CboDriver.TabIndex = 1030
        '
        'Label79
        '
        Me.Label79.BackColor = System.Drawing.Color.Transparent
        Me.Label79.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label79.ForeColor = System.Drawing.Color.Blue
        Me.Label79.Location = New System.Drawing.Point(-1, -39)
        Me.Label79.Name = "Label79"
        Me.Label79.Size = New System.Drawing.Size(99, 26)
        Me.Label79.TabIndex = 1029
        Me.Label79.Text = "Driver "
        Me.Label79.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'CboVehicle
        '
        Me.CboVehicle.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.Suggest
        Me.CboVehicle.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.CboVehicle.Enabled = False
        Me.CboVehicle.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CboVehicle.FormattingEnabled = True
        Me.CboVehicle.Location = New System.Drawing.Point(99, 90)
        Me.CboVehicle.Name = "CboVehicle"
        Me.CboVehicle.Size = New System.Drawing.Size(393, 26)
        Me.CboVehicle.TabIndex = 1028
        '
        'Label27
        '
        Me.Label27.BackColor = System.Drawing.Color.Transparent
        Me.Label27.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label27.ForeColor = System.Drawing.Color.Blue
        Me.Label27.Location = New System.Drawing.Point(-1, 90)
        Me.Label27.Name = "Label27"
        Me.Label27.Size = New System.Drawing.Size(63, 26)
        Me.Label27.TabIndex = 1027
        Me.Label27.Text = "VehNo"
        Me.Label27.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'TxtRefNo
        '
        Me.TxtRefNo.DropDownStyle = System.Windows.Forms.ComboBoxStyle.Simple
        Me.TxtRefNo.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtRefNo.FormattingEnabled = True
        Me.TxtRefNo.Location = New System.Drawing.Point(99, 40)
        Me.TxtRefNo.Name = "TxtRefNo"
        Me.TxtRefNo.Size = New System.Drawing.Size(393, 26)
        Me.TxtRefNo.TabIndex = 1037
        '
        'Label83
        '
        Me.Label83.BackColor = System.Drawing.Color.Transparent
        Me.Label83.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label83.ForeColor = System.Drawing.Color.Blue
        Me.Label83.Location = New System.Drawing.Point(-1, 40)
        Me.Label83.Name = "Label83"
        Me.Label83.Size = New System.Drawing.Size(72, 26)
        Me.Label83.TabIndex = 1036
        Me.Label83.Text = "Ref No"
        Me.Label83.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'DtpEndDate
        '
        Me.DtpEndDate.CustomFormat = "dd/MMM/yyyy"
        Me.DtpEndDate.Enabled = False
        Me.DtpEndDate.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!)
        Me.DtpEndDate.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.DtpEndDate.Location = New System.Drawing.Point(99, 140)
        Me.DtpEndDate.Name = "DtpEndDate"
        Me.DtpEndDate.Size = New System.Drawing.Size(229, 24)
        Me.DtpEndDate.TabIndex = 1040
        '
        'Label1
        '
        Me.Label1.BackColor = System.Drawing.Color.Transparent
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.ForeColor = System.Drawing.Color.Blue
        Me.Label1.Location = New System.Drawing.Point(-1, 139)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(99, 26)
        Me.Label1.TabIndex = 1041
        Me.Label1.Text = "Entry Time"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'CmdAdd
        '
        Me.CmdAdd.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or (System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right)), System.Windows.Forms.AnchorStyles)
        Me.CmdAdd.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.CmdAdd.BackColor = System.Drawing.Color.Transparent
        Me.CmdAdd.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.CmdAdd.Cursor = System.Windows.Forms.Cursors.Hand
        Me.CmdAdd.FlatAppearance.CheckedBackColor = System.Drawing.Color.Transparent
        Me.CmdAdd.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.CmdAdd.Font = New System.Drawing.Font("Times New Roman", 12.0!, System.Drawing.FontStyle.Bold)
        Me.CmdAdd.ForeColor = System.Drawing.Color.Blue
        Me.CmdAdd.Location = New System.Drawing.Point(244, 188)
        Me.CmdAdd.Name = "CmdAdd"
        Me.CmdAdd.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CmdAdd.Size = New System.Drawing.Size(84, 26)
        Me.CmdAdd.TabIndex = 1042
        Me.CmdAdd.Text = "CANCEL"
        Me.CmdAdd.UseVisualStyleBackColor = False
        '
        'CmdSave
        '
        Me.CmdSave.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or (System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right)), System.Windows.Forms.AnchorStyles)
        Me.CmdSave.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.CmdSave.BackColor = System.Drawing.Color.Transparent
        Me.CmdSave.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.CmdSave.Cursor = System.Windows.Forms.Cursors.Hand
        Me.CmdSave.FlatAppearance.CheckedBackColor = System.Drawing.Color.Transparent
        Me.CmdSave.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.CmdSave.Font = New System.Drawing.Font("Times New Roman", 12.0!, System.Drawing.FontStyle.Bold)
        Me.CmdSave.ForeColor = System.Drawing.Color.Blue
        Me.CmdSave.Location = New System.Drawing.Point(174, 188)
        Me.CmdSave.Name = "CmdSave"
        Me.CmdSave.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CmdSave.Size = New System.Drawing.Size(64, 26)
        Me.CmdSave.TabIndex = 1043
        Me.CmdSave.Text = "OK"
        Me.CmdSave.UseVisualStyleBackColor = False
        '
        'DtpStartTime
        '
        Me.DtpStartTime.CustomFormat = "dd/MMM/yyyy"
        Me.DtpStartTime.Enabled = False
        Me.DtpStartTime.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!)
        Me.DtpStartTime.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.DtpStartTime.Location = New System.Drawing.Point(-14, 119)
        Me.DtpStartTime.Name = "DtpStartTime"
        Me.DtpStartTime.Size = New System.Drawing.Size(133, 24)
        Me.DtpStartTime.TabIndex = 1044
        Me.DtpStartTime.Visible = False
        '
        'TxtFrKM
        '
        Me.TxtFrKM.DropDownStyle = System.Windows.Forms.ComboBoxStyle.Simple
        Me.TxtFrKM.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtFrKM.FormattingEnabled = True
        Me.TxtFrKM.Location = New System.Drawing.Point(12, 108)
        Me.TxtFrKM.Name = "TxtFrKM"
        Me.TxtFrKM.Size = New System.Drawing.Size(107, 26)
        Me.TxtFrKM.TabIndex = 1045
        Me.TxtFrKM.Visible = False
        '
        'Label2
        '
        Me.Label2.BackColor = System.Drawing.Color.Transparent
        Me.Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.ForeColor = System.Drawing.Color.Blue
        Me.Label2.Location = New System.Drawing.Point(334, 139)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(34, 26)
        Me.Label2.TabIndex = 1046
        Me.Label2.Text = "KM"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'TxtToKM
        '
        Me.TxtToKM.DropDownStyle = System.Windows.Forms.ComboBoxStyle.Simple
        Me.TxtToKM.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtToKM.FormattingEnabled = True
        Me.TxtToKM.Location = New System.Drawing.Point(379, 139)
        Me.TxtToKM.Name = "TxtToKM"
        Me.TxtToKM.Size = New System.Drawing.Size(113, 26)
        Me.TxtToKM.TabIndex = 1047
        '
        'FrmEntryPass
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackgroundImage = My.Resources.Resources._30
        Me.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.ClientSize = New System.Drawing.Size(504, 236)
        Me.Controls.Add(Me.TxtToKM)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.TxtFrKM)
        Me.Controls.Add(Me.DtpStartTime)
        Me.Controls.Add(Me.CmdAdd)
        Me.Controls.Add(Me.CmdSave)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.DtpEndDate)
        Me.Controls.Add(Me.TxtRefNo)
        Me.Controls.Add(Me.Label83)
        Me.Controls.Add(Me.CboDriver)
        Me.Controls.Add(Me.Label79)
        Me.Controls.Add(Me.CboVehicle)
        Me.Controls.Add(Me.Label27)
        Me.Controls.Add(Me.Label34)
        Me.DoubleBuffered = True
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.Name = "FrmEntryPass"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "ENTRY PASS"
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents Label34 As System.Windows.Forms.Label
    Friend WithEvents CboDriver As System.Windows.Forms.ComboBox
    Friend WithEvents Label79 As System.Windows.Forms.Label
    Friend WithEvents CboVehicle As System.Windows.Forms.ComboBox
    Friend WithEvents Label27 As System.Windows.Forms.Label
    Friend WithEvents TxtRefNo As System.Windows.Forms.ComboBox
    Friend WithEvents Label83 As System.Windows.Forms.Label
    Friend WithEvents DtpEndDate As System.Windows.Forms.DateTimePicker
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Public WithEvents CmdAdd As System.Windows.Forms.Button
    Public WithEvents CmdSave As System.Windows.Forms.Button
    Friend WithEvents DtpStartTime As System.Windows.Forms.DateTimePicker
    Friend WithEvents TxtFrKM As System.Windows.Forms.ComboBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents TxtToKM As System.Windows.Forms.ComboBox
End Class
