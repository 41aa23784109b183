' Partial Windows Forms class that declares a combo box, three date pickers and a set of counters,
' codes and strings, then builds the form in its constructor and releases its components on
' disposal.
Imports VB = Microsoft.VisualBasic
Imports System.Data.SqlClient
Imports ADODB
Imports System.Math
Imports System.Drawing.Printing
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class FrmPartyMarketting
    Inherits System.Windows.Forms.Form

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' Declared WithEvents so event handlers can bind to these controls with Handles clauses.
    ''' </summary>
    Friend WithEvents CboBusiness As System.Windows.Forms.ComboBox
    Friend WithEvents DtpLastCall As System.Windows.Forms.DateTimePicker
    Friend WithEvents DtpLastEntry As System.Windows.Forms.DateTimePicker
    Friend WithEvents DtpLastVisit As System.Windows.Forms.DateTimePicker

    Dim adfun As Short
    Public g As Short

    Dim R As Integer
    Dim CUSNO As Short
    Dim ad As Integer
    Private ProjectC As Integer = 0
    Dim SkCon As String
    Dim StrInsert As String
    Dim StrColumn As String
    Dim PStrInsert As String
    Dim PStrColumn As String

    Dim edno As Double
    Dim cuscode As Double
    Dim Ecuscode As Double
    Dim EdiBranch As Double

    Public Sub New()
        InitializeComponent()
    End Sub

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            ' The component container is released only on an explicit dispose, not during
            ' finalization, and is skipped when it is Nothing.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            ' Placed in Finally so the base form is still disposed even if disposing the
            ' components throws.
            MyBase.Dispose(disposing)
        End Try
    End Sub

End Class
