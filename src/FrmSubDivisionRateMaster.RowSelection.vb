' Moves subdivision rate values between grids, text boxes and the product and division pickers.
' Entering a row of DataView or DataGridView1 copies its seven rate values into TxtMRP through
' TxtWholeSaleRate5, taking the Amt or the Per columns according to CboType. Pressing Enter on
' CheckWOFix builds a product query from the checked divisions, the department code and the
' checkbox state, then refills CboProduct. CmdView_Click loads SubRateMaster into DataView, and
' its plain-named columns are the ones the row handlers read. SelectionChanged moves the current
' cell using the shared EnterValue, currentColumn and currentRow fields, and CboType should be set
' before rows are entered or the list is viewed.
Partial Public Class FrmSubDivisionRateMaster
    Inherits System.Windows.Forms.Form

    Private Sub DataView_RowEnter(sender As Object, e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DataView.RowEnter
        ' The last row index is never read, so entering it leaves the text boxes unchanged.
        If (e.RowIndex = DataView.Rows.Count - 1) Then Exit Sub

        With DataView

            ' The match is trimmed and case-insensitive, so " amount " also picks the Amt columns;
            ' any other text, including empty, reads the Per columns.
            If UCase(Trim(CboType.Text)) = "AMOUNT" Then

                ' Concatenating with "" turns a DBNull or Nothing cell into an empty string before
                ' Trim, so a null rate clears its box instead of throwing.
                TxtMRP.Text = Trim(.Item("MRPAmt", e.RowIndex).Value & "")
                TxtSalRate.Text = Trim(.Item("SalRateAmt", e.RowIndex).Value & "")
                TxtWholeSaleRate1.Text = Trim(.Item("WholeSale1Amt", e.RowIndex).Value & "")
                TxtWholeSaleRate2.Text = Trim(.Item("WholeSale2Amt", e.RowIndex).Value & "")
                TxtWholeSaleRate3.Text = Trim(.Item("WholeSale3Amt", e.RowIndex).Value & "")
                TxtWholeSaleRate4.Text = Trim(.Item("WholeSale4Amt", e.RowIndex).Value & "")
                TxtWholeSaleRate5.Text = Trim(.Item("WholeSale5Amt", e.RowIndex).Value & "")

            Else

                ' These names match the plain aliases at the end of CmdView_Click's query, such as
                ' MrpPer MRPPer, not its bracketed display headers.
                TxtMRP.Text = Trim(.Item("MRPPer", e.RowIndex).Value & "")
                TxtSalRate.Text = Trim(.Item("SalRatePer", e.RowIndex).Value & "")
                TxtWholeSaleRate1.Text = Trim(.Item("WholeSale1Per", e.RowIndex).Value & "")
                TxtWholeSaleRate2.Text = Trim(.Item("WholeSale2Per", e.RowIndex).Value & "")
                TxtWholeSaleRate3.Text = Trim(.Item("WholeSale3Per", e.RowIndex).Value & "")
                TxtWholeSaleRate4.Text = Trim(.Item("WholeSale4Per", e.RowIndex).Value & "")
                TxtWholeSaleRate5.Text = Trim(.Item("WholeSale5Per", e.RowIndex).Value & "")

            End If

        End With
    End Sub
    Private Sub DataView_SelectionChanged(sender As Object, e As System.EventArgs) Handles DataView.SelectionChanged
        If EnterValue = True Then
            ' Skips hidden columns, for example the Per columns when CboType is AMOUNT, so the
            ' target cell is always a visible column.
            While DataView.Columns(currentColumn).Visible = False
                currentColumn = currentColumn + 1
            End While

            ' In CmdView's layout, index 23 is Active, the first column after the rate pairs, so
            ' moving past the last rate column wraps back to column 3 on the same row.
            If currentColumn < 23 Then
                DataView.CurrentCell = DataView.Item(currentColumn, currentRow)
            Else
                DataView.CurrentCell = DataView.Item(3, currentRow)
            End If
            ' Clearing the flag makes the reposition happen once for each time EnterValue is set.
            EnterValue = False
        End If
    End Sub

    Private Sub CboProduct_SelectedIndexChanged(sender As System.Object, e As System.EventArgs) Handles CboProduct.SelectedIndexChanged


    End Sub

    Private Sub DataView_CellContentClick(sender As System.Object, e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DataView.CellContentClick

    End Sub

    Private Sub DataGridView1_KeyDown(sender As System.Object, e As System.Windows.Forms.KeyEventArgs) Handles DataGridView1.KeyDown
        ' Setting Handled stops the grid's default Enter move to the next row and sends the user
        ' straight to the first rate box.
        If e.KeyCode = Keys.Enter Then
            TxtMRP.Focus()
            e.Handled = True
        End If
    End Sub

    Private Sub DataGridView1_RowEnter(sender As Object, e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DataGridView1.RowEnter

        ' Same copying as DataView_RowEnter, applied to DataGridView1.
        If (e.RowIndex = DataGridView1.Rows.Count - 1) Then Exit Sub

        With DataGridView1

            If UCase(Trim(CboType.Text)) = "AMOUNT" Then

                TxtMRP.Text = Trim(.Item("MRPAMT", e.RowIndex).Value & "")
                TxtSalRate.Text = Trim(.Item("SalRateAmt", e.RowIndex).Value & "")
                TxtWholeSaleRate1.Text = Trim(.Item("WholeSale1Amt", e.RowIndex).Value & "")
                TxtWholeSaleRate2.Text = Trim(.Item("WholeSale2Amt", e.RowIndex).Value & "")
                TxtWholeSaleRate3.Text = Trim(.Item("WholeSale3Amt", e.RowIndex).Value & "")
                TxtWholeSaleRate4.Text = Trim(.Item("WholeSale4Amt", e.RowIndex).Value & "")
                TxtWholeSaleRate5.Text = Trim(.Item("WholeSale5Amt", e.RowIndex).Value & "")

            Else

                TxtMRP.Text = Trim(.Item("MrpPer", e.RowIndex).Value & "")
                TxtSalRate.Text = Trim(.Item("SalRatePer", e.RowIndex).Value & "")
                TxtWholeSaleRate1.Text = Trim(.Item("WholeSale1Per", e.RowIndex).Value & "")
                TxtWholeSaleRate2.Text = Trim(.Item("WholeSale2Per", e.RowIndex).Value & "")
                TxtWholeSaleRate3.Text = Trim(.Item("WholeSale3Per", e.RowIndex).Value & "")
                TxtWholeSaleRate4.Text = Trim(.Item("WholeSale4Per", e.RowIndex).Value & "")
                TxtWholeSaleRate5.Text = Trim(.Item("WholeSale5Per", e.RowIndex).Value & "")

            End If

        End With

    End Sub


    Private Sub TxtWholeSaleRate5_TextChanged(sender As System.Object, e As System.EventArgs) Handles TxtWholeSaleRate5.TextChanged

    End Sub

    Private Sub CboType_SelectedIndexChanged(sender As System.Object, e As System.EventArgs) Handles CboType.SelectedIndexChanged

    End Sub

    Private Sub TxtMRP_TextChanged(sender As System.Object, e As System.EventArgs) Handles TxtMRP.TextChanged

    End Sub

    Private Sub DataGridView1_CellContentClick(sender As System.Object, e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DataGridView1.CellContentClick

    End Sub

    Private Sub CboDepartment_SelectedIndexChanged(sender As System.Object, e As System.EventArgs) Handles CboDepartment.SelectedIndexChanged

    End Sub

    Private Sub CboDivision_SelectedIndexChanged(sender As System.Object, e As System.EventArgs) Handles CboDivision.SelectedIndexChanged

    End Sub

    Private Sub CheckWOFix_KeyDown(sender As System.Object, e As System.Windows.Forms.KeyEventArgs) Handles CheckWOFix.KeyDown
        Dim I As Integer, Div As String
        If e.KeyCode = Keys.Enter Then
            ' At least one division must be checked, or no product list is built.
            If CboDivision.CheckedItems.Count = 0 Then MsgBox("Invalid Division Selection") : Exit Sub
            ' A checked first item means no division filter is applied, so only the department
            ' filter below can narrow the list.
            If CboDivision.Items(0).Checked = True Then
                ' The department code is the text after the backquote, for example "Grocery`12"
                ' gives InStr 8 and Mid from 9, so Val is 12. Text without a backquote parses to
                ' 0, and then no department filter is added.
                If Val(Trim(Mid(CboDepartment.Text, InStr(Trim(CboDepartment.Text), "`") + 1))) > 0 Then
                    ' With CheckWOFix checked, products that already have a SubRateMaster row that
                    ' is neither deleted (de='Y') nor inactive are left out.
                    CboProduct = conset.FillListView(CboProduct, 517, "select ProName Name,ProCode Code from Product where isnull(Active,'')<>'N' " & IIf(CheckWOFix.Checked = True, " and Procode not in(select distinct procode from SubRateMaster WITH (NOLOCK) where isnull(de,'')<>'Y' and isnull(active,'')<>'N') ", "") & " and procode in(select distinct procode from subproduct where pdepartmentcode=" & Val(Trim(Mid(CboDepartment.Text, InStr(Trim(CboDepartment.Text), "`") + 1))) & ") order by ProName", conset.MainCon, "ALL")
                Else
                    CboProduct = conset.FillListView(CboProduct, 517, "select ProName Name,ProCode Code from Product where isnull(Active,'')<>'N'  " & IIf(CheckWOFix.Checked = True, " and Procode not in(select distinct procode from SubRateMaster WITH (NOLOCK) where isnull(de,'')<>'Y' and isnull(active,'')<>'N') ", "") & " order by ProName", conset.MainCon, "ALL")
                End If
            Else
                Div = ""
                With CboDivision
                    ' Starts at 1 because item 0 was handled above as the no-filter choice.
                    For I = 1 To .Items.Count - 1
                        If .Items(I).Checked = True Then
                            If Trim(Div) <> "" Then Div = Div & ","
                            ' Each checked division adds its code from after the backquote, so
                            ' checking "North`3" and "South`7" gives Div = "3,7".
                            Div = Div & Val(Trim(Mid(Trim(.Items(I).Text), InStr(Trim(.Items(I).Text), "`") + 1)))
                        End If
                    Next
                End With
                ' The code list becomes an IN filter on active Subproduct rows; the department
                ' filter is then appended with AND, so both must match.
                If Trim(Div) <> "" Then Div = " and procode in(select distinct procode from Subproduct where isnull(active,'')<>'N' and divisioncode in(" & Trim(Div) & "))"
                If Val(Trim(Mid(CboDepartment.Text, InStr(Trim(CboDepartment.Text), "`") + 1))) > 0 Then Div = Div & "  and procode in(select distinct procode from subproduct where pdepartmentcode=" & Val(Trim(Mid(CboDepartment.Text, InStr(Trim(CboDepartment.Text), "`") + 1))) & ") "
                CboProduct = conset.FillListView(CboProduct, 517, "select ProName Name,ProCode Code from Product where isnull(Active,'')<>'N'  " & IIf(CheckWOFix.Checked = True, " and Procode not in(select distinct procode from SubRateMaster WITH (NOLOCK) where isnull(de,'')<>'Y' and isnull(active,'')<>'N') ", "") & " " & Div & " order by ProName", conset.MainCon, "ALL")
            End If
            ' Focus moves to the refilled list so the user can pick products right away.
            CboProduct.Focus()
        End If
    End Sub

    ''' <summary>The division list that CheckWOFix's product pick reads (the form had no Load to fill it).</summary>
    Private Sub FrmSubDivisionRateMaster_Load(sender As Object, e As System.EventArgs) Handles Me.Load
        ' CheckWOFix_KeyDown reads each checked division's code from the item text after a
        ' backquote.
        CboDivision = conset.FillListView(CboDivision, 517, "select Division Name,DivisionCode Code from Division order by Division", conset.MainCon, "ALL")
        ' Only the exact text AMOUNT, ignoring case and spaces, selects Amt columns in the row
        ' handlers and in CmdView_Click; PERCENTAGE selects the Per columns.
        CboType.Items.AddRange(New Object() {"AMOUNT", "PERCENTAGE"})
    End Sub

    ''' <summary>The rate rows in SubRateMaster (the list that DataView's F1 edit and Delete act on; its loader was missing).</summary>
    Private Sub CmdView_Click(sender As System.Object, e As System.EventArgs) Handles CmdView.Click
        ' Only rows that are not deleted and not inactive are listed, and each name is looked up
        ' by a correlated Top 1 subquery. The columns are arranged so that indexes 3 to 22 match
        ' the layout that SelectionChanged and the visibility loop below expect.
        Dim Ad As New SqlClient.SqlDataAdapter("select (Select Top 1 ProName from Product WITH (NOLOCK) where ProCode=S.ProCode) ItemName,ProCode,Rno rno,PerAmt,UpStaff,Updated,Uptime,Edistaff,Edidated," & _
            "MrpPer [MRP %],MrpAmt [MRP AMT],SalRatePer [SAL %],SalRateAmt [SAL AMT],WholeSale1Per [CASH %],WholeSale1Amt [CASH AMT],WholeSale2Per [CREDIT %],WholeSale2Amt [CREDIT AMT]," & _
            "WholeSale3Per [FUNC %],WholeSale3Amt [FUNC AMT],WholeSale4Per [Staff %],WholeSale4Amt [Staff AMT],WholeSale5Per [Commission %],WholeSale5Amt [Commission AMT],Active," & _
            "MrpPer MRPPer,MrpAmt MRPAmt,SalRatePer,SalRateAmt,WholeSale1Per,WholeSale1Amt,WholeSale2Per,WholeSale2Amt,WholeSale3Per,WholeSale3Amt,WholeSale4Per,WholeSale4Amt,WholeSale5Per,WholeSale5Amt " & _
            "from SubRateMaster S WITH (NOLOCK) where isnull(de,'')<>'Y' and isnull(active,'')<>'N' order by ItemName", MainStr)
        Dim Dt As New DataTable
        Ad.Fill(Dt)
        With DataView
            ' Clearing the source first rebinds the grid to the newly filled table, so each click
            ' shows a fresh snapshot.
            .DataSource = Nothing
            .DataSource = Dt
            ' % or AMT columns by CboType, as the product grid shows them; codes and the plain-named copies stay hidden.
            For I As Integer = 1 To .Columns.Count - 1
                ' For example, with AMOUNT, I=10 (MRP AMT) gives True=True and is shown, while I=9
                ' (MRP %) gives False=True and is hidden. Column 0 (ItemName) is not touched, and
                ' every column from 23 on is hidden.
                .Columns(I).Visible = (I >= 3 And I <= 8) Or (I >= 9 And I <= 22 And ((I Mod 2 = 0) = (UCase(Trim(CboType.Text)) = "AMOUNT")))
            Next
            ViewDate = True
            .Visible = True
            .BringToFront()
            .Focus()
        End With
    End Sub
End Class
