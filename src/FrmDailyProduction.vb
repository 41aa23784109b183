' Defines the designer-managed half of a Windows Forms form with a transaction date and time,
' shift, branch, project and counter selectors, several quantity and hour text boxes, and two
' C1FlexGrid grids. The constructor runs InitializeComponent, which creates these controls and
' assigns them to the WithEvents fields, so those fields are Nothing until it returns. Private
' fields hold form-wide state such as entry flags, SQL text pieces, transactions and data readers.
' Dispose releases the components container, then hands off to the base Form.
Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.Shared
Imports System.Data.SqlClient
Imports ALNOZA.SkCommonFunctions
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class FrmDailyProduction
    Inherits System.Windows.Forms.Form

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' Each control is declared WithEvents, so any Handles clause reattaches automatically whenever
    ''' a new instance is assigned to the field.
    ''' </summary>
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents Label26 As System.Windows.Forms.Label
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents CboSalesMan As System.Windows.Forms.ComboBox
    Friend WithEvents Label100 As System.Windows.Forms.Label
    Friend WithEvents CboShift As System.Windows.Forms.ComboBox
    Friend WithEvents Label84 As System.Windows.Forms.Label
    Friend WithEvents TxtTime As System.Windows.Forms.TextBox
    Friend WithEvents DtpTranDate As System.Windows.Forms.DateTimePicker
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents Label23 As System.Windows.Forms.Label
    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Friend WithEvents TxtResult As System.Windows.Forms.TextBox
    Friend WithEvents TxtMachineAvgProduction As System.Windows.Forms.TextBox
    Friend WithEvents TxtTotalQty As System.Windows.Forms.TextBox
    Friend WithEvents TxtStockQty As System.Windows.Forms.TextBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents TxtMachineQty As System.Windows.Forms.TextBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents GroupBox4 As System.Windows.Forms.GroupBox
    ''' <summary>
    ''' These grids come from the ComponentOne C1FlexGrid library, not the standard DataGridView.
    ''' </summary>
    Friend WithEvents MsfEquipment As C1.Win.C1FlexGrid.C1FlexGrid
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents GroupBox5 As System.Windows.Forms.GroupBox
    Friend WithEvents MsfStock As C1.Win.C1FlexGrid.C1FlexGrid
    Friend WithEvents Label8 As System.Windows.Forms.Label
    ''' <summary>
    ''' A Windows Forms Timer raises Tick on the UI thread, so its handler can touch these controls
    ''' directly.
    ''' </summary>
    Friend WithEvents SkTimer As System.Windows.Forms.Timer
    Friend WithEvents cboProject As System.Windows.Forms.ComboBox
    Friend WithEvents CboCashCounter As System.Windows.Forms.ComboBox
    Friend WithEvents CboBranch As System.Windows.Forms.ComboBox
    ''' <summary>
    ''' PowerPacks shapes are not controls themselves; they are drawn by a hosting ShapeContainer
    ''' such as those declared below.
    ''' </summary>
    Friend WithEvents RectangleShape1 As Microsoft.VisualBasic.PowerPacks.RectangleShape
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents TxtStockToMachine As System.Windows.Forms.TextBox
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents LineShape1 As Microsoft.VisualBasic.PowerPacks.LineShape
    Friend WithEvents ChkStock As System.Windows.Forms.CheckBox
    Friend WithEvents DtpTime As System.Windows.Forms.DateTimePicker
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents ShapeContainer1 As Microsoft.VisualBasic.PowerPacks.ShapeContainer
    Friend WithEvents ShapeContainer3 As Microsoft.VisualBasic.PowerPacks.ShapeContainer
    Friend WithEvents TxtIdealHrs As System.Windows.Forms.TextBox
    Friend WithEvents LblDGAvgHrs As System.Windows.Forms.Label
    Friend WithEvents lblMachineProduction As System.Windows.Forms.Label
    Friend WithEvents TxtDGHourUsage As System.Windows.Forms.TextBox
    Friend WithEvents LblDGHourUsage As System.Windows.Forms.Label

#Region "Declaration"
    ''' <summary>
    ''' Dim at class level makes these Private and keeps them for the form's lifetime, so values
    ''' left by one operation remain for the next unless reset.
    ''' </summary>
    Dim RelBillNo As String
    Dim RelRecIssNo As Long
    Dim RelRno As Long
    Dim R As Integer
    Dim StrAgainstCode As Double
    Dim SalesMan As Double
    Dim StrProjectCode As Integer
    Dim RecTotal As Double
    Dim StartRno As Double
    Dim SkChk As Boolean
    Dim Newentry As Boolean
    Dim DataFind As Boolean
    Dim SaveYN As Boolean
    Dim ViewTF As Boolean
    Dim b As String
    Dim DefaultWt As Double
    Dim SkCon As String
    Dim StrInsert As String, StrColumn As String
    Dim PStrInsert As String, PStrColumn As String
    ''' <summary>
    ''' Both transactions start as Nothing, so calling Commit or Rollback on one before it is
    ''' assigned throws a NullReferenceException.
    ''' </summary>
    Dim TRANS As SqlClient.SqlTransaction
    Dim MAINS As SqlClient.SqlTransaction
    Dim EntMode As Integer
    Dim ERefNo As Double
    Dim ERecIssNo As Double
    Dim ReturnCash1 As Double
    Dim RecdCash As Double
    Dim SRDiscount As Double
    ''' <summary>
    ''' An open SqlDataReader keeps its connection busy until closed, blocking other commands on
    ''' that connection unless MARS is enabled.
    ''' </summary>
    Dim RsCus As SqlClient.SqlDataReader
    Dim RsCus1 As SqlClient.SqlDataReader
    Dim EYearControl As String
    Dim ERDate As String
    Dim EBillNo As String
    Dim PrnCompID1 As String
    Dim PrnStrStr As String
    Dim PrnStrStr1 As String
#End Region

    ''' <summary>
    ''' DebuggerNonUserCode makes the debugger step over this constructor under Just My Code.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()> _
    Public Sub New()
        InitializeComponent()
    End Sub

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The Finally block makes MyBase.Dispose run even if disposing the container throws.
        Try
            ' A False disposing value means the call comes from the finalizer, where managed
            ' objects are left alone; components stays Nothing unless assigned.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub
End Class
