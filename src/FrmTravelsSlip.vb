' Designer half of a Windows Forms form: its controls are WithEvents fields so Handles clauses can
' bind to them, form-level fields keep state across the form's methods, and Dispose releases the
' designer's component container before the base form.
Imports System.Management
Imports System.IO.Directory

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmTravelsSlip
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The Try/Finally makes the base Form's Dispose run even if disposing the container
        ' throws.
        Try
            ' The container is disposed only on an explicit Dispose (disposing True), never from
            ' finalization, and the Nothing check covers a form without one.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Friend WithEvents CboBranch As System.Windows.Forms.ComboBox
    Friend WithEvents CboCashCounter As System.Windows.Forms.ComboBox
    Friend WithEvents Label28 As System.Windows.Forms.Label
    Friend WithEvents LblTrans As System.Windows.Forms.Label
    Friend WithEvents SKPrint As System.Drawing.Printing.PrintDocument
    Friend WithEvents SKOpenFileDialog As System.Windows.Forms.OpenFileDialog
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents SkTimer As System.Windows.Forms.Timer
    Friend WithEvents SKSaveFileDialog As System.Windows.Forms.SaveFileDialog

    Dim RowSet As Integer
    Dim RecTotal As Double
    Dim R As Integer
    Dim b As String
    Dim SkChk As Boolean
    Dim DefaultWt As Double
    Dim StrColumn, StrInsert As String
    ''' <summary>
    ''' These transactions are held at form level, so one opened in one method can be committed or
    ''' rolled back from another.
    ''' </summary>
    Dim TRANS, MAINS As System.Data.SqlClient.SqlTransaction
    Dim EntMode As Integer
    Dim EReceiptNo As Long
    Dim EYearNo As String
    Dim ERefNo As Double
    Dim hCap As Integer
    Dim VehUpStaff As Double
    Dim PictSavname As String
    Dim EBranch As Integer
    Dim ENode_Id As String
    Dim ECashCounterCode As String
    Dim ERecIssNo As Integer
    Dim DataFind As Boolean
    Dim RateCode As Integer
    Dim Travelsphone As String
    Dim CustomerMobile As String

End Class
