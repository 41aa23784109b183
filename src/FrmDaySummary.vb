' Declares the designer half of a Windows Forms window and its form-level working state. The
' controls are date pickers, two list views, check boxes, text boxes for amounts and weights, two
' C1FlexGrid grids, four charts, a timer and printing components. The constructor creates these
' controls, and Dispose releases the designer's component container before the base form is torn
' down. The fields below the controls hold counters, codes, totals, SQL text and transactions, and
' permission flags.
Imports System.Data.SqlClient
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class FrmDaySummary
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Every WithEvents control field is Nothing until InitializeComponent has run, so any code
    ''' that touches a control must run after this call.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()> _
    Public Sub New()
        InitializeComponent()
    End Sub

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The Finally block makes sure the base form releases its window handle even if disposing
        ' the container throws.
        Try
            ' Managed components are released only on an explicit Dispose, when disposing is True,
            ' and only if the container was ever created; the finalizer path skips them.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            ' This runs on both the explicit and the finalizer path.
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' WithEvents lets handlers declared with Handles attach to these controls, and assigning a new
    ''' object to one of these fields moves those handlers to the new object.
    ''' </summary>
    Friend WithEvents SkTimer As System.Windows.Forms.Timer
    Friend WithEvents SKPrint As System.Drawing.Printing.PrintDocument
    Friend WithEvents Label9 As System.Windows.Forms.Label
    ''' <summary>
    ''' The two C1FlexGrid fields come from the C1 grid library, not from Windows Forms, so that
    ''' assembly must be referenced for the form to build.
    ''' </summary>
    Friend WithEvents MsfReport As C1.Win.C1FlexGrid.C1FlexGrid
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents SKPrintDialog As System.Windows.Forms.PrintDialog
    Friend WithEvents ChkSummary As System.Windows.Forms.CheckBox
    ''' <summary>
    ''' CboBranch and CboProject are declared as ListView, so code reads a selection through their
    ''' selected or checked items.
    ''' </summary>
    Friend WithEvents CboBranch As System.Windows.Forms.ListView
    Friend WithEvents ChkOpeningBreakUp As System.Windows.Forms.CheckBox
    Friend WithEvents TxtToPage As System.Windows.Forms.TextBox
    Friend WithEvents TxtOpRWt As System.Windows.Forms.TextBox
    Friend WithEvents TxtFrPage As System.Windows.Forms.TextBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents CboProject As System.Windows.Forms.ListView
    Friend WithEvents TxtBalRWt As System.Windows.Forms.TextBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents imgFish As System.Windows.Forms.PictureBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents TxtCurRAmt As System.Windows.Forms.TextBox
    Friend WithEvents TxtCurIAmt As System.Windows.Forms.TextBox
    Friend WithEvents TxtOpRAmt As System.Windows.Forms.TextBox
    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents TxtCurIWt As System.Windows.Forms.TextBox
    Friend WithEvents TxtCurRWt As System.Windows.Forms.TextBox
    Friend WithEvents TxtBalIAmt As System.Windows.Forms.TextBox
    Friend WithEvents TxtOpIAmt As System.Windows.Forms.TextBox
    Friend WithEvents TxtBalRAmt As System.Windows.Forms.TextBox
    Friend WithEvents Label18 As System.Windows.Forms.Label
    Friend WithEvents TxtOpIwt As System.Windows.Forms.TextBox
    Friend WithEvents TxtBalIWt As System.Windows.Forms.TextBox
    Friend WithEvents DtpToDate As System.Windows.Forms.DateTimePicker
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents DtpFrDate As System.Windows.Forms.DateTimePicker
    Friend WithEvents TxtAmount As System.Windows.Forms.TextBox
    Friend WithEvents MsfPayments As C1.Win.C1FlexGrid.C1FlexGrid
    ''' <summary>
    ''' The four Chart fields use the System.Windows.Forms.DataVisualization charting library.
    ''' </summary>
    Friend WithEvents ChartMeterial As System.Windows.Forms.DataVisualization.Charting.Chart
    Friend WithEvents ChartSales As System.Windows.Forms.DataVisualization.Charting.Chart
    Friend WithEvents ChartMeterialCrusher As System.Windows.Forms.DataVisualization.Charting.Chart
    Friend WithEvents ChartMeterialDelivery As System.Windows.Forms.DataVisualization.Charting.Chart
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents Label10 As System.Windows.Forms.Label

    ''' <summary>
    ''' Fields declared with Dim are Private and start at their defaults: zero for numbers, Nothing
    ''' for strings and objects, False for booleans.
    ''' </summary>
    Dim SavCode As Double
    Dim FinanceCode As Double
    Dim R As Integer
    Dim PrintName As String
    Dim LineCount As Integer
    Dim Currow As Integer
    Dim PagNo As Integer

    Dim tcuscode As Double
    Dim cuspurity As Double


    Dim StrPass As Boolean
    Dim EntMode As Integer
    Dim SkChk As Boolean
    Dim DefaultWt As Double

    Dim StrColumn As String
    Dim StrInsert As String
    ''' <summary>
    ''' TRANS and MAINS stay Nothing until a transaction is begun, and a SqlTransaction can only be
    ''' used with the connection that started it.
    ''' </summary>
    Dim TRANS As SqlTransaction
    Dim MAINS As SqlTransaction
    Dim SchemeYear As String
    Dim SchemeWC As String
    Dim cond As Integer

    ''' <summary>
    ''' g is the only plain field declared Public, so code outside the form can read or change it.
    ''' As a Short, it holds values from -32768 to 32767.
    ''' </summary>
    Public g As Short
    Dim CUSNO As Short
    Dim SkCon As String


    Dim PStrInsert As String
    Dim PStrColumn As String
    Dim edno As Double
    Dim cuscode As Double
    Dim Ecuscode As Double

    Dim b As String
    Dim CAmt As Double
    Dim CWt As Double
    Dim CTotAmt As Double
    Dim CTotWt As Double
    Dim DAmt As Double
    Dim DWt As Double
    Dim DTotAmt As Double
    Dim DTotWt As Double

    ''' <summary>
    ''' These four flags start False, so each permission stays off until code sets it.
    ''' </summary>
    Private SavingsAllow As Boolean
    Private LoanAllow As Boolean
    Private DepositAllow As Boolean
    Private FinanceAllow As Boolean
End Class
