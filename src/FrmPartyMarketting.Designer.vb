Partial Class FrmPartyMarketting
    Inherits System.Windows.Forms.Form

    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Public WithEvents CmdSave As System.Windows.Forms.Button
    Public WithEvents CmdView As System.Windows.Forms.Button
    Public WithEvents CmdAdd As System.Windows.Forms.Button
    Public WithEvents CmdEdit As System.Windows.Forms.Button
    Public WithEvents CmdDelete As System.Windows.Forms.Button
    Public WithEvents CmdExit As System.Windows.Forms.Button
    Public WithEvents cmdMain As System.Windows.Forms.Button
    Public WithEvents Label34 As System.Windows.Forms.Label
    Public WithEvents Label15 As System.Windows.Forms.Label
    Public WithEvents LblName As System.Windows.Forms.Label
    Public WithEvents LblAddress As System.Windows.Forms.Label
    Public WithEvents LblDoorNo As System.Windows.Forms.Label
    Public WithEvents LblPincode As System.Windows.Forms.Label
    Public WithEvents LblCellNo As System.Windows.Forms.Label
    Public WithEvents TxtCellNo As System.Windows.Forms.TextBox
    Public WithEvents TxtPincode As System.Windows.Forms.TextBox
    Public WithEvents TxtName As System.Windows.Forms.TextBox
    Public WithEvents TxtDoorNo As System.Windows.Forms.TextBox
    Public WithEvents TxtAddress1 As System.Windows.Forms.TextBox
    Public WithEvents CboArea As System.Windows.Forms.ComboBox
    Public WithEvents CboCity As System.Windows.Forms.ComboBox
    Public WithEvents TxtAddress2 As System.Windows.Forms.TextBox
    Public WithEvents TxtAddress3 As System.Windows.Forms.TextBox
    Friend WithEvents cboAgent As System.Windows.Forms.ComboBox
    Public WithEvents Label7 As System.Windows.Forms.Label
    Public WithEvents CboState As System.Windows.Forms.ComboBox
    Friend WithEvents CboAreaMaster As System.Windows.Forms.ComboBox
    Public WithEvents Label1 As System.Windows.Forms.Label
    Public WithEvents fraCustomer As System.Windows.Forms.GroupBox
    Public WithEvents CboCategory As System.Windows.Forms.ComboBox
    Public WithEvents LblCategory As System.Windows.Forms.Label
    Public WithEvents LblCity As System.Windows.Forms.Label
    Public WithEvents LblArea As System.Windows.Forms.Label
    Friend WithEvents cusflx As System.Windows.Forms.ListView
    Public WithEvents ChkDelete As System.Windows.Forms.CheckBox
    Public WithEvents TxtRemarks As System.Windows.Forms.TextBox
    Friend WithEvents FrameBusiness As System.Windows.Forms.GroupBox
    Public WithEvents Label4 As System.Windows.Forms.Label
    Public WithEvents TxtReason As System.Windows.Forms.TextBox
    Public WithEvents TxtBusinessWith As System.Windows.Forms.TextBox

    ''' <summary>The plainest layout of the controls this form declares (its designer layout is missing).</summary>
    Private Sub InitializeComponent()
        Me.CboBusiness = New System.Windows.Forms.ComboBox
        Me.DtpLastCall = New System.Windows.Forms.DateTimePicker
        Me.DtpLastEntry = New System.Windows.Forms.DateTimePicker
        Me.DtpLastVisit = New System.Windows.Forms.DateTimePicker
        Me.Label3 = New System.Windows.Forms.Label
        Me.TxtRouteNo = New System.Windows.Forms.TextBox
        Me.Label9 = New System.Windows.Forms.Label
        Me.Label8 = New System.Windows.Forms.Label
        Me.Label6 = New System.Windows.Forms.Label
        Me.Label5 = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.LblDealearSeal = New System.Windows.Forms.Label
        Me.ChkAllParty = New System.Windows.Forms.CheckBox
        Me.CmdImport = New System.Windows.Forms.Button
        Me.TxtContactPerson3Cell = New System.Windows.Forms.TextBox
        Me.TxtContactPerson2Cell = New System.Windows.Forms.TextBox
        Me.TxtContactPerson1Cell = New System.Windows.Forms.TextBox
        Me.Label14 = New System.Windows.Forms.Label
        Me.Label13 = New System.Windows.Forms.Label
        Me.TxtContactPerson3 = New System.Windows.Forms.TextBox
        Me.Label12 = New System.Windows.Forms.Label
        Me.TxtContactPerson2 = New System.Windows.Forms.TextBox
        Me.Label11 = New System.Windows.Forms.Label
        Me.TxtContactPerson1 = New System.Windows.Forms.TextBox
        Me.Label10 = New System.Windows.Forms.Label
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.CmdSave = New System.Windows.Forms.Button
        Me.CmdView = New System.Windows.Forms.Button
        Me.CmdAdd = New System.Windows.Forms.Button
        Me.CmdEdit = New System.Windows.Forms.Button
        Me.CmdDelete = New System.Windows.Forms.Button
        Me.CmdExit = New System.Windows.Forms.Button
        Me.cmdMain = New System.Windows.Forms.Button
        Me.Label34 = New System.Windows.Forms.Label
        Me.Label15 = New System.Windows.Forms.Label
        Me.LblName = New System.Windows.Forms.Label
        Me.LblAddress = New System.Windows.Forms.Label
        Me.LblDoorNo = New System.Windows.Forms.Label
        Me.LblPincode = New System.Windows.Forms.Label
        Me.LblCellNo = New System.Windows.Forms.Label
        Me.TxtCellNo = New System.Windows.Forms.TextBox
        Me.TxtPincode = New System.Windows.Forms.TextBox
        Me.TxtName = New System.Windows.Forms.TextBox
        Me.TxtDoorNo = New System.Windows.Forms.TextBox
        Me.TxtAddress1 = New System.Windows.Forms.TextBox
        Me.CboArea = New System.Windows.Forms.ComboBox
        Me.CboCity = New System.Windows.Forms.ComboBox
        Me.TxtAddress2 = New System.Windows.Forms.TextBox
        Me.TxtAddress3 = New System.Windows.Forms.TextBox
        Me.cboAgent = New System.Windows.Forms.ComboBox
        Me.Label7 = New System.Windows.Forms.Label
        Me.CboState = New System.Windows.Forms.ComboBox
        Me.CboAreaMaster = New System.Windows.Forms.ComboBox
        Me.Label1 = New System.Windows.Forms.Label
        Me.fraCustomer = New System.Windows.Forms.GroupBox
        Me.CboCategory = New System.Windows.Forms.ComboBox
        Me.LblCategory = New System.Windows.Forms.Label
        Me.LblCity = New System.Windows.Forms.Label
        Me.LblArea = New System.Windows.Forms.Label
        Me.cusflx = New System.Windows.Forms.ListView
        Me.ChkDelete = New System.Windows.Forms.CheckBox
        Me.TxtRemarks = New System.Windows.Forms.TextBox
        Me.FrameBusiness = New System.Windows.Forms.GroupBox
        Me.Label4 = New System.Windows.Forms.Label
        Me.TxtReason = New System.Windows.Forms.TextBox
        Me.TxtBusinessWith = New System.Windows.Forms.TextBox
        Me.SuspendLayout()
        Me.LblName.Name = "LblName" : Me.LblName.SetBounds(10, 20, 110, 20) : Me.LblName.Text = "Name"
        Me.fraCustomer.Controls.Add(Me.LblName)
        Me.TxtName.Name = "TxtName" : Me.TxtName.SetBounds(125, 20, 250, 22)
        Me.fraCustomer.Controls.Add(Me.TxtName)
        Me.LblDoorNo.Name = "LblDoorNo" : Me.LblDoorNo.SetBounds(10, 47, 110, 20) : Me.LblDoorNo.Text = "Door No"
        Me.fraCustomer.Controls.Add(Me.LblDoorNo)
        Me.TxtDoorNo.Name = "TxtDoorNo" : Me.TxtDoorNo.SetBounds(125, 47, 250, 22)
        Me.fraCustomer.Controls.Add(Me.TxtDoorNo)
        Me.LblAddress.Name = "LblAddress" : Me.LblAddress.SetBounds(10, 74, 110, 20) : Me.LblAddress.Text = "Address"
        Me.fraCustomer.Controls.Add(Me.LblAddress)
        Me.TxtAddress1.Name = "TxtAddress1" : Me.TxtAddress1.SetBounds(125, 74, 250, 22)
        Me.fraCustomer.Controls.Add(Me.TxtAddress1)
        Me.TxtAddress2.Name = "TxtAddress2" : Me.TxtAddress2.SetBounds(125, 101, 250, 22)
        Me.fraCustomer.Controls.Add(Me.TxtAddress2)
        Me.TxtAddress3.Name = "TxtAddress3" : Me.TxtAddress3.SetBounds(125, 128, 250, 22)
        Me.fraCustomer.Controls.Add(Me.TxtAddress3)
        Me.LblArea.Name = "LblArea" : Me.LblArea.SetBounds(10, 155, 110, 20) : Me.LblArea.Text = "Area"
        Me.fraCustomer.Controls.Add(Me.LblArea)
        Me.CboArea.Name = "CboArea" : Me.CboArea.SetBounds(125, 155, 250, 22)
        Me.fraCustomer.Controls.Add(Me.CboArea)
        Me.LblCity.Name = "LblCity" : Me.LblCity.SetBounds(10, 182, 110, 20) : Me.LblCity.Text = "City"
        Me.fraCustomer.Controls.Add(Me.LblCity)
        Me.CboCity.Name = "CboCity" : Me.CboCity.SetBounds(125, 182, 250, 22)
        Me.fraCustomer.Controls.Add(Me.CboCity)
        Me.Label7.Name = "Label7" : Me.Label7.SetBounds(10, 209, 110, 20) : Me.Label7.Text = "State"
        Me.fraCustomer.Controls.Add(Me.Label7)
        Me.CboState.Name = "CboState" : Me.CboState.SetBounds(125, 209, 250, 22)
        Me.fraCustomer.Controls.Add(Me.CboState)
        Me.LblPincode.Name = "LblPincode" : Me.LblPincode.SetBounds(10, 236, 110, 20) : Me.LblPincode.Text = "Pincode"
        Me.fraCustomer.Controls.Add(Me.LblPincode)
        Me.TxtPincode.Name = "TxtPincode" : Me.TxtPincode.SetBounds(125, 236, 250, 22)
        Me.fraCustomer.Controls.Add(Me.TxtPincode)
        Me.LblCellNo.Name = "LblCellNo" : Me.LblCellNo.SetBounds(10, 263, 110, 20) : Me.LblCellNo.Text = "Cell No"
        Me.fraCustomer.Controls.Add(Me.LblCellNo)
        Me.TxtCellNo.Name = "TxtCellNo" : Me.TxtCellNo.SetBounds(125, 263, 250, 22)
        Me.fraCustomer.Controls.Add(Me.TxtCellNo)
        Me.LblCategory.Name = "LblCategory" : Me.LblCategory.SetBounds(10, 290, 110, 20) : Me.LblCategory.Text = "Category"
        Me.fraCustomer.Controls.Add(Me.LblCategory)
        Me.CboCategory.Name = "CboCategory" : Me.CboCategory.SetBounds(125, 290, 250, 22)
        Me.fraCustomer.Controls.Add(Me.CboCategory)
        Me.Label3.Name = "Label3" : Me.Label3.SetBounds(10, 317, 110, 20) : Me.Label3.Text = "Route No"
        Me.fraCustomer.Controls.Add(Me.Label3)
        Me.TxtRouteNo.Name = "TxtRouteNo" : Me.TxtRouteNo.SetBounds(125, 317, 250, 22)
        Me.fraCustomer.Controls.Add(Me.TxtRouteNo)
        Me.Label1.Name = "Label1" : Me.Label1.SetBounds(10, 344, 110, 20) : Me.Label1.Text = "Route"
        Me.fraCustomer.Controls.Add(Me.Label1)
        Me.CboAreaMaster.Name = "CboAreaMaster" : Me.CboAreaMaster.SetBounds(125, 344, 250, 22)
        Me.fraCustomer.Controls.Add(Me.CboAreaMaster)
        Me.Label2.Name = "Label2" : Me.Label2.SetBounds(10, 371, 110, 20) : Me.Label2.Text = "Representative"
        Me.fraCustomer.Controls.Add(Me.Label2)
        Me.cboAgent.Name = "cboAgent" : Me.cboAgent.SetBounds(125, 371, 250, 22)
        Me.fraCustomer.Controls.Add(Me.cboAgent)
        Me.Label5.Name = "Label5" : Me.Label5.SetBounds(390, 20, 110, 20) : Me.Label5.Text = "Business Class"
        Me.fraCustomer.Controls.Add(Me.Label5)
        Me.CboBusiness.Name = "CboBusiness" : Me.CboBusiness.SetBounds(505, 20, 250, 22)
        Me.fraCustomer.Controls.Add(Me.CboBusiness)
        Me.Label6.Name = "Label6" : Me.Label6.SetBounds(390, 47, 110, 20) : Me.Label6.Text = "Last Entry"
        Me.fraCustomer.Controls.Add(Me.Label6)
        Me.DtpLastEntry.Name = "DtpLastEntry" : Me.DtpLastEntry.SetBounds(505, 47, 250, 22)
        Me.fraCustomer.Controls.Add(Me.DtpLastEntry)
        Me.Label8.Name = "Label8" : Me.Label8.SetBounds(390, 74, 110, 20) : Me.Label8.Text = "Last Visit"
        Me.fraCustomer.Controls.Add(Me.Label8)
        Me.DtpLastVisit.Name = "DtpLastVisit" : Me.DtpLastVisit.SetBounds(505, 74, 250, 22)
        Me.fraCustomer.Controls.Add(Me.DtpLastVisit)
        Me.Label9.Name = "Label9" : Me.Label9.SetBounds(390, 101, 110, 20) : Me.Label9.Text = "Last Call"
        Me.fraCustomer.Controls.Add(Me.Label9)
        Me.DtpLastCall.Name = "DtpLastCall" : Me.DtpLastCall.SetBounds(505, 101, 250, 22)
        Me.fraCustomer.Controls.Add(Me.DtpLastCall)
        Me.Label10.Name = "Label10" : Me.Label10.SetBounds(390, 128, 110, 20) : Me.Label10.Text = "Contact Person 1"
        Me.fraCustomer.Controls.Add(Me.Label10)
        Me.TxtContactPerson1.Name = "TxtContactPerson1" : Me.TxtContactPerson1.SetBounds(505, 128, 250, 22)
        Me.fraCustomer.Controls.Add(Me.TxtContactPerson1)
        Me.Label13.Name = "Label13" : Me.Label13.SetBounds(390, 155, 110, 20) : Me.Label13.Text = "Cell"
        Me.fraCustomer.Controls.Add(Me.Label13)
        Me.TxtContactPerson1Cell.Name = "TxtContactPerson1Cell" : Me.TxtContactPerson1Cell.SetBounds(505, 155, 250, 22)
        Me.fraCustomer.Controls.Add(Me.TxtContactPerson1Cell)
        Me.Label11.Name = "Label11" : Me.Label11.SetBounds(390, 182, 110, 20) : Me.Label11.Text = "Contact Person 2"
        Me.fraCustomer.Controls.Add(Me.Label11)
        Me.TxtContactPerson2.Name = "TxtContactPerson2" : Me.TxtContactPerson2.SetBounds(505, 182, 250, 22)
        Me.fraCustomer.Controls.Add(Me.TxtContactPerson2)
        Me.Label14.Name = "Label14" : Me.Label14.SetBounds(390, 209, 110, 20) : Me.Label14.Text = "Cell"
        Me.fraCustomer.Controls.Add(Me.Label14)
        Me.TxtContactPerson2Cell.Name = "TxtContactPerson2Cell" : Me.TxtContactPerson2Cell.SetBounds(505, 209, 250, 22)
        Me.fraCustomer.Controls.Add(Me.TxtContactPerson2Cell)
        Me.Label12.Name = "Label12" : Me.Label12.SetBounds(390, 236, 110, 20) : Me.Label12.Text = "Contact Person 3"
        Me.fraCustomer.Controls.Add(Me.Label12)
        Me.TxtContactPerson3.Name = "TxtContactPerson3" : Me.TxtContactPerson3.SetBounds(505, 236, 250, 22)
        Me.fraCustomer.Controls.Add(Me.TxtContactPerson3)
        Me.Label15.Name = "Label15" : Me.Label15.SetBounds(390, 263, 110, 20) : Me.Label15.Text = "Cell"
        Me.fraCustomer.Controls.Add(Me.Label15)
        Me.TxtContactPerson3Cell.Name = "TxtContactPerson3Cell" : Me.TxtContactPerson3Cell.SetBounds(505, 263, 250, 22)
        Me.fraCustomer.Controls.Add(Me.TxtContactPerson3Cell)
        Me.Label34.Name = "Label34" : Me.Label34.SetBounds(390, 290, 110, 20) : Me.Label34.Text = "Remarks"
        Me.fraCustomer.Controls.Add(Me.Label34)
        Me.TxtRemarks.Name = "TxtRemarks" : Me.TxtRemarks.SetBounds(505, 290, 250, 22)
        Me.fraCustomer.Controls.Add(Me.TxtRemarks)
        Me.LblDealearSeal.Name = "LblDealearSeal" : Me.LblDealearSeal.SetBounds(505, 317, 250, 22) : Me.LblDealearSeal.Text = ""
        Me.fraCustomer.Controls.Add(Me.LblDealearSeal)
        Me.ChkAllParty.Name = "ChkAllParty" : Me.ChkAllParty.SetBounds(505, 344, 250, 22) : Me.ChkAllParty.Text = "All Party"
        Me.fraCustomer.Controls.Add(Me.ChkAllParty)
        Me.ChkDelete.Name = "ChkDelete" : Me.ChkDelete.SetBounds(505, 371, 250, 22) : Me.ChkDelete.Text = "Deleted"
        Me.fraCustomer.Controls.Add(Me.ChkDelete)
        Me.fraCustomer.Name = "fraCustomer" : Me.fraCustomer.SetBounds(10, 10, 770, 410) : Me.fraCustomer.Text = "Party"
        Me.Controls.Add(Me.fraCustomer)
        Me.Label4.Name = "Label4" : Me.Label4.SetBounds(10, 20, 330, 22) : Me.Label4.Text = "Business With / Reason"
        Me.FrameBusiness.Controls.Add(Me.Label4)
        Me.TxtBusinessWith.Name = "TxtBusinessWith" : Me.TxtBusinessWith.SetBounds(10, 47, 330, 22)
        Me.FrameBusiness.Controls.Add(Me.TxtBusinessWith)
        Me.TxtReason.Name = "TxtReason" : Me.TxtReason.SetBounds(10, 74, 330, 22)
        Me.FrameBusiness.Controls.Add(Me.TxtReason)
        Me.FrameBusiness.Name = "FrameBusiness" : Me.FrameBusiness.SetBounds(420, 150, 350, 110) : Me.FrameBusiness.Text = "Business"
        Me.Controls.Add(Me.FrameBusiness)
        Me.FrameBusiness.Visible = False
        Me.CmdAdd.Name = "CmdAdd" : Me.CmdAdd.SetBounds(10, 15, 90, 28) : Me.CmdAdd.Text = "&Add"
        Me.GroupBox1.Controls.Add(Me.CmdAdd)
        Me.CmdEdit.Name = "CmdEdit" : Me.CmdEdit.SetBounds(105, 15, 90, 28) : Me.CmdEdit.Text = "&Edit"
        Me.GroupBox1.Controls.Add(Me.CmdEdit)
        Me.CmdSave.Name = "CmdSave" : Me.CmdSave.SetBounds(200, 15, 90, 28) : Me.CmdSave.Text = "&Save"
        Me.GroupBox1.Controls.Add(Me.CmdSave)
        Me.CmdDelete.Name = "CmdDelete" : Me.CmdDelete.SetBounds(295, 15, 90, 28) : Me.CmdDelete.Text = "&Delete"
        Me.GroupBox1.Controls.Add(Me.CmdDelete)
        Me.CmdView.Name = "CmdView" : Me.CmdView.SetBounds(390, 15, 90, 28) : Me.CmdView.Text = "&View"
        Me.GroupBox1.Controls.Add(Me.CmdView)
        Me.CmdImport.Name = "CmdImport" : Me.CmdImport.SetBounds(485, 15, 90, 28) : Me.CmdImport.Text = "&Import"
        Me.GroupBox1.Controls.Add(Me.CmdImport)
        Me.CmdExit.Name = "CmdExit" : Me.CmdExit.SetBounds(580, 15, 90, 28) : Me.CmdExit.Text = "E&xit"
        Me.GroupBox1.Controls.Add(Me.CmdExit)
        Me.cmdMain.Name = "cmdMain" : Me.cmdMain.SetBounds(675, 15, 90, 28) : Me.cmdMain.Text = "&Main"
        Me.GroupBox1.Controls.Add(Me.cmdMain)
        Me.GroupBox1.Name = "GroupBox1" : Me.GroupBox1.SetBounds(10, 425, 770, 50) : Me.GroupBox1.Text = ""
        Me.Controls.Add(Me.GroupBox1)
        Me.cusflx.Name = "cusflx" : Me.cusflx.SetBounds(125, 55, 650, 250)
        Me.Controls.Add(Me.cusflx)
        Me.cusflx.View = View.Details : Me.cusflx.FullRowSelect = True : Me.cusflx.HideSelection = False : Me.cusflx.Visible = False
        Me.cusflx.BringToFront() : Me.FrameBusiness.BringToFront()
        Me.ClientSize = New System.Drawing.Size(790, 485)
        Me.Name = "FrmPartyMarketting" : Me.Text = "PARTY MASTER"
        Me.ResumeLayout(False)
    End Sub
End Class
