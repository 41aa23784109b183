' Declares this form's controls and sets its size, its position and keyboard handling each time
' the form is activated.
Imports System.Drawing.Printing
Partial Public Class DieselOilExpenses
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Each control is declared WithEvents, so methods of this class can attach to its events with
    ''' a Handles clause instead of AddHandler.
    ''' </summary>
    Friend WithEvents DtpBillDate As System.Windows.Forms.DateTimePicker
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents DataBal As System.Windows.Forms.DataGridView
    Friend WithEvents DataAll As System.Windows.Forms.DataGridView
    Friend WithEvents DataGrid As System.Windows.Forms.DataGridView
    Friend WithEvents TxtBillNo As System.Windows.Forms.TextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents CboBank As System.Windows.Forms.ComboBox
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents CmbParty As System.Windows.Forms.ComboBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents CboColl As System.Windows.Forms.ComboBox
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents CboCashCounter As System.Windows.Forms.ComboBox
    Friend WithEvents DtpChqdate As System.Windows.Forms.DateTimePicker
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents TxtChqNo As System.Windows.Forms.TextBox
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents TxtAmount As System.Windows.Forms.TextBox
    Friend WithEvents Label26 As System.Windows.Forms.Label
    Friend WithEvents CboBranch As System.Windows.Forms.ComboBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents DtpTranDate As System.Windows.Forms.DateTimePicker
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label24 As System.Windows.Forms.Label
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents Label20 As System.Windows.Forms.Label
    ''' <summary>
    ''' Label25 and CmdClose are Public while the other controls are Friend, so only these two can
    ''' be reached from outside the assembly.
    ''' </summary>
    Public WithEvents Label25 As System.Windows.Forms.Label
    Friend WithEvents Label27 As System.Windows.Forms.Label
    Friend WithEvents Label29 As System.Windows.Forms.Label
    ''' <summary>
    ''' Msf is a ComponentOne C1FlexGrid rather than a standard DataGridView like DataBal, DataAll
    ''' and DataGrid above.
    ''' </summary>
    Friend WithEvents Msf As C1.Win.C1FlexGrid.C1FlexGrid
    Public WithEvents CmdClose As System.Windows.Forms.Button
    Friend WithEvents TxtTotal As System.Windows.Forms.TextBox
    Friend WithEvents Label30 As System.Windows.Forms.Label
    ''' <summary>
    ''' The print and file dialogs are form-level fields, so they keep their settings between uses
    ''' for as long as the form lives.
    ''' </summary>
    Friend WithEvents SKPrintDialog As System.Windows.Forms.PrintDialog
    Friend WithEvents SKPrint As System.Drawing.Printing.PrintDocument
    Friend WithEvents SKOpenFileDialog As System.Windows.Forms.OpenFileDialog
    Friend WithEvents SKSaveFileDialog As System.Windows.Forms.SaveFileDialog
    Friend WithEvents TxtFont3 As System.Windows.Forms.TextBox
    Friend WithEvents TxtFont2 As System.Windows.Forms.TextBox
    Friend WithEvents TxtRent As System.Windows.Forms.TextBox
    Friend WithEvents TxtFont1 As System.Windows.Forms.TextBox
    Friend WithEvents LblVehicleCategory As System.Windows.Forms.Label
    Friend WithEvents LblVehicleName As System.Windows.Forms.Label
    Friend WithEvents LblVehicleCounter As System.Windows.Forms.Label
    Friend WithEvents PhotoPictureLogo As System.Windows.Forms.PictureBox
    Friend WithEvents Panel1 As System.Windows.Forms.Panel

    ''' <summary>
    ''' Activated fires every time the form regains focus, not only on first show. Any move or
    ''' resize the user makes is therefore undone whenever they switch back to this form.
    ''' </summary>
    Private Sub DieselOilExpenses_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Activated
        ' Fixed pixel size of 1020 by 685, placed at coordinate 0,0 by the next two lines.
        Me.Width = 1020
        Me.Height = 685
        Me.Left = 0
        Me.Top = 0
        ' With KeyPreview on, the form's key events fire before those of the focused control, so
        ' form-level key handlers see every keystroke first.
        Me.KeyPreview = True
    End Sub

End Class
