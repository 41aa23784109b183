' Lists vehicles for selection on this form and shows the chosen one's picture. Pressing Enter or
' F1 in the product combo fills the product or sub-product list from the database, filtered by the
' category combo when it has a value. Picking a sub-product loads its stored picture, or a default
' image. Combo text is read as "name`code": the part after the backtick, parsed with Val, is used
' in each query.
Imports System.Data.SqlClient
Partial Public Class FrmVehicleProfitLoss
    Inherits System.Windows.Forms.Form

    Private Sub CboProduct_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CboProduct.KeyDown
        If e.KeyCode = Keys.Enter Then
            ' With no backtick, InStr gives 0 and Mid starts at 1, so the whole text is parsed.
            ' For example, "Bus`12" gives 12, while "Bus" gives 0 and leads to the category-based
            ' listing below.
            If Val(Trim(Mid(CboProduct.Text, InStr(Trim(CboProduct.Text), "`") + 1))) = 0 Then
                If Trim(Mid(CboCategory.Text, InStr(Trim(CboCategory.Text), "`") + 1)) = "" Then
                    CboSubProduct = FillComboBox1(CboSubProduct, "Select SubProName Name,SubCode Code from SubProduct where isnull(Active,'')<>'N' and procode in(select Procode from Linkproduct where isnull(Projectcode,0)=9) ", MainCon, "", 1)
                Else
                    ' Single quotes in the category are doubled so the text fits inside the SQL
                    ' string literal.
                    CboSubProduct = FillComboBox1(CboSubProduct, "select SubProName Name,SubCode Code from SubProduct where Procode in(select Procode from Product where isnull(Active,'')<>'N'  and procode in(select Procode from Linkproduct where isnull(Projectcode,0)=9) and category='" & Replace(Trim(Mid(Trim(CboCategory.Text), InStr(Trim(CboCategory.Text), "`") + 1)), "'", "''") & "') order by Name", MainCon, "", 1)

                End If
            Else
                Dim Rs As SqlClient.SqlDataReader
                Rs = SKDATA("Select * from Product where procode=" & Val(Trim(Mid(CboProduct.Text, InStr(Trim(CboProduct.Text), "`") + 1))), MainCon)
                ' If no product has this code, the method stops here, leaving the passenger count
                ' and sub-product list unchanged.
                If Not Rs.Read Then
                    MsgBox("Invalid Vehicle Name"): Exit Sub
                End If
                ' Appending "" turns a database null into an empty string, which Val reads as 0
                ' passengers.
                TxtPassengers.Text = Val(Rs!pieces & "")

                CboSubProduct = FillComboBox1(CboSubProduct, "Select SubProName Name,SubCode Code from SubProduct where  isnull(Active,'')<>'N' and procode=" & Val(Trim(Mid(CboProduct.Text, InStr(Trim(CboProduct.Text), "`") + 1))), MainCon, "", 1)
            End If
            CboSubProduct.Focus()
        ElseIf e.KeyCode = Keys.F1 Then
            If Trim(Mid(CboCategory.Text, InStr(Trim(CboCategory.Text), "`") + 1)) = "" Then
                CboProduct = FillComboBox1(CboProduct, "select ProName Name,ProCode Code from Product where isnull(Active,'')<>'N'  and procode in(select Procode from Linkproduct where isnull(Projectcode,0)=9) order by Name", MainCon, "", 1)
            Else
                CboProduct = FillComboBox1(CboProduct, "select ProName Name,ProCode Code from Product where isnull(Active,'')<>'N'  and procode in(select Procode from Linkproduct where isnull(Projectcode,0)=9) and category='" & Replace(Trim(Mid(Trim(CboCategory.Text), InStr(Trim(CboCategory.Text), "`") + 1)), "'", "''") & "' order by Name", MainCon, "", 1)
            End If
        End If
    End Sub

   
    Private Sub CboSubProduct_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboSubProduct.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub CboSubProduct_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CboSubProduct.SelectedIndexChanged
        Dim Rs As SqlClient.SqlDataReader
        Dim VehicPath As String = SKPARAMCONTROL("VEHICLEPICTPATH", "PARAMTEXT")

        ' The picture name comes from the first vehiclemaster row for this subcode; if there is no
        ' row, the value is null and is trimmed to empty below.
        Rs = SKDATA("Select (select top 1 VehiclePictPath from vehiclemaster where subcode=s.subcode) VehiclePictPath,* from SubProduct s where SubCode=" & Val(Trim(Mid(CboSubProduct.Text, InStr(Trim(CboSubProduct.Text), "`") + 1))), MainCon)
        If Not Rs.Read Then
            PhotoPicture.Load(IO.Path.Combine(SKCurDir, "sksun.jpg"))
            MsgBox("Invalid Vehicle") : Exit Sub
        Else
            PictSavname = Trim(Rs!VehiclePictPath & "")
            ' Dir returns empty for a missing file, so the default image is shown instead of
            ' passing a bad path to Load.
            If PictSavname <> "" AndAlso Dir(VehicPath & "\" & PictSavname) <> "" Then
                PhotoPicture.Load(IO.Path.Combine(VehicPath, PictSavname))
            Else
                PhotoPicture.Load(IO.Path.Combine(SKCurDir, "sksun.jpg"))

            End If
        End If
    End Sub
    ''' <summary>
    ''' The call is late-bound, so any object with a backcolor property works: pattern 1 gives
    ''' yellow, any other value gives white.
    ''' </summary>
    Sub BackColorSk(ByVal Str As Object, ByVal Pattern As Integer)
        If Pattern = 1 Then
            Str.backcolor = Color.Yellow
        Else
            Str.backcolor = Color.White
        End If
    End Sub
    ''' <summary>
    ''' This has no Handles clause, so it runs only where it is wired up elsewhere; it forwards to
    ''' the view button's handler.
    ''' </summary>
    Private Sub LblView_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        CmdView_Click(CmdView, e)

    End Sub

    Private Sub CmdExit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdExit.Click
        MainForm.Picture1.Visible = True
        ' Exiting minimizes the form instead of closing it, so its entries stay in place while the
        ' main form takes over the display.
        Me.WindowState = FormWindowState.Minimized
        MainForm.ViewSet()
    End Sub

End Class
