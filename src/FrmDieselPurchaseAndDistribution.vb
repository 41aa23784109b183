' Partial form class holding a designer-style Dispose override, two C1FlexGrid grids, two date
' pickers, two labels and form-wide fields for SQL transactions, data readers, strings and
' numbers. Dispose frees the components container and then always hands off to the base form.
Imports System.Data.Sql
Imports System.Data.SqlClient
Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.Shared
Imports System.Data.OleDb

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class FrmDieselPurchaseAndDistribution
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Try/Finally makes the base class clean up even if disposing the container throws.
        Try
            ' The container is released only on an explicit Dispose call and only when it was
            ' created.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Friend WithEvents MsfDetails As C1.Win.C1FlexGrid.C1FlexGrid
    Friend WithEvents MsfView As C1.Win.C1FlexGrid.C1FlexGrid
    Friend WithEvents Label42 As System.Windows.Forms.Label
    Friend WithEvents DtpFrDate As System.Windows.Forms.DateTimePicker
    Friend WithEvents DtpToDate As System.Windows.Forms.DateTimePicker
    Friend WithEvents Label47 As System.Windows.Forms.Label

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
    Dim b As String
    Dim StrMessage As String
    Dim DefaultWt As Double


    Dim SkCon As String

    Dim StrInsert As String
    Dim StrColumn As String
    Dim PStrInsert As String
    Dim PStrColumn As String
    ''' <summary>
    ''' A SqlTransaction cannot be reused after Commit or Rollback, so each of these needs a new
    ''' transaction before reuse.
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
    ''' An open SqlDataReader ties up its connection, so close it before running other commands on
    ''' that connection.
    ''' </summary>
    Dim RsCus As SqlClient.SqlDataReader
    Dim RsCus1 As SqlClient.SqlDataReader
    Dim EYearControl As String
    Dim ERDate As String
    Dim EBillNo As String
    Dim PrnCompID1 As String
    Dim PrnStrStr As String
    Dim PrnStrStr1 As String
End Class
