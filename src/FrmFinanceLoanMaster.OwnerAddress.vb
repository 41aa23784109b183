' Shows the selected owner's address and contact details and drives keyboard navigation on the
' finance loan master form. Choosing an owner takes a numeric customer code from after the
' backtick in the combo text. It runs a DPurchase query on conset.TranCon, then reads the matching
' Customer row on conset.MainCon into LstAddress. Both queries go through the shared
' MainForm.StrSql command and MainForm.RSS reader, each closing the reader before the next query
' replaces them. Enter keys move focus along a fixed chain of date pickers and text boxes, and
' every Enter/Leave handler here calls BackColorSk with 1 or 0.
Partial Public Class FrmFinanceLoanMaster
    Inherits System.Windows.Forms.Form

    Private Sub cmbOwner_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbOwner.SelectedIndexChanged
        Dim Cnvert As Double
        Dim Card As String = ""
        ' The code is the text after the first backtick, read by Val: for "Name`42" the backtick
        ' is at position 5, Mid starts at 6 and Val gives 42. With no backtick InStr returns 0, so
        ' Mid returns the whole text, and a text starting with letters gives 0. On 0 focus goes
        ' back to the combo and nothing is loaded.
        If Val(Trim(Mid(cmbOwner.Text, InStr(Trim(cmbOwner.Text), "`") + 1))) = 0 Then cmbOwner.Focus() : Exit Sub
        Cnvert = 1

        MainForm.StrSql = New SqlClient.SqlCommand("select Sum(case isnull(ConvertString,'') when '' then (case when RecIss='R' then isnull(Amount,0) else -isnull(Amount,0) end) when 'WR' then (case when RecIss='I' then isnull(Amount,0) else -isnull(Amount,0) end) when 'WC' then (case when RecIss='R' then isnull(Amount,0) else -isnull(Amount,0) end) else 0 End) Amount,Sum(case isnull(ConvertString,'') when 'WC' then (case when RecIss='R' then isnull(Pureweight,0) else -round(isnull(Pureweight,0)/" & Val(Cnvert) & ",2) end) when 'WR' then (case when RecIss='R' then isnull(PureWeight,0) else -round(isnull(PureWeight,0)/" & Val(Cnvert) & ",2) end) when 'CW' then (case when RecIss='R' then isnull(PureWeight,0) else -round(isnull(PureWeight,0)/" & Val(Cnvert) & ",2) END)    else 0 End) Weight  from DPurchase where cuscode=" & Val(Trim(Mid(cmbOwner.Text, InStr(Trim(cmbOwner.Text), "`") + 1))) & "", conset.TranCon)
        If MainForm.StrSql.Connection.State <> ConnectionState.Closed Then MainForm.StrSql.Connection.Close()
        MainForm.StrSql.Connection.Open() : MainForm.StrSql.ExecuteNonQuery()
        MainForm.RSS = MainForm.StrSql.ExecuteReader
        MainForm.RSS.Close()

        ' The customer row is looked up again by the same parsed code, this time on the main
        ' connection rather than the transaction connection.
        MainForm.StrSql = New SqlClient.SqlCommand("select * from Customer where cuscode=" & Val(Trim(Mid(cmbOwner.Text, InStr(Trim(cmbOwner.Text), "`") + 1))) & "", conset.MainCon)
        ' Opening a SqlConnection that is already open throws, so a connection left open by an
        ' earlier call is closed first.
        If MainForm.StrSql.Connection.State <> ConnectionState.Closed Then MainForm.StrSql.Connection.Close()
        MainForm.StrSql.Connection.Open() : MainForm.StrSql.ExecuteNonQuery()
        MainForm.RSS = MainForm.StrSql.ExecuteReader
        ' ListView.Clear drops columns as well as items, so the old owner's header goes too; an
        ' owner with no Customer row leaves the list empty.
        With LstAddress
            .Items.Clear()
            .Clear()
        End With
        ' R counts the Customer rows read and is tested after the loop to report an unknown code.
        R = 0
        Do While MainForm.RSS.Read
            With LstAddress
                ' The list is cleared on every row, so if several rows share the code only the
                ' last row's details remain visible.
                .Clear()
                ' The customer name becomes the single 500-pixel column header, and every detail
                ' line below is an item under it.
                .Columns.Add(IIf(MainForm.RSS("cusname") & "" = "", "", MainForm.RSS("cusname")), 500, HorizontalAlignment.Left)
                Card = ""
                ' Appending "" turns a DBNull field into an empty string before the compare, so
                ' null and blank fields are both skipped. IIf evaluates both branches, but the
                ' string compare has already decided which value is used.
                Card = IIf(MainForm.RSS("sof") & "" = "", "", MainForm.RSS("sof"))
                If Not (Trim(Card) = "") Then
                    .Items.Add(Trim(Card))
                End If


                Card = ""
                Card = IIf(MainForm.RSS("cof") & "" = "", "", MainForm.RSS("cof"))
                If Not (Trim(Card) = "") Then
                    .Items.Add(Trim(Card))
                End If
                Card = ""
                Card = IIf(MainForm.RSS("doorno") & "" = "", "", MainForm.RSS("doorno"))
                If Not (Trim(Card) = "") Then
                    .Items.Add(Trim(Card))
                End If
                Card = ""
                Card = IIf(MainForm.RSS("add1") & "" = "", "", MainForm.RSS("add1"))
                If Not (Trim(Card) = "") Then
                    .Items.Add(Trim(Card))
                End If
                Card = ""
                Card = IIf(MainForm.RSS("add2") & "" = "", "", MainForm.RSS("add2"))
                If Not (Trim(Card) = "") Then
                    .Items.Add(Trim(Card))
                End If
                Card = ""
                Card = IIf(MainForm.RSS("add3") & "" = "", "", MainForm.RSS("add3"))
                If Not (Trim(Card) = "") Then
                    .Items.Add(Trim(Card))
                End If
                Card = ""
                Card = IIf(MainForm.RSS("area") & "" = "", "", MainForm.RSS("area"))
                If Not (Trim(Card) = "") Then
                    .Items.Add(Trim(Card))
                End If
                Card = ""
                ' City and pincode share one line, separated by three spaces. With both empty,
                ' Trim gives "" and the line is skipped; with only a pincode, Trim removes the
                ' leading spaces.
                Card = IIf(MainForm.RSS("city") & "" = "", "", MainForm.RSS("city")) & "   " & IIf(MainForm.RSS("pincode") & "" = "", "", MainForm.RSS("pincode"))
                If Not (Trim(Card) = "") Then
                    .Items.Add(Trim(Card))
                End If
                Card = ""
                Card = IIf(MainForm.RSS("phone") & "" = "", "", MainForm.RSS("phone"))
                If Not (Trim(Card) = "") Then
                    .Items.Add(Trim(Card))
                End If
                Card = ""
                Card = IIf(MainForm.RSS("cell") & "" = "", "", MainForm.RSS("cell"))
                If Not (Trim(Card) = "") Then
                    .Items.Add(Trim(Card))
                End If
                Card = ""
                Card = IIf(MainForm.RSS("PanNo") & "" = "", "", MainForm.RSS("PanNo"))
                If Not (Trim(Card) = "") Then
                    .Items.Add(Trim(Card))
                End If
                Card = ""
                Card = IIf(MainForm.RSS("TinNo") & "" = "", "", MainForm.RSS("TinNo"))
                If Not (Trim(Card) = "") Then
                    .Items.Add(Trim(Card))
                End If

                R = R + 1
            End With
        Loop
        MainForm.RSS.Close()
        ' No row matched the parsed code, so the list stays empty and the user is warned.
        If R = 0 Then
            MsgBox("Party Name Invalid")
        End If
    End Sub

    ''' <summary>
    ''' Enter walks the insurance fields in order: date, reminder, amount, then the road tax date
    ''' picker.
    ''' </summary>
    Private Sub DtpInsDate_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles DtpInsDate.KeyDown
        If e.KeyCode = Keys.Enter Then
            DtpInsRemainder.Focus()
        End If
    End Sub
    Private Sub DtpInsRemainder_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles DtpInsRemainder.KeyDown
        If e.KeyCode = Keys.Enter Then
            TxtInsAmount.Focus()
        End If
    End Sub
    ''' <summary>
    ''' Each field calls BackColorSk with 1 when entered, matched by a call with 0 in its Leave
    ''' handler.
    ''' </summary>
    Private Sub TxtInsAmount_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtInsAmount.Enter
        Call BackColorSk(sender, 1)
    End Sub

    Private Sub TxtInsAmount_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtInsAmount.KeyDown
        If e.KeyCode = Keys.Enter Then
            DtpRoadTax.Focus()
        End If
    End Sub

    Private Sub TxtRoadTaxAmt_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtRoadTaxAmt.Enter
        Call BackColorSk(sender, 1)
    End Sub

    ''' <summary>
    ''' Despite its name, this handler is wired to TxtRoadTaxAmt.KeyDown and moves from the road tax
    ''' amount to the FC date.
    ''' </summary>
    Private Sub TxtOilChangeKM_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtRoadTaxAmt.KeyDown
        If e.KeyCode = Keys.Enter Then
            DtpFCDate.Focus()
        End If
    End Sub

    ''' <summary>
    ''' The FC fields follow the same date, reminder, amount order as the insurance fields.
    ''' </summary>
    Private Sub DtpFCDate_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles DtpFCDate.KeyDown
        If e.KeyCode = Keys.Enter Then
            DtpFCRemainder.Focus()
        End If
    End Sub
    Private Sub DtpFCRemainder_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles DtpFCRemainder.KeyDown
        If e.KeyCode = Keys.Enter Then
            TxtFcAmt.Focus()
        End If
    End Sub

    ''' <summary>
    ''' The permit fields keep the same date, reminder, amount order, ending at TxtPermitAmt.
    ''' </summary>
    Private Sub DtpPermitDate_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles DtpPermitDate.KeyDown
        If e.KeyCode = Keys.Enter Then
            DtpPermitRemainder.Focus()
        End If
    End Sub
    Private Sub DtpPermitRemainder_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles DtpPermitRemainder.KeyDown
        If e.KeyCode = Keys.Enter Then
            TxtPermitAmt.Focus()
        End If
    End Sub

    Private Sub TxtDueAmount_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtDueAmount.Leave
        Call BackColorSk(sender, 0)
    End Sub

    Private Sub TxtDueAmount_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtDueAmount.TextChanged

    End Sub

    Private Sub TxtFirstDue_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtFirstDue.Enter
        Call BackColorSk(sender, 1)
    End Sub

    ''' <summary>
    ''' With a first instalment given and more than one instalment, the remaining instalments are
    ''' worked out. Otherwise focus goes to TxtDueAmount for a manual amount.
    ''' </summary>
    Private Sub TxtFirstDue_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtFirstDue.KeyDown
        If e.KeyCode = Keys.Enter Then
            ' Requiring more than one instalment keeps the divisor (dues minus one) above zero.
            If Not Val(TxtFirstDue.Text) = 0 AndAlso Val(TxtDue.Text) > 1 Then
                ' The total payable is finance amount plus interest, the first instalment is taken
                ' off, and the rest is split over the other instalments. For 100000 + 20000 with
                ' first 12000 and 10 dues: 108000 / 9 = 12000. The "0" format rounds to a whole
                ' number, so 10000 / 3 shows as 3333.
                TxtDueAmount.Text = Format(Val(Val(Val(TxtFinAmount.Text) + Val(TxtIntAmt.Text)) - Val(TxtFirstDue.Text)) / (Val(TxtDue.Text) - 1), "0")
                ' Ticking the loan start date picker makes its value count before the user
                ' continues to it.
                DtpLoanStartDate.Checked = True
                DtpLoanStartDate.Focus()
            Else
                TxtDueAmount.Focus()
            End If
        End If
    End Sub

    ''' <summary>
    ''' From the agreement date, Enter moves to the initial percentage box.
    ''' </summary>
    Private Sub DtpAgreementDate_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles DtpAgreementDate.KeyDown
        If e.KeyCode = Keys.Enter Then
            TxtInitialPer.Focus()
        End If
    End Sub

    Private Sub CboCategory_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboCategory.Leave
        Call BackColorSk(sender, 0)
    End Sub

    Private Sub CboCategory_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CboCategory.SelectedIndexChanged

    End Sub

    Private Sub TxtInvoiceAmount_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtInvoiceAmount.Leave
        Call BackColorSk(sender, 0)
    End Sub

    Private Sub TxtInvoiceAmount_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtInvoiceAmount.TextChanged

    End Sub

    Private Sub TxtInvoiceNo_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtInvoiceNo.Leave
        Call BackColorSk(sender, 0)
    End Sub

    Private Sub TxtInvoiceNo_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtInvoiceNo.TextChanged

    End Sub

    Private Sub CboActive_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboActive.Leave
        Call BackColorSk(sender, 0)
    End Sub

    Private Sub CboActive_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CboActive.SelectedIndexChanged

    End Sub

    Private Sub TxtRegisterNo_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtRegisterNo.Enter
        Call BackColorSk(sender, 1)
    End Sub

    ''' <summary>
    ''' Enter on the register number moves focus to the financier combo.
    ''' </summary>
    Private Sub TxtRegisterNo_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtRegisterNo.KeyDown
        If e.KeyCode = Keys.Enter Then
            CmbFinancier.Focus()
        End If
    End Sub

    Private Sub TxtRegisterNo_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtRegisterNo.Leave
        Call BackColorSk(sender, 0)
    End Sub

    Private Sub TxtRegisterNo_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtRegisterNo.TextChanged

    End Sub

    ''' <summary>
    ''' The insurance company combo gets the same entry call as the text boxes.
    ''' </summary>
    Private Sub CboInsuranceCompany_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboInsuranceCompany.Enter
        Call BackColorSk(sender, 1)
    End Sub

End Class
