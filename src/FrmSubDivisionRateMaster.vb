' Declares the designer half of a Windows Forms window: its disposal override, the controls it
' holds and the form-level fields that the rest of the class shares. The controls are declared
' WithEvents so that handler methods in the class can attach to their events with Handles clauses.
' The fields at the end hold SQL Server command, reader and transaction objects along with
' counters, flags and strings. They keep their values between event handlers for as long as the
' form instance lives.
Imports System.Data.SqlClient
Imports System.Drawing.Image
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class FrmSubDivisionRateMaster
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Try/Finally makes sure the base Dispose still runs if disposing the component container
        ' throws.
        Try
            ' When disposing is False, the call comes from the finalizer, so managed components
            ' are left alone. components stays Nothing if the designer never created a container.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            ' The base class releases the window handle and disposes the child controls.
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' This form has two timers, this one and SkTimer. Each is declared WithEvents so a Tick
    ''' handler can bind to it.
    ''' </summary>
    Friend WithEvents Timer1 As System.Windows.Forms.Timer
    Friend WithEvents Label36 As System.Windows.Forms.Label
    Friend WithEvents CboType As System.Windows.Forms.ComboBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label35 As System.Windows.Forms.Label
    ''' <summary>
    ''' Despite the Cbo prefix, this control and the product, sub-product and tag-type lists are
    ''' ListView controls. Code must use Items and SelectedItems on them, not ComboBox members.
    ''' </summary>
    Friend WithEvents CboDivision As System.Windows.Forms.ListView
    Friend WithEvents Label34 As System.Windows.Forms.Label
    Friend WithEvents CboSubProduct As System.Windows.Forms.ListView
    Friend WithEvents CboProduct As System.Windows.Forms.ListView
    Friend WithEvents CmdEdit As System.Windows.Forms.Button
    Friend WithEvents TxtSalRate As System.Windows.Forms.TextBox
    Friend WithEvents TxtPurRate As System.Windows.Forms.TextBox
    Friend WithEvents CmdDelete As System.Windows.Forms.Button
    Friend WithEvents cmdMain As System.Windows.Forms.Button
    Friend WithEvents TxtMRP As System.Windows.Forms.TextBox
    Friend WithEvents Label19 As System.Windows.Forms.Label
    Friend WithEvents Label27 As System.Windows.Forms.Label
    Friend WithEvents CmdExit As System.Windows.Forms.Button
    Friend WithEvents CmdAdd As System.Windows.Forms.Button
    Friend WithEvents Label22 As System.Windows.Forms.Label
    Friend WithEvents Label25 As System.Windows.Forms.Label
    Friend WithEvents GroupBox4 As System.Windows.Forms.GroupBox
    Friend WithEvents Label23 As System.Windows.Forms.Label
    Friend WithEvents Label24 As System.Windows.Forms.Label
    Friend WithEvents CboTagType As System.Windows.Forms.ListView
    Friend WithEvents CboDepartment As System.Windows.Forms.ComboBox
    Friend WithEvents TxtToWt As System.Windows.Forms.TextBox
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents TxtFrWt As System.Windows.Forms.TextBox
    Friend WithEvents SkTimer As System.Windows.Forms.Timer
    Friend WithEvents DataSearch As System.Windows.Forms.DataGridView
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents DataView As System.Windows.Forms.DataGridView
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents Label26 As System.Windows.Forms.Label
    Friend WithEvents TxtWholeSaleRate1 As System.Windows.Forms.TextBox
    Friend WithEvents TxtWholeSaleRate2 As System.Windows.Forms.TextBox
    Friend WithEvents TxtWholeSaleRate3 As System.Windows.Forms.TextBox
    Friend WithEvents TxtWholeSaleRate4 As System.Windows.Forms.TextBox
    Friend WithEvents TxtWholeSaleRate5 As System.Windows.Forms.TextBox
    Friend WithEvents lblShow As System.Windows.Forms.Label
    ''' <summary>
    ''' Despite the Txt prefix, this is a ComboBox, not a TextBox.
    ''' </summary>
    Friend WithEvents TxtSearch As System.Windows.Forms.ComboBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents DataGridView1 As System.Windows.Forms.DataGridView
    Friend WithEvents CheckWOFix As System.Windows.Forms.CheckBox

    ''' <summary>
    ''' Dim at class level makes these fields Private.
    ''' </summary>
    Dim R As Integer
    Dim cuspurity As Double
    Dim EntMode As Integer
    Dim SkChk As Boolean
    Dim EnterValue As Boolean
    Dim ViewDate As Boolean
    Dim DefaultWt As Double
    Dim StrColumn As String
    Dim StrInsert As String
    ''' <summary>
    ''' A SqlTransaction is bound to one connection. Commit or roll it back before that connection
    ''' runs commands outside it.
    ''' </summary>
    Dim TRANS As SqlTransaction
    Dim MAINS As SqlTransaction
    ''' <summary>
    ''' g is the only public field. As an Int16, it holds -32768 to 32767.
    ''' </summary>
    Public g As Int16
    Dim CUSNO As Int16
    Dim SkCon As String
    Dim PStrInsert As String
    Dim PStrColumn As String
    Dim edno As Double
    Dim cuscode As Double
    Dim Ecuscode As Double
    Dim ch As Integer
    Dim chk As Boolean
    Dim procode As String
    Dim StrSql As SqlCommand
    Dim StrSqlT As SqlCommand
    ''' <summary>
    ''' An open SqlDataReader keeps its connection busy. Close rss before running another command on
    ''' the same connection, unless multiple active result sets are enabled.
    ''' </summary>
    Dim rss As SqlDataReader
    Dim currentColumn As Integer
    Dim currentRow As Integer

End Class
