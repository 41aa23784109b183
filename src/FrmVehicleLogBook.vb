' Lets the user work with a vehicle log book. Its controls are declared WithEvents so handlers can
' bind to them. The Load handler fills the product-name and driver combo boxes from MainCon, and
' the FormClosed handler hands the display back to MainForm. Both combo queries run once per load,
' before the user can pick anything.
Imports System.Data.SqlClient
Partial Public Class FrmVehicleLogBook
    Inherits System.Windows.Forms.Form

    Friend WithEvents CboSubProduct As System.Windows.Forms.ComboBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents CboDivision As System.Windows.Forms.ComboBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents CboSubName As System.Windows.Forms.ComboBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents CmbParty As System.Windows.Forms.ComboBox
    Friend WithEvents MsfReport As C1.Win.C1FlexGrid.C1FlexGrid
    Public WithEvents CmdExit As System.Windows.Forms.Button
    Public WithEvents CmdView As System.Windows.Forms.Button
    Friend WithEvents Label74 As System.Windows.Forms.Label
    Friend WithEvents Label73 As System.Windows.Forms.Label
    Friend WithEvents DtpToDate As System.Windows.Forms.DateTimePicker
    Friend WithEvents DtpFrDate As System.Windows.Forms.DateTimePicker
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents CboSubProName As System.Windows.Forms.ComboBox
    Friend WithEvents TxtRemarks As System.Windows.Forms.ComboBox
    Friend WithEvents TxtKM As System.Windows.Forms.TextBox
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents TxtCashPaid As System.Windows.Forms.TextBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Public WithEvents Label25 As System.Windows.Forms.Label
    Friend WithEvents TxtCashReceived As System.Windows.Forms.TextBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents DateTimePicker1 As System.Windows.Forms.DateTimePicker
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents TxtRemarks1 As System.Windows.Forms.ComboBox
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Public WithEvents cmdCPaidOK As System.Windows.Forms.Button
    Public WithEvents cmdCPaidCancel As System.Windows.Forms.Button
    Public WithEvents cmdCRecdOK As System.Windows.Forms.Button
    Public WithEvents cmdCRecdCancel As System.Windows.Forms.Button
    Friend WithEvents CboCashCounter As System.Windows.Forms.ComboBox
    Friend WithEvents CboBranch As System.Windows.Forms.ComboBox


    Private Sub FrmVehicleLogBook_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Activated

    End Sub

    ''' <summary>
    ''' Restores MainForm on close in a fixed order: Picture1 is shown again, then the shared flag
    ''' is reset, then ViewSet runs, so ViewSet already sees the flag as False.
    ''' </summary>
    Private Sub FrmVehicleLogBook_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed

        My.Forms.MainForm.Picture1.Visible = True
        VFrmVehicleLogBook = False
        My.Forms.MainForm.ViewSet()

    End Sub


    Private Sub FrmVehicleLogBook_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Lists each distinct SubShName once, sorted by name, and reads only department code 2. A
        ' null Active is turned into an empty string, so those rows are kept and only rows marked
        ' 'N' are left out. The combo returned by FillComboBoxNormal replaces CboSubName.
        CboSubName = FillComboBoxNormal(CboSubName, "Select Distinct SubShName Name from SubProduct where isnull(Active,'')<>'N' and PDepartmentCode=2 Order by Name", MainCon, "ALL")

        ' Loads customers in the DRIVER category with Name and Code columns, sorted by name. A
        ' null de is treated as an empty string, so only rows marked 'Y' are dropped.
        CmbParty = FillComboBox1(CmbParty, "select CusName Name,CusCode Code from Customer where isnull(de,'')<>'Y'  and Category in('DRIVER')  Order by Name", MainCon, "ALL", 1)

    End Sub

End Class
