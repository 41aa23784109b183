' Shows an insurance company's address when one is picked from the combo box, wires Enter-key
' moves from field to field, and prints a paged vehicle list. The company handler takes the
' numeric key after a backtick in the combo text and looks it up on TranCon and then on MainCon.
' Each lookup runs its command and reader through the shared MainForm.StrSql and MainForm.RSS, so
' each reader is closed before the next command is made. Most other handlers call BackColorSk with
' 1 when a control gains focus and 0 when it loses focus. Printing carries the next grid row in
' Currow from one page to the next.
Imports System.Data.SqlClient
Partial Public Class FrmFinanceLoanMaster
    Inherits System.Windows.Forms.Form

    Private Sub CboInsuranceCompany_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CboInsuranceCompany.SelectedIndexChanged
        Dim strsql As String = ""
        ' The key is the text after the first backtick, turned into a number by Val; for "Name`12"
        ' this gives 12. With no backtick, InStr returns 0 and Mid starts at 1, so Val reads the
        ' whole text and usually yields 0, and the handler stops here.
        If Val(Trim(Mid(CboInsuranceCompany.Text, InStr(Trim(CboInsuranceCompany.Text), "`") + 1))) = 0 Then
            CboInsuranceCompany.Focus()
            Exit Sub
        End If
        ' Unit is the divisor placed into the weight sums below; with 1 the pure weight is only
        ' rounded to two decimals.
        Dim Unit As Double = 1
        With MainForm
            ' Sums DPurchase rows for the key into a signed Amount and a signed Weight, using
            ' ConvertString and RecIss. For a blank ConvertString or 'WC', an 'R' row adds its
            ' amount and any other row subtracts it; for 'WR' an 'I' row adds instead. For weight,
            ' rows marked 'WC', 'WR' or 'CW' add their pure weight when RecIss is 'R' and
            ' otherwise subtract it after division by Unit; every other ConvertString adds 0.
            .StrSql = New SqlClient.SqlCommand("select Sum(case isnull(ConvertString,'') when '' then (case when RecIss='R' then isnull(Amount,0) else -isnull(Amount,0) end) when 'WR' then (case when RecIss='I' then isnull(Amount,0) else -isnull(Amount,0) end) when 'WC' then (case when RecIss='R' then isnull(Amount,0) else -isnull(Amount,0) end) else 0 End) Amount,Sum(case isnull(ConvertString,'') when 'WC' then (case when RecIss='R' then isnull(Pureweight,0) else -round(isnull(Pureweight,0)/" & Val(Unit) & ",2) end) when 'WR' then (case when RecIss='R' then isnull(PureWeight,0) else -round(isnull(PureWeight,0)/" & Val(Unit) & ",2) end) when 'CW' then (case when RecIss='R' then isnull(PureWeight,0) else -round(isnull(PureWeight,0)/" & Val(Unit) & ",2) END)    else 0 End) Weight " & _
            " from DPurchase where cuscode=" & Val(Trim(Mid(CboInsuranceCompany.Text, InStr(Trim(CboInsuranceCompany.Text), "`") + 1))) & "", TranCon)
            ' ADO.NET throws if Open is called on a connection that is already open, so a
            ' connection in any state other than Closed is closed first.
            If .StrSql.Connection.State <> ConnectionState.Closed Then .StrSql.Connection.Close()
            .StrSql.Connection.Open()
            .StrSql.ExecuteNonQuery()
            .RSS = .StrSql.ExecuteReader
            ' Closing the reader releases it before MainForm.RSS is given the reader of the
            ' customer query.
            .RSS.Close()

            ' Reads the Customer row for the same numeric key on MainCon; the address list below
            ' is built from this reader alone.
            .StrSql = New SqlClient.SqlCommand("select * from Customer where cuscode=" & Val(Trim(Mid(CboInsuranceCompany.Text, InStr(Trim(CboInsuranceCompany.Text), "`") + 1))) & "", MainCon)
            If .StrSql.Connection.State <> ConnectionState.Closed Then .StrSql.Connection.Close()
            .StrSql.Connection.Open()
            .StrSql.ExecuteNonQuery()
            .RSS = .StrSql.ExecuteReader

            ' LstAddress is emptied of items and then fully cleared, so an unknown key leaves it
            ' blank rather than showing the previous company.
            With LstAddress
                .Items.Clear()
                .Clear()
                R = 0
                Do While MainForm.RSS.Read
                    ' The clear is repeated for each row, so when several customers share the key
                    ' only the last one read stays in the list.
                    .Clear()
                    ' The customer name becomes the only column header, 500 pixels wide, and the
                    ' address fields below become its items.
                    .Columns.Add(IIf(MainForm.RSS("cusname") & "" = "", "", MainForm.RSS("cusname")), 500, HorizontalAlignment.Left)
                    ' Each field is joined with "" so that a DBNull value compares as an empty
                    ' string; blank or all-space fields are skipped, so the list holds no empty
                    ' lines.
                    strsql = "" : strsql = IIf(MainForm.RSS("sof") & "" = "", "", MainForm.RSS("sof"))
                    If Trim(strsql) <> "" Then .Items.Add(Trim(strsql))
                    strsql = "" : strsql = IIf(MainForm.RSS("cof") & "" = "", "", MainForm.RSS("cof"))
                    If Trim(strsql) <> "" Then .Items.Add(Trim(strsql))
                    strsql = "" : strsql = IIf(MainForm.RSS("doorno") & "" = "", "", MainForm.RSS("doorno"))
                    If Trim(strsql) <> "" Then .Items.Add(Trim(strsql))
                    strsql = "" : strsql = IIf(MainForm.RSS("add1") & "" = "", "", MainForm.RSS("add1"))
                    If Trim(strsql) <> "" Then .Items.Add(Trim(strsql))
                    strsql = "" : strsql = IIf(MainForm.RSS("add2") & "" = "", "", MainForm.RSS("add2"))
                    If Trim(strsql) <> "" Then .Items.Add(Trim(strsql))
                    strsql = "" : strsql = IIf(MainForm.RSS("add3") & "" = "", "", MainForm.RSS("add3"))
                    If Trim(strsql) <> "" Then .Items.Add(Trim(strsql))
                    strsql = "" : strsql = IIf(MainForm.RSS("area") & "" = "", "", MainForm.RSS("area"))
                    If Trim(strsql) <> "" Then .Items.Add(Trim(strsql))
                    ' City and pincode share one line, joined by three spaces; Trim drops the
                    ' spaces when one part is missing, and the line is skipped when both are
                    ' missing.
                    strsql = "" : strsql = IIf(MainForm.RSS("city") & "" = "", "", MainForm.RSS("city")) & "   " & IIf(MainForm.RSS("pincode") & "" = "", "", MainForm.RSS("pincode"))
                    If Trim(strsql) <> "" Then .Items.Add(Trim(strsql))
                    strsql = "" : strsql = IIf(MainForm.RSS("phone") & "" = "", "", MainForm.RSS("phone"))
                    If Trim(strsql) <> "" Then .Items.Add(Trim(strsql))
                    strsql = "" : strsql = IIf(MainForm.RSS("cell") & "" = "", "", MainForm.RSS("cell"))
                    If Trim(strsql) <> "" Then .Items.Add(Trim(strsql))
                    strsql = "" : strsql = IIf(MainForm.RSS("PanNo") & "" = "", "", MainForm.RSS("PanNo"))
                    If Trim(strsql) <> "" Then .Items.Add(Trim(strsql))
                    strsql = "" : strsql = IIf(MainForm.RSS("TinNo") & "" = "", "", MainForm.RSS("TinNo"))
                    If Trim(strsql) <> "" Then .Items.Add(Trim(strsql))
                    ' R counts the customer rows read; it is used after the loop to tell a valid
                    ' key from an invalid one.
                    R = R + 1
                Loop
                MainForm.RSS.Close()
                ' MainCon is closed here, after its reader, so the next selection finds it closed.
                MainCon.Close()
                ' No matching customer leaves the list empty and shows the message; the key was
                ' non-zero, so the earlier guard did not catch it.
                If R = 0 Then MsgBox("Party Name Invalid")
            End With
        End With
    End Sub

    ''' <summary>
    ''' Enter moves focus along a fixed chain of fields; DtpRoadTax leads to the reminder date and
    ''' then to the road tax amount.
    ''' </summary>
    Private Sub DtpRoadTax_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles DtpRoadTax.KeyDown
        If e.KeyCode = Keys.Enter Then DtpRoadTaxRemainder.Focus()
    End Sub

    Private Sub DtpRoadTaxRemainder_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles DtpRoadTaxRemainder.KeyDown
        If e.KeyCode = Keys.Enter Then TxtRoadTaxAmt.Focus()
    End Sub

    Private Sub TxtFcAmt_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtFcAmt.Enter
        ' BackColorSk is called with 1 on entry and with 0 in the matching Leave handler.
        Call BackColorSk(sender, 1)
    End Sub

    Private Sub TxtFcAmt_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtFcAmt.KeyDown
        If e.KeyCode = Keys.Enter Then
            DtpPermitDate.Focus()
        End If
    End Sub

    Private Sub TxtPermitAmt_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtPermitAmt.Enter
        Call BackColorSk(sender, 1)
    End Sub

    Private Sub TxtPermitAmt_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtPermitAmt.KeyDown
        If e.KeyCode = Keys.Enter Then
            CmbFinancier.Focus()
        End If
    End Sub

    Private Sub TxtIntAmt_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtIntAmt.Enter
        Call BackColorSk(sender, 1)
    End Sub

    Private Sub TxtIntAmt_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtIntAmt.KeyDown
        If e.KeyCode = Keys.Enter Then
            ' Total finance is the interest plus the finance amount, each read with Val, so
            ' non-numeric text counts as 0; 1500 interest and 10000 finance give 11500.
            TxtTotalFinance.Text = Val(TxtIntAmt.Text) + Val(TxtFinAmount.Text)
            TxtTotalFinance.Focus()
        End If
    End Sub

    Private Sub CboPlace_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboPlace.Leave
        Call BackColorSk(sender, 0)
    End Sub

    Private Sub CboPlace_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboPlace.SelectedIndexChanged

    End Sub

    Private Sub TxtFinInterest_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtFinInterest.Leave
        Call BackColorSk(sender, 0)
    End Sub

    Private Sub TxtFinInterest_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtFinInterest.TextChanged

    End Sub

    Private Sub TxtRatePerHrs_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtRatePerHrs.Enter
        Call BackColorSk(sender, 1)
    End Sub

    Private Sub TxtRatePerHrs_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtRatePerHrs.KeyDown
        If e.KeyCode = Keys.Enter Then
            TxtEngineNo.Focus()
        End If
    End Sub

    Private Sub TxtRatePerHrs_Leave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtRatePerHrs.Leave
        Call BackColorSk(sender, 0)
    End Sub

    Private Sub TxtRatePerHrs_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtRatePerHrs.TextChanged

    End Sub

    Private Sub TxtModel_Leave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtModel.Leave
        Call BackColorSk(sender, 0)
    End Sub

    Private Sub TxtModel_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtModel.TextChanged

    End Sub

    Private Sub TxtBillRatePerHrs_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtBillRatePerHrs.Enter
        Call BackColorSk(sender, 1)
    End Sub

    Private Sub TxtBillRatePerHrs_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtBillRatePerHrs.KeyDown
        If e.KeyCode = Keys.Enter Then
            TxtDepAmt.Focus()
        End If
    End Sub

    Private Sub TxtBillRatePerHrs_Leave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtBillRatePerHrs.Leave
        Call BackColorSk(sender, 0)
    End Sub

    Private Sub TxtChasisNo_Leave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtChasisNo.Leave
        Call BackColorSk(sender, 0)
    End Sub

    Private Sub TxtDue_Leave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtDue.Leave
        Call BackColorSk(sender, 0)
    End Sub

    Private Sub TxtEmail_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtEmail.Enter
        Call BackColorSk(sender, 1)
    End Sub

    Private Sub TxtEmail_Leave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtEmail.Leave
        Call BackColorSk(sender, 0)
    End Sub

    Private Sub TxtEngineNo_Leave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtEngineNo.Leave
        Call BackColorSk(sender, 0)
    End Sub

    Private Sub TxtFcAmt_Leave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtFcAmt.Leave
        Call BackColorSk(sender, 0)
    End Sub

    Private Sub TxtFinAmount_Leave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtFinAmount.Leave
        Call BackColorSk(sender, 0)
    End Sub

    Private Sub TxtFirstDue_Leave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtFirstDue.Leave
        Call BackColorSk(sender, 0)
    End Sub

    Private Sub TxtInsAmount_Leave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtInsAmount.Leave
        Call BackColorSk(sender, 0)
    End Sub

    Private Sub TxtIntAmt_Leave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtIntAmt.Leave
        Call BackColorSk(sender, 0)
    End Sub

    Private Sub TxtKeyNo_Leave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtKeyNo.Leave
        Call BackColorSk(sender, 0)
    End Sub

    Private Sub TxtPermitAmt_Leave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtPermitAmt.Leave
        Call BackColorSk(sender, 0)
    End Sub

    Private Sub TxtPhone_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtPhone.Enter
        Call BackColorSk(sender, 1)
    End Sub

    Private Sub TxtPhone_Leave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtPhone.Leave
        Call BackColorSk(sender, 0)
    End Sub

    Private Sub TxtPictPath_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtPictPath.Enter
        Call BackColorSk(sender, 1)
    End Sub

    Private Sub TxtPictPath_Leave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtPictPath.Leave
        Call BackColorSk(sender, 0)
    End Sub

    Private Sub TxtRoadTaxAmt_Leave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtRoadTaxAmt.Leave
        Call BackColorSk(sender, 0)
    End Sub

    Private Sub TxtVehCode_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtVehCode.Enter
        Call BackColorSk(sender, 1)
    End Sub

    Private Sub TxtVehCode_Leave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtVehCode.Leave
        Call BackColorSk(sender, 0)
    End Sub

    Private Sub LstAdd_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles LstAdd.KeyDown
        With LstAdd
            ' Delete removes only the first selected item, even when several are selected.
            If e.KeyCode = Keys.Delete And .SelectedItems.Count > 0 Then .SelectedItems.Item(0).Remove()
        End With
    End Sub

    Private Sub LstAdd_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles LstAdd.SelectedIndexChanged

    End Sub

    Private Sub TxtKeyNo_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtKeyNo.TextChanged

    End Sub

    Private Sub TxtEngineNo_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtEngineNo.TextChanged

    End Sub

    Private Sub TxtChasisNo_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtChasisNo.TextChanged

    End Sub

    Private Sub TxtBillRatePerHrs_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtBillRatePerHrs.TextChanged

    End Sub

    Private Sub TxtDepAmt_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtDepAmt.Enter
        Call BackColorSk(sender, 1)
    End Sub

    Private Sub TxtDepAmt_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtDepAmt.KeyDown
        If e.KeyCode = Keys.Enter Then
            cmbOwner.Focus()
        End If
    End Sub

    Private Sub TxtDepAmt_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtDepAmt.Leave
        Call BackColorSk(sender, 0)
    End Sub

    ''' <summary>
    ''' Draws one page for each call; PagNo goes up by one for each page, and Currow gives the first
    ''' grid row of this page, so it must already hold the starting row before printing begins.
    ''' </summary>
    Private Sub SKPrint_PrintPage(ByVal sender As Object, ByVal e As System.Drawing.Printing.PrintPageEventArgs) Handles SKPrint.PrintPage
        SKPageSetup(e.Graphics)
        PagNo = PagNo + 1
        Dim R As Integer, i As Integer, strPrint As String, strUL As String
        With DataProduct
            i = 0
            ' Rows are placed 20 units apart, so i is the line index on the page, starting with
            ' the title at 0.
            e.Graphics.DrawString(Space(45) & "VEHICLE DETAILS REPORT", CboActive.Font, Brushes.Black, 0, (i) * 20)
            i = i + 1
            strPrint = "" : strUL = ""
            ' LSet pads or cuts each value to a fixed width, and single spaces separate the
            ' columns, so the header and data lines line up: 10, 20, 30 and 30 characters.
            strPrint = strPrint & LSet("Rno", 10)
            strPrint = strPrint & Space(1) & LSet("Vehicle No", 20)
            strPrint = strPrint & Space(1) & LSet("VehicleName", 30)
            strPrint = strPrint & Space(1) & LSet("CategoryName", 30)
            strUL = "---------------------------------------------------------------------------------------------"
            e.Graphics.DrawString(strUL, Label32.Font, Brushes.Black, 0, (i) * 20)
            i = i + 1
            e.Graphics.DrawString(strPrint, Label32.Font, Brushes.Black, 0, (i) * 20)
            i = i + 1
            e.Graphics.DrawString(strUL, Label32.Font, Brushes.Black, 0, (i) * 20)
            i = i + 1
            ' The loop stops at RowCount - 2, so the last row of the grid is never printed.
            For R = Currow To .RowCount - 2
                strPrint = ""
                ' The serial number is R + 1 from the grid index, so numbering goes on across
                ' pages instead of restarting.
                strPrint = strPrint & LSet(R + 1, 10)
                strPrint = strPrint & Space(1) & LSet(Trim(.Item("VehicleNo", R).Value & ""), 20)
                strPrint = strPrint & Space(1) & LSet(Trim(.Item("VehicleName", R).Value & ""), 30)
                strPrint = strPrint & Space(1) & LSet(Trim(.Item("CategoryName", R).Value & ""), 30)

                e.Graphics.DrawString(strPrint, Label32.Font, Brushes.Black, 0, (i) * 20)
                i = i + 1
                If i > 52 Then
                    e.Graphics.DrawString(strUL, Label32.Font, Brushes.Black, 0, (i) * 20)
                    i = i + 1
                    Currow = R + 1
                    e.HasMorePages = True
                    Return
                End If

            Next R
            ' Reached once all rows are printed; the final rule closes the table and HasMorePages
            ' is set to False to end the print job.
            strPrint = ""
            e.Graphics.DrawString(strUL, Label32.Font, Brushes.Black, 0, (i) * 20)
            e.HasMorePages = False
            Return
        End With
    End Sub

    ''' <summary>
    ''' Like the other entry handlers, this calls BackColorSk with 1 when the category box gains
    ''' focus.
    ''' </summary>
    Private Sub CboCategoryV_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CboCategoryV.Enter
        Call BackColorSk(sender, 1)
    End Sub


End Class
