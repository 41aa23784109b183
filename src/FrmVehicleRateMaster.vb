' Designer half of a Windows Forms form, declaring its dispose logic, grid, label, group box and
' timer controls, plus private fields for SQL transactions and entry values.
Imports System.Data.SqlClient
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmVehicleRateMaster
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Finally ensures the base form still releases its resources even if disposing the
        ' component container throws.
        Try
            ' The container is disposed only on an explicit Dispose call, not during finalization,
            ' and only if it was created.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Friend WithEvents GroupBox4 As System.Windows.Forms.GroupBox
    Friend WithEvents DataProduct As System.Windows.Forms.DataGridView
    Friend WithEvents LblTrans As System.Windows.Forms.Label
    Friend WithEvents SkTimer As System.Windows.Forms.Timer
    Friend WithEvents lblSubcode As System.Windows.Forms.Label

#Region "DECLARATIONS"
    Dim RecTotal As Double
    Dim R As Integer
    Dim b As String
    Dim SkChk As Boolean

    Dim DefaultWt As Double
    Dim StrColumn As String
    Dim StrInsert As String

    ''' <summary>
    ''' Form-level transaction fields persist between method calls.
    ''' </summary>
    Dim TRANS As SqlTransaction

    Dim MAINS As SqlTransaction
    Private EntMode As Integer
    Private EReceiptNo As Long
    Private EYearNo As String
    Private ERefNo As Double
    Private hCap As Integer
    Private VehUpStaff As Double

    Dim PictSavname As String

#End Region

End Class
