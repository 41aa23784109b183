' Holds the form's disposal routine and the fields its other members share, such as SQL
' transactions and entry values; Dispose releases the designer's component container before the
' base form cleans up.
Imports System.Data.SqlClient
Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.Shared
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class FrmTravelsOrder
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Finally makes the base form's cleanup run even if releasing components throws.
        Try
            ' Components are released only on explicit disposal, not from a finalizer, and only if
            ' the container was created.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer
    Friend WithEvents CboDriver As System.Windows.Forms.ComboBox

    Dim RecTotal As Double
    Dim RowSet, R As Integer
    Dim b As String
    Dim SkChk As Boolean
    Dim DefaultWt As Double
    Dim StrColumn As String
    Dim StrInsert As String
    ''' <summary>
    ''' Both names share the As clause, so each is a SqlTransaction.
    ''' </summary>
    Dim TRANS, MAINS As SqlTransaction
    Dim EntMode As Integer
    Dim EReceiptNo As Long
    Dim EYearNo As String
    Dim ERefNo As Double
    Dim hCap As Integer
    Dim VehUpStaff As Double
    Dim PictSavname As String
    Dim DataFind As Boolean
    Dim RateCode As Integer
    Dim Travelsphone As String
    Dim CustomerMobile As String

End Class
