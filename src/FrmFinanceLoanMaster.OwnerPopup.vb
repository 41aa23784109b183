' Handles the owner combo box on the loan master form. F1 fills the box with account-head parties
' as "name`code" strings. Enter reads the code after the backtick, loads that party's customer
' record into LstAddress and moves focus to the insurance company box. Enter depends on the code
' suffix that F1 writes, so the two keys are meant to be used in that order. Both branches use the
' shared MainForm.StrSql command and MainForm.RSS reader, and count rows in R.
Partial Public Class FrmFinanceLoanMaster
    Inherits System.Windows.Forms.Form

    Private Sub cmbOwner_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles cmbOwner.KeyDown
        If e.KeyCode = Keys.Enter Then
            ' The party code is the text after the first backtick, read with Val, so "ABC`123"
            ' gives 123. Text without a backtick makes InStr return 0, so Val reads the whole text
            ' from its start; a name gives 0 and is rejected.
            If Val(Trim(Mid(cmbOwner.Text, InStr(Trim(cmbOwner.Text), "`") + 1))) = 0 Then
                MsgBox("Party Name Invalid")
                cmbOwner.Focus()
                Exit Sub
            End If
            ' WeiConv is 1, so each division in the weight sum below only rounds issued pure
            ' weights to two places.
            Dim WeiConv As Double = 1
            ' Nets the party's DPurchase rows by ConvertString. For the amount, blank and 'WC'
            ' rows add receipts ('R') and subtract issues, while 'WR' rows add issues and subtract
            ' receipts. For the weight, 'WC', 'WR' and 'CW' rows add receipts and subtract rounded
            ' issues. Any other ConvertString contributes 0 to both sums.
            MainForm.StrSql = New SqlClient.SqlCommand("select Sum(case isnull(ConvertString,'') when '' then (case when RecIss='R' then isnull(Amount,0) else -isnull(Amount,0) end) when 'WR' then (case when RecIss='I' then isnull(Amount,0) else -isnull(Amount,0) end) when 'WC' then (case when RecIss='R' then isnull(Amount,0) else -isnull(Amount,0) end) else 0 End) Amount,Sum(case isnull(ConvertString,'') when 'WC' then (case when RecIss='R' then isnull(Pureweight,0) else -round(isnull(Pureweight,0)/" & Val(WeiConv) & ",2) end) when 'WR' then (case when RecIss='R' then isnull(PureWeight,0) else -round(isnull(PureWeight,0)/" & Val(WeiConv) & ",2) end) when 'CW' then (case when RecIss='R' then isnull(PureWeight,0) else -round(isnull(PureWeight,0)/" & Val(WeiConv) & ",2) END)    else 0 End) Weight " & _
                                        " from DPurchase where cuscode=" & Val(Trim(Mid(cmbOwner.Text, InStr(Trim(cmbOwner.Text), "`") + 1))) & "", tranCon)

            ' Closes a connection left open by an earlier call, so that Open does not fail on an
            ' already-open connection.
            If MainForm.StrSql.Connection.State <> ConnectionState.Closed Then MainForm.StrSql.Connection.Close()
            MainForm.StrSql.Connection.Open()
            MainForm.StrSql.ExecuteNonQuery()
            MainForm.RSS = MainForm.StrSql.ExecuteReader
            ' The customer record is read through MainCon, not the tranCon connection that the
            ' DPurchase query used.
            MainForm.StrSql = New SqlClient.SqlCommand("select * from Customer where cuscode=" & Val(Trim(Mid(cmbOwner.Text, InStr(Trim(cmbOwner.Text), "`") + 1))) & "", MainCon)

            If MainForm.StrSql.Connection.State <> ConnectionState.Closed Then MainForm.StrSql.Connection.Close()
            MainForm.StrSql.Connection.Open()
            MainForm.StrSql.ExecuteNonQuery()
            MainForm.RSS = MainForm.StrSql.ExecuteReader
            Dim LsDouble As ListView
            Dim Su As String
            LsDouble = LstAddress
            LsDouble.Items.Clear()
            ' Items.Clear removes only the rows, while Clear also drops the columns, so the header
            ' can be rebuilt for the new party.
            LsDouble.Clear()
            R = 0
            While MainForm.RSS.Read
                ' The list is cleared on every row, so if several customers share the code, only
                ' the last one's details remain. The single header column shows the customer name
                ' and is 500 pixels wide.
                LsDouble.Clear()
                LsDouble.Columns.Add(IIf(MainForm.RSS.Item("cusname") & "" = "", "", MainForm.RSS.Item("cusname")), 500, HorizontalAlignment.Left)
                Su = ""
                ' Each field becomes its own list line only when its trimmed text is non-empty.
                ' Appending "" turns a DBNull value into an empty string for the test.
                Su = IIf(MainForm.RSS.Item("sof") & "" = "", "", MainForm.RSS.Item("sof"))
                If Trim(Su) <> "" Then
                    LsDouble.Items.Add(Trim(Su))
                End If
                Su = ""
                Su = IIf(MainForm.RSS.Item("cof") & "" = "", "", MainForm.RSS.Item("cof"))
                If Trim(Su) <> "" Then
                    LsDouble.Items.Add(Trim(Su))
                End If
                Su = ""
                Su = IIf(MainForm.RSS.Item("doorno") & "" = "", "", MainForm.RSS.Item("doorno"))
                If Trim(Su) <> "" Then
                    LsDouble.Items.Add(Trim(Su))
                End If
                Su = ""
                Su = IIf(MainForm.RSS.Item("add1") & "" = "", "", MainForm.RSS.Item("add1"))
                If Trim(Su) <> "" Then
                    LsDouble.Items.Add(Trim(Su))
                End If
                Su = ""
                Su = IIf(MainForm.RSS.Item("add2") & "" = "", "", MainForm.RSS.Item("add2"))
                If Trim(Su) <> "" Then
                    LsDouble.Items.Add(Trim(Su))
                End If
                Su = ""
                Su = IIf(MainForm.RSS.Item("add3") & "" = "", "", MainForm.RSS.Item("add3"))
                If Trim(Su) <> "" Then
                    LsDouble.Items.Add(Trim(Su))
                End If
                Su = ""
                Su = IIf(MainForm.RSS.Item("area") & "" = "", "", MainForm.RSS.Item("area"))
                If Trim(Su) <> "" Then
                    LsDouble.Items.Add(Trim(Su))
                End If
                Su = ""
                ' City and pincode share one line, separated by three spaces. If both are blank,
                ' the trimmed result is empty and no line is added.
                Su = IIf(MainForm.RSS.Item("city") & "" = "", "", MainForm.RSS.Item("city")) & "   " & _
                IIf(MainForm.RSS.Item("pincode") & "" = "", "", MainForm.RSS.Item("pincode"))
                If Trim(Su) <> "" Then
                    LsDouble.Items.Add(Trim(Su))
                End If
                Su = ""
                Su = IIf(MainForm.RSS.Item("phone") & "" = "", "", MainForm.RSS.Item("phone"))
                If Trim(Su) <> "" Then
                    LsDouble.Items.Add(Trim(Su))
                End If
                Su = ""
                Su = IIf(MainForm.RSS.Item("cell") & "" = "", "", MainForm.RSS.Item("cell"))
                If Trim(Su) <> "" Then
                    LsDouble.Items.Add(Trim(Su))
                End If
                Su = ""
                Su = IIf(MainForm.RSS.Item("PanNo") & "" = "", "", MainForm.RSS.Item("PanNo"))
                If Trim(Su) <> "" Then
                    LsDouble.Items.Add(Trim(Su))
                End If
                Su = ""
                Su = IIf(MainForm.RSS.Item("TinNo") & "" = "", "", MainForm.RSS.Item("TinNo"))
                If Trim(Su) <> "" Then
                    LsDouble.Items.Add(Trim(Su))
                End If
                R = R + 1
            End While
            ' R counts the customer rows read. Zero means no customer has that code, so focus
            ' stays on the owner box.
            If R = 0 Then
                MsgBox("Party Name Invalid")
                Exit Sub
            End If
            CboInsuranceCompany.Focus()
            LsDouble = Nothing
        ElseIf e.KeyCode = Keys.F1 Then
            With cmbOwner
                .Items.Clear()
                ' Lists every AcHeadMaster party whose de flag is not 'Y', sorted by name. The
                ' name comes from the customer table in the MAINDB database, looked up by code.
                MainForm.StrSql = New SqlClient.SqlCommand("select (select CusName from " & MAINDB & ".dbo.customer where cuscode =a.cuscode) CusName,CusCode from AcHeadMaster a where isnull(de,'')<>'Y' Order By CusName", tranCon)
                If MainForm.StrSql.Connection.State <> ConnectionState.Closed Then MainForm.StrSql.Connection.Close()
                MainForm.StrSql.Connection.Open()
                MainForm.StrSql.ExecuteNonQuery()
                MainForm.RSS = MainForm.StrSql.ExecuteReader
                R = 0
                While MainForm.RSS.Read
                    ' Builds each entry as "name`code", the exact format that the Enter branch
                    ' parses back into a code.
                    .Items.Add(IIf(MainForm.RSS.Item("CusName") & "" = "", "", Trim(MainForm.RSS.Item("CusName") & "")) & "`" & IIf(MainForm.RSS.Item("CusCode") & "" = "", "", MainForm.RSS.Item("CusCode")))
                    R = R + 1
                End While
                If R > 0 Then
                    ' Shows the first party as the box text, so pressing Enter straight away
                    ' validates and loads it.
                    .Text = .Items(0)
                    .Focus()
                Else
                    MsgBox("Party Name Empty")
                    Exit Sub
                End If
            End With
        End If
    End Sub

    Private Sub cmbOwner_Leave(sender As Object, e As System.EventArgs) Handles cmbOwner.Leave
        BackColorSk(sender, 0)
    End Sub
End Class
