<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmPurchase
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

    Friend WithEvents MsfReport As C1.Win.C1FlexGrid.C1FlexGrid
    Friend WithEvents Label37 As System.Windows.Forms.Label
    Friend WithEvents Msf As C1.Win.C1FlexGrid.C1FlexGrid
    Friend WithEvents DtpToDate As System.Windows.Forms.DateTimePicker
    Friend WithEvents CboTranNo As System.Windows.Forms.ComboBox
    Friend WithEvents CboPBranch As System.Windows.Forms.ComboBox
    Friend WithEvents Label27 As System.Windows.Forms.Label
    Friend WithEvents Label36 As System.Windows.Forms.Label
    Friend WithEvents DtpToDateV As System.Windows.Forms.DateTimePicker
    Friend WithEvents Label30 As System.Windows.Forms.Label
    Friend WithEvents DtpFrDate As System.Windows.Forms.DateTimePicker
    Friend WithEvents Label34 As System.Windows.Forms.Label
    Friend WithEvents Label21 As System.Windows.Forms.Label
    Friend WithEvents Label32 As System.Windows.Forms.Label
    Friend WithEvents TxtFinger As System.Windows.Forms.TextBox
    Friend WithEvents DtpFrDateV As System.Windows.Forms.DateTimePicker
    Friend WithEvents ChkDateFilter As System.Windows.Forms.CheckBox
    Friend WithEvents TxtRecIssNo As System.Windows.Forms.TextBox
    Friend WithEvents Label29 As System.Windows.Forms.Label
    Friend WithEvents TxtRemarks As System.Windows.Forms.TextBox
    Friend WithEvents TxtFDate As System.Windows.Forms.TextBox
    Friend WithEvents TxtCrDr As System.Windows.Forms.TextBox
    Friend WithEvents TxtFRefNo As System.Windows.Forms.TextBox
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents Label23 As System.Windows.Forms.Label
    Friend WithEvents GroupBox5 As System.Windows.Forms.GroupBox
    Friend WithEvents LstAddress As System.Windows.Forms.ListView
    Friend WithEvents TextBox10 As System.Windows.Forms.TextBox
    Friend WithEvents TxtTotCr As System.Windows.Forms.TextBox
    Friend WithEvents Label46 As System.Windows.Forms.Label
    Friend WithEvents TxtTotBal As System.Windows.Forms.TextBox
    Friend WithEvents LinklblEdit As System.Windows.Forms.LinkLabel
    Friend WithEvents Label24 As System.Windows.Forms.Label
    Friend WithEvents ChkOfferRate As System.Windows.Forms.CheckBox
    Friend WithEvents CboPoNo As System.Windows.Forms.ComboBox
    Friend WithEvents LinkLabel2 As System.Windows.Forms.LinkLabel
    Friend WithEvents TxtOPWt As System.Windows.Forms.TextBox
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents Label65 As System.Windows.Forms.Label
    Friend WithEvents ComboBox1 As System.Windows.Forms.ComboBox
    Friend WithEvents CboTranType As System.Windows.Forms.ComboBox
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents ChkPettyCash As System.Windows.Forms.CheckBox
    Friend WithEvents TxtTotDr As System.Windows.Forms.TextBox
    Friend WithEvents Label22 As System.Windows.Forms.Label
    Friend WithEvents SKPrint As System.Drawing.Printing.PrintDocument
    Friend WithEvents SKSaveFileDialog As System.Windows.Forms.SaveFileDialog
    Friend WithEvents LstAdd As System.Windows.Forms.ListView
    Friend WithEvents SKPrintDialog As System.Windows.Forms.PrintDialog
    Friend WithEvents TxtFBillNo As System.Windows.Forms.TextBox
    Friend WithEvents SKOpenFileDialog As System.Windows.Forms.OpenFileDialog
    Friend WithEvents LblHelp As System.Windows.Forms.Label
    Friend WithEvents CmdView As System.Windows.Forms.Button
    Friend WithEvents CmdAdd As System.Windows.Forms.Button
    Friend WithEvents CmdSave As System.Windows.Forms.Button
    Friend WithEvents TxtOpAmt As System.Windows.Forms.TextBox
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents Panel3 As System.Windows.Forms.Panel
    Friend WithEvents TxtFont10B As System.Windows.Forms.TextBox
    Friend WithEvents TxtFont10 As System.Windows.Forms.TextBox
    Friend WithEvents TxtOutStandingAmt As System.Windows.Forms.TextBox
    Friend WithEvents Label28 As System.Windows.Forms.Label
    Friend WithEvents TxtRemain As System.Windows.Forms.TextBox
    Friend WithEvents TxtDebit As System.Windows.Forms.TextBox
    Friend WithEvents TxtCredit As System.Windows.Forms.TextBox
    Friend WithEvents Label25 As System.Windows.Forms.Label
    Friend WithEvents TxtTotCAmt As System.Windows.Forms.TextBox
    Friend WithEvents TxtTotDAmt As System.Windows.Forms.TextBox
    Friend WithEvents CboDrCr As System.Windows.Forms.ComboBox
    Friend WithEvents TextBox2 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox1 As System.Windows.Forms.TextBox
    Friend WithEvents Label18 As System.Windows.Forms.Label
    Friend WithEvents CmbPartyOthers As System.Windows.Forms.ComboBox
    Friend WithEvents TxtBCrDr As System.Windows.Forms.TextBox
    Friend WithEvents Label17 As System.Windows.Forms.Label
    Friend WithEvents TxtBOpAmt As System.Windows.Forms.TextBox
    Friend WithEvents Label16 As System.Windows.Forms.Label
    Friend WithEvents CboBank As System.Windows.Forms.ComboBox
    Friend WithEvents CboReverse As System.Windows.Forms.ComboBox
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents cboProject As System.Windows.Forms.ComboBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents CboSubProduct As System.Windows.Forms.ComboBox
    Friend WithEvents Label26 As System.Windows.Forms.Label
    Friend WithEvents CboBranch As System.Windows.Forms.ComboBox
    Friend WithEvents TxtPieces As System.Windows.Forms.TextBox
    Friend WithEvents CboCashCounter As System.Windows.Forms.ComboBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents DtpDate As System.Windows.Forms.DateTimePicker
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents TxtTotal As System.Windows.Forms.TextBox
    Friend WithEvents Label20 As System.Windows.Forms.Label
    Friend WithEvents Label19 As System.Windows.Forms.Label
    Friend WithEvents Label33 As System.Windows.Forms.Label
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents ChkFilter As System.Windows.Forms.CheckBox
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents CboNode As System.Windows.Forms.ComboBox
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents cmdMaster As System.Windows.Forms.Button
    Friend WithEvents CmdExit As System.Windows.Forms.Button
    Friend WithEvents PanMain As System.Windows.Forms.Panel
    Friend WithEvents DataProduct As System.Windows.Forms.DataGridView
    Friend WithEvents Label31 As System.Windows.Forms.Label
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents SkTimer As System.Windows.Forms.Timer

    Private R As Integer
    Private StrAgainstCode As Double
    Private SalesMan As Double
    Private StrProjectCode As Integer
    Private RecTotal As Double
    Private StartRno As Double
    Private SkChk As Boolean
    Private Newentry As Boolean
    Private b As String
    Private DefaultWt As Double
    Private SkCon As String
    Private StrInsert As String
    Private StrColumn As String
    Private PStrInsert As String
    Private PStrColumn As String
    Private TRANS As System.Data.SqlClient.SqlTransaction
    Private MAINS As System.Data.SqlClient.SqlTransaction
    Private EntMode As Integer
    Private ERefNo As Double
    Private ERecIssNo As Double
    Private ReturnCash1 As Double
    Private RecdCash As Double
    Private SRDiscount As Double
    Private RsCus As System.Data.SqlClient.SqlDataReader
    Private RsCus1 As System.Data.SqlClient.SqlDataReader
    Private EYearControl As String
    Private ERDate As String
    Private EBillNo As String
    Private PrnCompID1 As String
    Private PrnStrStr As String
    Private PrnStrStr1 As String
End Class
