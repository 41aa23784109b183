' Drives the party and vehicle fields of a travel order form. Each combo holds text with a code
' after a backtick, and handlers pull that code out to look up the matching row. Enter moves focus
' step by step: order date to party, and category to counter to product to sub-product. Each step
' checks its code against its table, then fills the next combo. F1 reloads a combo's choices
' through FillComboBox1. Choosing a party fills the address list and the photo. Focus changes
' recolour controls through BackColorSk.
Partial Public Class FrmTravelsOrder
    Inherits System.Windows.Forms.Form

    Private Sub CmbParty_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmbParty.SelectedIndexChanged
        Dim temp As String = ""
        Dim ctr As Double
        ' The customer code is the text after the first backtick, read with Val. For "Ravi
        ' Tours`12" it is 12. Without a backtick, InStr gives 0 and Mid takes the whole text. A
        ' zero code sends focus back to the party box.
        If Val(Trim(Mid(CmbParty.Text, InStr(Trim(CmbParty.Text), "`") + 1))) = 0 Then
            CmbParty.Focus()
            Exit Sub
        End If
        ' The photo folder is read again from SKPARAMCONTROL on every selection.
        PICTPATH = SKPARAMCONTROL("PICTUREPATH", "PARAMTEXT")
        ctr = 1
        MainForm.StrSql = New SqlClient.SqlCommand("select * from Customer where cuscode=" & Val(Trim(Mid(CmbParty.Text, InStr(Trim(CmbParty.Text), "`") + 1))), MainCon)
        ' The shared MainCon may still be open from earlier use. It is closed first because
        ' calling Open on an open SqlConnection throws.
        If MainForm.StrSql.Connection.State <> ConnectionState.Closed Then MainForm.StrSql.Connection.Close()
        MainForm.StrSql.Connection.Open()
        MainForm.StrSql.ExecuteNonQuery()
        MainForm.RSS = MainForm.StrSql.ExecuteReader
        With LstAddress
            .Items.Clear()
            .Clear()
            ' R counts the customer rows read, so the check after the loop can spot a code that
            ' matched nothing.
            R = 0
            Do While MainForm.RSS.Read
                ' The list is cleared for each row, so if several rows matched, only the last one
                ' stays on screen.
                .Clear()
                ' The customer name becomes the list's only column header, 500 pixels wide.
                .Columns.Add(IIf(MainForm.RSS("cusname") & "" = "", "", MainForm.RSS("cusname")), 500, HorizontalAlignment.Left)
                temp = ""
                ' Joining a field with "" turns DBNull into an empty string. Blank or
                ' whitespace-only fields add no line.
                temp = IIf(MainForm.RSS("sof") & "" = "", "", MainForm.RSS("sof"))
                If Trim(temp) <> "" Then .Items.Add(Trim(temp))
                temp = ""
                temp = IIf(MainForm.RSS("cof") & "" = "", "", MainForm.RSS("cof"))
                If Trim(temp) <> "" Then .Items.Add(Trim(temp))
                temp = ""
                temp = IIf(MainForm.RSS("doorno") & "" = "", "", MainForm.RSS("doorno"))
                If Trim(temp) <> "" Then .Items.Add(Trim(temp))
                temp = ""
                temp = IIf(MainForm.RSS("add1") & "" = "", "", MainForm.RSS("add1"))
                If Trim(temp) <> "" Then .Items.Add(Trim(temp))
                temp = ""
                temp = IIf(MainForm.RSS("add2") & "" = "", "", MainForm.RSS("add2"))
                If Trim(temp) <> "" Then .Items.Add(Trim(temp))
                temp = ""
                temp = IIf(MainForm.RSS("add3") & "" = "", "", MainForm.RSS("add3"))
                If Trim(temp) <> "" Then .Items.Add(Trim(temp))
                temp = ""
                temp = IIf(MainForm.RSS("area") & "" = "", "", MainForm.RSS("area"))
                If Trim(temp) <> "" Then .Items.Add(Trim(temp))
                temp = ""
                ' City and pincode share one line, three spaces apart. If only the pincode is set,
                ' Trim removes the leading spaces. If both are empty, no line is added.
                temp = IIf(MainForm.RSS("city") & "" = "", "", MainForm.RSS("city")) & "   " & _
                IIf(MainForm.RSS("pincode") & "" = "", "", MainForm.RSS("pincode"))
                If Trim(temp) <> "" Then .Items.Add(Trim(temp))
                temp = ""
                temp = IIf(MainForm.RSS("phone") & "" = "", "", MainForm.RSS("phone"))
                If Trim(temp) <> "" Then .Items.Add(Trim(temp))
                temp = ""
                temp = IIf(MainForm.RSS("cell") & "" = "", "", MainForm.RSS("cell"))

                If Trim(temp) <> "" Then .Items.Add(Trim(temp))
                ' CustomerMobile is set even when the cell field is blank, so it never keeps the
                ' last customer's number.
                CustomerMobile = Trim(temp)
                temp = ""
                temp = IIf(MainForm.RSS("PanNo") & "" = "", "", MainForm.RSS("PanNo"))
                If Trim(temp) <> "" Then .Items.Add(Trim(temp))
                temp = ""
                temp = IIf(MainForm.RSS("TinNo") & "" = "", "", MainForm.RSS("TinNo"))
                If Trim(temp) <> "" Then .Items.Add(Trim(temp))
                PictSavname = ""
                ' The stored picture loads only if its name is non-blank and Dir finds the file in
                ' PICTPATH. Otherwise sksun.jpg from SKCurDir is shown.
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
                R = R + 1
            Loop
            If R = 0 Then MsgBox("Party Name Invalid")
        End With
    End Sub

    Private Sub DtpOrderDate_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles DtpOrderDate.KeyDown
        If e.KeyCode = Keys.Enter Then
            ' The date is compared with MainForm's server date control, not the local clock. A
            ' later date keeps focus on the picker.
            If DtpOrderDate.Value > MainForm.DtpServerDate.Value Then
                MsgBox("Not Accept Future Date ")
                DtpOrderDate.Focus()
                Exit Sub
            End If
            CmbParty.Focus()
        End If
    End Sub

    ''' <summary>
    ''' Entering a combo highlights it with BackColorSk(…, 1). The Leave handlers below restore it
    ''' with 0.
    ''' </summary>
    Private Sub CboCategory_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboCategory.Enter
        BackColorSk(sender, 1)
    End Sub

    Private Sub CboCategory_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CboCategory.KeyDown
        Dim RS As SqlClient.SqlDataReader
        ' F1 lists only active categories that have at least one active product linked to project
        ' 9.
        If e.KeyCode = Keys.F1 Then CboCategory = FillComboBox1(CboCategory, "select CategoryName Name,CategoryCode Code from Category where isnull(Active,'')<>'N' and isnull(categorycode,'') in(select distinct category from Product where isnull(active,'')<>'N' and procode in(select Procode from Linkproduct where isnull(Projectcode,0)=9)) order by Name", MainCon, "", 0)
        If e.KeyCode = Keys.Enter Then
            ' Category codes are text, so a blank code is rejected rather than a zero code.
            If Trim(Mid(CboCategory.Text, InStr(Trim(CboCategory.Text), "`") + 1)) = "" Then MsgBox("Invalid Vehicle Category") : Exit Sub
            ' Single quotes are doubled so the text code can sit inside the quoted SQL literal.
            RS = SKDATA("Select * from Category where Categorycode='" & Replace(Trim(Mid(CboCategory.Text, InStr(Trim(CboCategory.Text), "`") + 1)), "'", "''") & "'", MainCon)
            If Not RS.Read Then MsgBox("Invalid Vehicle CboCategory ") : Exit Sub
            CboPCounter.Focus()
        End If
    End Sub

    Private Sub CboPCounter_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboPCounter.Enter
        BackColorSk(sender, 1)
    End Sub

    Private Sub CboPCounter_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CboPCounter.KeyDown
        Dim RS As SqlClient.SqlDataReader
        ' F1 lists active counters for project 9 only.
        If e.KeyCode = Keys.F1 Then CboPCounter = FillComboBox1(CboPCounter, "select Counter Name,counterCode Code from Pcounter where  projectcode=9 and isnull(Active,'')<>'N' " & _
 " order by Name", MainCon, "", 1)
        If e.KeyCode = Keys.Enter Then
            ' Counter codes are numeric, so Val returning 0 counts as no selection.
            If Val(Trim(Mid(CboPCounter.Text, InStr(Trim(CboPCounter.Text), "`") + 1))) = 0 Then MsgBox("Invalid Vehicle Type") : Exit Sub
            RS = SKDATA("Select * from Pcounter where countercode=" & Val(Trim(Mid(CboPCounter.Text, InStr(Trim(CboPCounter.Text), "`") + 1))), MainCon)
            If Not RS.Read Then MsgBox("Invalid Vehicle Type") : Exit Sub
            ' The product choices depend on the category code still shown in CboCategory. Because
            ' of this, the category has to be settled before the counter step.
            CboProduct = FillComboBox1(CboProduct, "select ProName Name,ProCode Code from Product where isnull(Active,'')<>'N' " & _
 " and procode in(select Procode from Linkproduct where isnull(Projectcode,0)=9) and category='" & Replace(Trim(Mid(Trim(CboCategory.Text), InStr(Trim(CboCategory.Text), "`") + 1)), "'", "''") & "' order by Name", MainCon, "", 1)
            CboProduct.Focus()
        End If
    End Sub

    Private Sub CboProduct_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboProduct.Enter
        BackColorSk(sender, 1)
    End Sub

    Private Sub CboProduct_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CboProduct.KeyDown
        Dim RS As SqlClient.SqlDataReader
        If e.KeyCode = Keys.Enter Then
            ' The product code is taken after the backtick in the same way as the other combos. A
            ' zero code is rejected before the database is asked.
            If Val(Trim(Mid(CboProduct.Text, InStr(Trim(CboProduct.Text), "`") + 1))) = 0 Then MsgBox("Invalid Vehicle Name") : Exit Sub
            RS = SKDATA("Select * from Product where procode=" & Val(Trim(Mid(CboProduct.Text, InStr(Trim(CboProduct.Text), "`") + 1))), MainCon)
            If Not RS.Read Then MsgBox("Invalid Vehicle Name") : Exit Sub
            ' The product's pieces value becomes the passenger count. A null value gives Val("") =
            ' 0.
            TxtPassengers.Text = Val(RS("pieces") & "")
            ' Only the sub-products of the chosen product code are loaded.
            CboSubProduct = FillComboBox1(CboSubProduct, "Select SubProName Name,SubCode Code from SubProduct where procode=" & Val(Trim(Mid(CboProduct.Text, InStr(Trim(CboProduct.Text), "`") + 1))), MainCon, "", 1)
            CboSubProduct.Focus()
        ElseIf e.KeyCode = Keys.F1 Then
            ' When the category text has a backtick, the F1 list is limited to that category.
            ' Otherwise it shows every active product linked to project 9.
            If Val(InStr(Trim(CboCategory.Text), "`")) > 0 Then
                CboProduct = FillComboBox1(CboProduct, "select ProName Name,ProCode Code from Product where isnull(Active,'')<>'N' " & _
                " and procode in(select Procode from Linkproduct where isnull(Projectcode,0)=9) and category='" & Replace(Trim(Mid(Trim(CboCategory.Text), InStr(Trim(CboCategory.Text), "`") + 1)), "'", "''") & "' order by Name", MainCon, "", 1)
            Else
                CboProduct = FillComboBox1(CboProduct, "select ProName Name,ProCode Code from Product where isnull(Active,'')<>'N' " & _
               " and procode in(select Procode from Linkproduct where isnull(Projectcode,0)=9) order by Name", MainCon, "", 1)
            End If
        End If
    End Sub

    Private Sub CboProduct_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboProduct.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub CboProduct_SelectedIndexChanged_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CboProduct.SelectedIndexChanged
    End Sub

    ''' <summary>
    ''' Leaving the sub-product combo restores its normal colour.
    ''' </summary>
    Private Sub CboSubProduct_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboSubProduct.Leave
        BackColorSk(sender, 0)
    End Sub
End Class
