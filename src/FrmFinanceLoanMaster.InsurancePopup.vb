' Handles keyboard input on the insurance company combo box, which holds entries in the form
' "Name`Code". Pressing F1 fills the combo from account heads and preselects the first entry.
' Pressing Enter validates the numeric code after the backtick, runs a balance query and fills
' LstAddress with the customer's non-blank contact fields. After a valid party is found, focus
' moves to DtpInsDate. Every query goes through the shared MainForm.StrSql command and
' MainForm.RSS reader, and the shared counter R records how many rows were read.
Imports System.Data.SqlClient
Partial Public Class FrmFinanceLoanMaster
    Inherits System.Windows.Forms.Form

    Private Sub CboInsuranceCompany_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CboInsuranceCompany.KeyDown
        If e.KeyCode = Keys.Enter Then
            ' Val reads the text after the first backtick, so "ABC`15" gives 15. Text with no
            ' backtick makes InStr return 0, so Mid starts at 1 and Val("ABC") gives 0, which is
            ' rejected here.
            If Val(Trim(Mid(CboInsuranceCompany.Text, InStr(Trim(CboInsuranceCompany.Text), "`") + 1))) = 0 Then
                MsgBox("Party Name Invalid")
                CboInsuranceCompany.Focus()
                Exit Sub
            End If

            Dim Sbw As Double
            Sbw = 1
            MainForm.StrSql = New SqlCommand("select Sum(case isnull(ConvertString,'') when '' then (case when RecIss='R' then isnull(Amount,0) else -isnull(Amount,0) end) when 'WR' then (case when RecIss='I' then isnull(Amount,0) else -isnull(Amount,0) end) when 'WC' then (case when RecIss='R' then isnull(Amount,0) else -isnull(Amount,0) end) else 0 End) Amount,Sum(case isnull(ConvertString,'') when 'WC' then (case when RecIss='R' then isnull(Pureweight,0) else -round(isnull(Pureweight,0)/" & Val(Sbw) & ",2) end) when 'WR' then (case when RecIss='R' then isnull(PureWeight,0) else -round(isnull(PureWeight,0)/" & Val(Sbw) & ",2) end) when 'CW' then (case when RecIss='R' then isnull(PureWeight,0) else -round(isnull(PureWeight,0)/" & Val(Sbw) & ",2) END)    else 0 End) Weight  from DPurchase where cuscode=" & Val(Trim(Mid(CboInsuranceCompany.Text, InStr(Trim(CboInsuranceCompany.Text), "`") + 1))), conset.TranCon)
            ' State is nonzero for any connection that is not closed, so a connection left open by
            ' an earlier call is closed before Open is called again.
            If MainForm.StrSql.Connection.State Then MainForm.StrSql.Connection.Close()
            MainForm.StrSql.Connection.Open()
            MainForm.StrSql.ExecuteNonQuery()
            MainForm.RSS = MainForm.StrSql.ExecuteReader
            MainForm.RSS.Close() : MainForm.StrSql.Connection.Close()

            '-------------------------------------Address Fill--------------------------------------------

            MainForm.StrSql = New SqlCommand("select * from Customer where cuscode=" & Val(Trim(Mid(CboInsuranceCompany.Text, InStr(Trim(CboInsuranceCompany.Text), "`") + 1))), conset.MainCon)
            If MainForm.StrSql.Connection.State Then MainForm.StrSql.Connection.Close()
            MainForm.StrSql.Connection.Open()
            MainForm.StrSql.ExecuteNonQuery()
            MainForm.RSS = MainForm.StrSql.ExecuteReader
            ' LV.Clear removes both the columns and the items, and R is reset so it can count the
            ' customer rows read.
            Dim LV As ListView : LV = LstAddress : LV.Items.Clear() : LV.Clear() : R = 0
            While MainForm.RSS.Read
                ' Each row clears the list again and uses cusname as the single 500-pixel header.
                ' If several rows share the code, only the last row's details stay.
                LV.Clear() : LV.Columns.Add(CStr(IIf((MainForm.RSS.Item("cusname") & "") = "", "", MainForm.RSS.Item("cusname"))), 500, HorizontalAlignment.Left)
                ' Each field below is added as its own item, trimmed, and only when it is not
                ' blank, so the list keeps this order with empty fields left out.
                Dim TEMPSTR As String : TEMPSTR = ""
                TEMPSTR = CStr(IIf((MainForm.RSS.Item("sof") & "") = "", "", MainForm.RSS.Item("sof")))
                If Trim(TEMPSTR) <> "" Then
                    LV.Items.Add(Trim(TEMPSTR))
                End If
                TEMPSTR = "" : TEMPSTR = CStr(IIf((MainForm.RSS.Item("cof") & "") = "", "", MainForm.RSS.Item("cof")))
                If Trim(TEMPSTR) <> "" Then
                    LV.Items.Add(Trim(TEMPSTR))
                End If
                TEMPSTR = "" : TEMPSTR = CStr(IIf((MainForm.RSS.Item("doorno") & "") = "", "", MainForm.RSS.Item("doorno")))
                If Trim(TEMPSTR) <> "" Then
                    LV.Items.Add(Trim(TEMPSTR))
                End If
                TEMPSTR = "" : TEMPSTR = CStr(IIf((MainForm.RSS.Item("add1") & "") = "", "", MainForm.RSS.Item("add1")))
                If Trim(TEMPSTR) <> "" Then
                    LV.Items.Add(Trim(TEMPSTR))
                End If
                TEMPSTR = "" : TEMPSTR = CStr(IIf((MainForm.RSS.Item("add2") & "") = "", "", MainForm.RSS.Item("add2")))
                If Trim(TEMPSTR) <> "" Then
                    LV.Items.Add(Trim(TEMPSTR))
                End If
                TEMPSTR = "" : TEMPSTR = CStr(IIf((MainForm.RSS.Item("add3") & "") = "", "", MainForm.RSS.Item("add3")))
                If Trim(TEMPSTR) <> "" Then
                    LV.Items.Add(Trim(TEMPSTR))
                End If
                TEMPSTR = "" : TEMPSTR = CStr(IIf((MainForm.RSS.Item("area") & "") = "", "", MainForm.RSS.Item("area")))
                If Trim(TEMPSTR) <> "" Then
                    LV.Items.Add(Trim(TEMPSTR))
                End If
                ' City and pincode share one item, joined by three spaces. The Trim on the next
                ' line drops the spaces when one of the two is missing.
                TEMPSTR = "" : TEMPSTR = CStr(IIf((MainForm.RSS.Item("city") & "") = "", "", MainForm.RSS.Item("city")) & "   " & IIf((MainForm.RSS.Item("pincode") & "") = "", "", MainForm.RSS.Item("pincode")))
                If Trim(TEMPSTR) <> "" Then
                    LV.Items.Add(Trim(TEMPSTR))
                End If
                TEMPSTR = "" : TEMPSTR = CStr(IIf((MainForm.RSS.Item("phone") & "") = "", "", MainForm.RSS.Item("phone")))
                If Trim(TEMPSTR) <> "" Then
                    LV.Items.Add(Trim(TEMPSTR))
                End If
                TEMPSTR = "" : TEMPSTR = CStr(IIf((MainForm.RSS.Item("cell") & "") = "", "", MainForm.RSS.Item("cell")))
                If Trim(TEMPSTR) <> "" Then
                    LV.Items.Add(Trim(TEMPSTR))
                End If
                TEMPSTR = "" : TEMPSTR = CStr(IIf((MainForm.RSS.Item("PanNo") & "") = "", "", MainForm.RSS.Item("PanNo")))
                If Trim(TEMPSTR) <> "" Then
                    LV.Items.Add(Trim(TEMPSTR))
                End If
                TEMPSTR = "" : TEMPSTR = CStr(IIf((MainForm.RSS.Item("TinNo") & "") = "", "", MainForm.RSS.Item("TinNo")))
                If Trim(TEMPSTR) <> "" Then
                    LV.Items.Add(Trim(TEMPSTR))
                End If
                R = R + 1
            End While
            MainForm.RSS.Close() : MainForm.StrSql.Connection.Close()
            ' R = 0 means no Customer row matched the code, so focus stays on the combo and the
            ' date field is not reached.
            If R = 0 Then
                MsgBox("Party Name Invalid")
                Exit Sub
            Else
                DtpInsDate.Focus()
                LV = Nothing
            End If
        ElseIf e.KeyCode = Keys.F1 Then
            ' Names come from the customer table in the database named by conset.MAINDB, matched
            ' on the account head's cuscode. Heads whose de is 'Y' are left out, and the list is
            ' sorted by name.
            With CboInsuranceCompany : .Items.Clear() : MainForm.StrSql = New SqlCommand("select (select CusName from " & conset.MAINDB & ".dbo.customer where cuscode =a.cuscode) CusName,CusCode from AcHeadMaster a where isnull(de,'')<>'Y' Order By CusName", conset.TranCon)
                If MainForm.StrSql.Connection.State Then MainForm.StrSql.Connection.Close()
                MainForm.StrSql.Connection.Open() : MainForm.StrSql.ExecuteNonQuery() : MainForm.RSS = MainForm.StrSql.ExecuteReader : R = 0 : While MainForm.RSS.Read
                    ' Each entry is built as "Name`Code", the same format that the Enter branch
                    ' parses back at the backtick.
                    .Items.Add(IIf((MainForm.RSS.Item("CusName") & "") = "", "", Trim(MainForm.RSS.Item("CusName") & "")) & "`" & IIf((MainForm.RSS.Item("CusCode") & "") = "", "", MainForm.RSS.Item("CusCode")))
                    R = R + 1
                End While
                ' When at least one entry was loaded, the first one is shown in the combo so that
                ' pressing Enter right away validates it.
                If R > 0 Then
                    .Text = .Items(0)
                    .Focus()
                Else
                    MsgBox("Party Name Empty")
                End If
            End With
        End If
    End Sub
    Private Sub CboInsuranceCompany_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboInsuranceCompany.Leave
        BackColorSk(sender, 0)
    End Sub
End Class
