' Lists the chosen party's address details and lets the user pick parties that have vouchers. When
' CmbParty changes, the customer code at the end of its text is looked up in Customer. Each
' nonblank address or phone field becomes one line in LstName, and GroupBox3 is then shown.
' CmbPartyV loads its choices on F1 and passes focus to TxtVouNoFrom on Enter.
Imports System.Data.SqlClient
Imports System.Drawing.Graphics
Partial Public Class FrmVoucher
    Inherits System.Windows.Forms.Form


    Private Sub CmbParty_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmbParty.SelectedIndexChanged
        Dim inserted As String
        Dim rs As SqlDataReader
        With LstName
            .Items.Clear()
            .Clear()
            ' The code is read after the first backtick, so "Ravi`102" gives InStr 5, Mid from 6,
            ' and Val 102. With no backtick, InStr is 0 and the whole text goes to Val, which
            ' gives 0 for non-numeric text.
            rs = SKDATA("select * from Customer where cuscode=" & Val(Trim(Mid(CmbParty.Text, InStr(Trim(CmbParty.Text), "`") + 1))) & " ", MainCon)
            R = 0

            Do While rs.Read
                .Clear()
                ' The single 500-wide column header carries the customer name, so the list rows
                ' below hold only the details.
                .Columns.Add(IIf((rs("cusname") & "") = "", "", rs("cusname")), 500, HorizontalAlignment.Left)

                inserted = ""
                inserted = IIf((rs("sof") & "") = "", "", rs("sof"))
                If Trim(inserted) <> "" Then .Items.Add(Trim(inserted))

                inserted = ""
                inserted = IIf((rs("cof") & "") = "", "", rs("cof"))
                If Trim(inserted) <> "" Then .Items.Add(Trim(inserted))

                inserted = ""
                inserted = IIf((rs("doorno") & "") = "", "", rs("doorno"))
                If Trim(inserted) <> "" Then .Items.Add(Trim(inserted))

                inserted = ""
                inserted = IIf((rs("add1") & "") = "", "", rs("add1"))
                If Trim(inserted) <> "" Then .Items.Add(Trim(inserted))

                inserted = ""
                inserted = IIf((rs("add2") & "") = "", "", rs("add2"))
                If Trim(inserted) <> "" Then .Items.Add(Trim(inserted))

                inserted = ""
                inserted = IIf((rs("add3") & "") = "", "", rs("add3"))
                If Trim(inserted) <> "" Then .Items.Add(Trim(inserted))

                inserted = ""
                inserted = IIf((rs("area") & "") = "", "", rs("area"))
                If Trim(inserted) <> "" Then .Items.Add(Trim(inserted))

                inserted = ""
                ' City and pincode share one line joined by three spaces, and Trim drops the line
                ' when both are blank.
                inserted = IIf((rs("city") & "") = "", "", rs("city")) & "   " & IIf((rs("pincode") & "") = "", "", rs("pincode"))
                If Trim(inserted) <> "" Then .Items.Add(Trim(inserted))


                inserted = ""
                inserted = IIf((rs("phone") & "") = "", "", rs("phone"))
                If Trim(inserted) <> "" Then .Items.Add(Trim(inserted))

                inserted = ""
                inserted = IIf((rs("cell") & "") = "", "", rs("cell"))
                If Trim(inserted) <> "" Then .Items.Add(Trim(inserted))

                R = R + 1
            Loop
            ' R counts the rows read, so zero means no customer has that code.
            If R = 0 Then MsgBox("Party Name Invalid", vbOKOnly)
            rs.Close()

            GroupBox3.Visible = True
        End With

    End Sub
    Private Sub CmbPartyV_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CmbPartyV.KeyDown
        If e.KeyCode = Keys.Return Then
            TxtVouNoFrom.Focus()
        ElseIf e.KeyCode = Keys.F1 Then
            ' F1 reloads the list with customers that appear in VoucherTrans. Both the customer
            ' and the transaction must not be flagged de='Y', and names are sorted.
            CmbPartyV = FillComboBox1(CmbPartyV, "Select Distinct CusName Name,CusCode Code from Customer where" _
                                    & " isnull(de,'')<>'Y' and cuscode in(select distinct TCusCode from " & HeadTranDB & ".Dbo.VoucherTrans where isnull(de,'')<>'Y' )" _
                                     & " Order by CusName",
                                    HeadMainCon, "", 1)
            ' F4 opens the combo's dropdown so the user sees the new list at once.
            Call SendKeys.Send("{F4}")
        End If

    End Sub

    Private Sub CmbPartyV_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmbPartyV.Enter
        ' The call passes 1 on entering and 0 on leaving, keeping the two focus handlers paired.
        BackColorSk(sender, 1)
    End Sub
    Private Sub CmbPartyV_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmbPartyV.Leave
        BackColorSk(sender, 0)
    End Sub
End Class
