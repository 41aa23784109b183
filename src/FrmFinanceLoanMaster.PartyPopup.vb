' Shows a party's address card and validates the party when Enter is pressed in the party combo,
' and fills that combo with parties when F1 is pressed. Both branches share the "Name`Code" item
' format: F1 builds it, and Enter reads the numeric code after the backtick. Every query goes
' through the shared MainForm.StrSql command and MainForm.RSS reader, so each step closes the
' target connection before reopening it. The field R counts the rows read and decides which
' message or focus change follows.
Imports System.Data
Imports System.Data.SqlClient
Imports System.Windows.Forms
Partial Public Class FrmFinanceLoanMaster
    Inherits System.Windows.Forms.Form

#Region "  CUSTOMER POP UP "
    Private Sub CmbParty_KeyDown(ByVal sender As Object, _
        ByVal e As System.Windows.Forms.KeyEventArgs) _
        Handles CmbParty.KeyDown

        If e.KeyCode = Keys.Enter Then

            ' Val returns 0 when the text after the backtick is missing or not numeric, so
            ' free-typed names without a code are rejected here. For example, "ABC`12" yields 12.
            If Val(Trim(Mid(CmbParty.Text, InStr(Trim(CmbParty.Text), "`") + 1))) = 0 Then
                MsgBox("Party Name Invalid")
                CmbParty.Focus()
                Exit Sub
            End If
            ' A divisor of 1 leaves the issued pure weights in the query below unchanged apart
            ' from rounding to two decimals.
            Dim conval As Double
            conval = 1
            ' Signed totals for the party from DPurchase. With a blank ConvertString, receipts
            ' ('R') add the amount and anything else subtracts it. 'WR' reverses this so issues
            ' ('I') add, and 'WC' counts like blank. For weight, 'WC', 'WR' and 'CW' add receipts
            ' and subtract issues rounded to two places, so an issued 10.456 gives -10.46. Other
            ' codes count as 0.
            MainForm.StrSql = New SqlCommand("select " & _
                     "Sum(case isnull(ConvertString,'') when '' then (case when RecIss='R' then isnull(Amount,0) else -isnull(Amount,0) end) " & _
                     "when 'WR' then (case when RecIss='I' then isnull(Amount,0) else -isnull(Amount,0) end) " & _
                     "when 'WC' then (case when RecIss='R' then isnull(Amount,0) else -isnull(Amount,0) end) else 0 End) Amount," & _
                     "Sum(case isnull(ConvertString,'') when 'WC' then (case when RecIss='R' then isnull(Pureweight,0) else -round(isnull(Pureweight,0)/" & Val(conval) & ",2) end) " & _
                     "when 'WR' then (case when RecIss='R' then isnull(PureWeight,0) else -round(isnull(PureWeight,0)/" & Val(conval) & ",2) end) " & _
                     "when 'CW' then (case when RecIss='R' then isnull(PureWeight,0) else -round(isnull(PureWeight,0)/" & Val(conval) & ",2) END) " & _
                     "   else 0 End) Weight  from DPurchase where cuscode=" & Val(Trim(Mid(CmbParty.Text, InStr(Trim(CmbParty.Text), "`") + 1))) & "", TranCon)
            ' Opening a connection that is already open throws, so it is closed first. Closing
            ' also ends any reader still open on it from an earlier query.
            If MainForm.StrSql.Connection.State <> ConnectionState.Closed Then MainForm.StrSql.Connection.Close()
            MainForm.StrSql.Connection.Open()
            MainForm.StrSql.ExecuteNonQuery()
            MainForm.RSS = MainForm.StrSql.ExecuteReader

            ' The customer lookup uses the main database connection, while the totals above use
            ' the transaction connection.
            MainForm.StrSql = New SqlCommand("select * from Customer where cuscode=" & Val(Trim(Mid(CmbParty.Text, InStr(Trim(CmbParty.Text), "`") + 1))) & "", MainCon)
            If MainForm.StrSql.Connection.State <> ConnectionState.Closed Then MainForm.StrSql.Connection.Close()
            MainForm.StrSql.Connection.Open()
            MainForm.StrSql.ExecuteNonQuery()
            MainForm.RSS = MainForm.StrSql.ExecuteReader

            ' ListView.Clear removes the columns as well as the items, so the header from a
            ' previous party does not remain.
            With LstAddress
                .Items.Clear()
                .Clear()
            End With
            R = 0
            Dim STRTEXT As String
            While MainForm.RSS.Read
                With LstAddress
                    .Clear()
                    ' The customer name becomes the single 500-pixel column header. The fields
                    ' below become rows, in a fixed order.
                    .Columns.Add(IIf(MainForm.RSS!cusname & "" = "", "", MainForm.RSS!cusname), 500, HorizontalAlignment.Left)
                    STRTEXT = ""
                    STRTEXT = IIf(MainForm.RSS!sof & "" = "", "", MainForm.RSS!sof)
                    ' Blank or null fields are skipped, so the card has no empty rows.
                    If Trim(STRTEXT) <> "" Then
                        .Items.Add(Trim(STRTEXT))
                    End If
                    STRTEXT = ""
                    STRTEXT = IIf(MainForm.RSS!cof & "" = "", "", MainForm.RSS!cof)
                    If Trim(STRTEXT) <> "" Then
                        .Items.Add(Trim(STRTEXT))
                    End If
                    STRTEXT = ""
                    STRTEXT = IIf(MainForm.RSS!doorno & "" = "", "", MainForm.RSS!doorno)
                    If Trim(STRTEXT) <> "" Then
                        .Items.Add(Trim(STRTEXT))
                    End If
                    STRTEXT = ""
                    STRTEXT = IIf(MainForm.RSS!add1 & "" = "", "", MainForm.RSS!add1)
                    If Trim(STRTEXT) <> "" Then
                        .Items.Add(Trim(STRTEXT))
                    End If
                    STRTEXT = ""
                    STRTEXT = IIf(MainForm.RSS!add2 & "" = "", "", MainForm.RSS!add2)
                    If Trim(STRTEXT) <> "" Then
                        .Items.Add(Trim(STRTEXT))
                    End If
                    STRTEXT = ""
                    STRTEXT = IIf(MainForm.RSS!add3 & "" = "", "", MainForm.RSS!add3)
                    If Trim(STRTEXT) <> "" Then
                        .Items.Add(Trim(STRTEXT))
                    End If
                    STRTEXT = ""
                    STRTEXT = IIf(MainForm.RSS!area & "" = "", "", MainForm.RSS!area)
                    If Trim(STRTEXT) <> "" Then
                        .Items.Add(Trim(STRTEXT))
                    End If
                    STRTEXT = ""
                    ' City and pincode share one row separated by three spaces. When both are
                    ' empty, the trimmed text is blank and no row is added.
                    STRTEXT = IIf(MainForm.RSS!city & "" = "", "", MainForm.RSS!city) & "   " & IIf(MainForm.RSS!pincode & "" = "", "", MainForm.RSS!pincode)
                    If Trim(STRTEXT) <> "" Then
                        .Items.Add(Trim(STRTEXT))
                    End If
                    STRTEXT = ""
                    STRTEXT = IIf(MainForm.RSS!phone & "" = "", "", MainForm.RSS!phone)
                    If Trim(STRTEXT) <> "" Then
                        .Items.Add(Trim(STRTEXT))
                    End If
                    STRTEXT = ""
                    STRTEXT = IIf(MainForm.RSS!cell & "" = "", "", MainForm.RSS!cell)
                    If Trim(STRTEXT) <> "" Then
                        .Items.Add(Trim(STRTEXT))
                    End If
                    STRTEXT = ""
                    STRTEXT = IIf(MainForm.RSS!PanNo & "" = "", "", MainForm.RSS!PanNo)
                    If Trim(STRTEXT) <> "" Then
                        .Items.Add(Trim(STRTEXT))
                    End If
                    STRTEXT = ""
                    STRTEXT = IIf(MainForm.RSS!TinNo & "" = "", "", MainForm.RSS!TinNo)
                    If Trim(STRTEXT) <> "" Then
                        .Items.Add(Trim(STRTEXT))
                    End If
                End With
                R += 1
            End While
            ' With no matching customer row, focus stays on the combo. Otherwise the cursor moves
            ' on to the invoice number.
            If R = 0 Then
                MsgBox("Party Name Invalid")
                Exit Sub
            Else
                TxtInvoiceNo.Focus()
            End If
        ElseIf e.KeyCode = Keys.F1 Then
            With CmbParty
                .Items.Clear()
                ' Lists account heads not flagged 'Y' in de. Each name comes from the customer
                ' table in the MAINDB database, matched on code, and the list is sorted by that
                ' name.
                MainForm.StrSql = New SqlClient.SqlCommand("select (select CusName from " & MAINDB & ".dbo.customer where cuscode =a.cuscode) CusName,CusCode from AcHeadMaster a where isnull(de,'')<>'Y' Order By CusName", TranCon)
                If MainForm.StrSql.Connection.State <> ConnectionState.Closed Then MainForm.StrSql.Connection.Close()
                MainForm.StrSql.Connection.Open()
                MainForm.StrSql.ExecuteNonQuery()
                MainForm.RSS = MainForm.StrSql.ExecuteReader
                R = 0
                While MainForm.RSS.Read
                    ' Each item is written as "Name`Code", the form the Enter branch parses.
                    .Items.Add(IIf(MainForm.RSS!CusName & "" = "", "", Trim(MainForm.RSS!CusName)) & "`" & IIf(MainForm.RSS!CusCode & "" = "", "", MainForm.RSS!CusCode))
                    R += 1
                End While
                If R > 0 Then
                    ' Puts the first party in the text so that pressing Enter immediately has a
                    ' valid code to parse.
                    .Text = .Items(0)
                    .Focus()
                Else
                    MsgBox("Party Name Empty")
                End If
            End With
        End If
    End Sub
#End Region

End Class
