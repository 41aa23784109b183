' Part of a Windows Forms form: it releases the form's designer components on disposal, declares
' its combo boxes, labels, panel and check boxes, and holds form-level state fields that every
' method of the class can read and write.
Imports System.Data.SqlClient
Imports System.Resources
Imports System.Threading
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class FrmPurchaseProduction
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Try/Finally makes the base Dispose run even if disposing the component container throws.
        Try
            ' Components are released only on an explicit Dispose, where disposing is True, and
            ' only if the designer created a container.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            ' The base Form.Dispose releases the window handle and the child controls.
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' WithEvents lets Handles clauses on this class bind to these controls' events.
    ''' </summary>
    Friend WithEvents CboDriverCellNo As System.Windows.Forms.ComboBox
    Friend WithEvents CboDriver As System.Windows.Forms.ComboBox
    Friend WithEvents Label79 As System.Windows.Forms.Label
    Friend WithEvents CboVehicleName As System.Windows.Forms.ComboBox
    Friend WithEvents CboVehicle As System.Windows.Forms.ComboBox
    Friend WithEvents Label26 As System.Windows.Forms.Label
    Friend WithEvents Label27 As System.Windows.Forms.Label
    Friend WithEvents Label78 As System.Windows.Forms.Label
    Friend WithEvents Label83 As System.Windows.Forms.Label
    Friend WithEvents CboSalesMan As System.Windows.Forms.ComboBox
    Friend WithEvents Label100 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents CboConSup As System.Windows.Forms.ComboBox
    Friend WithEvents FrameMsg As System.Windows.Forms.Panel
    Friend WithEvents LblStock As System.Windows.Forms.Label
    Friend WithEvents CheckBox1 As System.Windows.Forms.CheckBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents CheckBox2 As System.Windows.Forms.CheckBox

    ''' <summary>
    ''' Dim at class level makes these fields Private; they start at Nothing, 0 or False until
    ''' assigned.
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

    Dim b As String
    Dim DefaultWt As Double
    ''' <summary>
    ''' In VB.NET a single As applies to every name in the list, so all three are String.
    ''' </summary>
    Dim SkCon, StrInsert, StrColumn As String
    Dim PStrInsert, PStrColumn As String
    ''' <summary>
    ''' Both transactions stay Nothing until code in the class assigns them.
    ''' </summary>
    Dim TRANS As SqlTransaction
    Dim MAINS As SqlTransaction
    Dim EntMode As Integer
    ''' <summary>
    ''' All five names here are Double, because they share one As clause.
    ''' </summary>
    Dim ERefNo, ERecIssNo, ReturnCash1, RecdCash, SRDiscount As Double
    Dim RsCus As SqlDataReader
    Dim RsCus1 As SqlDataReader
    Dim EYearControl, ERDate, EBillNo, PrnCompID1, PrnStrStr, PrnStrStr1 As String

End Class
