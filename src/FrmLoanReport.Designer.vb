<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmLoanReport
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
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FrmLoanReport))
        Me.Label9 = New System.Windows.Forms.Label
        Me.CmbParty = New System.Windows.Forms.ComboBox
        Me.CboSubProduct = New System.Windows.Forms.ComboBox
        Me.LblSo = New System.Windows.Forms.Label
        Me.CboAgreementNo = New System.Windows.Forms.ComboBox
        Me.Label23 = New System.Windows.Forms.Label
        Me.CmdView = New System.Windows.Forms.Button
        Me.CmdExit = New System.Windows.Forms.Button
        Me.Msf = New C1.Win.C1FlexGrid.C1FlexGrid
        Me.SkTimer = New System.Windows.Forms.Timer(Me.components)
        Me.LstName = New System.Windows.Forms.ListView
        Me.Label1 = New System.Windows.Forms.Label
        Me.TxtInterestPer = New System.Windows.Forms.TextBox
        CType(Me.Msf, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.BackColor = System.Drawing.Color.Transparent
        Me.Label9.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label9.ForeColor = System.Drawing.Color.Blue
        Me.Label9.Location = New System.Drawing.Point(12, 120)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(77, 13)
        Me.Label9.TabIndex = 175
        Me.Label9.Text = "PARTY NAME"
        '
        'CmbParty
        '
        Me.CmbParty.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.CmbParty.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CmbParty.FormattingEnabled = True
        Me.CmbParty.Location = New System.Drawing.Point(107, 115)
        Me.CmbParty.Name = "CmbParty"
        Me.CmbParty.Size = New System.Drawing.Size(471, 23)
        Me.CmbParty.Sorted = True
        Me.CmbParty.TabIndex = 174
        '
        'CboSubProduct
        '
        Me.CboSubProduct.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.CboSubProduct.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CboSubProduct.FormattingEnabled = True
        Me.CboSubProduct.Location = New System.Drawing.Point(107, 64)
        Me.CboSubProduct.Name = "CboSubProduct"
        Me.CboSubProduct.Size = New System.Drawing.Size(471, 23)
        Me.CboSubProduct.Sorted = True
        Me.CboSubProduct.TabIndex = 235
        '
        'LblSo
        '
        Me.LblSo.AutoSize = True
        Me.LblSo.BackColor = System.Drawing.Color.Transparent
        Me.LblSo.Cursor = System.Windows.Forms.Cursors.WaitCursor
        Me.LblSo.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LblSo.ForeColor = System.Drawing.Color.Blue
        Me.LblSo.Location = New System.Drawing.Point(12, 68)
        Me.LblSo.Name = "LblSo"
        Me.LblSo.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LblSo.Size = New System.Drawing.Size(42, 15)
        Me.LblSo.TabIndex = 236
        Me.LblSo.Text = "NAME"
        '
        'CboAgreementNo
        '
        Me.CboAgreementNo.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.CboAgreementNo.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CboAgreementNo.FormattingEnabled = True
        Me.CboAgreementNo.Location = New System.Drawing.Point(107, 12)
        Me.CboAgreementNo.Name = "CboAgreementNo"
        Me.CboAgreementNo.Size = New System.Drawing.Size(471, 23)
        Me.CboAgreementNo.TabIndex = 355
        '
        'Label23
        '
        Me.Label23.AutoSize = True
        Me.Label23.BackColor = System.Drawing.Color.Transparent
        Me.Label23.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label23.ForeColor = System.Drawing.Color.Blue
        Me.Label23.Location = New System.Drawing.Point(12, 17)
        Me.Label23.Name = "Label23"
        Me.Label23.Size = New System.Drawing.Size(55, 13)
        Me.Label23.TabIndex = 356
        Me.Label23.Text = "LOAN NO"
        '
        'CmdView
        '
        Me.CmdView.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.CmdView.AutoEllipsis = True
        Me.CmdView.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.CmdView.BackColor = System.Drawing.Color.Transparent
        Me.CmdView.BackgroundImage = CType(resources.GetObject("CmdView.BackgroundImage"), System.Drawing.Image)
        Me.CmdView.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.CmdView.Cursor = System.Windows.Forms.Cursors.Default
        Me.CmdView.FlatAppearance.BorderColor = System.Drawing.Color.DeepSkyBlue
        Me.CmdView.FlatAppearance.CheckedBackColor = System.Drawing.Color.Transparent
        Me.CmdView.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.CmdView.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CmdView.ForeColor = System.Drawing.Color.Blue
        Me.CmdView.Image = CType(resources.GetObject("CmdView.Image"), System.Drawing.Image)
        Me.CmdView.Location = New System.Drawing.Point(249, 166)
        Me.CmdView.Name = "CmdView"
        Me.CmdView.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CmdView.Size = New System.Drawing.Size(81, 25)
        Me.CmdView.TabIndex = 357
        Me.CmdView.Text = "&VIEW"
        Me.CmdView.UseVisualStyleBackColor = False
        '
        'CmdExit
        '
        Me.CmdExit.Cursor = System.Windows.Forms.Cursors.Default
        Me.CmdExit.FlatAppearance.BorderColor = System.Drawing.Color.DeepSkyBlue
        Me.CmdExit.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.CmdExit.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CmdExit.ForeColor = System.Drawing.Color.Blue
        Me.CmdExit.Image = CType(resources.GetObject("CmdExit.Image"), System.Drawing.Image)
        Me.CmdExit.Location = New System.Drawing.Point(334, 166)
        Me.CmdExit.Name = "CmdExit"
        Me.CmdExit.Size = New System.Drawing.Size(81, 25)
        Me.CmdExit.TabIndex = 358
        Me.CmdExit.Text = "E&XIT"
        Me.CmdExit.UseVisualStyleBackColor = True
        '
        'Msf
        '
        Me.Msf.AllowEditing = False
        Me.Msf.BackColor = System.Drawing.Color.White
        Me.Msf.ColumnInfo = "7,0,0,0,0,105,Columns:"
        Me.Msf.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Msf.Location = New System.Drawing.Point(12, 199)
        Me.Msf.Name = "Msf"
        Me.Msf.Rows.DefaultSize = 21
        Me.Msf.SelectionMode = C1.Win.C1FlexGrid.SelectionModeEnum.Row
        Me.Msf.Size = New System.Drawing.Size(990, 480)
        Me.Msf.StyleInfo = resources.GetString("Msf.StyleInfo")
        Me.Msf.TabIndex = 359
        '
        'SkTimer
        '
        Me.SkTimer.Interval = 1000
        '
        'LstName
        '
        Me.LstName.AllowColumnReorder = True
        Me.LstName.AllowDrop = True
        Me.LstName.AutoArrange = False
        Me.LstName.BackColor = System.Drawing.Color.White
        Me.LstName.BackgroundImageTiled = True
        Me.LstName.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LstName.ForeColor = System.Drawing.Color.Black
        Me.LstName.FullRowSelect = True
        Me.LstName.GridLines = True
        Me.LstName.LabelEdit = True
        Me.LstName.Location = New System.Drawing.Point(589, 12)
        Me.LstName.MultiSelect = False
        Me.LstName.Name = "LstName"
        Me.LstName.Size = New System.Drawing.Size(413, 181)
        Me.LstName.TabIndex = 360
        Me.LstName.UseCompatibleStateImageBehavior = False
        Me.LstName.View = System.Windows.Forms.View.Details
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.BackColor = System.Drawing.Color.Transparent
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.ForeColor = System.Drawing.Color.Blue
        Me.Label1.Location = New System.Drawing.Point(13, 172)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(86, 13)
        Me.Label1.TabIndex = 361
        Me.Label1.Text = "INTEREST PER"
        '
        'TxtInterestPer
        '
        Me.TxtInterestPer.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtInterestPer.Cursor = System.Windows.Forms.Cursors.Default
        Me.TxtInterestPer.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtInterestPer.Location = New System.Drawing.Point(107, 164)
        Me.TxtInterestPer.Name = "TxtInterestPer"
        Me.TxtInterestPer.Size = New System.Drawing.Size(125, 26)
        Me.TxtInterestPer.TabIndex = 362
        Me.TxtInterestPer.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'FrmLoanReport
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackgroundImage = Global.ALNOZA.My.Resources.Resources._30
        Me.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.ClientSize = New System.Drawing.Size(1008, 730)
        Me.Controls.Add(Me.TxtInterestPer)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.LstName)
        Me.Controls.Add(Me.Msf)
        Me.Controls.Add(Me.CmdView)
        Me.Controls.Add(Me.CmdExit)
        Me.Controls.Add(Me.CboAgreementNo)
        Me.Controls.Add(Me.Label23)
        Me.Controls.Add(Me.CboSubProduct)
        Me.Controls.Add(Me.LblSo)
        Me.Controls.Add(Me.Label9)
        Me.Controls.Add(Me.CmbParty)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.DoubleBuffered = True
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "FrmLoanReport"
        Me.Text = "LOAN REPORT"
        CType(Me.Msf, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents CmbParty As System.Windows.Forms.ComboBox
    Friend WithEvents CboSubProduct As System.Windows.Forms.ComboBox
    Public WithEvents LblSo As System.Windows.Forms.Label
    Friend WithEvents CboAgreementNo As System.Windows.Forms.ComboBox
    Friend WithEvents Label23 As System.Windows.Forms.Label
    Public WithEvents CmdView As System.Windows.Forms.Button
    Friend WithEvents CmdExit As System.Windows.Forms.Button
    Friend WithEvents Msf As C1.Win.C1FlexGrid.C1FlexGrid
    Friend WithEvents SkTimer As System.Windows.Forms.Timer
    Friend WithEvents LstName As System.Windows.Forms.ListView
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents TxtInterestPer As System.Windows.Forms.TextBox
End Class
