Partial Class FrmVehicleRateMaster
    Inherits System.Windows.Forms.Form

    Public WithEvents Label22 As System.Windows.Forms.Label
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Public WithEvents TxtWaitHrs As System.Windows.Forms.TextBox
    Friend WithEvents LstAdd As System.Windows.Forms.ListView
    Public WithEvents CboPlace As System.Windows.Forms.ComboBox
    Friend WithEvents Label21 As System.Windows.Forms.Label
    Public WithEvents Label14 As System.Windows.Forms.Label
    Public WithEvents Label20 As System.Windows.Forms.Label
    Public WithEvents Label19 As System.Windows.Forms.Label
    Public WithEvents TxtRateKMNonAc As System.Windows.Forms.TextBox
    Public WithEvents Label16 As System.Windows.Forms.Label
    Public WithEvents Label17 As System.Windows.Forms.Label
    Public WithEvents TxtExcessAmtHrsNonAc As System.Windows.Forms.TextBox
    Public WithEvents Label10 As System.Windows.Forms.Label
    Public WithEvents Label15 As System.Windows.Forms.Label
    Public WithEvents Label5 As System.Windows.Forms.Label
    Public WithEvents Label1 As System.Windows.Forms.Label
    Public WithEvents TxtExcessAmtKMNonAc As System.Windows.Forms.TextBox
    Public WithEvents TxtAmountNonAc As System.Windows.Forms.TextBox
    Public WithEvents TxtRateKMAc As System.Windows.Forms.TextBox
    Public WithEvents CboScheme As System.Windows.Forms.ComboBox
    Public WithEvents Label8 As System.Windows.Forms.Label
    Public WithEvents TxtCode As System.Windows.Forms.TextBox
    Public WithEvents Label13 As System.Windows.Forms.Label
    Public WithEvents TxtOilKM As System.Windows.Forms.TextBox
    Public WithEvents Label12 As System.Windows.Forms.Label
    Public WithEvents TxtExcessAmtKMAc As System.Windows.Forms.TextBox
    Public WithEvents Label11 As System.Windows.Forms.Label
    Public WithEvents TxtAmountAc As System.Windows.Forms.TextBox
    Public WithEvents Label9 As System.Windows.Forms.Label
    Public WithEvents TxtDriverBata As System.Windows.Forms.TextBox
    Public WithEvents Label7 As System.Windows.Forms.Label
    Public WithEvents TxtFreeHours As System.Windows.Forms.TextBox
    Public WithEvents Label4 As System.Windows.Forms.Label
    Public WithEvents TxtToKM As System.Windows.Forms.TextBox
    Public WithEvents Label3 As System.Windows.Forms.Label
    Public WithEvents TxtExcessAmtHrsAc As System.Windows.Forms.TextBox
    Public WithEvents CboProduct As System.Windows.Forms.ComboBox
    Friend WithEvents Label18 As System.Windows.Forms.Label
    Public WithEvents TxtPassengers As System.Windows.Forms.TextBox
    Public WithEvents LblAddress As System.Windows.Forms.Label
    Public WithEvents Label6 As System.Windows.Forms.Label
    ''' <summary>The plainest layout of the controls this form declares (its designer layout is missing).</summary>
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Me.Label8 = New System.Windows.Forms.Label : Me.TxtCode = New System.Windows.Forms.TextBox
        Me.Label1 = New System.Windows.Forms.Label : Me.CboScheme = New System.Windows.Forms.ComboBox
        Me.Label3 = New System.Windows.Forms.Label : Me.CboProduct = New System.Windows.Forms.ComboBox
        Me.Label18 = New System.Windows.Forms.Label : Me.TxtPassengers = New System.Windows.Forms.TextBox
        Me.Label21 = New System.Windows.Forms.Label : Me.CboPlace = New System.Windows.Forms.ComboBox
        Me.Label7 = New System.Windows.Forms.Label : Me.TxtFreeHours = New System.Windows.Forms.TextBox
        Me.Label4 = New System.Windows.Forms.Label : Me.TxtToKM = New System.Windows.Forms.TextBox
        Me.Label9 = New System.Windows.Forms.Label : Me.TxtAmountNonAc = New System.Windows.Forms.TextBox
        Me.Label11 = New System.Windows.Forms.Label : Me.TxtAmountAc = New System.Windows.Forms.TextBox
        Me.Label13 = New System.Windows.Forms.Label : Me.TxtOilKM = New System.Windows.Forms.TextBox
        Me.Label12 = New System.Windows.Forms.Label : Me.TxtDriverBata = New System.Windows.Forms.TextBox
        Me.Label22 = New System.Windows.Forms.Label : Me.TxtWaitHrs = New System.Windows.Forms.TextBox
        Me.Label10 = New System.Windows.Forms.Label : Me.TxtExcessAmtKMNonAc = New System.Windows.Forms.TextBox
        Me.Label15 = New System.Windows.Forms.Label : Me.TxtExcessAmtKMAc = New System.Windows.Forms.TextBox
        Me.Label16 = New System.Windows.Forms.Label : Me.TxtExcessAmtHrsNonAc = New System.Windows.Forms.TextBox
        Me.Label17 = New System.Windows.Forms.Label : Me.TxtExcessAmtHrsAc = New System.Windows.Forms.TextBox
        Me.Label19 = New System.Windows.Forms.Label : Me.TxtRateKMNonAc = New System.Windows.Forms.TextBox
        Me.Label20 = New System.Windows.Forms.Label : Me.TxtRateKMAc = New System.Windows.Forms.TextBox
        Me.CmdAdd = New System.Windows.Forms.Button
        Me.CmdSave = New System.Windows.Forms.Button
        Me.CmdView = New System.Windows.Forms.Button
        Me.CmdEdit = New System.Windows.Forms.Button
        Me.CmdDelete = New System.Windows.Forms.Button
        Me.cmdMain = New System.Windows.Forms.Button
        Me.CmdExit = New System.Windows.Forms.Button
        Me.Label2 = New System.Windows.Forms.Label
        Me.Label5 = New System.Windows.Forms.Label
        Me.Label6 = New System.Windows.Forms.Label
        Me.Label14 = New System.Windows.Forms.Label
        Me.LblAddress = New System.Windows.Forms.Label
        Me.LblTrans = New System.Windows.Forms.Label
        Me.lblSubcode = New System.Windows.Forms.Label
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.GroupBox4 = New System.Windows.Forms.GroupBox
        Me.LstAdd = New System.Windows.Forms.ListView
        Me.DataProduct = New System.Windows.Forms.DataGridView
        Me.SkTimer = New System.Windows.Forms.Timer(Me.components)
        Me.SuspendLayout()
        Me.LblTrans.Name = "LblTrans" : Me.LblTrans.SetBounds(5, 5, 400, 22) : Me.LblTrans.Text = "VEHICLE RATE MASTER"
        Me.Controls.Add(Me.LblTrans)
        Me.GroupBox1.Name = "GroupBox1" : Me.GroupBox1.SetBounds(5, 30, 1000, 250)
        Me.Label8.Name = "Label8" : Me.Label8.SetBounds(10, 18, 120, 20) : Me.Label8.Text = "Code"
        Me.TxtCode.Name = "TxtCode" : Me.TxtCode.SetBounds(135, 18, 190, 22) : Me.TxtCode.TabIndex = 0
        Me.GroupBox1.Controls.Add(Me.Label8) : Me.GroupBox1.Controls.Add(Me.TxtCode)
        Me.Label1.Name = "Label1" : Me.Label1.SetBounds(10, 43, 120, 20) : Me.Label1.Text = "Scheme"
        Me.CboScheme.Name = "CboScheme" : Me.CboScheme.SetBounds(135, 43, 190, 22) : Me.CboScheme.TabIndex = 1
        Me.GroupBox1.Controls.Add(Me.Label1) : Me.GroupBox1.Controls.Add(Me.CboScheme)
        Me.Label3.Name = "Label3" : Me.Label3.SetBounds(10, 68, 120, 20) : Me.Label3.Text = "Vehicle"
        Me.CboProduct.Name = "CboProduct" : Me.CboProduct.SetBounds(135, 68, 190, 22) : Me.CboProduct.TabIndex = 2
        Me.GroupBox1.Controls.Add(Me.Label3) : Me.GroupBox1.Controls.Add(Me.CboProduct)
        Me.Label18.Name = "Label18" : Me.Label18.SetBounds(10, 93, 120, 20) : Me.Label18.Text = "Passengers"
        Me.TxtPassengers.Name = "TxtPassengers" : Me.TxtPassengers.SetBounds(135, 93, 190, 22) : Me.TxtPassengers.TabIndex = 3
        Me.GroupBox1.Controls.Add(Me.Label18) : Me.GroupBox1.Controls.Add(Me.TxtPassengers)
        Me.Label21.Name = "Label21" : Me.Label21.SetBounds(10, 118, 120, 20) : Me.Label21.Text = "Place"
        Me.CboPlace.Name = "CboPlace" : Me.CboPlace.SetBounds(135, 118, 190, 22) : Me.CboPlace.TabIndex = 4
        Me.GroupBox1.Controls.Add(Me.Label21) : Me.GroupBox1.Controls.Add(Me.CboPlace)
        Me.Label7.Name = "Label7" : Me.Label7.SetBounds(10, 143, 120, 20) : Me.Label7.Text = "Free Hours"
        Me.TxtFreeHours.Name = "TxtFreeHours" : Me.TxtFreeHours.SetBounds(135, 143, 190, 22) : Me.TxtFreeHours.TabIndex = 5
        Me.GroupBox1.Controls.Add(Me.Label7) : Me.GroupBox1.Controls.Add(Me.TxtFreeHours)
        Me.Label4.Name = "Label4" : Me.Label4.SetBounds(10, 168, 120, 20) : Me.Label4.Text = "KM"
        Me.TxtToKM.Name = "TxtToKM" : Me.TxtToKM.SetBounds(135, 168, 190, 22) : Me.TxtToKM.TabIndex = 6
        Me.GroupBox1.Controls.Add(Me.Label4) : Me.GroupBox1.Controls.Add(Me.TxtToKM)
        Me.Label9.Name = "Label9" : Me.Label9.SetBounds(10, 193, 120, 20) : Me.Label9.Text = "Amount Non AC"
        Me.TxtAmountNonAc.Name = "TxtAmountNonAc" : Me.TxtAmountNonAc.SetBounds(135, 193, 190, 22) : Me.TxtAmountNonAc.TabIndex = 7
        Me.GroupBox1.Controls.Add(Me.Label9) : Me.GroupBox1.Controls.Add(Me.TxtAmountNonAc)
        Me.Label11.Name = "Label11" : Me.Label11.SetBounds(10, 218, 120, 20) : Me.Label11.Text = "Amount AC"
        Me.TxtAmountAc.Name = "TxtAmountAc" : Me.TxtAmountAc.SetBounds(135, 218, 190, 22) : Me.TxtAmountAc.TabIndex = 8
        Me.GroupBox1.Controls.Add(Me.Label11) : Me.GroupBox1.Controls.Add(Me.TxtAmountAc)
        Me.Label13.Name = "Label13" : Me.Label13.SetBounds(340, 18, 120, 20) : Me.Label13.Text = "Oil KM"
        Me.TxtOilKM.Name = "TxtOilKM" : Me.TxtOilKM.SetBounds(465, 18, 190, 22) : Me.TxtOilKM.TabIndex = 9
        Me.GroupBox1.Controls.Add(Me.Label13) : Me.GroupBox1.Controls.Add(Me.TxtOilKM)
        Me.Label12.Name = "Label12" : Me.Label12.SetBounds(340, 43, 120, 20) : Me.Label12.Text = "Driver Bata"
        Me.TxtDriverBata.Name = "TxtDriverBata" : Me.TxtDriverBata.SetBounds(465, 43, 190, 22) : Me.TxtDriverBata.TabIndex = 10
        Me.GroupBox1.Controls.Add(Me.Label12) : Me.GroupBox1.Controls.Add(Me.TxtDriverBata)
        Me.Label22.Name = "Label22" : Me.Label22.SetBounds(340, 68, 120, 20) : Me.Label22.Text = "Waiting / Hr"
        Me.TxtWaitHrs.Name = "TxtWaitHrs" : Me.TxtWaitHrs.SetBounds(465, 68, 190, 22) : Me.TxtWaitHrs.TabIndex = 11
        Me.GroupBox1.Controls.Add(Me.Label22) : Me.GroupBox1.Controls.Add(Me.TxtWaitHrs)
        Me.Label10.Name = "Label10" : Me.Label10.SetBounds(340, 93, 120, 20) : Me.Label10.Text = "Excess/KM Non AC"
        Me.TxtExcessAmtKMNonAc.Name = "TxtExcessAmtKMNonAc" : Me.TxtExcessAmtKMNonAc.SetBounds(465, 93, 190, 22) : Me.TxtExcessAmtKMNonAc.TabIndex = 12
        Me.GroupBox1.Controls.Add(Me.Label10) : Me.GroupBox1.Controls.Add(Me.TxtExcessAmtKMNonAc)
        Me.Label15.Name = "Label15" : Me.Label15.SetBounds(340, 118, 120, 20) : Me.Label15.Text = "Excess/KM AC"
        Me.TxtExcessAmtKMAc.Name = "TxtExcessAmtKMAc" : Me.TxtExcessAmtKMAc.SetBounds(465, 118, 190, 22) : Me.TxtExcessAmtKMAc.TabIndex = 13
        Me.GroupBox1.Controls.Add(Me.Label15) : Me.GroupBox1.Controls.Add(Me.TxtExcessAmtKMAc)
        Me.Label16.Name = "Label16" : Me.Label16.SetBounds(340, 143, 120, 20) : Me.Label16.Text = "Excess/Hr Non AC"
        Me.TxtExcessAmtHrsNonAc.Name = "TxtExcessAmtHrsNonAc" : Me.TxtExcessAmtHrsNonAc.SetBounds(465, 143, 190, 22) : Me.TxtExcessAmtHrsNonAc.TabIndex = 14
        Me.GroupBox1.Controls.Add(Me.Label16) : Me.GroupBox1.Controls.Add(Me.TxtExcessAmtHrsNonAc)
        Me.Label17.Name = "Label17" : Me.Label17.SetBounds(340, 168, 120, 20) : Me.Label17.Text = "Excess/Hr AC"
        Me.TxtExcessAmtHrsAc.Name = "TxtExcessAmtHrsAc" : Me.TxtExcessAmtHrsAc.SetBounds(465, 168, 190, 22) : Me.TxtExcessAmtHrsAc.TabIndex = 15
        Me.GroupBox1.Controls.Add(Me.Label17) : Me.GroupBox1.Controls.Add(Me.TxtExcessAmtHrsAc)
        Me.Label19.Name = "Label19" : Me.Label19.SetBounds(340, 193, 120, 20) : Me.Label19.Text = "Rate/KM Non AC"
        Me.TxtRateKMNonAc.Name = "TxtRateKMNonAc" : Me.TxtRateKMNonAc.SetBounds(465, 193, 190, 22) : Me.TxtRateKMNonAc.TabIndex = 16
        Me.GroupBox1.Controls.Add(Me.Label19) : Me.GroupBox1.Controls.Add(Me.TxtRateKMNonAc)
        Me.Label20.Name = "Label20" : Me.Label20.SetBounds(340, 218, 120, 20) : Me.Label20.Text = "Rate/KM AC"
        Me.TxtRateKMAc.Name = "TxtRateKMAc" : Me.TxtRateKMAc.SetBounds(465, 218, 190, 22) : Me.TxtRateKMAc.TabIndex = 17
        Me.GroupBox1.Controls.Add(Me.Label20) : Me.GroupBox1.Controls.Add(Me.TxtRateKMAc)
        Me.LblAddress.Name = "LblAddress" : Me.LblAddress.SetBounds(670, 18, 320, 20) : Me.LblAddress.Text = "Places"
        Me.LstAdd.Name = "LstAdd" : Me.LstAdd.SetBounds(670, 43, 320, 195) : Me.LstAdd.View = System.Windows.Forms.View.Details
        Me.GroupBox1.Controls.Add(Me.LblAddress) : Me.GroupBox1.Controls.Add(Me.LstAdd)
        Me.Label2.Name = "Label2" : Me.Label2.Visible = False : Me.GroupBox1.Controls.Add(Me.Label2)
        Me.Label5.Name = "Label5" : Me.Label5.Visible = False : Me.GroupBox1.Controls.Add(Me.Label5)
        Me.Label6.Name = "Label6" : Me.Label6.Visible = False : Me.GroupBox1.Controls.Add(Me.Label6)
        Me.Label14.Name = "Label14" : Me.Label14.Visible = False : Me.GroupBox1.Controls.Add(Me.Label14)
        Me.lblSubcode.Name = "lblSubcode" : Me.lblSubcode.Visible = False : Me.GroupBox1.Controls.Add(Me.lblSubcode)
        Me.Controls.Add(Me.GroupBox1)
        Me.GroupBox4.Name = "GroupBox4" : Me.GroupBox4.SetBounds(5, 285, 1000, 45)
        Me.CmdAdd.Name = "CmdAdd" : Me.CmdAdd.SetBounds(10, 14, 100, 25) : Me.CmdAdd.Text = "&ADD" : Me.GroupBox4.Controls.Add(Me.CmdAdd)
        Me.CmdSave.Name = "CmdSave" : Me.CmdSave.SetBounds(115, 14, 100, 25) : Me.CmdSave.Text = "&SAVE" : Me.GroupBox4.Controls.Add(Me.CmdSave)
        Me.CmdView.Name = "CmdView" : Me.CmdView.SetBounds(220, 14, 100, 25) : Me.CmdView.Text = "&VIEW" : Me.GroupBox4.Controls.Add(Me.CmdView)
        Me.CmdEdit.Name = "CmdEdit" : Me.CmdEdit.SetBounds(325, 14, 100, 25) : Me.CmdEdit.Text = "&EDIT" : Me.GroupBox4.Controls.Add(Me.CmdEdit)
        Me.CmdDelete.Name = "CmdDelete" : Me.CmdDelete.SetBounds(430, 14, 100, 25) : Me.CmdDelete.Text = "&DELETE" : Me.GroupBox4.Controls.Add(Me.CmdDelete)
        Me.cmdMain.Name = "cmdMain" : Me.cmdMain.SetBounds(535, 14, 100, 25) : Me.cmdMain.Text = "&MAIN" : Me.GroupBox4.Controls.Add(Me.cmdMain)
        Me.CmdExit.Name = "CmdExit" : Me.CmdExit.SetBounds(640, 14, 100, 25) : Me.CmdExit.Text = "E&XIT" : Me.GroupBox4.Controls.Add(Me.CmdExit)
        Me.Controls.Add(Me.GroupBox4)
        Me.DataProduct.Name = "DataProduct" : Me.DataProduct.SetBounds(5, 335, 1000, 310)
        Me.DataProduct.AllowUserToAddRows = False : Me.DataProduct.ReadOnly = True
        Me.Controls.Add(Me.DataProduct)
        Me.SkTimer.Interval = 1000
        Me.Name = "FrmVehicleRateMaster" : Me.Text = "VEHICLE RATE MASTER" : Me.ClientSize = New System.Drawing.Size(1012, 651)
        Me.ResumeLayout(False)
    End Sub
End Class
