' Keyboard-driven navigation, lookups and validation for the form's view panel and a few entry
' fields. Pressing Enter moves focus along a fixed chain: order number, category, counter,
' product, sub-product, scheme, start place, end place, party, AC/non-AC, type, from-date and
' to-date, where Enter runs the view command. F1 refills a combo from TranCon or MainCon through
' FillComboBox1 or FillComboBoxNormal. Combo items hold "name`code", and several handlers take the
' text after the backtick as a key and check it against a master table before advancing. On entry,
' most controls call BackColorSk with 1, and CboOrderNoE calls it with 0 when it is left.
Option Strict Off
Option Explicit On

Imports System.Data.SqlClient

Partial Public Class FrmTravelsOrder
    Inherits System.Windows.Forms.Form


    Private Sub DtpEndDate_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DtpEndDate.ValueChanged

    End Sub

    Private Sub DtpStartTime_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles DtpStartTime.KeyDown
        If e.KeyCode = Keys.Enter Then
            ' Enter chains start time to end time, then on to the kilometre box.
            DtpEndTime.Focus()
        End If

    End Sub

    Private Sub DtpEndTime_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles DtpEndTime.KeyDown
        If e.KeyCode = Keys.Enter Then
            TxtKM.Focus()
        End If
    End Sub

    Private Sub TxtTotal_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtTotal.Enter
        ' The total box is highlighted on entry, but the two handlers below mark every key as
        ' handled, so it cannot be edited from the keyboard.
        BackColorSk(sender, 1)
    End Sub

    Private Sub TxtTotal_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtTotal.KeyDown
        e.Handled = True
    End Sub

    Private Sub TxtTotal_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtTotal.KeyPress
        ' Marking KeyPress handled stops typed characters from reaching the text box.
        e.Handled = True
    End Sub


    Private Sub LblExit_Click1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles LblExit.Click
        ' The label acts as a second exit button by calling the exit command's handler with
        ' CmdExit as sender.
        CmdExit_Click(CmdExit, e)

    End Sub
    Private Sub cmdNewAddress_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdNewAddress.Click

        ' Sets the shared ReturnSet value before the party form opens, and hides MainForm's
        ' picture.
        ReturnSet = "TRAVELSBOOK"
        MainForm.Picture1.Visible = False
        MainForm.VISIBLES()

        ' The VFrmPartyMarketting flag stops Show from being called again while the party form is
        ' already open; either way it is restored from minimized and its Add button gets focus.
        If VFrmPartyMarketting = False Then
            FrmPartyMarketting.Show()
        End If
        VFrmPartyMarketting = True
        FrmPartyMarketting.WindowState = FormWindowState.Normal
        FrmPartyMarketting.CmdAdd.Focus()

    End Sub


    Private Sub DtpToDate_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles DtpToDate.KeyDown
        If e.KeyCode = Keys.Enter Then
            ' Enter on the last filter field runs the view command directly, passing this key
            ' event as its args.
            cmdViewE_Click(Me.cmdViewE, e)
        End If
    End Sub

    Private Sub DtpToDate_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DtpToDate.ValueChanged

    End Sub

    Private Sub CboOrderNoE_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboOrderNoE.Enter
        BackColorSk(sender, 1)
    End Sub

    Private Sub CboOrderNoE_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CboOrderNoE.KeyDown
        If e.KeyCode = Keys.Enter Then
            CboCategoryE.Focus()
        ElseIf e.KeyCode = Keys.F1 Then
            ' F1 lists distinct order numbers whose de and delivered flags are not 'Y'; isnull
            ' makes a null flag count as not set.
            CboOrderNoE = FillComboBoxNormal(CboOrderNoE, "Select Distinct OrderNo from TravelsOrder where isnull(de,'')<>'Y' and isnull(delivered,'')<>'Y' order by OrderNo", TranCon, "")
        End If

    End Sub

    Private Sub CboOrderNoE_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboOrderNoE.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub CboOrderNoE_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CboOrderNoE.SelectedIndexChanged

    End Sub

    Private Sub CboOrderNo_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboOrderNo.Enter
        BackColorSk(sender, 1)
    End Sub


    Private Sub CboCategoryE_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboCategoryE.Enter
        BackColorSk(sender, 1)
    End Sub

    Private Sub CboCategoryE_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CboCategoryE.KeyDown
        If e.KeyCode = Keys.F1 Then
            ' F1 lists active categories that have at least one active product linked in
            ' Linkproduct with project code 9; items carry the category code after the backtick.
            CboCategoryE = FillComboBox1(CboCategoryE, "select CategoryName Name,CategoryCode Code from Category where isnull(Active,'')<>'N' and isnull(categorycode,'') in(select distinct category from Product where isnull(active,'')<>'N' and procode in(select Procode from Linkproduct where isnull(Projectcode,0)=9)) order by Name", MainCon, "", 0)
        ElseIf e.KeyCode = Keys.Enter Then

            Dim Rs As SqlDataReader
            ' The code is the text after the backtick, e.g. "Cars`C1" gives InStr=5 and Mid from 6
            ' = "C1". With no backtick InStr is 0, so the whole text is used. An empty code skips
            ' the check and focus still moves on.
            If Trim(Mid(CboCategoryE.Text, InStr(Trim(CboCategoryE.Text), "`") + 1)) = "" Then
            Else
                Rs = SKDATA("Select * from Category where Categorycode='" & Replace(Trim(Mid(CboCategoryE.Text, InStr(Trim(CboCategoryE.Text), "`") + 1)), "'", "''") & "'", MainCon)
                ' An unknown category code shows a message and leaves focus here.
                If Rs.Read = False Then
                    MsgBox("Invalid Vehicle CboCategory ")
                    Exit Sub
                End If
            End If
            CboPCounterE.Focus()
        End If

    End Sub

    Private Sub CboPCounterE_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboPCounterE.Enter
        BackColorSk(sender, 1)
    End Sub

    Private Sub CboPCounterE_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CboPCounterE.KeyDown
        If e.KeyCode = Keys.F1 Then
            CboPCounterE = FillComboBox1(CboPCounterE, "select Counter Name,counterCode Code from Pcounter where  projectcode=9 and isnull(Active,'')<>'N'  order by Name", MainCon, "", 1)
        ElseIf e.KeyCode = Keys.Enter Then

            Dim Rs As SqlDataReader
            ' A code of zero, including plain text with no backtick where Val gives 0, skips
            ' validation; e.g. "AC Bus`3" checks countercode 3.
            If Val(Trim(Mid(CboPCounterE.Text, InStr(Trim(CboPCounterE.Text), "`") + 1))) = 0 Then
            Else
                Rs = SKDATA("Select * from Pcounter where countercode=" & Val(Trim(Mid(CboPCounterE.Text, InStr(Trim(CboPCounterE.Text), "`") + 1))), MainCon)
                If Rs.Read = False Then
                    MsgBox("Invalid Vehicle Type")
                    Exit Sub
                End If
            End If
            ' The product list is rebuilt here and filtered by the category code currently in
            ' CboCategoryE, so the category must be chosen before the counter.
            CboProductE = FillComboBox1(CboProductE, "select ProName Name,ProCode Code from Product where isnull(Active,'')<>'N'  and procode in(select Procode from Linkproduct where isnull(Projectcode,0)=9) and category='" & Replace(Trim(Mid(Trim(CboCategoryE.Text), InStr(Trim(CboCategoryE.Text), "`") + 1)), "'", "''") & "' order by Name", MainCon, "", 1)
            CboProductE.Focus()

        End If

    End Sub

    Private Sub CboProductE_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboProductE.Enter
        BackColorSk(sender, 1)
    End Sub

    Private Sub CboProductE_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CboProductE.KeyDown
        If e.KeyCode = Keys.Enter Then

            Dim Rs As SqlDataReader
            ' A zero product code skips both the check and the sub-product refill, so the
            ' sub-product list keeps its previous items.
            If Val(Trim(Mid(CboProductE.Text, InStr(Trim(CboProductE.Text), "`") + 1))) = 0 Then
            Else
                Rs = SKDATA("Select * from Product where procode=" & Val(Trim(Mid(CboProductE.Text, InStr(Trim(CboProductE.Text), "`") + 1))), MainCon)
                If Rs.Read = False Then
                    MsgBox("Invalid Vehicle Name")
                    Exit Sub
                End If
                ' Sub-products are limited to the selected product, e.g. "Innova`15" lists rows
                ' with procode 15.
                CboSubProductE = FillComboBox1(CboSubProductE, "Select SubProName Name,SubCode Code from SubProduct where procode=" & Val(Trim(Mid(CboProductE.Text, InStr(Trim(CboProductE.Text), "`") + 1))), MainCon, "", 1)
            End If
            CboSubProductE.Focus()

        ElseIf e.KeyCode = Keys.F1 Then
            CboProductE = FillComboBox1(CboProductE, "select ProName Name,ProCode Code from Product where isnull(Active,'')<>'N'  and procode in(select Procode from Linkproduct where isnull(Projectcode,0)=9) and category='" & Replace(Trim(Mid(Trim(CboCategoryE.Text), InStr(Trim(CboCategoryE.Text), "`") + 1)), "'", "''") & "' order by Name", MainCon, "", 1)
        End If

    End Sub

    Private Sub CboSubProductE_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboSubProductE.Enter
        BackColorSk(sender, 1)
    End Sub

    Private Sub CboSubProductE_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CboSubProductE.KeyDown
        If e.KeyCode = Keys.F1 Then
            ' F1 here is not filtered by the chosen product; it lists every active sub-product of
            ' any product linked with project code 9.
            CboSubProductE = FillComboBox1(CboSubProductE, "Select SubProName Name,SubCode Code from SubProduct where isnull(active,'')<>'N'  and procode in(select Procode from Linkproduct where isnull(Projectcode,0)=9) Order By Name", MainCon, "", 1)
        ElseIf e.KeyCode = Keys.Enter Then
            Dim Rs As SqlDataReader

            ' Unlike the earlier fields there is no zero-code bypass, so Enter advances only when
            ' the code matches a SubProduct row.
            Rs = SKDATA("Select (select top 1 VehiclePictPath from vehiclemaster where subcode=s.subcode) VehiclePictPath,* from SubProduct s where SubCode=" & Val(Trim(Mid(CboSubProductE.Text, InStr(Trim(CboSubProductE.Text), "`") + 1))) & "", MainCon)
            If Rs.Read = False Then
                MsgBox("Invalid Vehicle")
                Exit Sub
            End If
            CboSchemeE.Focus()
        End If
    End Sub

    Private Sub CboSchemeE_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboSchemeE.Enter
        BackColorSk(sender, 1)
    End Sub

    Private Sub CboSchemeE_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CboSchemeE.KeyDown
        If e.KeyCode = Keys.F1 Then
            ' Schemes are listed in their SchemeOrder sequence rather than by name.
            CboSchemeE = FillComboBox1(CboSchemeE, "Select SchemeName Name,SchemeCode Code from VehicleScheme where isnull(active,'')<>'N' Order by SchemeOrder", MainCon, "", 1)
        ElseIf e.KeyCode = Keys.Enter Then
            CboStartPlaceE.Focus()
        End If
    End Sub

    Private Sub CboStartPlaceE_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboStartPlaceE.Enter
        BackColorSk(sender, 1)
    End Sub

    Private Sub CboStartPlaceE_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CboStartPlaceE.KeyDown
        If e.KeyCode = Keys.Enter Then
            CboEndPlaceE.Focus()
        ElseIf e.KeyCode = Keys.F1 Then
            ' Start and end place combos share one list: the UNION of every start and end place
            ' already used in TravelsOrder, with duplicates removed.
            CboStartPlaceE = FillComboBoxNormal(CboStartPlaceE, "Select distinct StartPlace Name from TravelsOrder union Select distinct EndPlace Name from TravelsOrder Order By Name", TranCon, "")
        End If
    End Sub

    Private Sub CboEndPlaceE_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboEndPlaceE.Enter
        BackColorSk(sender, 1)
    End Sub

    Private Sub CboEndPlaceE_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CboEndPlaceE.KeyDown
        If e.KeyCode = Keys.Enter Then
            CmbPartyE.Focus()
        ElseIf e.KeyCode = Keys.F1 Then
            CboEndPlaceE = FillComboBoxNormal(CboEndPlaceE, "Select distinct StartPlace Name from TravelsOrder union Select distinct EndPlace Name from TravelsOrder Order By Name", TranCon, "")
        End If
    End Sub

    Private Sub CmbPartyE_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmbPartyE.Enter
        BackColorSk(sender, 1)
    End Sub

    Private Sub CmbPartyE_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CmbPartyE.KeyDown
        If e.KeyCode = Keys.Enter Then
            ' A zero or missing customer code exits without moving focus, unlike the category and
            ' product fields, which advance.
            If Val(Trim(Mid(CmbPartyE.Text, InStr(Trim(CmbPartyE.Text), "`") + 1))) = 0 Then
                Exit Sub
            End If
            ' The lookup uses the shared MainForm.StrSql command and RSS reader, so it replaces
            ' whatever those held before.
            MainForm.StrSql = New SqlCommand("select * from Customer where cuscode=" & Val(Trim(Mid(CmbPartyE.Text, InStr(Trim(CmbPartyE.Text), "`") + 1))), MainCon)
            ' State 0 is ConnectionState.Closed; closing first lets Open succeed when the
            ' connection is already open.
            If MainForm.StrSql.Connection.State <> 0 Then MainForm.StrSql.Connection.Close()
            MainForm.StrSql.Connection.Open()
            MainForm.StrSql.ExecuteNonQuery()
            MainForm.RSS = MainForm.StrSql.ExecuteReader
            ' An unknown customer code shows a message and keeps focus on the party combo.
            If MainForm.RSS.Read = False Then
                MsgBox("Invalid Customer")
                Exit Sub
            End If
            CboAcNonAcE.Focus()
        ElseIf e.KeyCode = Keys.F1 Then

            ' F1 builds the party list by hand in the same "name`code" form the Enter branch
            ' parses, skipping customers whose de flag is 'Y'.
            With CmbPartyE
                .Items.Clear()

                MainForm.StrSql = New SqlCommand("select CusName,CusCode from customer where isnull(de,'')<>'Y' Order By CusName", MainCon)
                If MainForm.StrSql.Connection.State <> 0 Then MainForm.StrSql.Connection.Close()
                MainForm.StrSql.Connection.Open()
                MainForm.StrSql.ExecuteNonQuery()
                MainForm.RSS = MainForm.StrSql.ExecuteReader
                ' R counts the rows added, so an empty result can be reported.
                R = 0
                While MainForm.RSS.Read
                    .Items.Add(Trim(MainForm.RSS!CusName & "") & "`" & Val(MainForm.RSS!CusCode & ""))
                    R = R + 1
                End While

                ' With any rows, the first customer's text is placed in the box and focus returns
                ' to it; otherwise a message is shown.
                If R > 0 Then
                    .Text = .Items(0)
                    .Focus()
                Else
                    MsgBox("Party Name Empty")
                End If

            End With
        End If
    End Sub

    Private Sub DataProduct_CellContentClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DataProduct.CellContentClick

    End Sub

    Private Sub CboAcNonAcE_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboAcNonAcE.Enter
        BackColorSk(sender, 1)
    End Sub

    Private Sub CboAcNonAcE_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CboAcNonAcE.KeyDown
        If e.KeyCode = Keys.Enter Then
            ' The remaining filter fields only pass focus along until the to-date, whose Enter
            ' triggers the view.
            CboType.Focus()
        End If

    End Sub

    Private Sub CboType_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboType.Enter
        BackColorSk(sender, 1)
    End Sub


    Private Sub CboType_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CboType.KeyDown

        If e.KeyCode = Keys.Enter Then
            DtpFrDate.Focus()
        End If

    End Sub

    Private Sub DtpFrDate_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles DtpFrDate.KeyDown
        If e.KeyCode = Keys.Enter Then
            DtpToDate.Focus()
        End If
    End Sub

    Private Sub CmdCloseE_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdCloseE.Click
        ' Closing only hides the view panel; the filter values stay as they were for the next time
        ' it is shown.
        FrameView.Visible = False
    End Sub
End Class
