<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmOTPSettings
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FrmOTPSettings))
        Me.ChkSalesOTP = New System.Windows.Forms.CheckBox()
        Me.ChkPaymentOTP = New System.Windows.Forms.CheckBox()
        Me.CmdSave = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'ChkSalesOTP
        '
        Me.ChkSalesOTP.AutoSize = True
        Me.ChkSalesOTP.BackColor = System.Drawing.Color.Transparent
        Me.ChkSalesOTP.Font = New System.Drawing.Font("Times New Roman", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ChkSalesOTP.ForeColor = System.Drawing.Color.Blue
        Me.ChkSalesOTP.Location = New System.Drawing.Point(53, 64)
        Me.ChkSalesOTP.Name = "ChkSalesOTP"
        Me.ChkSalesOTP.Size = New System.Drawing.Size(128, 25)
        Me.ChkSalesOTP.TabIndex = 0
        Me.ChkSalesOTP.Text = "SALES OTP"
        Me.ChkSalesOTP.UseVisualStyleBackColor = False
        '
        'ChkPaymentOTP
        '
        Me.ChkPaymentOTP.AutoSize = True
        Me.ChkPaymentOTP.BackColor = System.Drawing.Color.Transparent
        Me.ChkPaymentOTP.Font = New System.Drawing.Font("Times New Roman", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ChkPaymentOTP.ForeColor = System.Drawing.Color.Blue
        Me.ChkPaymentOTP.Location = New System.Drawing.Point(53, 121)
        Me.ChkPaymentOTP.Name = "ChkPaymentOTP"
        Me.ChkPaymentOTP.Size = New System.Drawing.Size(156, 25)
        Me.ChkPaymentOTP.TabIndex = 1
        Me.ChkPaymentOTP.Text = "PAYMENT OTP"
        Me.ChkPaymentOTP.UseVisualStyleBackColor = False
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
        Me.CmdSave.Location = New System.Drawing.Point(80, 219)
        Me.CmdSave.Name = "CmdSave"
        Me.CmdSave.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CmdSave.Size = New System.Drawing.Size(103, 26)
        Me.CmdSave.TabIndex = 42
        Me.CmdSave.Text = "SAVE"
        Me.CmdSave.UseVisualStyleBackColor = False
        '
        'FrmOTPSettings
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackgroundImage = CType(My.Resources.Resources._30, System.Drawing.Image)
        Me.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.ClientSize = New System.Drawing.Size(284, 262)
        Me.Controls.Add(Me.CmdSave)
        Me.Controls.Add(Me.ChkPaymentOTP)
        Me.Controls.Add(Me.ChkSalesOTP)
        Me.DoubleBuffered = True
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.Name = "FrmOTPSettings"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "OTP SETTINGS"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents ChkSalesOTP As System.Windows.Forms.CheckBox
    Friend WithEvents ChkPaymentOTP As System.Windows.Forms.CheckBox
    Public WithEvents CmdSave As System.Windows.Forms.Button
End Class
