' Declares the control fields of a partial Windows Forms form class and wires a handler for the
' form's activation. The fields cover text boxes, drop-down lists, a list view, two date pickers,
' a timer, a menu, a font dialog and Power Packs line shapes.
Imports System.Data.SqlClient
Imports System.Management

Partial Public Class frmSKSUNMAIN
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' WithEvents lets methods of this class bind to each control's events through Handles clauses.
    ''' Declaring a field does not create the control, so each field stays Nothing until an instance
    ''' is assigned, and assigning a new instance moves those bindings to it.
    ''' </summary>
    Friend WithEvents txtpassword1 As System.Windows.Forms.TextBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents cmdexit As System.Windows.Forms.Button
    Friend WithEvents cmdlogin As System.Windows.Forms.Button
    Friend WithEvents txtpassword As System.Windows.Forms.TextBox
    Friend WithEvents cbouser As System.Windows.Forms.ComboBox
    Friend WithEvents CBOMASTER As System.Windows.Forms.ComboBox
    Friend WithEvents LblSK As Label
    Friend WithEvents Panel1 As Panel
    Friend WithEvents PictureBox2 As PictureBox
    Friend WithEvents Panel2 As Panel
    Friend WithEvents Label1 As Label
    ''' <summary>
    ''' YearFrame, the two year buttons, Label3 and Line1 to Line4 are Public, so code outside the
    ''' assembly can reach them; LSTYEAR and the other fields are Friend and visible only within the
    ''' assembly.
    ''' </summary>
    Public WithEvents YearFrame As Panel
    Friend WithEvents LSTYEAR As System.Windows.Forms.ListView
    Public WithEvents cmdyearexit As System.Windows.Forms.Button
    Public WithEvents cmdyearselect As System.Windows.Forms.Button
    Public WithEvents Label3 As Label
    Public WithEvents Line4 As Label
    Public WithEvents Line3 As Label
    Public WithEvents Line2 As Label
    Public WithEvents Line1 As Label
    Friend WithEvents SkTimer As Timer
    Friend WithEvents MainMenu1 As MainMenu
    Friend WithEvents LBLUSERNAME As System.Windows.Forms.Label
    Friend WithEvents FontDialog1 As FontDialog
    Friend WithEvents lblusercode As System.Windows.Forms.Label
    Friend WithEvents txtpasswordset As System.Windows.Forms.TextBox
    Friend WithEvents DtpToDate As System.Windows.Forms.DateTimePicker
    Friend WithEvents panellogin As System.Windows.Forms.Panel
    Friend WithEvents DtpFrDate As System.Windows.Forms.DateTimePicker
    Friend WithEvents TxtPasswordSet1 As System.Windows.Forms.TextBox
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents LblBranchName As System.Windows.Forms.Label
    Friend WithEvents lblcompname As Label
    Friend WithEvents Label7 As Label
    Friend WithEvents Label6 As Label
    Friend WithEvents PictureBox3 As PictureBox
    Friend WithEvents imgFish As PictureBox
    Friend WithEvents HelpPict As PictureBox
    Friend WithEvents Label8 As Label
    Friend WithEvents TextBox1 As TextBox
    Friend WithEvents PictureBox4 As PictureBox
    Friend WithEvents Label9 As Label
    Friend WithEvents Label11 As Label
    Friend WithEvents Label10 As Label
    ''' <summary>
    ''' ShapeContainer and LineShape come from the Visual Basic Power Packs library, so the project
    ''' must reference that assembly for this class to compile.
    ''' </summary>
    Friend WithEvents ShapeContainer1 As Microsoft.VisualBasic.PowerPacks.ShapeContainer
    Friend WithEvents LineShape1 As Microsoft.VisualBasic.PowerPacks.LineShape
    Friend WithEvents LinkLabel2 As LinkLabel
    Friend WithEvents LinkLabel1 As LinkLabel
    Friend WithEvents LblProcess As Label

    ''' <summary>
    ''' Runs on each Activated event, which fires whenever the form becomes the active window,
    ''' including on return from another window; with an empty body it adds no work at those
    ''' moments.
    ''' </summary>
    Private Sub frmSKSUNMAIN_Activated(sender As Object, e As EventArgs) Handles Me.Activated

    End Sub
End Class
