' Handles keyboard-driven entry of the party and vehicle fields on the travel slip form. Each
' combo item holds display text, then a backtick, then a code. The handlers cut out the part after
' the backtick, check it against the database, and only then move focus on. F1 (key code 112)
' loads a combo through FillComboBox1, and Enter (13) validates it and advances along a fixed
' chain: order date, party, category, counter, product, sub-product, and driver messages 1 to 3,
' then scheme and AC/non-AC. Picture handling shares the form-level PictSavname and PICTPATH
' values and falls back to sksun.jpg in SKCurDir.
Imports System.Data.SqlClient

Partial Public Class FrmTravelsSlip
    Inherits System.Windows.Forms.Form

    Private Sub CmbParty_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmbParty.SelectedIndexChanged
        Dim Add As String = ""

        ' The customer code is the text after the first backtick, so "ABC Tours`15" gives 15. With
        ' no backtick, InStr returns 0 and Mid starts at 1, so "ABC Tours" gives Val 0 and the
        ' handler returns focus without querying.
        If Val(Trim(Mid(CmbParty.Text, InStr(Trim(CmbParty.Text), "`") + 1))) = 0 Then
            CmbParty.Focus()
            Exit Sub
        End If

        ' The party picture folder is read from the parameter table on every selection, so a
        ' changed setting takes effect at once.
        PICTPATH = SKPARAMCONTROL("PICTUREPATH", "PARAMTEXT")

        Dim LineNo As Double
        LineNo = 1
        MainForm.strsql = New SqlClient.SqlCommand("select * from Customer where cuscode=" & Val(Trim(Mid(CmbParty.Text, InStr(Trim(CmbParty.Text), "`") + 1))), MainCon)
        ' A nonzero State means the shared connection is still open from an earlier command, and
        ' opening it again would throw.
        If MainForm.strsql.Connection.State Then MainForm.strsql.Connection.Close()
        MainForm.strsql.Connection.Open()
        MainForm.strsql.ExecuteNonQuery()
        MainForm.RSS = MainForm.strsql.ExecuteReader

        With LstAddress
            .Items.Clear()
            .Clear()
            ' R counts the customer rows read, and the check after the loop uses it to detect an
            ' unknown code.
            R = 0

            Do While MainForm.RSS.Read
                ' Clearing inside the loop removes the previous row's header and lines, so the
                ' list shows only the last row returned.
                .Clear()
                ' The single column header carries the customer name at width 500, and every
                ' address field below becomes one item under it.
                .Columns.Add(IIf(MainForm.RSS("cusname") & "" = "", "", MainForm.RSS("cusname")), 500, HorizontalAlignment.Left)
                Add = ""
                ' Appending "" turns a DBNull field into an empty string, and the Trim test below
                ' then skips blank fields, so no empty lines appear.
                Add = IIf(MainForm.RSS("sof") & "" = "", "", MainForm.RSS("sof"))
                If Trim(Add) <> "" Then .Items.Add(Trim(Add))
                Add = ""
                Add = IIf(MainForm.RSS("cof") & "" = "", "", MainForm.RSS("cof"))
                If Trim(Add) <> "" Then .Items.Add(Trim(Add))

                Add = ""
                Add = IIf(MainForm.RSS("doorno") & "" = "", "", MainForm.RSS("doorno"))
                If Trim(Add) <> "" Then .Items.Add(Trim(Add))

                Add = ""
                Add = IIf(MainForm.RSS("add1") & "" = "", "", MainForm.RSS("add1"))
                If Trim(Add) <> "" Then .Items.Add(Trim(Add))

                Add = ""
                Add = IIf(MainForm.RSS("add2") & "" = "", "", MainForm.RSS("add2"))
                If Trim(Add) <> "" Then .Items.Add(Trim(Add))

                Add = ""
                Add = IIf(MainForm.RSS("add3") & "" = "", "", MainForm.RSS("add3"))
                If Trim(Add) <> "" Then .Items.Add(Trim(Add))

                Add = ""
                Add = IIf(MainForm.RSS("area") & "" = "", "", MainForm.RSS("area"))
                If Trim(Add) <> "" Then .Items.Add(Trim(Add))

                Add = ""
                ' City and pincode share one line, separated by three spaces. If only the pincode
                ' exists, Trim removes the leading spaces, and if both are blank the line is
                ' skipped.
                Add = IIf(MainForm.RSS("city") & "" = "", "", MainForm.RSS("city")) & "   " & IIf(MainForm.RSS("pincode") & "" = "", "", MainForm.RSS("pincode"))
                If Trim(Add) <> "" Then .Items.Add(Trim(Add))

                Add = ""
                Add = IIf(MainForm.RSS("phone") & "" = "", "", MainForm.RSS("phone"))
                If Trim(Add) <> "" Then .Items.Add(Trim(Add))

                Add = ""
                Add = IIf(MainForm.RSS("cell") & "" = "", "", MainForm.RSS("cell"))
                If Trim(Add) <> "" Then .Items.Add(Trim(Add))

                Add = ""
                Add = IIf(MainForm.RSS("PanNo") & "" = "", "", MainForm.RSS("PanNo"))
                If Trim(Add) <> "" Then .Items.Add(Trim(Add))

                Add = ""
                Add = IIf(MainForm.RSS("TinNo") & "" = "", "", MainForm.RSS("TinNo"))
                If Trim(Add) <> "" Then .Items.Add(Trim(Add))

                PictSavname = ""
                ' The stored file name is used only when it is non-empty and Dir finds it in the
                ' picture folder. Every other case, including a null column, shows the default
                ' sksun.jpg.
                If MainForm.RSS("pictpath") IsNot DBNull.Value Then
                    PictSavname = MainForm.RSS("pictpath")
                    If Trim(PictSavname) <> "" AndAlso Dir(PICTPATH & "\" & PictSavname) <> "" Then
                        PhotoPictur2.Load(PICTPATH & "\" & PictSavname)
                    Else
                        PhotoPictur2.Load(IO.Path.Combine(SKCurDir, "sksun.jpg"))
                    End If
                Else
                    PhotoPictur2.Load(IO.Path.Combine(SKCurDir, "sksun.jpg"))
                End If

                R += 1
            Loop
            ' No row matched the code, so the address list stays empty.
            If R = 0 Then MsgBox("Party Name Invalid")
        End With
    End Sub

    Private Sub DtpOrderDate_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles DtpOrderDate.KeyDown
        If e.KeyCode = Keys.Enter Then
            ' The date is compared with the server date held on MainForm, not the local clock, and
            ' a later date keeps focus on the picker.
            If DtpOrderDate.Value > MainForm.DtpServerDate.Value Then
                MsgBox("Not Accept Future Date ")
                DtpOrderDate.Focus()
            Else
                CmbParty.Focus()
            End If
        End If
    End Sub

    Private Sub CboCategory_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboCategory.Enter
        BackColorSk(sender, 1)
    End Sub
    Private Sub CboCategory_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles CboCategory.KeyDown
        Dim DRCategory As SqlDataReader
        ' F1 lists only active categories that have at least one active product linked to project
        ' code 9, sorted by name.
        If e.KeyCode = 112 Then
            CboCategory = FillComboBox1(CboCategory, "select CategoryName Name,CategoryCode Code from Category where isnull(Active,'')<>'N' and isnull(categorycode,'') in(select distinct category from Product where isnull(active,'')<>'N' and procode in(select Procode from Linkproduct where isnull(Projectcode,0)=9)) order by Name", MainCon, "", 0)
        ElseIf e.KeyCode = 13 Then
            ' Category codes are text, so an empty string is tested here instead of Val as the
            ' numeric codes are.
            If Trim(Mid(CboCategory.Text, InStr(Trim(CboCategory.Text), "`") + 1)) = "" Then
                MsgBox("Invalid Vehicle Category") : Exit Sub
            End If
            ' Doubling apostrophes keeps a quote in the code from ending the SQL string literal. A
            ' reader with no row means the code is not in Category.
            DRCategory = SKDATA("Select * from Category where Categorycode='" & Replace(Trim(Mid(CboCategory.Text, InStr(Trim(CboCategory.Text), "`") + 1)), "'", "''") & "'", MainCon)
            If DRCategory.Read = False Then
                MsgBox("Invalid Vehicle CboCategory ")
                Exit Sub
            End If
            CboPCounter.Focus()
        End If
    End Sub
    Private Sub CboPCounter_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboPCounter.Enter
        BackColorSk(sender, 1)
    End Sub
    Private Sub CboPCounter_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles CboPCounter.KeyDown
        Dim DrPCounterCode As SqlDataReader
        If e.KeyCode = 112 Then
            ' F1 lists active counters for project code 9.
            CboPCounter = FillComboBox1(CboPCounter, "select Counter Name,counterCode Code from Pcounter where  projectcode=9 and isnull(Active,'')<>'N'  order by Name", MainCon, "", 1)
        ElseIf e.KeyCode = 13 Then
            If Val(Trim(Mid(CboPCounter.Text, InStr(Trim(CboPCounter.Text), "`") + 1))) = 0 Then
                MsgBox("Invalid Vehicle Type")
                Exit Sub
            End If
            DrPCounterCode = SKDATA("Select * from Pcounter where countercode=" & Val(Trim(Mid(CboPCounter.Text, InStr(Trim(CboPCounter.Text), "`") + 1))), MainCon)
            If DrPCounterCode.Read = False Then
                MsgBox("Invalid Vehicle Type")
                Exit Sub
            End If
            ' Once the counter is valid, the product list is preloaded, filtered by the category
            ' code currently in CboCategory, so the user can pick without pressing F1.
            CboProduct = FillComboBox1(CboProduct, "select ProName Name,ProCode Code from Product where isnull(Active,'')<>'N'  and procode in(select Procode from Linkproduct where isnull(Projectcode,0)=9) and category='" & Replace(Trim(Mid(Trim(CboCategory.Text), InStr(Trim(CboCategory.Text), "`") + 1)), "'", "''") & "' order by Name", MainCon, "", 1)
            CboProduct.Focus()
        End If

    End Sub

    Private Sub CboProduct_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboProduct.Enter
        BackColorSk(sender, 1)
    End Sub
    Private Sub CboProduct_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles CboProduct.KeyDown
        Dim DrProduct As SqlDataReader
        If e.KeyCode = 13 Then
            If Val(Trim(Mid(CboProduct.Text, InStr(Trim(CboProduct.Text), "`") + 1))) = 0 Then
                MsgBox("Invalid Vehicle Name")
                Exit Sub
            End If

            DrProduct = SKDATA("Select * from Product where procode=" & Val(Trim(Mid(CboProduct.Text, InStr(Trim(CboProduct.Text), "`") + 1))), MainCon)
            If DrProduct.Read = False Then
                MsgBox("Invalid Vehicle Name")
                Exit Sub
            End If
            ' The product's pieces value becomes the default passenger count, and a null value
            ' becomes 0 through the "" concatenation.
            TxtPassengers.Text = Val(DrProduct("pieces") & "")
            ' The sub-product list is rebuilt for the chosen product code every time Enter is
            ' accepted here.
            CboSubProduct = FillComboBox1(CboSubProduct, "Select SubProName Name,SubCode Code from SubProduct where procode=" & Val(Trim(Mid(CboProduct.Text, InStr(Trim(CboProduct.Text), "`") + 1))), MainCon, "", 1)
            CboSubProduct.Focus()
        ElseIf e.KeyCode = 112 Then
            ' Products are filtered by category only when the category text has a backtick.
            ' Otherwise every active product linked to project 9 is listed.
            If Val(InStr(Trim(CboCategory.Text), "`")) > 0 Then
                CboProduct = FillComboBox1(CboProduct, "select ProName Name,ProCode Code from Product where isnull(Active,'')<>'N'  and procode in(select Procode from Linkproduct where isnull(Projectcode,0)=9) and category='" & Replace(Trim(Mid(Trim(CboCategory.Text), InStr(Trim(CboCategory.Text), "`") + 1)), "'", "''") & "' order by Name", MainCon, "", 1)
            Else
                CboProduct = FillComboBox1(CboProduct, "select ProName Name,ProCode Code from Product where isnull(Active,'')<>'N'  and procode in(select Procode from Linkproduct where isnull(Projectcode,0)=9) order by Name", MainCon, "", 1)
            End If
        End If
    End Sub
    Private Sub CboProduct_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboProduct.Leave
        BackColorSk(sender, 0)
    End Sub
    Private Sub CboProduct_SelectedIndexChanged_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CboProduct.SelectedIndexChanged
    End Sub
    Private Sub CboSubProduct_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboSubProduct.Leave
        BackColorSk(sender, 0)
    End Sub
    Private Sub CboSubProduct_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CboSubProduct.SelectedIndexChanged
        ' Vehicle pictures come from their own VEHICLEPICTPATH parameter, not the party picture
        ' folder.
        Dim PICTUREPATH As String = SKPARAMCONTROL("VEHICLEPICTPATH", "PARAMTEXT")
        Dim DrVehicle As SqlDataReader
        ' The subquery takes the picture path from one vehicle master row with the same sub code.
        ' The result is null when no vehicle row exists, and that case falls back to the default
        ' image.
        DrVehicle = SKDATA("Select (select top 1 VehiclePictPath from vehiclemaster where subcode=s.subcode) VehiclePictPath,* from SubProduct s where SubCode=" & Val(Trim(Mid(Trim(CboSubProduct.Text), InStr(Trim(CboSubProduct.Text), "`") + 1))) & "", MainCon)

        ' An unknown sub code resets the picture to the default before the message, so no earlier
        ' vehicle's photo stays on screen.
        If DrVehicle.Read = False Then
            PhotoPicture.Load(IO.Path.Combine(SKCurDir, "sksun.jpg"))
            MsgBox("Invalid Vehicle")
            Exit Sub
        End If
        PictSavname = Trim(DrVehicle("VehiclePictPath") & "")
        If PictSavname <> "" AndAlso Dir(PICTUREPATH & "\" & PictSavname) <> "" Then
            PhotoPicture.Load(PICTUREPATH & "\" & PictSavname)
        Else
            PhotoPicture.Load(IO.Path.Combine(SKCurDir, "sksun.jpg"))
        End If
    End Sub
    Private Sub TxtDriverMsg1_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtDriverMsg1.Enter
        BackColorSk(sender, 1)
    End Sub
    Private Sub TxtDriverMsg1_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles TxtDriverMsg1.KeyDown
        ' Enter moves through the three driver message boxes in order, and the third passes focus
        ' to the scheme combo.
        If e.KeyCode = 13 Then TxtDriverMsg2.Focus()
    End Sub
    Private Sub TxtDriverMsg2_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtDriverMsg2.Enter
        BackColorSk(sender, 1)
    End Sub
    Private Sub TxtDriverMsg2_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles TxtDriverMsg2.KeyDown
        If e.KeyCode = 13 Then TxtDriverMsg3.Focus()
    End Sub
    Private Sub TxtDriverMsg3_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtDriverMsg3.Enter
        BackColorSk(sender, 1)
    End Sub
    Private Sub TxtDriverMsg3_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles TxtDriverMsg3.KeyDown
        If e.KeyCode = 13 Then CboScheme.Focus()
    End Sub
    Private Sub CboScheme_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboScheme.Enter
        BackColorSk(sender, 1)
    End Sub
    Private Sub CboScheme_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles CboScheme.KeyDown
        If e.KeyCode = 112 Then
            ' Schemes are listed in their configured SchemeOrder rather than by name, and inactive
            ' ones are excluded.
            CboScheme = FillComboBox1(CboScheme, "Select SchemeName Name,SchemeCode Code from VehicleScheme where isnull(active,'')<>'N' Order by SchemeOrder", MainCon, "", 1)
        ElseIf e.KeyCode = 13 Then
            ' Enter moves to the AC/non-AC combo without checking the scheme text.
            CboAcNonAc.Focus()
        End If
    End Sub
    Private Sub CboAcNonAc_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboAcNonAc.Enter
        BackColorSk(sender, 1)
    End Sub

End Class
