' Declares the diesel issue form's controls (a party combo box, amount and opening-stock text
' boxes, a date picker, labels and a group box) along with private fields for entry mode,
' reference numbers, totals, SQL transactions and data readers. Dispose releases the designer
' component container before the base form. With Option Strict Off, implicit narrowing conversions
' among these Double, Long, Integer and String fields compile without casts.
Option Strict Off
Option Explicit On

Imports System.Data.SqlClient


<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class FrmDieselIssue
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The Finally block makes sure the base form is disposed even if disposing the component
        ' container throws.
        Try
            ' The container is released only on an explicit Dispose and only when one was created;
            ' when disposing is False, managed objects are not touched.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' WithEvents lets Handles clauses attach to these controls' events, and Friend makes them
    ''' reachable anywhere in the assembly.
    ''' </summary>
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents CmbParty As System.Windows.Forms.ComboBox
    Friend WithEvents TxtAmount As System.Windows.Forms.TextBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents GroupBox5 As System.Windows.Forms.GroupBox
    Friend WithEvents DtpDate As System.Windows.Forms.DateTimePicker
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents Label16 As System.Windows.Forms.Label
    Friend WithEvents TxtOpeStock As System.Windows.Forms.TextBox

    Private RelBillNo As String
    Private RelRecIssNo As Long
    Private RelRno As Long
    Private R As Integer
    Private StrAgainstCode As System.Double
    Private SalesMan As Double
    Private StrProjectCode As Integer
    Private RecTotal As System.Double
    Private StartRno As System.Double
    Private SkChk As Boolean
    Private Newentry As Boolean
    Private DataFind As Boolean
    Private b As String
    Private StrMessage As String
    Private DefaultWt As System.Double
    Dim SkCon As String
    Dim StrInsert As String
    Dim StrColumn As String
    Dim PStrInsert As String
    Dim PStrColumn As String
    ''' <summary>
    ''' Both transaction fields start as Nothing until a transaction is assigned to them.
    ''' </summary>
    Dim TRANS As SqlTransaction
    Dim MAINS As SqlTransaction

    Dim EntMode As Integer
    Dim ERefNo As Double
    Dim ERecIssNo As Double
    ''' <summary>
    ''' In one Dim, the As Double clause applies to both names, so ReturnCash1 and RecdCash are both
    ''' Double.
    ''' </summary>
    Dim ReturnCash1, RecdCash As Double
    Dim SRDiscount As Double
    Dim RsCus As SqlDataReader
    Dim RsCus1 As SqlDataReader
    Dim EYearControl As String
    Dim ERDate As String
    Dim EBillNo As String
    Dim PrnCompID1 As String
    Dim PrnStrStr As String
    Dim PrnStrStr1 As String

    Dim DieselCode As Integer
End Class
