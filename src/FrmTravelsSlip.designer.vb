Partial Class FrmTravelsSlip
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FrmTravelsSlip))
        Dim DataGridViewCellStyle12 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle13 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Me.CmdCloseE = New System.Windows.Forms.Button()
        Me.cmdViewE = New System.Windows.Forms.Button()
        Me.FrameView = New System.Windows.Forms.GroupBox()
        Me.Label36 = New System.Windows.Forms.Label()
        Me.Label35 = New System.Windows.Forms.Label()
        Me.CboDriverE = New System.Windows.Forms.ComboBox()
        Me.Label34 = New System.Windows.Forms.Label()
        Me.DataProduct = New System.Windows.Forms.DataGridView()
        Me.CboType = New System.Windows.Forms.ComboBox()
        Me.CboOrderNoE = New System.Windows.Forms.ComboBox()
        Me.CboEndPlaceE = New System.Windows.Forms.ComboBox()
        Me.CboStartPlaceE = New System.Windows.Forms.ComboBox()
        Me.Label40 = New System.Windows.Forms.Label()
        Me.CboSchemeE = New System.Windows.Forms.ComboBox()
        Me.CboSubProductE = New System.Windows.Forms.ComboBox()
        Me.DtpToDate = New System.Windows.Forms.DateTimePicker()
        Me.DtpFrDate = New System.Windows.Forms.DateTimePicker()
        Me.Label51 = New System.Windows.Forms.Label()
        Me.Label52 = New System.Windows.Forms.Label()
        Me.CmbPartyE = New System.Windows.Forms.ComboBox()
        Me.Label54 = New System.Windows.Forms.Label()
        Me.CboCategoryE = New System.Windows.Forms.ComboBox()
        Me.Label55 = New System.Windows.Forms.Label()
        Me.CboProductE = New System.Windows.Forms.ComboBox()
        Me.CboPCounterE = New System.Windows.Forms.ComboBox()
        Me.CboAcNonAcE = New System.Windows.Forms.ComboBox()
        Me.Label56 = New System.Windows.Forms.Label()
        Me.Label57 = New System.Windows.Forms.Label()
        Me.Label59 = New System.Windows.Forms.Label()
        Me.Label62 = New System.Windows.Forms.Label()
        Me.Label64 = New System.Windows.Forms.Label()
        Me.Label37 = New System.Windows.Forms.Label()
        Me.cmdMain = New System.Windows.Forms.Button()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.Label46 = New System.Windows.Forms.Label()
        Me.TxtHaltAmt = New System.Windows.Forms.TextBox()
        Me.FrameAdvance = New System.Windows.Forms.Panel()
        Me.Label45 = New System.Windows.Forms.Label()
        Me.DtpAdvDate = New System.Windows.Forms.DateTimePicker()
        Me.Label44 = New System.Windows.Forms.Label()
        Me.Label43 = New System.Windows.Forms.Label()
        Me.CboRecIss = New System.Windows.Forms.ComboBox()
        Me.Label42 = New System.Windows.Forms.Label()
        Me.TxtAdvBalance = New System.Windows.Forms.TextBox()
        Me.Label41 = New System.Windows.Forms.Label()
        Me.TxtCurrent = New System.Windows.Forms.TextBox()
        Me.Label39 = New System.Windows.Forms.Label()
        Me.TxtPrevious = New System.Windows.Forms.TextBox()
        Me.TxtStartAmt = New System.Windows.Forms.TextBox()
        Me.Label38 = New System.Windows.Forms.Label()
        Me.TxtWaitAmtHrs = New System.Windows.Forms.TextBox()
        Me.Label63 = New System.Windows.Forms.Label()
        Me.DataAdd = New System.Windows.Forms.DataGridView()
        Me.DataSearch = New System.Windows.Forms.DataGridView()
        Me.Label33 = New System.Windows.Forms.Label()
        Me.CboDriver = New System.Windows.Forms.ComboBox()
        Me.Label32 = New System.Windows.Forms.Label()
        Me.TxtFreeHrs = New System.Windows.Forms.TextBox()
        Me.TxtExAmtHrs = New System.Windows.Forms.TextBox()
        Me.Label30 = New System.Windows.Forms.Label()
        Me.Label31 = New System.Windows.Forms.Label()
        Me.TxtExAmtKM = New System.Windows.Forms.TextBox()
        Me.DtpOrderDate = New System.Windows.Forms.DateTimePicker()
        Me.Label27 = New System.Windows.Forms.Label()
        Me.CboOrderNo = New System.Windows.Forms.ComboBox()
        Me.Label21 = New System.Windows.Forms.Label()
        Me.TxtBalance = New System.Windows.Forms.TextBox()
        Me.PhotoPictur2 = New System.Windows.Forms.PictureBox()
        Me.TxtDriverMsg3 = New System.Windows.Forms.TextBox()
        Me.TxtDriverMsg2 = New System.Windows.Forms.TextBox()
        Me.CboEndPlace = New System.Windows.Forms.ComboBox()
        Me.CboStartPlace = New System.Windows.Forms.ComboBox()
        Me.Label20 = New System.Windows.Forms.Label()
        Me.TxtTotal = New System.Windows.Forms.TextBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.TxtAmount = New System.Windows.Forms.TextBox()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.CboScheme = New System.Windows.Forms.ComboBox()
        Me.TxtDriverMsg1 = New System.Windows.Forms.TextBox()
        Me.Label24 = New System.Windows.Forms.Label()
        Me.Label23 = New System.Windows.Forms.Label()
        Me.CboSubProduct = New System.Windows.Forms.ComboBox()
        Me.Label22 = New System.Windows.Forms.Label()
        Me.TxtAdvance = New System.Windows.Forms.TextBox()
        Me.Label19 = New System.Windows.Forms.Label()
        Me.TxtDriverBata = New System.Windows.Forms.TextBox()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.TxtOilKM = New System.Windows.Forms.TextBox()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.DtpEndDate = New System.Windows.Forms.DateTimePicker()
        Me.DtpStartDate = New System.Windows.Forms.DateTimePicker()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.TxtTime = New System.Windows.Forms.TextBox()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.TxtKM = New System.Windows.Forms.TextBox()
        Me.DtpTranDate = New System.Windows.Forms.DateTimePicker()
        Me.PhotoPicture = New System.Windows.Forms.PictureBox()
        Me.PhotoPicture1 = New System.Windows.Forms.PictureBox()
        Me.LstAddress = New System.Windows.Forms.ListView()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.TxtRateKM = New System.Windows.Forms.TextBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.CmbParty = New System.Windows.Forms.ComboBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.TxtPassengers = New System.Windows.Forms.TextBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.CboCategory = New System.Windows.Forms.ComboBox()
        Me.Label18 = New System.Windows.Forms.Label()
        Me.CboProduct = New System.Windows.Forms.ComboBox()
        Me.CboPCounter = New System.Windows.Forms.ComboBox()
        Me.TxtVehCode = New System.Windows.Forms.TextBox()
        Me.CboAcNonAc = New System.Windows.Forms.ComboBox()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.LblSo = New System.Windows.Forms.Label()
        Me.Label17 = New System.Windows.Forms.Label()
        Me.Label16 = New System.Windows.Forms.Label()
        Me.TxtPictPath = New System.Windows.Forms.TextBox()
        Me.lblSubcode = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.Label25 = New System.Windows.Forms.Label()
        Me.Label26 = New System.Windows.Forms.Label()
        Me.DtpStartTime = New System.Windows.Forms.DateTimePicker()
        Me.DtpEndTime = New System.Windows.Forms.DateTimePicker()
        Me.CmdExit = New System.Windows.Forms.Button()
        Me.CmdDelete = New System.Windows.Forms.Button()
        Me.CmdEdit = New System.Windows.Forms.Button()
        Me.LblAdvance = New System.Windows.Forms.Label()
        Me.LinkLblClear = New System.Windows.Forms.Label()
        Me.LblExit = New System.Windows.Forms.Label()
        Me.CmdAdd = New System.Windows.Forms.Button()
        Me.CmdView = New System.Windows.Forms.Button()
        Me.CmdSave = New System.Windows.Forms.Button()
        Me.LblView = New System.Windows.Forms.Label()
        Me.LblDelete = New System.Windows.Forms.Label()
        Me.LblAdd = New System.Windows.Forms.Label()
        Me.LblSave = New System.Windows.Forms.Label()
        Me.LblEdit = New System.Windows.Forms.Label()
        Me.GroupBox4 = New System.Windows.Forms.GroupBox()
        Me.SKPrintDialog = New System.Windows.Forms.PrintDialog()
        Me.Label29 = New System.Windows.Forms.Label()
        Me.CboBranch = New System.Windows.Forms.ComboBox()
        Me.CboCashCounter = New System.Windows.Forms.ComboBox()
        Me.Label28 = New System.Windows.Forms.Label()
        Me.LblTrans = New System.Windows.Forms.Label()
        Me.SKPrint = New System.Drawing.Printing.PrintDocument()
        Me.SKOpenFileDialog = New System.Windows.Forms.OpenFileDialog()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.SkTimer = New System.Windows.Forms.Timer(Me.components)
        Me.SKSaveFileDialog = New System.Windows.Forms.SaveFileDialog()
        Me.FrameView.SuspendLayout()
        CType(Me.DataProduct, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox1.SuspendLayout()
        Me.FrameAdvance.SuspendLayout()
        CType(Me.DataAdd, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DataSearch, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PhotoPictur2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PhotoPicture, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PhotoPicture1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox4.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.SuspendLayout()
        '
        'CmdCloseE
        '
        Me.CmdCloseE.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CmdCloseE.AutoEllipsis = True
        Me.CmdCloseE.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.CmdCloseE.BackColor = System.Drawing.Color.Transparent
        Me.CmdCloseE.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.CmdCloseE.Cursor = System.Windows.Forms.Cursors.Hand
        Me.CmdCloseE.FlatAppearance.BorderColor = System.Drawing.Color.Red
        Me.CmdCloseE.FlatAppearance.BorderSize = 0
        Me.CmdCloseE.FlatAppearance.CheckedBackColor = System.Drawing.Color.Transparent
        Me.CmdCloseE.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CmdCloseE.ForeColor = System.Drawing.Color.Black
        Me.CmdCloseE.Image = CType(resources.GetObject("CmdCloseE.Image"), System.Drawing.Image)
        Me.CmdCloseE.Location = New System.Drawing.Point(904, 192)
        Me.CmdCloseE.Name = "CmdCloseE"
        Me.CmdCloseE.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CmdCloseE.Size = New System.Drawing.Size(5, 0)
        Me.CmdCloseE.TabIndex = 329
        Me.CmdCloseE.Text = "Close"
        Me.CmdCloseE.UseVisualStyleBackColor = False
        '
        'cmdViewE
        '
        Me.cmdViewE.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdViewE.AutoEllipsis = True
        Me.cmdViewE.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.cmdViewE.BackColor = System.Drawing.Color.Transparent
        Me.cmdViewE.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.cmdViewE.Cursor = System.Windows.Forms.Cursors.Hand
        Me.cmdViewE.FlatAppearance.BorderColor = System.Drawing.Color.Red
        Me.cmdViewE.FlatAppearance.BorderSize = 0
        Me.cmdViewE.FlatAppearance.CheckedBackColor = System.Drawing.Color.Transparent
        Me.cmdViewE.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdViewE.ForeColor = System.Drawing.Color.Black
        Me.cmdViewE.Image = CType(resources.GetObject("cmdViewE.Image"), System.Drawing.Image)
        Me.cmdViewE.Location = New System.Drawing.Point(815, 192)
        Me.cmdViewE.Name = "cmdViewE"
        Me.cmdViewE.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdViewE.Size = New System.Drawing.Size(5, 0)
        Me.cmdViewE.TabIndex = 328
        Me.cmdViewE.Text = "View"
        Me.cmdViewE.UseVisualStyleBackColor = False
        '
        'FrameView
        '
        Me.FrameView.BackColor = System.Drawing.Color.Transparent
        Me.FrameView.Controls.Add(Me.CmdCloseE)
        Me.FrameView.Controls.Add(Me.cmdViewE)
        Me.FrameView.Controls.Add(Me.Label36)
        Me.FrameView.Controls.Add(Me.Label35)
        Me.FrameView.Controls.Add(Me.CboDriverE)
        Me.FrameView.Controls.Add(Me.Label34)
        Me.FrameView.Controls.Add(Me.DataProduct)
        Me.FrameView.Controls.Add(Me.CboType)
        Me.FrameView.Controls.Add(Me.CboOrderNoE)
        Me.FrameView.Controls.Add(Me.CboEndPlaceE)
        Me.FrameView.Controls.Add(Me.CboStartPlaceE)
        Me.FrameView.Controls.Add(Me.Label40)
        Me.FrameView.Controls.Add(Me.CboSchemeE)
        Me.FrameView.Controls.Add(Me.CboSubProductE)
        Me.FrameView.Controls.Add(Me.DtpToDate)
        Me.FrameView.Controls.Add(Me.DtpFrDate)
        Me.FrameView.Controls.Add(Me.Label51)
        Me.FrameView.Controls.Add(Me.Label52)
        Me.FrameView.Controls.Add(Me.CmbPartyE)
        Me.FrameView.Controls.Add(Me.Label54)
        Me.FrameView.Controls.Add(Me.CboCategoryE)
        Me.FrameView.Controls.Add(Me.Label55)
        Me.FrameView.Controls.Add(Me.CboProductE)
        Me.FrameView.Controls.Add(Me.CboPCounterE)
        Me.FrameView.Controls.Add(Me.CboAcNonAcE)
        Me.FrameView.Controls.Add(Me.Label56)
        Me.FrameView.Controls.Add(Me.Label57)
        Me.FrameView.Controls.Add(Me.Label59)
        Me.FrameView.Controls.Add(Me.Label62)
        Me.FrameView.Controls.Add(Me.Label64)
        Me.FrameView.Controls.Add(Me.Label37)
        Me.FrameView.Location = New System.Drawing.Point(12, 62)
        Me.FrameView.Name = "FrameView"
        Me.FrameView.Size = New System.Drawing.Size(96, 57)
        Me.FrameView.TabIndex = 308
        Me.FrameView.TabStop = False
        Me.FrameView.Visible = False
        '
        'Label36
        '
        Me.Label36.AutoSize = True
        Me.Label36.BackColor = System.Drawing.Color.Transparent
        Me.Label36.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label36.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label36.ForeColor = System.Drawing.Color.Blue
        Me.Label36.Location = New System.Drawing.Point(670, 196)
        Me.Label36.Name = "Label36"
        Me.Label36.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label36.Size = New System.Drawing.Size(20, 13)
        Me.Label36.TabIndex = 327
        Me.Label36.Text = "To"
        '
        'Label35
        '
        Me.Label35.AutoSize = True
        Me.Label35.BackColor = System.Drawing.Color.Transparent
        Me.Label35.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label35.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label35.ForeColor = System.Drawing.Color.Blue
        Me.Label35.Location = New System.Drawing.Point(443, 196)
        Me.Label35.Name = "Label35"
        Me.Label35.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label35.Size = New System.Drawing.Size(30, 13)
        Me.Label35.TabIndex = 326
        Me.Label35.Text = "From"
        '
        'CboDriverE
        '
        Me.CboDriverE.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.CboDriverE.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CboDriverE.FormattingEnabled = True
        Me.CboDriverE.Location = New System.Drawing.Point(122, 157)
        Me.CboDriverE.Name = "CboDriverE"
        Me.CboDriverE.Size = New System.Drawing.Size(311, 23)
        Me.CboDriverE.Sorted = True
        Me.CboDriverE.TabIndex = 324
        '
        'Label34
        '
        Me.Label34.AutoSize = True
        Me.Label34.BackColor = System.Drawing.Color.Transparent
        Me.Label34.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label34.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label34.ForeColor = System.Drawing.Color.Blue
        Me.Label34.Location = New System.Drawing.Point(13, 162)
        Me.Label34.Name = "Label34"
        Me.Label34.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label34.Size = New System.Drawing.Size(66, 13)
        Me.Label34.TabIndex = 323
        Me.Label34.Text = "Driver Name"
        '
        'DataProduct
        '
        Me.DataProduct.AllowUserToDeleteRows = False
        DataGridViewCellStyle12.BackColor = System.Drawing.Color.PowderBlue
        DataGridViewCellStyle12.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DataProduct.AlternatingRowsDefaultCellStyle = DataGridViewCellStyle12
        Me.DataProduct.BackgroundColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.DataProduct.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DataProduct.Location = New System.Drawing.Point(12, 224)
        Me.DataProduct.Name = "DataProduct"
        Me.DataProduct.ReadOnly = True
        DataGridViewCellStyle13.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DataProduct.RowsDefaultCellStyle = DataGridViewCellStyle13
        Me.DataProduct.RowTemplate.Height = 24
        Me.DataProduct.Size = New System.Drawing.Size(976, 395)
        Me.DataProduct.TabIndex = 296
        '
        'CboType
        '
        Me.CboType.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.CboType.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CboType.FormattingEnabled = True
        Me.CboType.Location = New System.Drawing.Point(274, 192)
        Me.CboType.Name = "CboType"
        Me.CboType.Size = New System.Drawing.Size(159, 23)
        Me.CboType.TabIndex = 322
        '
        'CboOrderNoE
        '
        Me.CboOrderNoE.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.CboOrderNoE.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CboOrderNoE.FormattingEnabled = True
        Me.CboOrderNoE.Location = New System.Drawing.Point(122, 15)
        Me.CboOrderNoE.Name = "CboOrderNoE"
        Me.CboOrderNoE.Size = New System.Drawing.Size(311, 23)
        Me.CboOrderNoE.Sorted = True
        Me.CboOrderNoE.TabIndex = 321
        '
        'CboEndPlaceE
        '
        Me.CboEndPlaceE.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.CboEndPlaceE.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CboEndPlaceE.FormattingEnabled = True
        Me.CboEndPlaceE.Location = New System.Drawing.Point(550, 122)
        Me.CboEndPlaceE.Name = "CboEndPlaceE"
        Me.CboEndPlaceE.Size = New System.Drawing.Size(439, 23)
        Me.CboEndPlaceE.Sorted = True
        Me.CboEndPlaceE.TabIndex = 10
        '
        'CboStartPlaceE
        '
        Me.CboStartPlaceE.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.CboStartPlaceE.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CboStartPlaceE.FormattingEnabled = True
        Me.CboStartPlaceE.Location = New System.Drawing.Point(122, 122)
        Me.CboStartPlaceE.Name = "CboStartPlaceE"
        Me.CboStartPlaceE.Size = New System.Drawing.Size(311, 23)
        Me.CboStartPlaceE.Sorted = True
        Me.CboStartPlaceE.TabIndex = 9
        '
        'Label40
        '
        Me.Label40.AutoSize = True
        Me.Label40.BackColor = System.Drawing.Color.Transparent
        Me.Label40.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label40.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label40.ForeColor = System.Drawing.Color.Blue
        Me.Label40.Location = New System.Drawing.Point(443, 92)
        Me.Label40.Name = "Label40"
        Me.Label40.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label40.Size = New System.Drawing.Size(46, 13)
        Me.Label40.TabIndex = 306
        Me.Label40.Text = "Scheme"
        '
        'CboSchemeE
        '
        Me.CboSchemeE.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.CboSchemeE.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CboSchemeE.FormattingEnabled = True
        Me.CboSchemeE.Location = New System.Drawing.Point(550, 87)
        Me.CboSchemeE.Name = "CboSchemeE"
        Me.CboSchemeE.Size = New System.Drawing.Size(439, 23)
        Me.CboSchemeE.TabIndex = 7
        '
        'CboSubProductE
        '
        Me.CboSubProductE.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.CboSubProductE.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CboSubProductE.FormattingEnabled = True
        Me.CboSubProductE.Location = New System.Drawing.Point(122, 87)
        Me.CboSubProductE.Name = "CboSubProductE"
        Me.CboSubProductE.Size = New System.Drawing.Size(311, 23)
        Me.CboSubProductE.Sorted = True
        Me.CboSubProductE.TabIndex = 300
        '
        'DtpToDate
        '
        Me.DtpToDate.CustomFormat = "dd/MMM/yyyy"
        Me.DtpToDate.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DtpToDate.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.DtpToDate.Location = New System.Drawing.Point(696, 192)
        Me.DtpToDate.Name = "DtpToDate"
        Me.DtpToDate.Size = New System.Drawing.Size(115, 22)
        Me.DtpToDate.TabIndex = 12
        '
        'DtpFrDate
        '
        Me.DtpFrDate.CustomFormat = "dd/MMM/yyyy"
        Me.DtpFrDate.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DtpFrDate.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.DtpFrDate.Location = New System.Drawing.Point(550, 192)
        Me.DtpFrDate.Name = "DtpFrDate"
        Me.DtpFrDate.Size = New System.Drawing.Size(115, 22)
        Me.DtpFrDate.TabIndex = 11
        '
        'Label51
        '
        Me.Label51.AutoSize = True
        Me.Label51.BackColor = System.Drawing.Color.Transparent
        Me.Label51.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label51.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label51.ForeColor = System.Drawing.Color.Blue
        Me.Label51.Location = New System.Drawing.Point(13, 128)
        Me.Label51.Name = "Label51"
        Me.Label51.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label51.Size = New System.Drawing.Size(59, 13)
        Me.Label51.TabIndex = 271
        Me.Label51.Text = "Start Place"
        '
        'Label52
        '
        Me.Label52.AutoSize = True
        Me.Label52.BackColor = System.Drawing.Color.Transparent
        Me.Label52.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label52.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label52.ForeColor = System.Drawing.Color.Blue
        Me.Label52.Location = New System.Drawing.Point(443, 162)
        Me.Label52.Name = "Label52"
        Me.Label52.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label52.Size = New System.Drawing.Size(51, 13)
        Me.Label52.TabIndex = 269
        Me.Label52.Text = "Customer"
        '
        'CmbPartyE
        '
        Me.CmbPartyE.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.CmbPartyE.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CmbPartyE.FormattingEnabled = True
        Me.CmbPartyE.Location = New System.Drawing.Point(550, 157)
        Me.CmbPartyE.Name = "CmbPartyE"
        Me.CmbPartyE.Size = New System.Drawing.Size(438, 23)
        Me.CmbPartyE.Sorted = True
        Me.CmbPartyE.TabIndex = 3
        '
        'Label54
        '
        Me.Label54.AutoSize = True
        Me.Label54.BackColor = System.Drawing.Color.Transparent
        Me.Label54.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label54.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label54.ForeColor = System.Drawing.Color.Blue
        Me.Label54.Location = New System.Drawing.Point(443, 128)
        Me.Label54.Name = "Label54"
        Me.Label54.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label54.Size = New System.Drawing.Size(56, 13)
        Me.Label54.TabIndex = 265
        Me.Label54.Text = "End Place"
        '
        'CboCategoryE
        '
        Me.CboCategoryE.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.CboCategoryE.Cursor = System.Windows.Forms.Cursors.Default
        Me.CboCategoryE.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CboCategoryE.ForeColor = System.Drawing.SystemColors.WindowText
        Me.CboCategoryE.Location = New System.Drawing.Point(550, 15)
        Me.CboCategoryE.Name = "CboCategoryE"
        Me.CboCategoryE.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CboCategoryE.Size = New System.Drawing.Size(439, 24)
        Me.CboCategoryE.TabIndex = 263
        '
        'Label55
        '
        Me.Label55.AutoSize = True
        Me.Label55.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label55.ForeColor = System.Drawing.Color.Blue
        Me.Label55.Location = New System.Drawing.Point(443, 57)
        Me.Label55.Name = "Label55"
        Me.Label55.Size = New System.Drawing.Size(73, 13)
        Me.Label55.TabIndex = 262
        Me.Label55.Text = "Vehicle Name"
        '
        'CboProductE
        '
        Me.CboProductE.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.CboProductE.Cursor = System.Windows.Forms.Cursors.Default
        Me.CboProductE.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CboProductE.ForeColor = System.Drawing.SystemColors.WindowText
        Me.CboProductE.Location = New System.Drawing.Point(550, 51)
        Me.CboProductE.Name = "CboProductE"
        Me.CboProductE.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CboProductE.Size = New System.Drawing.Size(439, 24)
        Me.CboProductE.TabIndex = 261
        '
        'CboPCounterE
        '
        Me.CboPCounterE.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.CboPCounterE.Cursor = System.Windows.Forms.Cursors.Default
        Me.CboPCounterE.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CboPCounterE.ForeColor = System.Drawing.SystemColors.WindowText
        Me.CboPCounterE.Location = New System.Drawing.Point(122, 51)
        Me.CboPCounterE.Name = "CboPCounterE"
        Me.CboPCounterE.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CboPCounterE.Size = New System.Drawing.Size(311, 24)
        Me.CboPCounterE.TabIndex = 259
        '
        'CboAcNonAcE
        '
        Me.CboAcNonAcE.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.CboAcNonAcE.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CboAcNonAcE.FormattingEnabled = True
        Me.CboAcNonAcE.Location = New System.Drawing.Point(122, 192)
        Me.CboAcNonAcE.Name = "CboAcNonAcE"
        Me.CboAcNonAcE.Size = New System.Drawing.Size(86, 23)
        Me.CboAcNonAcE.TabIndex = 8
        '
        'Label56
        '
        Me.Label56.AutoSize = True
        Me.Label56.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label56.ForeColor = System.Drawing.Color.Blue
        Me.Label56.Location = New System.Drawing.Point(13, 196)
        Me.Label56.Name = "Label56"
        Me.Label56.Size = New System.Drawing.Size(61, 13)
        Me.Label56.TabIndex = 114
        Me.Label56.Text = "Ac/Non Ac"
        '
        'Label57
        '
        Me.Label57.AutoSize = True
        Me.Label57.BackColor = System.Drawing.Color.Transparent
        Me.Label57.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label57.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label57.ForeColor = System.Drawing.Color.Blue
        Me.Label57.Location = New System.Drawing.Point(13, 92)
        Me.Label57.Name = "Label57"
        Me.Label57.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label57.Size = New System.Drawing.Size(59, 13)
        Me.Label57.TabIndex = 98
        Me.Label57.Text = "Vehicle No"
        '
        'Label59
        '
        Me.Label59.AutoSize = True
        Me.Label59.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label59.ForeColor = System.Drawing.Color.Blue
        Me.Label59.Location = New System.Drawing.Point(443, 20)
        Me.Label59.Name = "Label59"
        Me.Label59.Size = New System.Drawing.Size(87, 13)
        Me.Label59.TabIndex = 1
        Me.Label59.Text = "Vehicle Category"
        '
        'Label62
        '
        Me.Label62.AutoSize = True
        Me.Label62.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label62.ForeColor = System.Drawing.Color.Blue
        Me.Label62.Location = New System.Drawing.Point(13, 57)
        Me.Label62.Name = "Label62"
        Me.Label62.Size = New System.Drawing.Size(82, 13)
        Me.Label62.TabIndex = 260
        Me.Label62.Text = "Vehicle Counter"
        '
        'Label64
        '
        Me.Label64.AutoSize = True
        Me.Label64.BackColor = System.Drawing.Color.Transparent
        Me.Label64.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label64.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label64.ForeColor = System.Drawing.Color.Blue
        Me.Label64.Location = New System.Drawing.Point(13, 20)
        Me.Label64.Name = "Label64"
        Me.Label64.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label64.Size = New System.Drawing.Size(50, 13)
        Me.Label64.TabIndex = 320
        Me.Label64.Text = "Order No"
        '
        'Label37
        '
        Me.Label37.AutoSize = True
        Me.Label37.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label37.ForeColor = System.Drawing.Color.Blue
        Me.Label37.Location = New System.Drawing.Point(209, 196)
        Me.Label37.Name = "Label37"
        Me.Label37.Size = New System.Drawing.Size(58, 13)
        Me.Label37.TabIndex = 325
        Me.Label37.Text = "Date Filter "
        '
        'cmdMain
        '
        Me.cmdMain.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdMain.AutoEllipsis = True
        Me.cmdMain.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.cmdMain.BackColor = System.Drawing.Color.Transparent
        Me.cmdMain.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.cmdMain.Cursor = System.Windows.Forms.Cursors.Hand
        Me.cmdMain.FlatAppearance.BorderColor = System.Drawing.Color.Red
        Me.cmdMain.FlatAppearance.BorderSize = 0
        Me.cmdMain.FlatAppearance.CheckedBackColor = System.Drawing.Color.Transparent
        Me.cmdMain.Font = New System.Drawing.Font("Microsoft Sans Serif", 13.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.World, CType(0, Byte), True)
        Me.cmdMain.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.cmdMain.Location = New System.Drawing.Point(109, 8)
        Me.cmdMain.Name = "cmdMain"
        Me.cmdMain.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdMain.Size = New System.Drawing.Size(43, 15)
        Me.cmdMain.TabIndex = 98
        Me.cmdMain.Text = "Main"
        Me.cmdMain.UseVisualStyleBackColor = False
        '
        'GroupBox1
        '
        Me.GroupBox1.BackColor = System.Drawing.Color.Transparent
        Me.GroupBox1.Controls.Add(Me.Label46)
        Me.GroupBox1.Controls.Add(Me.TxtHaltAmt)
        Me.GroupBox1.Controls.Add(Me.FrameAdvance)
        Me.GroupBox1.Controls.Add(Me.TxtStartAmt)
        Me.GroupBox1.Controls.Add(Me.Label38)
        Me.GroupBox1.Controls.Add(Me.TxtWaitAmtHrs)
        Me.GroupBox1.Controls.Add(Me.Label63)
        Me.GroupBox1.Controls.Add(Me.DataAdd)
        Me.GroupBox1.Controls.Add(Me.DataSearch)
        Me.GroupBox1.Controls.Add(Me.Label33)
        Me.GroupBox1.Controls.Add(Me.CboDriver)
        Me.GroupBox1.Controls.Add(Me.Label32)
        Me.GroupBox1.Controls.Add(Me.TxtFreeHrs)
        Me.GroupBox1.Controls.Add(Me.TxtExAmtHrs)
        Me.GroupBox1.Controls.Add(Me.Label30)
        Me.GroupBox1.Controls.Add(Me.Label31)
        Me.GroupBox1.Controls.Add(Me.TxtExAmtKM)
        Me.GroupBox1.Controls.Add(Me.DtpOrderDate)
        Me.GroupBox1.Controls.Add(Me.Label27)
        Me.GroupBox1.Controls.Add(Me.CboOrderNo)
        Me.GroupBox1.Controls.Add(Me.Label21)
        Me.GroupBox1.Controls.Add(Me.TxtBalance)
        Me.GroupBox1.Controls.Add(Me.PhotoPictur2)
        Me.GroupBox1.Controls.Add(Me.TxtDriverMsg3)
        Me.GroupBox1.Controls.Add(Me.TxtDriverMsg2)
        Me.GroupBox1.Controls.Add(Me.CboEndPlace)
        Me.GroupBox1.Controls.Add(Me.CboStartPlace)
        Me.GroupBox1.Controls.Add(Me.Label20)
        Me.GroupBox1.Controls.Add(Me.TxtTotal)
        Me.GroupBox1.Controls.Add(Me.Label5)
        Me.GroupBox1.Controls.Add(Me.TxtAmount)
        Me.GroupBox1.Controls.Add(Me.Label9)
        Me.GroupBox1.Controls.Add(Me.CboScheme)
        Me.GroupBox1.Controls.Add(Me.TxtDriverMsg1)
        Me.GroupBox1.Controls.Add(Me.Label24)
        Me.GroupBox1.Controls.Add(Me.Label23)
        Me.GroupBox1.Controls.Add(Me.CboSubProduct)
        Me.GroupBox1.Controls.Add(Me.Label22)
        Me.GroupBox1.Controls.Add(Me.TxtAdvance)
        Me.GroupBox1.Controls.Add(Me.Label19)
        Me.GroupBox1.Controls.Add(Me.TxtDriverBata)
        Me.GroupBox1.Controls.Add(Me.Label15)
        Me.GroupBox1.Controls.Add(Me.TxtOilKM)
        Me.GroupBox1.Controls.Add(Me.Label14)
        Me.GroupBox1.Controls.Add(Me.DtpEndDate)
        Me.GroupBox1.Controls.Add(Me.DtpStartDate)
        Me.GroupBox1.Controls.Add(Me.Label13)
        Me.GroupBox1.Controls.Add(Me.TxtTime)
        Me.GroupBox1.Controls.Add(Me.Label11)
        Me.GroupBox1.Controls.Add(Me.TxtKM)
        Me.GroupBox1.Controls.Add(Me.DtpTranDate)
        Me.GroupBox1.Controls.Add(Me.PhotoPicture)
        Me.GroupBox1.Controls.Add(Me.PhotoPicture1)
        Me.GroupBox1.Controls.Add(Me.LstAddress)
        Me.GroupBox1.Controls.Add(Me.Label8)
        Me.GroupBox1.Controls.Add(Me.Label6)
        Me.GroupBox1.Controls.Add(Me.TxtRateKM)
        Me.GroupBox1.Controls.Add(Me.Label4)
        Me.GroupBox1.Controls.Add(Me.Label3)
        Me.GroupBox1.Controls.Add(Me.CmbParty)
        Me.GroupBox1.Controls.Add(Me.Label2)
        Me.GroupBox1.Controls.Add(Me.TxtPassengers)
        Me.GroupBox1.Controls.Add(Me.Label1)
        Me.GroupBox1.Controls.Add(Me.CboCategory)
        Me.GroupBox1.Controls.Add(Me.Label18)
        Me.GroupBox1.Controls.Add(Me.CboProduct)
        Me.GroupBox1.Controls.Add(Me.CboPCounter)
        Me.GroupBox1.Controls.Add(Me.TxtVehCode)
        Me.GroupBox1.Controls.Add(Me.CboAcNonAc)
        Me.GroupBox1.Controls.Add(Me.Label10)
        Me.GroupBox1.Controls.Add(Me.LblSo)
        Me.GroupBox1.Controls.Add(Me.Label17)
        Me.GroupBox1.Controls.Add(Me.Label16)
        Me.GroupBox1.Controls.Add(Me.TxtPictPath)
        Me.GroupBox1.Controls.Add(Me.lblSubcode)
        Me.GroupBox1.Controls.Add(Me.Label7)
        Me.GroupBox1.Controls.Add(Me.Label12)
        Me.GroupBox1.Controls.Add(Me.Label25)
        Me.GroupBox1.Controls.Add(Me.Label26)
        Me.GroupBox1.Controls.Add(Me.DtpStartTime)
        Me.GroupBox1.Controls.Add(Me.DtpEndTime)
        Me.GroupBox1.Location = New System.Drawing.Point(4, 80)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(996, 579)
        Me.GroupBox1.TabIndex = 306
        Me.GroupBox1.TabStop = False
        '
        'Label46
        '
        Me.Label46.AutoSize = True
        Me.Label46.BackColor = System.Drawing.Color.Transparent
        Me.Label46.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label46.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label46.ForeColor = System.Drawing.Color.Blue
        Me.Label46.Location = New System.Drawing.Point(230, 557)
        Me.Label46.Name = "Label46"
        Me.Label46.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label46.Size = New System.Drawing.Size(26, 13)
        Me.Label46.TabIndex = 384
        Me.Label46.Text = "Halt"
        '
        'TxtHaltAmt
        '
        Me.TxtHaltAmt.AcceptsReturn = True
        Me.TxtHaltAmt.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtHaltAmt.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TxtHaltAmt.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtHaltAmt.ForeColor = System.Drawing.SystemColors.WindowText
        Me.TxtHaltAmt.Location = New System.Drawing.Point(261, 553)
        Me.TxtHaltAmt.MaxLength = 0
        Me.TxtHaltAmt.Name = "TxtHaltAmt"
        Me.TxtHaltAmt.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TxtHaltAmt.Size = New System.Drawing.Size(114, 22)
        Me.TxtHaltAmt.TabIndex = 383
        '
        'FrameAdvance
        '
        Me.FrameAdvance.Controls.Add(Me.Label45)
        Me.FrameAdvance.Controls.Add(Me.DtpAdvDate)
        Me.FrameAdvance.Controls.Add(Me.Label44)
        Me.FrameAdvance.Controls.Add(Me.Label43)
        Me.FrameAdvance.Controls.Add(Me.CboRecIss)
        Me.FrameAdvance.Controls.Add(Me.Label42)
        Me.FrameAdvance.Controls.Add(Me.TxtAdvBalance)
        Me.FrameAdvance.Controls.Add(Me.Label41)
        Me.FrameAdvance.Controls.Add(Me.TxtCurrent)
        Me.FrameAdvance.Controls.Add(Me.Label39)
        Me.FrameAdvance.Controls.Add(Me.TxtPrevious)
        Me.FrameAdvance.Location = New System.Drawing.Point(560, 10)
        Me.FrameAdvance.Name = "FrameAdvance"
        Me.FrameAdvance.Size = New System.Drawing.Size(201, 197)
        Me.FrameAdvance.TabIndex = 376
        Me.FrameAdvance.Visible = False
        '
        'Label45
        '
        Me.Label45.AutoSize = True
        Me.Label45.BackColor = System.Drawing.Color.Transparent
        Me.Label45.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label45.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label45.ForeColor = System.Drawing.Color.Blue
        Me.Label45.Location = New System.Drawing.Point(3, 32)
        Me.Label45.Name = "Label45"
        Me.Label45.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label45.Size = New System.Drawing.Size(55, 13)
        Me.Label45.TabIndex = 319
        Me.Label45.Text = "Adv_Date"
        '
        'DtpAdvDate
        '
        Me.DtpAdvDate.CustomFormat = "dd/MMM/yyyy"
        Me.DtpAdvDate.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DtpAdvDate.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.DtpAdvDate.Location = New System.Drawing.Point(68, 27)
        Me.DtpAdvDate.Name = "DtpAdvDate"
        Me.DtpAdvDate.Size = New System.Drawing.Size(115, 22)
        Me.DtpAdvDate.TabIndex = 318
        '
        'Label44
        '
        Me.Label44.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Label44.Font = New System.Drawing.Font("Times New Roman", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label44.ForeColor = System.Drawing.Color.White
        Me.Label44.Location = New System.Drawing.Point(1, 0)
        Me.Label44.Name = "Label44"
        Me.Label44.Size = New System.Drawing.Size(200, 20)
        Me.Label44.TabIndex = 317
        Me.Label44.Text = "ADVANCE"
        Me.Label44.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label43
        '
        Me.Label43.AutoSize = True
        Me.Label43.BackColor = System.Drawing.Color.Transparent
        Me.Label43.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label43.ForeColor = System.Drawing.Color.Blue
        Me.Label43.Location = New System.Drawing.Point(3, 96)
        Me.Label43.Name = "Label43"
        Me.Label43.Size = New System.Drawing.Size(31, 13)
        Me.Label43.TabIndex = 316
        Me.Label43.Text = "Type"
        '
        'CboRecIss
        '
        Me.CboRecIss.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.CboRecIss.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CboRecIss.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.CboRecIss.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CboRecIss.FormattingEnabled = True
        Me.CboRecIss.Location = New System.Drawing.Point(68, 93)
        Me.CboRecIss.Name = "CboRecIss"
        Me.CboRecIss.Size = New System.Drawing.Size(115, 21)
        Me.CboRecIss.TabIndex = 315
        '
        'Label42
        '
        Me.Label42.AutoSize = True
        Me.Label42.BackColor = System.Drawing.Color.Transparent
        Me.Label42.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label42.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label42.ForeColor = System.Drawing.Color.Blue
        Me.Label42.Location = New System.Drawing.Point(6, 162)
        Me.Label42.Name = "Label42"
        Me.Label42.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label42.Size = New System.Drawing.Size(46, 13)
        Me.Label42.TabIndex = 314
        Me.Label42.Text = "Balance"
        '
        'TxtAdvBalance
        '
        Me.TxtAdvBalance.AcceptsReturn = True
        Me.TxtAdvBalance.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtAdvBalance.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TxtAdvBalance.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtAdvBalance.ForeColor = System.Drawing.SystemColors.WindowText
        Me.TxtAdvBalance.Location = New System.Drawing.Point(68, 158)
        Me.TxtAdvBalance.MaxLength = 0
        Me.TxtAdvBalance.Name = "TxtAdvBalance"
        Me.TxtAdvBalance.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TxtAdvBalance.Size = New System.Drawing.Size(115, 22)
        Me.TxtAdvBalance.TabIndex = 313
        '
        'Label41
        '
        Me.Label41.AutoSize = True
        Me.Label41.BackColor = System.Drawing.Color.Transparent
        Me.Label41.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label41.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label41.ForeColor = System.Drawing.Color.Blue
        Me.Label41.Location = New System.Drawing.Point(3, 131)
        Me.Label41.Name = "Label41"
        Me.Label41.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label41.Size = New System.Drawing.Size(41, 13)
        Me.Label41.TabIndex = 312
        Me.Label41.Text = "Current"
        '
        'TxtCurrent
        '
        Me.TxtCurrent.AcceptsReturn = True
        Me.TxtCurrent.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtCurrent.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TxtCurrent.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtCurrent.ForeColor = System.Drawing.SystemColors.WindowText
        Me.TxtCurrent.Location = New System.Drawing.Point(68, 125)
        Me.TxtCurrent.MaxLength = 0
        Me.TxtCurrent.Name = "TxtCurrent"
        Me.TxtCurrent.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TxtCurrent.Size = New System.Drawing.Size(115, 22)
        Me.TxtCurrent.TabIndex = 311
        '
        'Label39
        '
        Me.Label39.AutoSize = True
        Me.Label39.BackColor = System.Drawing.Color.Transparent
        Me.Label39.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label39.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label39.ForeColor = System.Drawing.Color.Blue
        Me.Label39.Location = New System.Drawing.Point(3, 64)
        Me.Label39.Name = "Label39"
        Me.Label39.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label39.Size = New System.Drawing.Size(48, 13)
        Me.Label39.TabIndex = 310
        Me.Label39.Text = "Previous"
        '
        'TxtPrevious
        '
        Me.TxtPrevious.AcceptsReturn = True
        Me.TxtPrevious.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtPrevious.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TxtPrevious.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtPrevious.ForeColor = System.Drawing.SystemColors.WindowText
        Me.TxtPrevious.Location = New System.Drawing.Point(68, 60)
        Me.TxtPrevious.MaxLength = 0
        Me.TxtPrevious.Name = "TxtPrevious"
        Me.TxtPrevious.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TxtPrevious.Size = New System.Drawing.Size(115, 22)
        Me.TxtPrevious.TabIndex = 309
        '
        'TxtStartAmt
        '
        Me.TxtStartAmt.AcceptsReturn = True
        Me.TxtStartAmt.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtStartAmt.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TxtStartAmt.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtStartAmt.ForeColor = System.Drawing.SystemColors.WindowText
        Me.TxtStartAmt.Location = New System.Drawing.Point(414, 372)
        Me.TxtStartAmt.MaxLength = 0
        Me.TxtStartAmt.Name = "TxtStartAmt"
        Me.TxtStartAmt.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TxtStartAmt.Size = New System.Drawing.Size(115, 22)
        Me.TxtStartAmt.TabIndex = 374
        '
        'Label38
        '
        Me.Label38.AutoSize = True
        Me.Label38.BackColor = System.Drawing.Color.Transparent
        Me.Label38.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label38.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label38.ForeColor = System.Drawing.Color.Blue
        Me.Label38.Location = New System.Drawing.Point(305, 377)
        Me.Label38.Name = "Label38"
        Me.Label38.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label38.Size = New System.Drawing.Size(50, 13)
        Me.Label38.TabIndex = 375
        Me.Label38.Text = "Start Amt"
        '
        'TxtWaitAmtHrs
        '
        Me.TxtWaitAmtHrs.AcceptsReturn = True
        Me.TxtWaitAmtHrs.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtWaitAmtHrs.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TxtWaitAmtHrs.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtWaitAmtHrs.ForeColor = System.Drawing.SystemColors.WindowText
        Me.TxtWaitAmtHrs.Location = New System.Drawing.Point(105, 372)
        Me.TxtWaitAmtHrs.MaxLength = 0
        Me.TxtWaitAmtHrs.Name = "TxtWaitAmtHrs"
        Me.TxtWaitAmtHrs.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TxtWaitAmtHrs.Size = New System.Drawing.Size(115, 22)
        Me.TxtWaitAmtHrs.TabIndex = 372
        '
        'Label63
        '
        Me.Label63.AutoSize = True
        Me.Label63.BackColor = System.Drawing.Color.Transparent
        Me.Label63.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label63.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label63.ForeColor = System.Drawing.Color.Blue
        Me.Label63.Location = New System.Drawing.Point(12, 377)
        Me.Label63.Name = "Label63"
        Me.Label63.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label63.Size = New System.Drawing.Size(77, 13)
        Me.Label63.TabIndex = 373
        Me.Label63.Text = "Wait Amt / Hrs"
        '
        'DataAdd
        '
        Me.DataAdd.AllowUserToDeleteRows = False
        Me.DataAdd.AllowUserToResizeColumns = False
        Me.DataAdd.AllowUserToResizeRows = False
        Me.DataAdd.BackgroundColor = System.Drawing.Color.LightSteelBlue
        Me.DataAdd.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DataAdd.Location = New System.Drawing.Point(563, 51)
        Me.DataAdd.MultiSelect = False
        Me.DataAdd.Name = "DataAdd"
        Me.DataAdd.ReadOnly = True
        DataGridViewCellStyle1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DataAdd.RowsDefaultCellStyle = DataGridViewCellStyle1
        Me.DataAdd.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.DataAdd.Size = New System.Drawing.Size(428, 528)
        Me.DataAdd.TabIndex = 336
        Me.DataAdd.Visible = False
        '
        'DataSearch
        '
        Me.DataSearch.AllowUserToDeleteRows = False
        Me.DataSearch.AllowUserToResizeColumns = False
        Me.DataSearch.AllowUserToResizeRows = False
        Me.DataSearch.BackgroundColor = System.Drawing.Color.LightSteelBlue
        Me.DataSearch.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DataSearch.Location = New System.Drawing.Point(101, 26)
        Me.DataSearch.MultiSelect = False
        Me.DataSearch.Name = "DataSearch"
        Me.DataSearch.ReadOnly = True
        DataGridViewCellStyle2.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DataSearch.RowsDefaultCellStyle = DataGridViewCellStyle2
        Me.DataSearch.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.DataSearch.Size = New System.Drawing.Size(23, 66)
        Me.DataSearch.TabIndex = 335
        Me.DataSearch.Visible = False
        '
        'Label33
        '
        Me.Label33.AutoSize = True
        Me.Label33.BackColor = System.Drawing.Color.Transparent
        Me.Label33.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label33.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label33.ForeColor = System.Drawing.Color.Blue
        Me.Label33.Location = New System.Drawing.Point(569, 22)
        Me.Label33.Name = "Label33"
        Me.Label33.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label33.Size = New System.Drawing.Size(66, 13)
        Me.Label33.TabIndex = 333
        Me.Label33.Text = "Driver Name"
        '
        'CboDriver
        '
        Me.CboDriver.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.CboDriver.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CboDriver.FormattingEnabled = True
        Me.CboDriver.Location = New System.Drawing.Point(677, 17)
        Me.CboDriver.Name = "CboDriver"
        Me.CboDriver.Size = New System.Drawing.Size(312, 23)
        Me.CboDriver.Sorted = True
        Me.CboDriver.TabIndex = 332
        '
        'Label32
        '
        Me.Label32.AutoSize = True
        Me.Label32.BackColor = System.Drawing.Color.Transparent
        Me.Label32.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label32.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label32.ForeColor = System.Drawing.Color.Blue
        Me.Label32.Location = New System.Drawing.Point(12, 556)
        Me.Label32.Name = "Label32"
        Me.Label32.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label32.Size = New System.Drawing.Size(59, 13)
        Me.Label32.TabIndex = 329
        Me.Label32.Text = "Free Hours"
        '
        'TxtFreeHrs
        '
        Me.TxtFreeHrs.AcceptsReturn = True
        Me.TxtFreeHrs.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtFreeHrs.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TxtFreeHrs.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtFreeHrs.ForeColor = System.Drawing.SystemColors.WindowText
        Me.TxtFreeHrs.Location = New System.Drawing.Point(106, 553)
        Me.TxtFreeHrs.MaxLength = 0
        Me.TxtFreeHrs.Name = "TxtFreeHrs"
        Me.TxtFreeHrs.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TxtFreeHrs.Size = New System.Drawing.Size(114, 22)
        Me.TxtFreeHrs.TabIndex = 328
        '
        'TxtExAmtHrs
        '
        Me.TxtExAmtHrs.AcceptsReturn = True
        Me.TxtExAmtHrs.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtExAmtHrs.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TxtExAmtHrs.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtExAmtHrs.ForeColor = System.Drawing.SystemColors.WindowText
        Me.TxtExAmtHrs.Location = New System.Drawing.Point(414, 481)
        Me.TxtExAmtHrs.MaxLength = 0
        Me.TxtExAmtHrs.Name = "TxtExAmtHrs"
        Me.TxtExAmtHrs.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TxtExAmtHrs.Size = New System.Drawing.Size(115, 22)
        Me.TxtExAmtHrs.TabIndex = 325
        '
        'Label30
        '
        Me.Label30.AutoSize = True
        Me.Label30.BackColor = System.Drawing.Color.Transparent
        Me.Label30.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label30.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label30.ForeColor = System.Drawing.Color.Blue
        Me.Label30.Location = New System.Drawing.Point(305, 486)
        Me.Label30.Name = "Label30"
        Me.Label30.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label30.Size = New System.Drawing.Size(64, 13)
        Me.Label30.TabIndex = 327
        Me.Label30.Text = "Ex_Amt/Hrs"
        '
        'Label31
        '
        Me.Label31.AutoSize = True
        Me.Label31.BackColor = System.Drawing.Color.Transparent
        Me.Label31.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label31.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label31.ForeColor = System.Drawing.Color.Blue
        Me.Label31.Location = New System.Drawing.Point(12, 486)
        Me.Label31.Name = "Label31"
        Me.Label31.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label31.Size = New System.Drawing.Size(64, 13)
        Me.Label31.TabIndex = 326
        Me.Label31.Text = "Ex_Amt/KM"
        '
        'TxtExAmtKM
        '
        Me.TxtExAmtKM.AcceptsReturn = True
        Me.TxtExAmtKM.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtExAmtKM.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TxtExAmtKM.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtExAmtKM.ForeColor = System.Drawing.SystemColors.WindowText
        Me.TxtExAmtKM.Location = New System.Drawing.Point(105, 481)
        Me.TxtExAmtKM.MaxLength = 0
        Me.TxtExAmtKM.Name = "TxtExAmtKM"
        Me.TxtExAmtKM.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TxtExAmtKM.Size = New System.Drawing.Size(114, 22)
        Me.TxtExAmtKM.TabIndex = 324
        '
        'DtpOrderDate
        '
        Me.DtpOrderDate.CustomFormat = "dd/MMM/yyyy"
        Me.DtpOrderDate.Enabled = False
        Me.DtpOrderDate.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DtpOrderDate.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.DtpOrderDate.Location = New System.Drawing.Point(415, 60)
        Me.DtpOrderDate.Name = "DtpOrderDate"
        Me.DtpOrderDate.Size = New System.Drawing.Size(115, 22)
        Me.DtpOrderDate.TabIndex = 1
        '
        'Label27
        '
        Me.Label27.AutoSize = True
        Me.Label27.BackColor = System.Drawing.Color.Transparent
        Me.Label27.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label27.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label27.ForeColor = System.Drawing.Color.Blue
        Me.Label27.Location = New System.Drawing.Point(346, 66)
        Me.Label27.Name = "Label27"
        Me.Label27.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label27.Size = New System.Drawing.Size(59, 13)
        Me.Label27.TabIndex = 323
        Me.Label27.Text = "Order Date"
        '
        'CboOrderNo
        '
        Me.CboOrderNo.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.CboOrderNo.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CboOrderNo.FormattingEnabled = True
        Me.CboOrderNo.Location = New System.Drawing.Point(103, 17)
        Me.CboOrderNo.Name = "CboOrderNo"
        Me.CboOrderNo.Size = New System.Drawing.Size(243, 23)
        Me.CboOrderNo.TabIndex = 321
        '
        'Label21
        '
        Me.Label21.AutoSize = True
        Me.Label21.BackColor = System.Drawing.Color.Transparent
        Me.Label21.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label21.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label21.ForeColor = System.Drawing.Color.Blue
        Me.Label21.Location = New System.Drawing.Point(794, 556)
        Me.Label21.Name = "Label21"
        Me.Label21.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label21.Size = New System.Drawing.Size(46, 13)
        Me.Label21.TabIndex = 318
        Me.Label21.Text = "Balance"
        '
        'TxtBalance
        '
        Me.TxtBalance.AcceptsReturn = True
        Me.TxtBalance.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtBalance.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TxtBalance.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtBalance.ForeColor = System.Drawing.SystemColors.WindowText
        Me.TxtBalance.Location = New System.Drawing.Point(874, 553)
        Me.TxtBalance.MaxLength = 0
        Me.TxtBalance.Name = "TxtBalance"
        Me.TxtBalance.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TxtBalance.Size = New System.Drawing.Size(115, 22)
        Me.TxtBalance.TabIndex = 23
        '
        'PhotoPictur2
        '
        Me.PhotoPictur2.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.PhotoPictur2.Image = CType(resources.GetObject("PhotoPictur2.Image"), System.Drawing.Image)
        Me.PhotoPictur2.Location = New System.Drawing.Point(573, 190)
        Me.PhotoPictur2.Name = "PhotoPictur2"
        Me.PhotoPictur2.Size = New System.Drawing.Size(132, 148)
        Me.PhotoPictur2.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PhotoPictur2.TabIndex = 315
        Me.PhotoPictur2.TabStop = False
        '
        'TxtDriverMsg3
        '
        Me.TxtDriverMsg3.AcceptsReturn = True
        Me.TxtDriverMsg3.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtDriverMsg3.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TxtDriverMsg3.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtDriverMsg3.ForeColor = System.Drawing.SystemColors.WindowText
        Me.TxtDriverMsg3.Location = New System.Drawing.Point(105, 185)
        Me.TxtDriverMsg3.MaxLength = 0
        Me.TxtDriverMsg3.Name = "TxtDriverMsg3"
        Me.TxtDriverMsg3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TxtDriverMsg3.Size = New System.Drawing.Size(424, 22)
        Me.TxtDriverMsg3.TabIndex = 6
        '
        'TxtDriverMsg2
        '
        Me.TxtDriverMsg2.AcceptsReturn = True
        Me.TxtDriverMsg2.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtDriverMsg2.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TxtDriverMsg2.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtDriverMsg2.ForeColor = System.Drawing.SystemColors.WindowText
        Me.TxtDriverMsg2.Location = New System.Drawing.Point(105, 163)
        Me.TxtDriverMsg2.MaxLength = 0
        Me.TxtDriverMsg2.Name = "TxtDriverMsg2"
        Me.TxtDriverMsg2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TxtDriverMsg2.Size = New System.Drawing.Size(424, 22)
        Me.TxtDriverMsg2.TabIndex = 5
        '
        'CboEndPlace
        '
        Me.CboEndPlace.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.CboEndPlace.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CboEndPlace.FormattingEnabled = True
        Me.CboEndPlace.Location = New System.Drawing.Point(105, 300)
        Me.CboEndPlace.Name = "CboEndPlace"
        Me.CboEndPlace.Size = New System.Drawing.Size(424, 23)
        Me.CboEndPlace.Sorted = True
        Me.CboEndPlace.TabIndex = 10
        '
        'CboStartPlace
        '
        Me.CboStartPlace.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.CboStartPlace.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CboStartPlace.FormattingEnabled = True
        Me.CboStartPlace.Location = New System.Drawing.Point(105, 263)
        Me.CboStartPlace.Name = "CboStartPlace"
        Me.CboStartPlace.Size = New System.Drawing.Size(424, 23)
        Me.CboStartPlace.Sorted = True
        Me.CboStartPlace.TabIndex = 9
        '
        'Label20
        '
        Me.Label20.AutoSize = True
        Me.Label20.BackColor = System.Drawing.Color.Transparent
        Me.Label20.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label20.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label20.ForeColor = System.Drawing.Color.Blue
        Me.Label20.Location = New System.Drawing.Point(381, 556)
        Me.Label20.Name = "Label20"
        Me.Label20.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label20.Size = New System.Drawing.Size(31, 13)
        Me.Label20.TabIndex = 310
        Me.Label20.Text = "Total"
        '
        'TxtTotal
        '
        Me.TxtTotal.AcceptsReturn = True
        Me.TxtTotal.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtTotal.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TxtTotal.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtTotal.ForeColor = System.Drawing.SystemColors.WindowText
        Me.TxtTotal.Location = New System.Drawing.Point(415, 553)
        Me.TxtTotal.MaxLength = 0
        Me.TxtTotal.Name = "TxtTotal"
        Me.TxtTotal.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TxtTotal.Size = New System.Drawing.Size(114, 22)
        Me.TxtTotal.TabIndex = 21
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.BackColor = System.Drawing.Color.Transparent
        Me.Label5.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label5.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.ForeColor = System.Drawing.Color.Blue
        Me.Label5.Location = New System.Drawing.Point(305, 520)
        Me.Label5.Name = "Label5"
        Me.Label5.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label5.Size = New System.Drawing.Size(38, 13)
        Me.Label5.TabIndex = 308
        Me.Label5.Text = "Oil KM"
        '
        'TxtAmount
        '
        Me.TxtAmount.AcceptsReturn = True
        Me.TxtAmount.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtAmount.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TxtAmount.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtAmount.ForeColor = System.Drawing.SystemColors.WindowText
        Me.TxtAmount.Location = New System.Drawing.Point(415, 445)
        Me.TxtAmount.MaxLength = 0
        Me.TxtAmount.Name = "TxtAmount"
        Me.TxtAmount.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TxtAmount.Size = New System.Drawing.Size(115, 22)
        Me.TxtAmount.TabIndex = 18
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.BackColor = System.Drawing.Color.Transparent
        Me.Label9.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label9.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label9.ForeColor = System.Drawing.Color.Blue
        Me.Label9.Location = New System.Drawing.Point(12, 231)
        Me.Label9.Name = "Label9"
        Me.Label9.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label9.Size = New System.Drawing.Size(46, 13)
        Me.Label9.TabIndex = 306
        Me.Label9.Text = "Scheme"
        '
        'CboScheme
        '
        Me.CboScheme.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.CboScheme.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CboScheme.FormattingEnabled = True
        Me.CboScheme.Location = New System.Drawing.Point(105, 226)
        Me.CboScheme.Name = "CboScheme"
        Me.CboScheme.Size = New System.Drawing.Size(241, 23)
        Me.CboScheme.TabIndex = 7
        '
        'TxtDriverMsg1
        '
        Me.TxtDriverMsg1.AcceptsReturn = True
        Me.TxtDriverMsg1.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtDriverMsg1.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TxtDriverMsg1.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtDriverMsg1.ForeColor = System.Drawing.SystemColors.WindowText
        Me.TxtDriverMsg1.Location = New System.Drawing.Point(105, 141)
        Me.TxtDriverMsg1.MaxLength = 0
        Me.TxtDriverMsg1.Name = "TxtDriverMsg1"
        Me.TxtDriverMsg1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TxtDriverMsg1.Size = New System.Drawing.Size(424, 22)
        Me.TxtDriverMsg1.TabIndex = 4
        '
        'Label24
        '
        Me.Label24.AutoSize = True
        Me.Label24.BackColor = System.Drawing.Color.Transparent
        Me.Label24.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label24.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label24.ForeColor = System.Drawing.Color.Blue
        Me.Label24.Location = New System.Drawing.Point(305, 342)
        Me.Label24.Name = "Label24"
        Me.Label24.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label24.Size = New System.Drawing.Size(20, 13)
        Me.Label24.TabIndex = 302
        Me.Label24.Text = "To"
        '
        'Label23
        '
        Me.Label23.AutoSize = True
        Me.Label23.BackColor = System.Drawing.Color.Transparent
        Me.Label23.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label23.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label23.ForeColor = System.Drawing.Color.Blue
        Me.Label23.Location = New System.Drawing.Point(12, 342)
        Me.Label23.Name = "Label23"
        Me.Label23.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label23.Size = New System.Drawing.Size(56, 13)
        Me.Label23.TabIndex = 301
        Me.Label23.Text = "Date From"
        '
        'CboSubProduct
        '
        Me.CboSubProduct.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.CboSubProduct.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CboSubProduct.FormattingEnabled = True
        Me.CboSubProduct.Location = New System.Drawing.Point(105, 61)
        Me.CboSubProduct.Name = "CboSubProduct"
        Me.CboSubProduct.Size = New System.Drawing.Size(241, 23)
        Me.CboSubProduct.Sorted = True
        Me.CboSubProduct.TabIndex = 300
        '
        'Label22
        '
        Me.Label22.AutoSize = True
        Me.Label22.BackColor = System.Drawing.Color.Transparent
        Me.Label22.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label22.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label22.ForeColor = System.Drawing.Color.Blue
        Me.Label22.Location = New System.Drawing.Point(576, 556)
        Me.Label22.Name = "Label22"
        Me.Label22.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label22.Size = New System.Drawing.Size(50, 13)
        Me.Label22.TabIndex = 297
        Me.Label22.Text = "Advance"
        '
        'TxtAdvance
        '
        Me.TxtAdvance.AcceptsReturn = True
        Me.TxtAdvance.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtAdvance.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TxtAdvance.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtAdvance.ForeColor = System.Drawing.SystemColors.WindowText
        Me.TxtAdvance.Location = New System.Drawing.Point(639, 553)
        Me.TxtAdvance.MaxLength = 0
        Me.TxtAdvance.Name = "TxtAdvance"
        Me.TxtAdvance.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TxtAdvance.Size = New System.Drawing.Size(115, 22)
        Me.TxtAdvance.TabIndex = 22
        '
        'Label19
        '
        Me.Label19.AutoSize = True
        Me.Label19.BackColor = System.Drawing.Color.Transparent
        Me.Label19.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label19.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label19.ForeColor = System.Drawing.Color.Blue
        Me.Label19.Location = New System.Drawing.Point(12, 520)
        Me.Label19.Name = "Label19"
        Me.Label19.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label19.Size = New System.Drawing.Size(63, 13)
        Me.Label19.TabIndex = 293
        Me.Label19.Text = "Driver Batta"
        '
        'TxtDriverBata
        '
        Me.TxtDriverBata.AcceptsReturn = True
        Me.TxtDriverBata.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtDriverBata.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TxtDriverBata.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtDriverBata.ForeColor = System.Drawing.SystemColors.WindowText
        Me.TxtDriverBata.Location = New System.Drawing.Point(105, 517)
        Me.TxtDriverBata.MaxLength = 0
        Me.TxtDriverBata.Name = "TxtDriverBata"
        Me.TxtDriverBata.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TxtDriverBata.Size = New System.Drawing.Size(114, 22)
        Me.TxtDriverBata.TabIndex = 19
        '
        'Label15
        '
        Me.Label15.AutoSize = True
        Me.Label15.BackColor = System.Drawing.Color.Transparent
        Me.Label15.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label15.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label15.ForeColor = System.Drawing.Color.Blue
        Me.Label15.Location = New System.Drawing.Point(305, 450)
        Me.Label15.Name = "Label15"
        Me.Label15.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label15.Size = New System.Drawing.Size(43, 13)
        Me.Label15.TabIndex = 291
        Me.Label15.Text = "Amount"
        '
        'TxtOilKM
        '
        Me.TxtOilKM.AcceptsReturn = True
        Me.TxtOilKM.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtOilKM.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TxtOilKM.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtOilKM.ForeColor = System.Drawing.SystemColors.WindowText
        Me.TxtOilKM.Location = New System.Drawing.Point(415, 517)
        Me.TxtOilKM.MaxLength = 0
        Me.TxtOilKM.Name = "TxtOilKM"
        Me.TxtOilKM.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TxtOilKM.Size = New System.Drawing.Size(115, 22)
        Me.TxtOilKM.TabIndex = 20
        '
        'Label14
        '
        Me.Label14.AutoSize = True
        Me.Label14.BackColor = System.Drawing.Color.Transparent
        Me.Label14.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label14.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label14.ForeColor = System.Drawing.Color.Blue
        Me.Label14.Location = New System.Drawing.Point(12, 450)
        Me.Label14.Name = "Label14"
        Me.Label14.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label14.Size = New System.Drawing.Size(57, 13)
        Me.Label14.TabIndex = 289
        Me.Label14.Text = "Rate / KM"
        '
        'DtpEndDate
        '
        Me.DtpEndDate.CustomFormat = "dd/MMM/yyyy"
        Me.DtpEndDate.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DtpEndDate.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.DtpEndDate.Location = New System.Drawing.Point(330, 337)
        Me.DtpEndDate.Name = "DtpEndDate"
        Me.DtpEndDate.Size = New System.Drawing.Size(199, 22)
        Me.DtpEndDate.TabIndex = 12
        '
        'DtpStartDate
        '
        Me.DtpStartDate.CustomFormat = "dd/MMM/yyyy"
        Me.DtpStartDate.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DtpStartDate.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.DtpStartDate.Location = New System.Drawing.Point(105, 337)
        Me.DtpStartDate.Name = "DtpStartDate"
        Me.DtpStartDate.Size = New System.Drawing.Size(199, 22)
        Me.DtpStartDate.TabIndex = 11
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.BackColor = System.Drawing.Color.Transparent
        Me.Label13.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label13.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label13.ForeColor = System.Drawing.Color.Blue
        Me.Label13.Location = New System.Drawing.Point(305, 413)
        Me.Label13.Name = "Label13"
        Me.Label13.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label13.Size = New System.Drawing.Size(30, 13)
        Me.Label13.TabIndex = 285
        Me.Label13.Text = "Time"
        '
        'TxtTime
        '
        Me.TxtTime.AcceptsReturn = True
        Me.TxtTime.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtTime.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TxtTime.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtTime.ForeColor = System.Drawing.SystemColors.WindowText
        Me.TxtTime.Location = New System.Drawing.Point(415, 409)
        Me.TxtTime.MaxLength = 0
        Me.TxtTime.Name = "TxtTime"
        Me.TxtTime.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TxtTime.Size = New System.Drawing.Size(115, 22)
        Me.TxtTime.TabIndex = 16
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.BackColor = System.Drawing.Color.Transparent
        Me.Label11.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label11.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label11.ForeColor = System.Drawing.Color.Blue
        Me.Label11.Location = New System.Drawing.Point(12, 413)
        Me.Label11.Name = "Label11"
        Me.Label11.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label11.Size = New System.Drawing.Size(50, 13)
        Me.Label11.TabIndex = 283
        Me.Label11.Text = "Kilometer"
        '
        'TxtKM
        '
        Me.TxtKM.AcceptsReturn = True
        Me.TxtKM.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtKM.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TxtKM.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtKM.ForeColor = System.Drawing.SystemColors.WindowText
        Me.TxtKM.Location = New System.Drawing.Point(105, 409)
        Me.TxtKM.MaxLength = 0
        Me.TxtKM.Name = "TxtKM"
        Me.TxtKM.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TxtKM.Size = New System.Drawing.Size(114, 22)
        Me.TxtKM.TabIndex = 15
        '
        'DtpTranDate
        '
        Me.DtpTranDate.CustomFormat = "dd/MMM/yyyy"
        Me.DtpTranDate.Enabled = False
        Me.DtpTranDate.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DtpTranDate.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.DtpTranDate.Location = New System.Drawing.Point(415, 17)
        Me.DtpTranDate.Name = "DtpTranDate"
        Me.DtpTranDate.Size = New System.Drawing.Size(115, 22)
        Me.DtpTranDate.TabIndex = 2
        '
        'PhotoPicture
        '
        Me.PhotoPicture.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.PhotoPicture.Image = CType(resources.GetObject("PhotoPicture.Image"), System.Drawing.Image)
        Me.PhotoPicture.Location = New System.Drawing.Point(857, 190)
        Me.PhotoPicture.Name = "PhotoPicture"
        Me.PhotoPicture.Size = New System.Drawing.Size(132, 148)
        Me.PhotoPicture.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PhotoPicture.TabIndex = 257
        Me.PhotoPicture.TabStop = False
        '
        'PhotoPicture1
        '
        Me.PhotoPicture1.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.PhotoPicture1.Image = CType(resources.GetObject("PhotoPicture1.Image"), System.Drawing.Image)
        Me.PhotoPicture1.Location = New System.Drawing.Point(715, 190)
        Me.PhotoPicture1.Name = "PhotoPicture1"
        Me.PhotoPicture1.Size = New System.Drawing.Size(132, 148)
        Me.PhotoPicture1.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PhotoPicture1.TabIndex = 254
        Me.PhotoPicture1.TabStop = False
        '
        'LstAddress
        '
        Me.LstAddress.AllowColumnReorder = True
        Me.LstAddress.AllowDrop = True
        Me.LstAddress.AutoArrange = False
        Me.LstAddress.BackColor = System.Drawing.Color.FromArgb(CType(CType(204, Byte), Integer), CType(CType(225, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.LstAddress.BackgroundImageTiled = True
        Me.LstAddress.Font = New System.Drawing.Font("Courier New", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LstAddress.ForeColor = System.Drawing.Color.Black
        Me.LstAddress.FullRowSelect = True
        Me.LstAddress.GridLines = True
        Me.LstAddress.LabelEdit = True
        Me.LstAddress.Location = New System.Drawing.Point(572, 344)
        Me.LstAddress.MultiSelect = False
        Me.LstAddress.Name = "LstAddress"
        Me.LstAddress.Size = New System.Drawing.Size(418, 194)
        Me.LstAddress.TabIndex = 268
        Me.LstAddress.UseCompatibleStateImageBehavior = False
        Me.LstAddress.View = System.Windows.Forms.View.Details
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.BackColor = System.Drawing.Color.Transparent
        Me.Label8.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label8.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label8.ForeColor = System.Drawing.Color.Black
        Me.Label8.Location = New System.Drawing.Point(124, 413)
        Me.Label8.Name = "Label8"
        Me.Label8.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label8.Size = New System.Drawing.Size(65, 13)
        Me.Label8.TabIndex = 279
        Me.Label8.Text = "Start Time"
        Me.Label8.Visible = False
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.BackColor = System.Drawing.Color.Transparent
        Me.Label6.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label6.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label6.ForeColor = System.Drawing.Color.Black
        Me.Label6.Location = New System.Drawing.Point(450, 413)
        Me.Label6.Name = "Label6"
        Me.Label6.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label6.Size = New System.Drawing.Size(60, 13)
        Me.Label6.TabIndex = 275
        Me.Label6.Text = "End Time"
        '
        'TxtRateKM
        '
        Me.TxtRateKM.AcceptsReturn = True
        Me.TxtRateKM.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtRateKM.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TxtRateKM.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtRateKM.ForeColor = System.Drawing.SystemColors.WindowText
        Me.TxtRateKM.Location = New System.Drawing.Point(106, 445)
        Me.TxtRateKM.MaxLength = 0
        Me.TxtRateKM.Name = "TxtRateKM"
        Me.TxtRateKM.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TxtRateKM.Size = New System.Drawing.Size(114, 22)
        Me.TxtRateKM.TabIndex = 17
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.BackColor = System.Drawing.Color.Transparent
        Me.Label4.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label4.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.ForeColor = System.Drawing.Color.Blue
        Me.Label4.Location = New System.Drawing.Point(12, 267)
        Me.Label4.Name = "Label4"
        Me.Label4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label4.Size = New System.Drawing.Size(59, 13)
        Me.Label4.TabIndex = 271
        Me.Label4.Text = "Start Place"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.BackColor = System.Drawing.Color.Transparent
        Me.Label3.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.ForeColor = System.Drawing.Color.Blue
        Me.Label3.Location = New System.Drawing.Point(12, 107)
        Me.Label3.Name = "Label3"
        Me.Label3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label3.Size = New System.Drawing.Size(31, 13)
        Me.Label3.TabIndex = 269
        Me.Label3.Text = "Party"
        '
        'CmbParty
        '
        Me.CmbParty.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.CmbParty.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CmbParty.FormattingEnabled = True
        Me.CmbParty.Location = New System.Drawing.Point(105, 103)
        Me.CmbParty.Name = "CmbParty"
        Me.CmbParty.Size = New System.Drawing.Size(424, 23)
        Me.CmbParty.Sorted = True
        Me.CmbParty.TabIndex = 3
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.BackColor = System.Drawing.Color.Transparent
        Me.Label2.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.ForeColor = System.Drawing.Color.Blue
        Me.Label2.Location = New System.Drawing.Point(569, 161)
        Me.Label2.Name = "Label2"
        Me.Label2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label2.Size = New System.Drawing.Size(62, 13)
        Me.Label2.TabIndex = 267
        Me.Label2.Text = "Passangers"
        '
        'TxtPassengers
        '
        Me.TxtPassengers.AcceptsReturn = True
        Me.TxtPassengers.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtPassengers.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TxtPassengers.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtPassengers.ForeColor = System.Drawing.SystemColors.WindowText
        Me.TxtPassengers.Location = New System.Drawing.Point(678, 156)
        Me.TxtPassengers.MaxLength = 0
        Me.TxtPassengers.Name = "TxtPassengers"
        Me.TxtPassengers.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TxtPassengers.Size = New System.Drawing.Size(311, 22)
        Me.TxtPassengers.TabIndex = 266
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.BackColor = System.Drawing.Color.Transparent
        Me.Label1.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.ForeColor = System.Drawing.Color.Blue
        Me.Label1.Location = New System.Drawing.Point(12, 305)
        Me.Label1.Name = "Label1"
        Me.Label1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label1.Size = New System.Drawing.Size(56, 13)
        Me.Label1.TabIndex = 265
        Me.Label1.Text = "End Place"
        '
        'CboCategory
        '
        Me.CboCategory.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.CboCategory.Cursor = System.Windows.Forms.Cursors.Default
        Me.CboCategory.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CboCategory.ForeColor = System.Drawing.SystemColors.WindowText
        Me.CboCategory.Location = New System.Drawing.Point(678, 86)
        Me.CboCategory.Name = "CboCategory"
        Me.CboCategory.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CboCategory.Size = New System.Drawing.Size(312, 24)
        Me.CboCategory.TabIndex = 263
        '
        'Label18
        '
        Me.Label18.AutoSize = True
        Me.Label18.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label18.ForeColor = System.Drawing.Color.Blue
        Me.Label18.Location = New System.Drawing.Point(570, 57)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(73, 13)
        Me.Label18.TabIndex = 262
        Me.Label18.Text = "Vehicle Name"
        '
        'CboProduct
        '
        Me.CboProduct.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.CboProduct.Cursor = System.Windows.Forms.Cursors.Default
        Me.CboProduct.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CboProduct.ForeColor = System.Drawing.SystemColors.WindowText
        Me.CboProduct.Location = New System.Drawing.Point(678, 51)
        Me.CboProduct.Name = "CboProduct"
        Me.CboProduct.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CboProduct.Size = New System.Drawing.Size(312, 24)
        Me.CboProduct.TabIndex = 261
        '
        'CboPCounter
        '
        Me.CboPCounter.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.CboPCounter.Cursor = System.Windows.Forms.Cursors.Default
        Me.CboPCounter.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CboPCounter.ForeColor = System.Drawing.SystemColors.WindowText
        Me.CboPCounter.Location = New System.Drawing.Point(678, 121)
        Me.CboPCounter.Name = "CboPCounter"
        Me.CboPCounter.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CboPCounter.Size = New System.Drawing.Size(312, 24)
        Me.CboPCounter.TabIndex = 259
        '
        'TxtVehCode
        '
        Me.TxtVehCode.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtVehCode.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtVehCode.Location = New System.Drawing.Point(691, 404)
        Me.TxtVehCode.Name = "TxtVehCode"
        Me.TxtVehCode.Size = New System.Drawing.Size(114, 22)
        Me.TxtVehCode.TabIndex = 9
        '
        'CboAcNonAc
        '
        Me.CboAcNonAc.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.CboAcNonAc.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CboAcNonAc.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.CboAcNonAc.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CboAcNonAc.FormattingEnabled = True
        Me.CboAcNonAc.Location = New System.Drawing.Point(415, 226)
        Me.CboAcNonAc.Name = "CboAcNonAc"
        Me.CboAcNonAc.Size = New System.Drawing.Size(115, 23)
        Me.CboAcNonAc.TabIndex = 8
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label10.ForeColor = System.Drawing.Color.Blue
        Me.Label10.Location = New System.Drawing.Point(345, 231)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(61, 13)
        Me.Label10.TabIndex = 114
        Me.Label10.Text = "Ac/Non Ac"
        '
        'LblSo
        '
        Me.LblSo.AutoSize = True
        Me.LblSo.BackColor = System.Drawing.Color.Transparent
        Me.LblSo.Cursor = System.Windows.Forms.Cursors.Default
        Me.LblSo.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LblSo.ForeColor = System.Drawing.Color.Blue
        Me.LblSo.Location = New System.Drawing.Point(12, 65)
        Me.LblSo.Name = "LblSo"
        Me.LblSo.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LblSo.Size = New System.Drawing.Size(59, 13)
        Me.LblSo.TabIndex = 98
        Me.LblSo.Text = "Vehicle No"
        '
        'Label17
        '
        Me.Label17.AutoSize = True
        Me.Label17.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label17.ForeColor = System.Drawing.Color.Black
        Me.Label17.Location = New System.Drawing.Point(676, 383)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(57, 13)
        Me.Label17.TabIndex = 0
        Me.Label17.Text = "Veh_Code"
        '
        'Label16
        '
        Me.Label16.AutoSize = True
        Me.Label16.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label16.ForeColor = System.Drawing.Color.Blue
        Me.Label16.Location = New System.Drawing.Point(569, 91)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(87, 13)
        Me.Label16.TabIndex = 1
        Me.Label16.Text = "Vehicle Category"
        '
        'TxtPictPath
        '
        Me.TxtPictPath.Location = New System.Drawing.Point(664, 432)
        Me.TxtPictPath.Name = "TxtPictPath"
        Me.TxtPictPath.Size = New System.Drawing.Size(218, 20)
        Me.TxtPictPath.TabIndex = 280
        '
        'lblSubcode
        '
        Me.lblSubcode.AutoSize = True
        Me.lblSubcode.Location = New System.Drawing.Point(675, 414)
        Me.lblSubcode.Name = "lblSubcode"
        Me.lblSubcode.Size = New System.Drawing.Size(57, 13)
        Me.lblSubcode.TabIndex = 293
        Me.lblSubcode.Text = "ShorName"
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.BackColor = System.Drawing.Color.Transparent
        Me.Label7.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label7.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label7.ForeColor = System.Drawing.Color.Blue
        Me.Label7.Location = New System.Drawing.Point(12, 145)
        Me.Label7.Name = "Label7"
        Me.Label7.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label7.Size = New System.Drawing.Size(81, 13)
        Me.Label7.TabIndex = 304
        Me.Label7.Text = "Driver Message"
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label12.ForeColor = System.Drawing.Color.Blue
        Me.Label12.Location = New System.Drawing.Point(569, 125)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(82, 13)
        Me.Label12.TabIndex = 260
        Me.Label12.Text = "Vehicle Counter"
        '
        'Label25
        '
        Me.Label25.AutoSize = True
        Me.Label25.BackColor = System.Drawing.Color.Transparent
        Me.Label25.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label25.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label25.ForeColor = System.Drawing.Color.Blue
        Me.Label25.Location = New System.Drawing.Point(350, 22)
        Me.Label25.Name = "Label25"
        Me.Label25.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label25.Size = New System.Drawing.Size(55, 13)
        Me.Label25.TabIndex = 316
        Me.Label25.Text = "Tran Date"
        '
        'Label26
        '
        Me.Label26.AutoSize = True
        Me.Label26.BackColor = System.Drawing.Color.Transparent
        Me.Label26.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label26.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label26.ForeColor = System.Drawing.Color.Blue
        Me.Label26.Location = New System.Drawing.Point(12, 23)
        Me.Label26.Name = "Label26"
        Me.Label26.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label26.Size = New System.Drawing.Size(50, 13)
        Me.Label26.TabIndex = 320
        Me.Label26.Text = "Order No"
        '
        'DtpStartTime
        '
        Me.DtpStartTime.CustomFormat = "dd/MMM/yyyy"
        Me.DtpStartTime.Enabled = False
        Me.DtpStartTime.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DtpStartTime.Format = System.Windows.Forms.DateTimePickerFormat.Time
        Me.DtpStartTime.Location = New System.Drawing.Point(105, 409)
        Me.DtpStartTime.Name = "DtpStartTime"
        Me.DtpStartTime.Size = New System.Drawing.Size(116, 22)
        Me.DtpStartTime.TabIndex = 330
        Me.DtpStartTime.Visible = False
        '
        'DtpEndTime
        '
        Me.DtpEndTime.CustomFormat = "dd/MMM/yyyy"
        Me.DtpEndTime.Enabled = False
        Me.DtpEndTime.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DtpEndTime.Format = System.Windows.Forms.DateTimePickerFormat.Time
        Me.DtpEndTime.Location = New System.Drawing.Point(415, 408)
        Me.DtpEndTime.Name = "DtpEndTime"
        Me.DtpEndTime.Size = New System.Drawing.Size(116, 22)
        Me.DtpEndTime.TabIndex = 331
        Me.DtpEndTime.Visible = False
        '
        'CmdExit
        '
        Me.CmdExit.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CmdExit.AutoEllipsis = True
        Me.CmdExit.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.CmdExit.BackColor = System.Drawing.Color.Transparent
        Me.CmdExit.BackgroundImage = CType(resources.GetObject("CmdExit.BackgroundImage"), System.Drawing.Image)
        Me.CmdExit.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.CmdExit.Cursor = System.Windows.Forms.Cursors.Hand
        Me.CmdExit.FlatAppearance.BorderColor = System.Drawing.Color.Red
        Me.CmdExit.FlatAppearance.BorderSize = 0
        Me.CmdExit.FlatAppearance.CheckedBackColor = System.Drawing.Color.Transparent
        Me.CmdExit.Font = New System.Drawing.Font("Microsoft Sans Serif", 13.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.World, CType(0, Byte), True)
        Me.CmdExit.ForeColor = System.Drawing.Color.Red
        Me.CmdExit.Location = New System.Drawing.Point(503, 17)
        Me.CmdExit.Name = "CmdExit"
        Me.CmdExit.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CmdExit.Size = New System.Drawing.Size(64, 10)
        Me.CmdExit.TabIndex = 6
        Me.CmdExit.Text = "E&xit"
        Me.CmdExit.UseVisualStyleBackColor = False
        '
        'CmdDelete
        '
        Me.CmdDelete.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CmdDelete.AutoEllipsis = True
        Me.CmdDelete.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.CmdDelete.BackColor = System.Drawing.Color.Transparent
        Me.CmdDelete.BackgroundImage = CType(resources.GetObject("CmdDelete.BackgroundImage"), System.Drawing.Image)
        Me.CmdDelete.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.CmdDelete.Cursor = System.Windows.Forms.Cursors.Hand
        Me.CmdDelete.FlatAppearance.BorderColor = System.Drawing.Color.Red
        Me.CmdDelete.FlatAppearance.BorderSize = 0
        Me.CmdDelete.FlatAppearance.CheckedBackColor = System.Drawing.Color.Transparent
        Me.CmdDelete.Font = New System.Drawing.Font("Microsoft Sans Serif", 13.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.World, CType(0, Byte), True)
        Me.CmdDelete.ForeColor = System.Drawing.Color.Red
        Me.CmdDelete.Location = New System.Drawing.Point(337, 17)
        Me.CmdDelete.Name = "CmdDelete"
        Me.CmdDelete.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CmdDelete.Size = New System.Drawing.Size(38, 10)
        Me.CmdDelete.TabIndex = 4
        Me.CmdDelete.Text = "&Delete"
        Me.CmdDelete.UseVisualStyleBackColor = False
        '
        'CmdEdit
        '
        Me.CmdEdit.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CmdEdit.AutoEllipsis = True
        Me.CmdEdit.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.CmdEdit.BackColor = System.Drawing.Color.Transparent
        Me.CmdEdit.BackgroundImage = CType(resources.GetObject("CmdEdit.BackgroundImage"), System.Drawing.Image)
        Me.CmdEdit.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.CmdEdit.Cursor = System.Windows.Forms.Cursors.Hand
        Me.CmdEdit.Enabled = False
        Me.CmdEdit.FlatAppearance.BorderColor = System.Drawing.Color.Red
        Me.CmdEdit.FlatAppearance.BorderSize = 0
        Me.CmdEdit.FlatAppearance.CheckedBackColor = System.Drawing.Color.Transparent
        Me.CmdEdit.Font = New System.Drawing.Font("Microsoft Sans Serif", 13.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.World, CType(0, Byte), True)
        Me.CmdEdit.ForeColor = System.Drawing.Color.Red
        Me.CmdEdit.Location = New System.Drawing.Point(192, 10)
        Me.CmdEdit.Name = "CmdEdit"
        Me.CmdEdit.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CmdEdit.Size = New System.Drawing.Size(35, 10)
        Me.CmdEdit.TabIndex = 3
        Me.CmdEdit.Text = "&Edit"
        Me.CmdEdit.UseVisualStyleBackColor = False
        '
        'LblAdvance
        '
        Me.LblAdvance.BackColor = System.Drawing.Color.Transparent
        Me.LblAdvance.Font = New System.Drawing.Font("Monotype Corsiva", 14.25!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LblAdvance.ForeColor = System.Drawing.Color.Blue
        Me.LblAdvance.Image = CType(resources.GetObject("LblAdvance.Image"), System.Drawing.Image)
        Me.LblAdvance.Location = New System.Drawing.Point(410, 7)
        Me.LblAdvance.Name = "LblAdvance"
        Me.LblAdvance.Size = New System.Drawing.Size(79, 23)
        Me.LblAdvance.TabIndex = 106
        Me.LblAdvance.Text = "Advance"
        Me.LblAdvance.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'LinkLblClear
        '
        Me.LinkLblClear.BackColor = System.Drawing.Color.Transparent
        Me.LinkLblClear.Font = New System.Drawing.Font("Monotype Corsiva", 14.25!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LinkLblClear.ForeColor = System.Drawing.Color.Blue
        Me.LinkLblClear.Image = CType(resources.GetObject("LinkLblClear.Image"), System.Drawing.Image)
        Me.LinkLblClear.Location = New System.Drawing.Point(164, 7)
        Me.LinkLblClear.Name = "LinkLblClear"
        Me.LinkLblClear.Size = New System.Drawing.Size(79, 23)
        Me.LinkLblClear.TabIndex = 105
        Me.LinkLblClear.Text = "&Clear"
        Me.LinkLblClear.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'LblExit
        '
        Me.LblExit.BackColor = System.Drawing.Color.Transparent
        Me.LblExit.Font = New System.Drawing.Font("Monotype Corsiva", 14.25!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LblExit.ForeColor = System.Drawing.Color.Blue
        Me.LblExit.Image = CType(resources.GetObject("LblExit.Image"), System.Drawing.Image)
        Me.LblExit.Location = New System.Drawing.Point(492, 7)
        Me.LblExit.Name = "LblExit"
        Me.LblExit.Size = New System.Drawing.Size(79, 23)
        Me.LblExit.TabIndex = 104
        Me.LblExit.Text = "E&xit"
        Me.LblExit.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'CmdAdd
        '
        Me.CmdAdd.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CmdAdd.AutoEllipsis = True
        Me.CmdAdd.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.CmdAdd.BackColor = System.Drawing.Color.Transparent
        Me.CmdAdd.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.CmdAdd.Cursor = System.Windows.Forms.Cursors.Hand
        Me.CmdAdd.FlatAppearance.BorderColor = System.Drawing.Color.Red
        Me.CmdAdd.FlatAppearance.BorderSize = 0
        Me.CmdAdd.FlatAppearance.CheckedBackColor = System.Drawing.Color.Transparent
        Me.CmdAdd.Font = New System.Drawing.Font("Microsoft Sans Serif", 13.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.World, CType(0, Byte), True)
        Me.CmdAdd.ForeColor = System.Drawing.Color.Red
        Me.CmdAdd.Location = New System.Drawing.Point(-2, 19)
        Me.CmdAdd.Name = "CmdAdd"
        Me.CmdAdd.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CmdAdd.Size = New System.Drawing.Size(48, 10)
        Me.CmdAdd.TabIndex = 1
        Me.CmdAdd.Text = "&Add"
        Me.CmdAdd.UseVisualStyleBackColor = False
        '
        'CmdView
        '
        Me.CmdView.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CmdView.AutoEllipsis = True
        Me.CmdView.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.CmdView.BackColor = System.Drawing.Color.Transparent
        Me.CmdView.BackgroundImage = CType(resources.GetObject("CmdView.BackgroundImage"), System.Drawing.Image)
        Me.CmdView.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.CmdView.Cursor = System.Windows.Forms.Cursors.Hand
        Me.CmdView.FlatAppearance.BorderColor = System.Drawing.Color.Red
        Me.CmdView.FlatAppearance.BorderSize = 0
        Me.CmdView.FlatAppearance.CheckedBackColor = System.Drawing.Color.Transparent
        Me.CmdView.Font = New System.Drawing.Font("Microsoft Sans Serif", 13.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.World, CType(0, Byte), True)
        Me.CmdView.ForeColor = System.Drawing.Color.Red
        Me.CmdView.Location = New System.Drawing.Point(352, 10)
        Me.CmdView.Name = "CmdView"
        Me.CmdView.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CmdView.Size = New System.Drawing.Size(48, 17)
        Me.CmdView.TabIndex = 5
        Me.CmdView.Text = "&View"
        Me.CmdView.UseVisualStyleBackColor = False
        '
        'CmdSave
        '
        Me.CmdSave.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CmdSave.AutoEllipsis = True
        Me.CmdSave.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.CmdSave.BackColor = System.Drawing.Color.Transparent
        Me.CmdSave.BackgroundImage = CType(resources.GetObject("CmdSave.BackgroundImage"), System.Drawing.Image)
        Me.CmdSave.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.CmdSave.Cursor = System.Windows.Forms.Cursors.Hand
        Me.CmdSave.Enabled = False
        Me.CmdSave.FlatAppearance.BorderColor = System.Drawing.Color.Red
        Me.CmdSave.FlatAppearance.BorderSize = 0
        Me.CmdSave.FlatAppearance.CheckedBackColor = System.Drawing.Color.Transparent
        Me.CmdSave.Font = New System.Drawing.Font("Microsoft Sans Serif", 13.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.World, CType(0, Byte), True)
        Me.CmdSave.ForeColor = System.Drawing.Color.Red
        Me.CmdSave.Location = New System.Drawing.Point(128, 8)
        Me.CmdSave.Name = "CmdSave"
        Me.CmdSave.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CmdSave.Size = New System.Drawing.Size(26, 15)
        Me.CmdSave.TabIndex = 2
        Me.CmdSave.Text = "&Save"
        Me.CmdSave.UseVisualStyleBackColor = False
        '
        'LblView
        '
        Me.LblView.BackColor = System.Drawing.Color.Transparent
        Me.LblView.Font = New System.Drawing.Font("Monotype Corsiva", 14.25!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LblView.ForeColor = System.Drawing.Color.Blue
        Me.LblView.Image = CType(resources.GetObject("LblView.Image"), System.Drawing.Image)
        Me.LblView.Location = New System.Drawing.Point(328, 7)
        Me.LblView.Name = "LblView"
        Me.LblView.Size = New System.Drawing.Size(79, 23)
        Me.LblView.TabIndex = 103
        Me.LblView.Text = "&View"
        Me.LblView.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'LblDelete
        '
        Me.LblDelete.BackColor = System.Drawing.Color.Transparent
        Me.LblDelete.Font = New System.Drawing.Font("Monotype Corsiva", 14.25!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LblDelete.ForeColor = System.Drawing.Color.Blue
        Me.LblDelete.Image = CType(resources.GetObject("LblDelete.Image"), System.Drawing.Image)
        Me.LblDelete.Location = New System.Drawing.Point(246, 7)
        Me.LblDelete.Name = "LblDelete"
        Me.LblDelete.Size = New System.Drawing.Size(79, 23)
        Me.LblDelete.TabIndex = 102
        Me.LblDelete.Text = "&Delete"
        Me.LblDelete.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'LblAdd
        '
        Me.LblAdd.BackColor = System.Drawing.Color.Transparent
        Me.LblAdd.Font = New System.Drawing.Font("Monotype Corsiva", 14.25!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LblAdd.ForeColor = System.Drawing.Color.Blue
        Me.LblAdd.Image = CType(resources.GetObject("LblAdd.Image"), System.Drawing.Image)
        Me.LblAdd.Location = New System.Drawing.Point(0, 7)
        Me.LblAdd.Name = "LblAdd"
        Me.LblAdd.Size = New System.Drawing.Size(79, 23)
        Me.LblAdd.TabIndex = 0
        Me.LblAdd.Text = "&Add"
        Me.LblAdd.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'LblSave
        '
        Me.LblSave.BackColor = System.Drawing.Color.Transparent
        Me.LblSave.Font = New System.Drawing.Font("Monotype Corsiva", 14.25!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LblSave.ForeColor = System.Drawing.Color.Blue
        Me.LblSave.Image = CType(resources.GetObject("LblSave.Image"), System.Drawing.Image)
        Me.LblSave.Location = New System.Drawing.Point(82, 7)
        Me.LblSave.Name = "LblSave"
        Me.LblSave.Size = New System.Drawing.Size(79, 23)
        Me.LblSave.TabIndex = 100
        Me.LblSave.Text = "&Save"
        Me.LblSave.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'LblEdit
        '
        Me.LblEdit.BackColor = System.Drawing.Color.Transparent
        Me.LblEdit.Font = New System.Drawing.Font("Monotype Corsiva", 14.25!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Italic), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LblEdit.ForeColor = System.Drawing.SystemColors.ControlText
        Me.LblEdit.Image = CType(resources.GetObject("LblEdit.Image"), System.Drawing.Image)
        Me.LblEdit.Location = New System.Drawing.Point(156, 7)
        Me.LblEdit.Name = "LblEdit"
        Me.LblEdit.Size = New System.Drawing.Size(63, 23)
        Me.LblEdit.TabIndex = 101
        Me.LblEdit.Text = "&Edit"
        Me.LblEdit.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'GroupBox4
        '
        Me.GroupBox4.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.GroupBox4.BackColor = System.Drawing.Color.Transparent
        Me.GroupBox4.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.GroupBox4.Controls.Add(Me.LblAdvance)
        Me.GroupBox4.Controls.Add(Me.LinkLblClear)
        Me.GroupBox4.Controls.Add(Me.LblExit)
        Me.GroupBox4.Controls.Add(Me.LblView)
        Me.GroupBox4.Controls.Add(Me.LblDelete)
        Me.GroupBox4.Controls.Add(Me.LblEdit)
        Me.GroupBox4.Controls.Add(Me.LblSave)
        Me.GroupBox4.Controls.Add(Me.LblAdd)
        Me.GroupBox4.Controls.Add(Me.CmdSave)
        Me.GroupBox4.Controls.Add(Me.CmdView)
        Me.GroupBox4.Controls.Add(Me.CmdAdd)
        Me.GroupBox4.Controls.Add(Me.CmdEdit)
        Me.GroupBox4.Controls.Add(Me.CmdDelete)
        Me.GroupBox4.Controls.Add(Me.CmdExit)
        Me.GroupBox4.Controls.Add(Me.cmdMain)
        Me.GroupBox4.Location = New System.Drawing.Point(5, 41)
        Me.GroupBox4.Name = "GroupBox4"
        Me.GroupBox4.Size = New System.Drawing.Size(575, 33)
        Me.GroupBox4.TabIndex = 305
        Me.GroupBox4.TabStop = False
        '
        'SKPrintDialog
        '
        Me.SKPrintDialog.UseEXDialog = True
        '
        'Label29
        '
        Me.Label29.AutoSize = True
        Me.Label29.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label29.ForeColor = System.Drawing.Color.Blue
        Me.Label29.Location = New System.Drawing.Point(1, 40)
        Me.Label29.Name = "Label29"
        Me.Label29.Size = New System.Drawing.Size(41, 13)
        Me.Label29.TabIndex = 16
        Me.Label29.Text = "Branch"
        '
        'CboBranch
        '
        Me.CboBranch.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.CboBranch.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CboBranch.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.CboBranch.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CboBranch.FormattingEnabled = True
        Me.CboBranch.Location = New System.Drawing.Point(48, 33)
        Me.CboBranch.Name = "CboBranch"
        Me.CboBranch.Size = New System.Drawing.Size(374, 21)
        Me.CboBranch.TabIndex = 2
        '
        'CboCashCounter
        '
        Me.CboCashCounter.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.CboCashCounter.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CboCashCounter.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.CboCashCounter.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CboCashCounter.FormattingEnabled = True
        Me.CboCashCounter.Location = New System.Drawing.Point(48, 10)
        Me.CboCashCounter.Name = "CboCashCounter"
        Me.CboCashCounter.Size = New System.Drawing.Size(374, 21)
        Me.CboCashCounter.TabIndex = 41
        '
        'Label28
        '
        Me.Label28.AutoSize = True
        Me.Label28.BackColor = System.Drawing.Color.Transparent
        Me.Label28.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label28.ForeColor = System.Drawing.Color.Blue
        Me.Label28.Location = New System.Drawing.Point(11, 16)
        Me.Label28.Name = "Label28"
        Me.Label28.Size = New System.Drawing.Size(31, 13)
        Me.Label28.TabIndex = 42
        Me.Label28.Text = "Cash"
        '
        'LblTrans
        '
        Me.LblTrans.BackColor = System.Drawing.Color.Transparent
        Me.LblTrans.Font = New System.Drawing.Font("Times New Roman", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LblTrans.ForeColor = System.Drawing.Color.Blue
        Me.LblTrans.Location = New System.Drawing.Point(0, -1)
        Me.LblTrans.Name = "LblTrans"
        Me.LblTrans.Size = New System.Drawing.Size(1020, 32)
        Me.LblTrans.TabIndex = 304
        Me.LblTrans.Text = "DRIVER SLIP"
        Me.LblTrans.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'SKOpenFileDialog
        '
        Me.SKOpenFileDialog.FileName = "OpenFileDialog1"
        '
        'GroupBox2
        '
        Me.GroupBox2.BackColor = System.Drawing.Color.Transparent
        Me.GroupBox2.Controls.Add(Me.Label28)
        Me.GroupBox2.Controls.Add(Me.CboCashCounter)
        Me.GroupBox2.Controls.Add(Me.Label29)
        Me.GroupBox2.Controls.Add(Me.CboBranch)
        Me.GroupBox2.Location = New System.Drawing.Point(587, 25)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(430, 59)
        Me.GroupBox2.TabIndex = 307
        Me.GroupBox2.TabStop = False
        '
        'SkTimer
        '
        Me.SkTimer.Interval = 1000
        '
        'FrmTravelsSlip
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackgroundImage = My.Resources.Resources._30
        Me.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.ClientSize = New System.Drawing.Size(1020, 685)
        Me.Controls.Add(Me.FrameView)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.GroupBox4)
        Me.Controls.Add(Me.LblTrans)
        Me.Controls.Add(Me.GroupBox2)
        Me.DoubleBuffered = True
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.Name = "FrmTravelsSlip"
        Me.Text = "FrmTravelsSlip"
        Me.FrameView.ResumeLayout(False)
        Me.FrameView.PerformLayout()
        CType(Me.DataProduct, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.FrameAdvance.ResumeLayout(False)
        Me.FrameAdvance.PerformLayout()
        CType(Me.DataAdd, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DataSearch, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PhotoPictur2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PhotoPicture, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PhotoPicture1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox4.ResumeLayout(False)
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
End Class
