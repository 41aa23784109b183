' Partial Windows Forms class that declares the form's controls and the private fields its event
' handlers share, plus the designer's Dispose override. The WithEvents controls include radio
' buttons, a C1FlexGrid, date pickers, a combo box, a picture box, print and file dialogs, and a
' timer. Dispose releases the component container before the base form cleans up.
Imports System.Data.SqlClient
Imports System.Management
Partial Public Class FrmVehicleProfitLoss
    Inherits System.Windows.Forms.Form
#Region " Windows Form Designer generated code "

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Try/Finally makes sure MyBase.Dispose still runs if disposing the component container
        ' throws.
        Try
            ' When disposing is False the call comes from finalization, so managed components are
            ' left alone and only the base cleanup runs.
            If disposing Then
                ' The container stays Nothing when no components were added to it, so it is
                ' checked before use.
                If Not (components Is Nothing) Then
                    components.Dispose()
                End If
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' With WithEvents, Handles clauses bind to these controls, and assigning a new control to a
    ''' field moves those handlers to the new object.
    ''' </summary>
    Friend WithEvents RadioGas As System.Windows.Forms.RadioButton
    Friend WithEvents RadioKM As System.Windows.Forms.RadioButton
    Friend WithEvents RadioPetrol As System.Windows.Forms.RadioButton
    Friend WithEvents RadioHrs As System.Windows.Forms.RadioButton
    Friend WithEvents RadioPL As System.Windows.Forms.RadioButton
    Friend WithEvents Msf As C1.Win.C1FlexGrid.C1FlexGrid
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents ChkOpening As System.Windows.Forms.CheckBox
    Friend WithEvents DtpFrDate As System.Windows.Forms.DateTimePicker
    Friend WithEvents CboSubProduct As System.Windows.Forms.ComboBox
    Friend WithEvents DtpToDate As System.Windows.Forms.DateTimePicker
    Friend WithEvents PhotoPicture As System.Windows.Forms.PictureBox

    Friend WithEvents Label18 As System.Windows.Forms.Label
    Friend WithEvents Label16 As System.Windows.Forms.Label
    Friend WithEvents TxtPictPath As System.Windows.Forms.TextBox
    Friend WithEvents SKPrint As System.Drawing.Printing.PrintDocument
    Friend WithEvents SKPrintDialog As System.Windows.Forms.PrintDialog
    Friend WithEvents LblTrans As System.Windows.Forms.Label
    Friend WithEvents SKSaveFileDialog As System.Windows.Forms.SaveFileDialog
    Friend WithEvents SKOpenFileDialog As System.Windows.Forms.OpenFileDialog
    Friend WithEvents SkTimer As System.Windows.Forms.Timer
    Friend WithEvents ChkRemarks As System.Windows.Forms.CheckBox
#End Region

    ''' <summary>
    ''' These fields live as long as the form instance: numbers start at zero, strings and
    ''' transactions at Nothing, and Booleans at False.
    ''' </summary>
    Private RowSet As Integer
    Private CustomerOffer As Double
    Private RecTotal As Double
    Private R As Integer
    Private b As String
    Private SkChk As Boolean
    Private DefaultWt As Double
    Private StrColumn As String
    Private StrInsert As String
    Private TRANS As SqlTransaction
    Private MAINS As SqlTransaction
    Private EntMode As Integer
    Private EReceiptNo As Long
    Private EYearNo As String
    Private ERefNo As Double
    Private hCap As Integer
    Private VehUpStaff As Double
    Private PictSavname As String
    Private EBranch As Integer
    Private ENode_Id As String
    Private ECashCounterCode As String
    Private ERecIssNo As Integer
    Private DataFind As Boolean
    Private RateCode As Integer
    Private StrPDG As String

End Class
