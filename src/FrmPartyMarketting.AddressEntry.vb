' Supports a party entry form: a live customer search list, keyboard navigation through the
' address and lookup fields, and validation before saving. Typing in the name box queries the
' Customer table, together with the dealer seal from AcHeadMaster in the TRANDB database, and
' fills the cusflx list. Enter and Leave handlers call BackColorSk with 1 or 0 on the focused
' control, and the Enter key moves focus down a fixed chain of fields. F1 on a lookup box refills
' it and usually opens it with a sent F4. The form-level ad, Ecuscode, R, MainForm.StrSql and
' MainForm.RSS are shared with the rest of the class.
Imports System.Data.SqlClient
Partial Public Class FrmPartyMarketting
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Rebuilds the search list on each keystroke once the trimmed name has two or more characters;
    ''' shorter input leaves the previous rows on screen.
    ''' </summary>
    Private Sub TxtName_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtName.TextChanged
        With cusflx
            ' When ad is 7 the search list is neither shown nor refreshed.
            If ad = 7 Then Exit Sub
            cusflx.Visible = True
            .Width = 1212
            .Height = 435
            Dim alla As String
            If Len(Trim(TxtName.Text)) > 1 Then
                .Clear()
                ' The one-pixel CusNo column keeps Rno as the item text while leaving it
                ' practically invisible.
                .Columns.Add("CusNo", 1, HorizontalAlignment.Center)
                .Columns.Add("     Party Name", 150, HorizontalAlignment.Left)
                .Columns.Add("Mobile/Phone", 150, HorizontalAlignment.Left)
                .Columns.Add("     Address", 145, HorizontalAlignment.Left)
                .Columns.Add("  Area", 145, HorizontalAlignment.Left)
                .Columns.Add("     City", 145, HorizontalAlignment.Left)
                .Columns.Add("Partycode", 100, HorizontalAlignment.Left)
                .Columns.Add("Seal", 50, HorizontalAlignment.Left)
                alla = ""
                ' Unless ChkAllParty is ticked, only parties with an empty AreaCode and a YC other
                ' than 'Y' are listed.
                If ChkAllParty.Checked = False Then alla = " and isnull(AreaCode,'')='' and isnull(YC,'')<>'Y' "
                ' With ChkDelete ticked, rows with de='Y' are included; the other branch filters
                ' them out.
                If ChkDelete.Checked = True Then
                    ' @Name matches a name or cell prefix, a CusCode through LIKE without a
                    ' wildcard, or a dealer seal prefix. TRANDB is concatenated in as the database
                    ' name, and Seal takes the first matching AcHeadMaster row.
                    MainForm.StrSql = New SqlCommand("select distinct Cell,Phone,rno,cusname,doorno,add1,area,city,cuscode,(Select Top 1 DealerSeal from " + TRANDB + ".Dbo.AcHeadMaster where Cuscode=D.CusCode) Seal from Customer D where (cusname like @Name + '%' or CusCode like @Name or cell like @Name + '%' or CusCode in(Select Distinct CusCode from " + TRANDB + ".Dbo.AcHeadMaster where DealerSeal like @Name + '%' and isnull(de,'')<>'Y')) " + alla + " order by cusname", MainCon)
                Else
                    MainForm.StrSql = New SqlCommand("select distinct Cell,Phone,rno,cusname,doorno,add1,area,city,cuscode,(Select Top 1 DealerSeal from " + TRANDB + ".Dbo.AcHeadMaster where Cuscode=D.CusCode) Seal from Customer D where isnull(de,'')<>'Y' and (cusname like @Name + '%' or CusCode like @Name or cell like @Name + '%' or CusCode in(Select Distinct CusCode from " + TRANDB + ".Dbo.AcHeadMaster where DealerSeal like @Name + '%' and isnull(de,'')<>'Y')) " + alla + " order by cusname", MainCon)
                End If
                ' The trimmed text is passed as a parameter, so quotes typed in the name box do
                ' not break the SQL. A '%' or '_' typed by the user still acts as a LIKE wildcard.
                MainForm.StrSql.Parameters.AddWithValue("@Name", Trim(TxtName.Text))
                ' The shared connection is closed if it is already open, so that Open on the next
                ' line does not throw.
                If MainForm.StrSql.Connection.State <> ConnectionState.Closed Then MainForm.StrSql.Connection.Close()
                MainForm.StrSql.Connection.Open()
                MainForm.StrSql.ExecuteNonQuery()
                MainForm.RSS = MainForm.StrSql.ExecuteReader
                ' R tracks the index of the item just added. This works only because the list was
                ' cleared above, so indexes start at 0.
                R = 0
                While MainForm.RSS.Read
                    ' Appending "" turns a DBNull column into an empty string, which lets the IIf
                    ' test cover both null and blank values.
                    .Items.Add(IIf(MainForm.RSS.Item("Rno") & "" = "", "", MainForm.RSS.Item("Rno")))
                    ' SubItems.Add with a number creates a subitem with that number as text, and
                    ' the assignment then overwrites it. The argument does not pick a position;
                    ' subitems are appended in call order.
                    .Items(R).SubItems.Add(0).Text = IIf(MainForm.RSS.Item("CusName") & "" = "", "", MainForm.RSS.Item("CusName"))
                    ' Joins cell and phone. Cell 98400 with phone 2456 shows "98400, 2456"; with
                    ' only the phone it shows ", 2456".
                    .Items(R).SubItems.Add(1).Text = IIf(MainForm.RSS.Item("Cell") & "" = "", "", MainForm.RSS.Item("Cell") & "") & IIf(MainForm.RSS.Item("Phone") & "" = "", "", ", " & MainForm.RSS.Item("Phone"))
                    ' Door number and first address line are joined. DoorNo "12" with Add1 "Main
                    ' Rd" gives "12, Main Rd", and an empty DoorNo drops the comma.
                    .Items(R).SubItems.Add(2).Text = IIf(MainForm.RSS.Item("DoorNo") & "" = "", "", MainForm.RSS.Item("DoorNo") & ", ") & IIf(MainForm.RSS.Item("Add1") & "" = "", "", MainForm.RSS.Item("Add1"))
                    .Items(R).SubItems.Add(3).Text = IIf(MainForm.RSS.Item("Area") & "" = "", "", MainForm.RSS.Item("Area"))
                    .Items(R).SubItems.Add(4).Text = IIf(MainForm.RSS.Item("City") & "" = "", "", MainForm.RSS.Item("City"))
                    .Items(R).SubItems.Add(5).Text = IIf(MainForm.RSS.Item("CusCode") & "" = "", "", MainForm.RSS.Item("CusCode"))
                    .Items(R).SubItems.Add(6).Text = IIf(MainForm.RSS.Item("Seal") & "" = "", "", MainForm.RSS.Item("Seal"))
                    R = R + 1
                End While
            End If
        End With
    End Sub

    ''' <summary>
    ''' The three address boxes share one pattern: highlight on enter, unhighlight on leave, and
    ''' Enter moves to the next box and then to the area box.
    ''' </summary>
    Private Sub TxtAddress1_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtAddress1.Enter
        BackColorSk(sender, 1)
    End Sub

    Private Sub TxtAddress1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtAddress1.KeyDown
        If e.KeyCode = Keys.Enter Then TxtAddress2.Focus()
    End Sub

    Private Sub TxtAddress2_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtAddress2.Enter
        BackColorSk(sender, 1)
    End Sub

    Private Sub TxtAddress2_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtAddress2.KeyDown
        If e.KeyCode = Keys.Enter Then TxtAddress3.Focus()
    End Sub

    Private Sub TxtAddress3_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtAddress3.Enter
        BackColorSk(sender, 1)
    End Sub

    Private Sub TxtAddress3_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtAddress3.KeyDown
        If e.KeyCode = Keys.Enter Then CboArea.Focus()
    End Sub

    Private Sub TxtAddress1_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtAddress1.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub TxtAddress2_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtAddress2.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub TxtAddress3_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtAddress3.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub CboArea_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboArea.Enter
        BackColorSk(sender, 1)
    End Sub

    ''' <summary>
    ''' F1 replaces CboArea with the list built by AreaBox, refocuses it and sends F4 to drop it
    ''' open. Enter checks the area before moving on to CboBusiness.
    ''' </summary>
    Private Sub CboArea_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CboArea.KeyDown
        Dim RS As SqlDataReader
        If e.KeyCode = Keys.F1 Then
            CboArea = AreaBox(CboArea)
            CboArea.Focus()
            SendKeys.Send("{f4}")
        ElseIf e.KeyCode = Keys.Enter Then
            ' A blank area skips the check and moves straight to CboBusiness; CmdSave_Click
            ' rejects it later.
            If Trim(CboArea.Text) <> "" Then
                ' Single quotes are doubled so the area can sit inside the SQL literal. The area
                ' must exist in Params and must not have Active set to 'N'.
                RS = SKDATA("select * from Params where isnull(area,'')='" & Replace(Trim(CboArea.Text), "'", "''") & "' and isnull(Active,'')<>'N' ", MainCon)
                If RS.Read = True Then
                    ' The pincode is filled from the first matching Params row, overwriting
                    ' whatever was typed.
                    TxtPincode.Text = Trim(RS.Item("PinCode") & "")
                Else
                    MsgBox("Please Create Area in Area Master")
                    ' An unknown area keeps focus here, so the user cannot move past it with
                    ' Enter.
                    Exit Sub
                End If
            End If
            CboBusiness.Focus()
        End If
    End Sub

    Private Sub CboArea_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboArea.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub CboCity_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboCity.Enter
        BackColorSk(sender, 1)
    End Sub

    ''' <summary>
    ''' F1 loads the city list from CityBox and opens it; Enter moves on to the state box.
    ''' </summary>
    Private Sub CboCity_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CboCity.KeyDown
        If e.KeyCode = Keys.F1 Then
            CboCity = CityBox(CboCity)
            CboCity.Focus()
            SendKeys.Send("{f4}")
        ElseIf e.KeyCode = Keys.Enter Then
            CboState.Focus()
        End If
    End Sub

    Private Sub CboCity_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboCity.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub CboState_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboState.Enter
        BackColorSk(sender, 1)
    End Sub

    Private Sub CboState_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CboState.KeyDown
        If e.KeyCode = Keys.Enter Then
            TxtPincode.Focus()
        ElseIf e.KeyCode = Keys.F1 Then
            ' Unlike the other lookups, this F1 handler fills the box with the distinct active
            ' states but does not open the dropdown.
            CboState = FillComboBoxNormal(CboState, "Select Distinct State From Params where isnull(Active,'')<>'N' Order by State", MainCon, "")
        End If
    End Sub

    Private Sub CboState_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboState.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub CboState_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CboState.SelectedIndexChanged

    End Sub

    Private Sub TxtPincode_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtPincode.Enter
        BackColorSk(sender, 1)
    End Sub

    Private Sub TxtPincode_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtPincode.KeyDown
        If e.KeyCode = Keys.Enter Then cboAgent.Focus()
    End Sub

    Private Sub TxtPincode_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtPincode.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub cboAgent_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboAgent.Enter
        BackColorSk(sender, 1)
    End Sub

    ''' <summary>
    ''' F1 lists non-deleted customers with Category AGENT. Enter enables the save button and runs
    ''' its handler directly, so all save checks apply at this point.
    ''' </summary>
    Private Sub cboAgent_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles cboAgent.KeyDown
        If e.KeyCode = Keys.F1 Then
            cboAgent = FillComboBox1(cboAgent, "select CusName Name,CusCode Code from Customer where isnull(de,'')<>'Y' and Category='AGENT' order by Name", MainCon, "", 1)
            cboAgent.Focus()
            SendKeys.Send("{f4}")
        ElseIf e.KeyCode = Keys.Enter Then
            CmdSave.Enabled = True
            CmdSave_Click(CmdSave, SKClick)
        End If
    End Sub

    Private Sub cboAgent_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboAgent.Leave
        BackColorSk(sender, 0)
    End Sub


    Private Sub CboAreaMaster_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboAreaMaster.Enter
        BackColorSk(sender, 1)
    End Sub

    ''' <summary>
    ''' Route entries hold a code after a backtick, and Enter takes that code into TxtRouteNo.
    ''' </summary>
    Private Sub CboAreaMaster_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CboAreaMaster.KeyDown
        If e.KeyCode = Keys.Enter Then
            ' For "North`12" InStr gives 6, so Mid starts at 7 and yields "12". With no backtick
            ' InStr gives 0, so the whole text is used.
            If Trim(Mid(CboAreaMaster.Text, InStr(Trim(CboAreaMaster.Text), "`") + 1)) = "" Then
                MsgBox("Invalid Route", MsgBoxStyle.OkOnly)
                CboAreaMaster.Focus()
                Exit Sub
            End If
            ' TxtRouteNo is set only here, and CmdSave_Click refuses to save while it is blank.
            TxtRouteNo.Text = Trim(Mid(CboAreaMaster.Text, InStr(Trim(CboAreaMaster.Text), "`") + 1))
            CboArea.Focus()
        ElseIf e.KeyCode = Keys.F1 Then
            CboAreaMaster = FillComboBox1(CboAreaMaster, "Select AreaName Name,AreaCode code from AreaMaster where isnull(active,'')<>'N'", MainCon, "", 0)
            SendKeys.Send("{f4}")
        End If
    End Sub

    Private Sub CboAreaMaster_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboAreaMaster.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub CboCategory_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboCategory.Enter
        BackColorSk(sender, 1)
    End Sub

    ''' <summary>
    ''' F1 fills the category list and opens it. Enter refuses a blank category before moving focus
    ''' to the save button.
    ''' </summary>
    Private Sub CboCategory_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CboCategory.KeyDown
        If e.KeyCode = Keys.F1 Then
            CboCategory = CategoryBox(CboCategory)
            SendKeys.Send("{f4}")
        ElseIf e.KeyCode = Keys.Enter Then
            If Trim(CboCategory.Text) = "" Then
                MsgBox("Invalid Category")
                Exit Sub
            End If
            CmdSave.Focus()
        End If
    End Sub

    Private Sub CboCategory_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboCategory.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub CboCategory_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CboCategory.SelectedIndexChanged

    End Sub

    ''' <summary>
    ''' Checks run in a fixed order: name, cell, category, representative, route, route number,
    ''' business, area, then the OTHERS extras. The first failure shows a message and stops.
    ''' </summary>
    Private Sub CmdSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdSave.Click
        Dim RS As SqlDataReader
        If Trim(TxtName.Text) = "" Then
            MsgBox("Please Fill Name")
            TxtName.Focus()
            Exit Sub
        ElseIf TxtCellNo.Text = "" Then
            MsgBox("Invalid CellNo")
            TxtCellNo.Focus()
            Exit Sub
        End If

        ' A blank category defaults to CUSTOMER.
        If Trim(CboCategory.Text) = "" Then CboCategory.Text = "CUSTOMER"
        If Trim(CboCategory.Text) = "" Then
            MsgBox("Invalid Category")
            CboCategory.Focus()
            Exit Sub
        End If

        ' The text after the backtick must be numeric and positive. "Agent`15" passes with Val 15;
        ' text with no backtick that starts with a letter gives 0 and is rejected.
        If Val(Mid(cboAgent.Text, InStr(Trim(cboAgent.Text), "`") + 1)) <= 0 Then
            MsgBox("Invalid Representative")
            cboAgent.Focus()
            Exit Sub
        End If

        If Trim(Mid(CboAreaMaster.Text, InStr(Trim(CboAreaMaster.Text), "`") + 1)) = "" Then
            MsgBox("Invalid Route", MsgBoxStyle.OkOnly)
            CboAreaMaster.Focus()
            Exit Sub
        End If

        If Trim(TxtRouteNo.Text) = "" Then
            CboAreaMaster.Focus()
            MsgBox("Invalid RoutNo")
            Exit Sub
        End If

        If Trim(CboBusiness.Text) = "" Then
            MsgBox("Invalid Business")
            CboBusiness.Focus()
            Exit Sub
        End If

        If Trim(CboArea.Text) = "" Then
            MsgBox("Invalid Area")
            CboArea.Focus()
            Exit Sub
        End If

        ' Business OTHERS also needs a BusinessWith value and a reason. The reason is copied into
        ' TxtRemarks, and that copy is what gets tested.
        If UCase(Trim(CboBusiness.Text)) = "OTHERS" Then
            If Trim(TxtBusinessWith.Text) = "" Then
                MsgBox("Invalid BusinessWith")
                TxtBusinessWith.Focus()
                Exit Sub
            Else
                TxtRemarks.Text = TxtReason.Text
            End If
            If Trim(TxtRemarks.Text) = "" Then
                MsgBox("Invalid Reason")
                TxtReason.Focus()
                Exit Sub
            End If
        End If

        ' Looks for another non-deleted customer with the same trimmed cell number before saving.
        RS = SKDATA("Select * from Customer where Cell='" & Replace(Trim(TxtCellNo.Text), "'", "''") & "' and isnull(de,'')<>'Y' ", MainCon)
        ' A match blocks saving unless ad is 2 and the matched row's CusCode equals Ecuscode
        ' numerically. With no match, Read is False and Save runs.
        If RS.Read = True AndAlso Not (ad = 2 And Val(RS.Item("CusCode") & "") = Val(Ecuscode)) Then
            MsgBox("This CellNo Already Exist at the Name of " & Trim(RS.Item("CusName") & ""))
            RS.Close()
        Else
            RS.Close()
            Save()
        End If
    End Sub

End Class
