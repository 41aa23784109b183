' Loads the active, non-deleted rate records for the products ticked in CboProduct into
' DataGridView1 when Enter is pressed in CboType. It then lays out the grid so that either the
' percentage columns or the amount columns show, depending on whether the type text is "AMOUNT".
' The other handlers move focus from TxtMRP through the wholesale rate boxes on Enter, and call
' BackColorSk with 1 on entering a box and 0 on leaving CboType. The load reads the shared MainStr
' and Node_Id and sets the shared flags EnterValue and ViewDate.
Imports System.Data.SqlClient
Partial Public Class FrmSubDivisionRateMaster
    Inherits System.Windows.Forms.Form

    Private Sub CboType_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CboType.KeyDown
        If e.KeyCode = Keys.Enter Then
            ' A blank or whitespace-only type is rejected, and focus stays on CboType.
            If Trim(CboType.Text) = "" Then
                MsgBox("Invalid Type")
                CboType.Focus()
                Exit Sub
            End If
            Dim CN          As New SqlClient.SqlConnection
            Dim DS          As System.Data.DataSet
            
            CN.ConnectionString = MainStr
            CN.Open()
            ' The Finally disposes the connection on every exit from this block, including the
            ' early Exit Sub when CboProduct has no items.
            Try
            Dim STR As String
            Dim I As Integer
            Dim CodeIn As String
            ' CodeIn collects placeholder names and Codes collects their values; each placeholder
            ' is named from Codes.Count just before the Add, so @P0 pairs with Codes(0).
            Dim Codes As New List(Of String)
            CodeIn = ""
            ' Both flags are set on every load that passes the type check, even one that ends
            ' early because the product list is empty.
            EnterValue = False
            ViewDate = True

            ' With no product items the query never runs, and focus moves to CboDepartment.
            If CboProduct.Items.Count > 0 Then
                ' Item 0 acts as the "all" entry: when it is ticked, every item from index 1 on is
                ' included whatever its own check state.
                If CboProduct.Items(0).Checked = True Then
                    With CboProduct
                        For I = 1 To .Items.Count - 1
                            If Trim(CodeIn) <> "" Then CodeIn = CodeIn & ","
                            CodeIn = CodeIn & "@P" & Codes.Count
                            ' The code is the trimmed text after the first backtick; for "ABC`101"
                            ' InStr gives 4, so Mid starts at 5 and yields "101". With no backtick
                            ' InStr gives 0 and the whole text is used.
                            Codes.Add(Trim(Mid(Trim(.Items(I).Text), InStr(Trim(.Items(I).Text), "`") + 1)))
                        Next I
                        ' Three items give " and ProCode in(@P0,@P1,@P2)"; with only item 0
                        ' present CodeIn stays empty and no product filter is applied.
                        If Trim(CodeIn) <> "" Then CodeIn = "  and ProCode in(" & Trim(CodeIn) & ")"
                    End With
                Else
                    With CboProduct
                        For I = 1 To .Items.Count - 1
                            If .Items(I).Checked = True Then
                                If Trim(CodeIn) <> "" Then CodeIn = CodeIn & ","
                                CodeIn = CodeIn & "@P" & Codes.Count
                                Codes.Add(Trim(Mid(Trim(.Items(I).Text), InStr(Trim(.Items(I).Text), "`") + 1)))
                            End If
                        Next I
                        ' If no item is ticked, CodeIn stays empty and every active rate row
                        ' loads.
                        If Trim(CodeIn) <> "" Then CodeIn = "  and ProCode in(" & Trim(CodeIn) & ")"
                    End With
                End If
                ' Null de and active values count as empty, so only rows with de 'Y' or active 'N'
                ' are dropped. The grid code below addresses columns by position (ItemName 0
                ' through Rno 26, TAGED 27, then the repeated raw fields from 28), so any change
                ' to this select list shifts those indexes.
                STR = "select (Select Top 1 SubProName from SubProduct WITH (NOLOCK) where subcode=S.subcode) ItemName,PurRate,Mrp,SalRate,WholeSale1 Cash,WholeSale2 Credit,WholeSale3 Func,WholeSale4 Staff,WholeSale5 Commission,MrpPer [MRP %],MRPAMT [MRP AMT],SalRatePer [SAL %],SalRateAmt [SAL AMT],WholeSale1Per [CASH %],WholeSale1Amt [CASH AMT],WholeSale2Per [CREDIT %],WholeSale2Amt [CREDIT AMT],WholeSale3Per [FUNC %],WholeSale3Amt [FUNC AMT],WholeSale4Per [Staff %],WholeSale4Amt [Staff AMT],WholeSale5Per [Commission %],WholeSale5Amt [Commission AMT],Active,EanCode,SubCode,Rno,(Select Top 1 TAGED from SubProduct WITH (NOLOCK) where subcode=S.subcode) TAGED,SalRate SRate,MrpPer,MRPAMT,SalRatePer,SalRateAmt,WholeSale1Per,WholeSale1Amt,WholeSale2Per,WholeSale2Amt,WholeSale3Per,WholeSale3Amt,WholeSale4Per,WholeSale4Amt,WholeSale5Per,WholeSale5Amt,PerAmt from RateMaster S  WITH (NOLOCK) where isnull(de,'')<>'Y' and isnull(active,'')<>'N' " + CodeIn + " Order by ItemName "
            Else
                CboDepartment.Focus()
                Exit Sub
            End If
            Dim CMD As New SqlClient.SqlDataAdapter(STR, CN)
            ' Values are bound as parameters rather than pasted into the SQL text, matching the
            ' placeholders built above.
            For I = 0 To Codes.Count - 1
                CMD.SelectCommand.Parameters.AddWithValue("@P" & I, Codes(I))
            Next I
            DS = New System.Data.DataSet
            ' The table name carries Node_Id, and the same name is used to bind the grid below.
            CMD.Fill(DS, "SKSuperRateSpecialView11" & Node_Id)
            With DataGridView1
                .RowsDefaultCellStyle.BackColor = Color.PowderBlue
                .AlternatingRowsDefaultCellStyle.BackColor = Color.Beige
                ' Clearing DataSource before rebinding makes the grid rebuild its columns from the
                ' new table.
                .DataSource = Nothing
                .DataSource = DS.Tables("SKSuperRateSpecialView11" & Node_Id)
                .Visible = True
                .Refresh()
                .Columns(0).Width = 300
                .Columns(1).Width = 60
                .Columns(2).Width = 60
                .Columns(3).Width = 60
                .Columns(4).Visible = False
                .Columns(5).Visible = False
                .Columns(6).Visible = False
                .Columns(7).Visible = False
                .Columns(8).Visible = False
                ' For any type other than exactly "AMOUNT", the % columns (odd indexes 9 to 21)
                ' show and the AMT columns (even 10 to 22) are hidden; the AMOUNT branch reverses
                ' this. Both branches show Active, EanCode and SubCode (23 to 25) and hide Rno and
                ' TAGED.
                If CboType.Text <> "AMOUNT" Then
                    .Columns(9).Width = 60
                    .Columns(10).Visible = False
                    .Columns(11).Width = 60
                    .Columns(12).Visible = False
                    .Columns(13).Width = 60
                    .Columns(14).Visible = False
                    .Columns(15).Width = 60
                    .Columns(16).Visible = False
                    .Columns(17).Width = 60
                    .Columns(18).Visible = False
                    .Columns(19).Width = 60
                    .Columns(20).Visible = False
                    .Columns(21).Width = 60
                    .Columns(22).Visible = False
                    .Columns(23).Width = 60
                    .Columns(24).Width = 60
                    .Columns(25).Width = 60
                    .Columns(26).Visible = False
                    .Columns(27).Visible = False
                Else
                    .Columns(9).Visible = False
                    .Columns(10).Width = 60
                    .Columns(11).Visible = False
                    .Columns(12).Width = 60
                    .Columns(13).Visible = False
                    .Columns(14).Width = 60
                    .Columns(15).Visible = False
                    .Columns(16).Width = 60
                    .Columns(17).Visible = False
                    .Columns(18).Width = 60
                    .Columns(19).Visible = False
                    .Columns(20).Width = 60
                    .Columns(21).Visible = False
                    .Columns(22).Width = 60
                    .Columns(23).Visible = False
                    .Columns(24).Width = 60
                    .Columns(25).Width = 60
                    .Columns(26).Visible = False
                    .Columns(27).Visible = False
                End If
                ' Columns 28 to 42 stay in the bound table but are hidden from view.
                .Columns(28).Visible = False
                .Columns(29).Visible = False
                .Columns(30).Visible = False
                .Columns(31).Visible = False
                .Columns(32).Visible = False
                .Columns(33).Visible = False
                .Columns(34).Visible = False
                .Columns(35).Visible = False
                .Columns(36).Visible = False
                .Columns(37).Visible = False
                .Columns(38).Visible = False
                .Columns(39).Visible = False
                .Columns(40).Visible = False
                .Columns(41).Visible = False
                .Columns(42).Visible = False
                ' Freezing the name and first three rate columns keeps them in view while the wide
                ' rate list scrolls sideways.
                .Columns(0).Frozen = True
                .Columns(1).Frozen = True
                .Columns(2).Frozen = True
                .Columns(3).Frozen = True
                ' Item(3, 0) is column 3 (SalRate) of the first row, so editing starts at the sale
                ' rate.
                .CurrentCell = .Item(3, 0)
                .Focus()
            End With
            Finally
                CN.Dispose()
            End Try
        End If
    End Sub

    Private Sub CboType_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboType.Leave
        ' BackColorSk is called with 0 when leaving CboType and with 1 when entering each rate
        ' box.
        BackColorSk((sender), 0)
    End Sub

    Private Sub TxtMRP_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtMRP.Enter
        BackColorSk((sender), 1)
    End Sub

    Private Sub TxtMRP_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtMRP.KeyDown
        If e.KeyCode = Keys.Enter Then
            ' Enter moves along the chain MRP, sale rate, then wholesale rates 1 to 5, in that
            ' order.
            TxtSalRate.Focus()
        End If
    End Sub

    Private Sub TxtSalRate_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtSalRate.Enter
        BackColorSk((sender), 1)
    End Sub


    Private Sub TxtSalRate_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtSalRate.KeyDown
        If e.KeyCode = Keys.Enter Then
            TxtWholeSaleRate1.Focus()
        End If
    End Sub

    Private Sub TxtWholeSaleRate1_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtWholeSaleRate1.Enter
        BackColorSk((sender), 1)
    End Sub


    Private Sub TxtWholeSaleRate1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtWholeSaleRate1.KeyDown
        If e.KeyCode = Keys.Enter Then
            TxtWholeSaleRate2.Focus()
        End If
    End Sub

    Private Sub TxtWholeSaleRate2_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtWholeSaleRate2.Enter
        BackColorSk((sender), 1)
    End Sub


    Private Sub TxtWholeSaleRate2_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtWholeSaleRate2.KeyDown
        If e.KeyCode = Keys.Enter Then
            TxtWholeSaleRate3.Focus()
        End If
    End Sub


    Private Sub TxtWholeSaleRate3_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtWholeSaleRate3.Enter
        BackColorSk((sender), 1)
    End Sub


    Private Sub TxtWholeSaleRate3_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtWholeSaleRate3.KeyDown
        If e.KeyCode = Keys.Enter Then
            TxtWholeSaleRate4.Focus()
        End If
    End Sub

    Private Sub TxtWholeSaleRate4_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtWholeSaleRate4.Enter
        BackColorSk((sender), 1)
    End Sub

    Private Sub TxtWholeSaleRate4_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtWholeSaleRate4.KeyDown
        If e.KeyCode = Keys.Enter Then
            TxtWholeSaleRate5.Focus()
        End If
    End Sub

    Private Sub TxtWholeSaleRate5_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtWholeSaleRate5.Enter
        ' TxtWholeSaleRate5 is the last box in the chain; it gets the entry highlight, and no
        ' handler here moves focus on from it.
        BackColorSk((sender), 1)
    End Sub

End Class
