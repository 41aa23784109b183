' Drives the loading and keyboard flow of a vehicle profit-and-loss form that runs as an MDI child
' of the main form. On load it reads the picture path parameter and fills the category and product
' combo boxes from active rows linked through Linkproduct with project code 9. Enter on the
' category narrows the product list, and F1 on the sub-product box fills that list from the chosen
' product or category. Enter on the sub-product shows its first vehicle picture, or a default
' image from SKCurDir, then moves focus to the from date. Combo text is parsed as a name followed
' by a backtick and a code, and a timer ends the program once the main form's from date passes its
' to date.
Imports System.Data.SqlClient

Partial Public Class FrmVehicleProfitLoss
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Declaring these controls WithEvents is what lets the handlers below use Handles clauses.
    ''' </summary>
    Public WithEvents Label27 As System.Windows.Forms.Label
    Public WithEvents CmdView As System.Windows.Forms.Button
    Public WithEvents Label2 As System.Windows.Forms.Label
    Public WithEvents TxtPassengers As System.Windows.Forms.TextBox
    Public WithEvents CboCategory As System.Windows.Forms.ComboBox
    Public WithEvents CboProduct As System.Windows.Forms.ComboBox
    Public WithEvents CmdExit As System.Windows.Forms.Button
    Public WithEvents LblSo As System.Windows.Forms.Label
    Public WithEvents Label25 As System.Windows.Forms.Label

    Private Sub FrmVehicleProfitLoss_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Activated
        ' The same size, position and key preview as in Load are applied again every time the form
        ' is activated.
        Width = 1020
        Height = 685
        Left = 0
        Top = 0
        KeyPreview = True
    End Sub

    Private Sub FrmVehicleProfitLoss_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.Width = 1020
        Me.Height = 685
        Me.Left = 0
        Me.Top = 0
        Me.KeyPreview = True
        TxtPictPath.Text = SKPARAMCONTROL("VEHICLEPICTPATH", "PARAMTEXT")
        ' The category list holds only categories that have at least one active product linked
        ' with project code 9, so picking a category never leads to an empty product list.
        CboCategory = FillComboBox1(CboCategory, "select CategoryName Name,CategoryCode Code from Category where isnull(Active,'')<>'N' and isnull(categorycode,'') in(select distinct category from Product where isnull(active,'')<>'N' and procode in(select Procode from Linkproduct where isnull(Projectcode,0)=9)) order by Name", MainCon, "", 0)
        CboProduct = FillComboBox1(CboProduct, "Select ProName Name,ProCode Code from Product where isnull(active,'')<>'N'  and procode in(select Procode from Linkproduct where isnull(Projectcode,0)=9) Order By Name", MainCon, "", 1)
        SkTimer.Enabled = True
    End Sub

    Private Sub LblExit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        ' Has no Handles clause and only forwards to the exit button's handler, passing that
        ' button as the sender.
        CmdExit_Click(CmdExit, e)
    End Sub

    Public Sub New()
        MyBase.New()
        InitializeComponent()
        ' The form becomes an MDI child of MainForm, and MainForm is shown before this form is.
        MdiParent = My.Forms.MainForm
        My.Forms.MainForm.Show()
    End Sub

    Private Sub SkTimer_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SkTimer.Tick
        If My.Forms.MainForm.DtpFrDate.Value > My.Forms.MainForm.DtpToDate.Value Then
            ' The timer is disabled before the message box appears, so later ticks cannot raise
            ' more message boxes while it is open.
            SkTimer.Enabled = False
            MsgBox("License Expired")
            End
        End If
    End Sub

    Private Sub TxtPassengers_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtPassengers.Enter
        BackColorSk(sender, 1)
    End Sub

    Private Sub TxtPassengers_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtPassengers.KeyDown
        ' Every key event is marked handled, so keys typed into this box are not processed.
        e.Handled = True
    End Sub

    Private Sub TxtPassengers_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtPassengers.KeyPress
        e.Handled = True
    End Sub

    Private Sub CboSubProduct_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboSubProduct.Enter
        BackColorSk(sender, 1)
    End Sub

    Private Sub CboSubProduct_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CboSubProduct.KeyDown
        If e.KeyCode = Keys.F1 Then
            ' The code is the text after the first backtick: "Sedan`12" gives InStr 6, Mid from 7,
            ' so Val is 12. With no backtick InStr is 0 and Mid starts at 1, so Val("Sedan") is 0
            ' and the category branch runs.
            If Val(Trim(Mid(CboProduct.Text, InStr(Trim(CboProduct.Text), "`") + 1))) = 0 Then
                If Trim(Mid(CboCategory.Text, InStr(Trim(CboCategory.Text), "`") + 1)) = "" Then
                    CboSubProduct = FillComboBox1(CboSubProduct, "Select SubProName Name,SubCode Code from SubProduct where isnull(Active,'')<>'N' and procode in(select Procode from Linkproduct where isnull(Projectcode,0)=9) ", MainCon, "", 1)
                Else
                    ' Single quotes in the category code are doubled so it can sit inside the SQL
                    ' string literal.
                    CboSubProduct = FillComboBox1(CboSubProduct, "select SubProName Name,SubCode Code from SubProduct where Procode in(select Procode from Product where isnull(Active,'')<>'N'  and procode in(select Procode from Linkproduct where isnull(Projectcode,0)=9) and category='" & Replace(Trim(Mid(Trim(CboCategory.Text), InStr(Trim(CboCategory.Text), "`") + 1)), "'", "''") & "') order by Name", MainCon, "", 1)
                End If
            Else
                CboSubProduct = FillComboBox1(CboSubProduct, "Select SubProName Name,SubCode Code from SubProduct where  isnull(Active,'')<>'N' and procode=" & Val(Trim(Mid(CboProduct.Text, InStr(Trim(CboProduct.Text), "`") + 1))) & "", MainCon, "", 1)
            End If
        ElseIf e.KeyCode = Keys.Enter Then
            If Val(Trim(Mid(CboProduct.Text, InStr(Trim(CboProduct.Text), "`") + 1))) = 0 Then
                ' With no product code, Enter only moves focus on and no picture is looked up.
                DtpFrDate.Focus()
                Exit Sub
            End If
            Dim PhotoPath As String
            PhotoPath = SKPARAMCONTROL("VEHICLEPICTPATH", "PARAMTEXT")

            Dim MaxRdr As SqlDataReader
            ' The subquery takes one VehiclePictPath from vehiclemaster for this sub-product. If
            ' no vehicle matches, the column is NULL and the default image is used.
            MaxRdr = SKDATA("Select (select top 1 VehiclePictPath from vehiclemaster where subcode=s.subcode) VehiclePictPath,* from SubProduct s where SubCode=" & Val(Trim(Mid(CboSubProduct.Text, InStr(Trim(CboSubProduct.Text), "`") + 1))) & "", MainCon)
            If MaxRdr.Read = False Then
                MsgBox("Invalid Vehicle")
                Exit Sub
            End If
            ' Appending "" turns a DBNull column into an empty string before Trim, so a missing
            ' path does not raise an error.
            PictSavname = Trim(MaxRdr.Item("VehiclePictPath") & "")

            ' The file must be non-empty and found by Dir. Otherwise sksun.jpg in SKCurDir is
            ' shown, so the picture box always gets an image.
            If (PictSavname <> "" AndAlso Dir((PhotoPath + "\" + PictSavname)) <> "") Then
                PhotoPicture.Load(IO.Path.Combine(PhotoPath, PictSavname))
            Else
                PhotoPicture.Load(IO.Path.Combine(SKCurDir, "sksun.jpg"))
            End If

            DtpFrDate.Focus()
        End If
    End Sub

    Private Sub CboCategory_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboCategory.Enter
        BackColorSk(sender, 1)
    End Sub
    Private Sub CboCategory_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CboCategory.KeyDown
        If e.KeyCode = Keys.F1 Then
            CboCategory = FillComboBox1(CboCategory, "select CategoryName Name,CategoryCode Code from Category where isnull(Active,'')<>'N' and isnull(categorycode,'') in(select distinct category from Product where isnull(active,'')<>'N' and procode in(select Procode from Linkproduct where isnull(Projectcode,0)=9)) order by Name", MainCon, "", 0)
        ElseIf e.KeyCode = Keys.Enter Then
            ' An empty category code, meaning blank text or nothing after the backtick, restores
            ' the full linked product list.
            If Trim(Mid(CboCategory.Text, InStr(Trim(CboCategory.Text), "`") + 1)) = "" Then
                CboProduct = FillComboBox1(CboProduct, "select ProName Name,ProCode Code from Product where isnull(Active,'')<>'N'  and procode in(select Procode from Linkproduct where isnull(Projectcode,0)=9) order by Name", MainCon, "", 1)
            Else
                Dim VisiRdr As SqlDataReader
                VisiRdr = SKDATA("Select * from Category where Categorycode='" & Replace(Trim(Mid(CboCategory.Text, InStr(Trim(CboCategory.Text), "`") + 1)), "'", "''") & "'", MainCon)
                ' An unknown category code stops here, so the product list keeps its old contents
                ' and focus stays on the category box.
                If VisiRdr.Read = False Then
                    MsgBox("Invalid Vehicle CboCategory ")
                    Exit Sub
                End If
                CboProduct = FillComboBox1(CboProduct, "select ProName Name,ProCode Code from Product where isnull(Active,'')<>'N'  and procode in(select Procode from Linkproduct where isnull(Projectcode,0)=9) and category='" & Replace(Trim(Mid(Trim(CboCategory.Text), InStr(Trim(CboCategory.Text), "`") + 1)), "'", "''") & "' order by Name", MainCon, "", 1)
            End If
            CboProduct.Focus()
        End If
    End Sub
    Private Sub CboProduct_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboProduct.Enter
        BackColorSk(sender, 1)
    End Sub
End Class
