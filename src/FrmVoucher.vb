' Declares the controls and form-level state of a Windows Forms voucher window: party selection
' combo boxes, balance and detail grids, a name list, file, print and save dialogs, and
' voucher-number range text boxes. The constructor builds the controls through
' InitializeComponent, and Dispose releases the designer's component container before the base
' form.
Imports System.Data.SqlClient
Imports System.Drawing.Printing
Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.Shared
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class FrmVoucher
    Inherits System.Windows.Forms.Form

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents CmbParty As System.Windows.Forms.ComboBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Friend WithEvents DataBal As System.Windows.Forms.DataGridView
    Friend WithEvents DataAll As System.Windows.Forms.DataGridView
    Friend WithEvents LstName As System.Windows.Forms.ListView
    Friend WithEvents CmbPartyV As System.Windows.Forms.ComboBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents SKOpenFileDialog As System.Windows.Forms.OpenFileDialog
    Friend WithEvents SKPrint As System.Drawing.Printing.PrintDocument
    Friend WithEvents SKPrintDialog As System.Windows.Forms.PrintDialog
    Friend WithEvents SKSaveFileDialog As System.Windows.Forms.SaveFileDialog
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents TxtVouNoFrom As System.Windows.Forms.TextBox
    Friend WithEvents TxtVouNoTo As System.Windows.Forms.TextBox
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents LblHelp As System.Windows.Forms.Label

    ''' <summary>
    ''' Fields declared with Dim at class level are Private, so only FrmVoucher's own partial parts
    ''' can read or change them.
    ''' </summary>
    Dim RecTotal As Double, R As Integer, SkChk As Boolean, DefaultWt As Double
    Dim StrColumn As String, StrInsert As String
    ''' <summary>
    ''' Both transaction references start as Nothing until some method of this class assigns them.
    ''' </summary>
    Dim TRANS As SqlClient.SqlTransaction, MAINS As SqlClient.SqlTransaction
    Dim EntMode As Integer, EReceiptNo As Long, EYearNo As String, ERefNo As Double
    Dim VoucherCode As Integer, HoCon As Boolean, StartPos As Integer

    ''' <summary>
    ''' The WithEvents controls stay Nothing until InitializeComponent runs, so the form's controls
    ''' can't be used before this call.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()> _
    Public Sub New()
        InitializeComponent()
    End Sub

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The Finally makes the base form's Dispose run even if disposing the components throws.
        Try
            ' When disposing is False, the managed components are left alone. The Nothing check
            ' covers a form whose container was never created.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

End Class
