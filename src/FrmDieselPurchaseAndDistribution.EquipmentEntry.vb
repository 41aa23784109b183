' Handles keyboard-driven entry of a diesel purchase and its split across equipment. Pressing
' Enter moves focus from field to field, checking each value on the way: party to bill number,
' then quantity to rate to remarks to equipment to distributed litres to hours. F1 (key 112)
' reloads the party or equipment list. Combo text is read as "name`code", with the numeric code
' after the backtick. Enter on hours appends a grid row to MsfReport, calc totals its litres, and
' CmdSave_Click compares that total with the purchase quantity before calling Save.
Imports System.Data.SqlClient

Partial Public Class FrmDieselPurchaseAndDistribution
    Inherits System.Windows.Forms.Form

    Private Sub CmbParty_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmbParty.Enter
        ' Every field calls BackColorSk with 1 on Enter and 0 on Leave.
        BackColorSk(sender, 1)
    End Sub

    Private Sub CmbParty_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CmbParty.KeyDown
        If e.KeyCode = 13 Then
            ' The code is the number after the backtick. For "ACME`105", InStr gives 5, so Mid
            ' starts at 6 and Val gives 105. With no backtick, InStr gives 0 and Mid takes the
            ' whole text. A plain name then reads as 0 and is rejected.
            If Val(Trim(Mid(CmbParty.Text, InStr(Trim(CmbParty.Text), "`") + 1))) <= 0 Then
                MsgBox("Invalid Party")
            Else
                TxtBillNo.Focus()
            End If
        ElseIf e.KeyCode = 112 Then
            ' F1 reloads the list with vendor customers that neither table marks as deleted. The
            ' combo returned by FillComboBox1 replaces the field.
            CmbParty = FillComboBox1(CmbParty, "select B.CUSNAME NAME,A.CusCode CODE from AcHeadMaster  A INNER JOIN " & MAINDB & ".dbo.customer B ON B.cuscode =a.cuscode  where isnull(A.de,'')<>'Y' AND ISNULL(B.DE,'')<>'Y'  AND ISNULL(B.Category,'')='VENDOR' Order By B.CusName", TranCon, "", 1)
        End If
    End Sub

    Private Sub CmbParty_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmbParty.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub CmbParty_SelectedIndexChanged(sender As System.Object, e As System.EventArgs) Handles CmbParty.SelectedIndexChanged

    End Sub

    Private Sub TxtQty_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtQty.Enter
        BackColorSk(sender, 1)
    End Sub

    Private Sub TxtQty_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtQty.KeyDown
        If e.KeyCode = 13 Then
            If Val(TxtQty.Text) <= 0 Then
                MsgBox("Invalid LTR")
            Else
                TxtRate.Focus()
            End If

        End If
    End Sub

    Private Sub TxtQty_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtQty.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub TxtQty_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtQty.TextChanged

    End Sub

    Private Sub TxtRate_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtRate.Enter
        BackColorSk(sender, 1)
    End Sub

    Private Sub TxtRate_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtRate.KeyDown
        If e.KeyCode = 13 Then
            If Val(TxtRate.Text) <= 0 Then
                MsgBox("Invalid Rate")
            Else
                ' The amount is set only here. For example, 150 litres at 92.5 gives "13875.00".
                ' Editing the quantity afterwards leaves the amount stale until Enter is pressed
                ' on the rate again.
                TxtAmount.Text = Format(Val(TxtQty.Text) * Val(TxtRate.Text), "0.00")
                TxtRemarks.Focus()
            End If

        End If
    End Sub

    Private Sub TxtRate_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtRate.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub TxtRemarks_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtRemarks.Enter
        BackColorSk(sender, 1)
    End Sub

    Private Sub TxtRemarks_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtRemarks.KeyDown
        If e.KeyCode = 13 Then
            CboSubProduct.Focus()
        End If
    End Sub

    Private Sub TxtRemarks_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtRemarks.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub CboSubProduct_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboSubProduct.Enter
        BackColorSk(sender, 1)
    End Sub

    Private Sub CboSubProduct_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CboSubProduct.KeyDown
        If e.KeyCode = Keys.Enter Then
            If Val(Trim(Mid(CboSubProduct.Text, InStr(Trim(CboSubProduct.Text), "`") + 1))) <= 0 Then
                MsgBox("Invalid Equipment")
            Else
                TxtPQty.Focus()
            End If
        ElseIf e.KeyCode = 112 Then
            ' For these four company codes the equipment list is limited to department code 3. All
            ' other companies get codes 2 and 3.
            If UCase(Trim(compcode)) = "SRR80" Or UCase(Trim(compcode)) = "SRR81" Or UCase(Trim(compcode)) = "SRR82" Or UCase(Trim(compcode)) = "SRRAP" Then
                CboSubProduct = FillComboBox1(CboSubProduct, "Select distinct SubProName Name,SubCode Code from SubProduct where PdepartmentCode=3 and isnull(active,'')<>'N' Order by Name", MainCon, "", 1)
            Else
                CboSubProduct = FillComboBox1(CboSubProduct, "Select distinct SubProName Name,SubCode Code from SubProduct where PdepartmentCode in(2,3) and isnull(active,'')<>'N' Order by Name", MainCon, "", 1)
            End If

            ' Sending F4 drops the combo's list open right after it is refilled.
            SendKeys.Send("{F4}")
        End If
    End Sub

    Private Sub CboSubProduct_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboSubProduct.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub CboSubProduct_SelectedIndexChanged(sender As System.Object, e As System.EventArgs) Handles CboSubProduct.SelectedIndexChanged

    End Sub

    Private Sub TxtPQty_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtPQty.Enter
        BackColorSk(sender, 1)
    End Sub

    Private Sub TxtPQty_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtPQty.KeyDown
        If e.KeyCode = 13 Then
            If Val(TxtPQty.Text) <= 0 Then
                MsgBox("Invalid LTR")
            Else
                TxtHRS.Focus()
            End If

        End If
    End Sub

    Private Sub TxtPQty_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtPQty.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub TxtPQty_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtPQty.TextChanged

    End Sub

    Private Sub TxtHRS_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtHRS.Enter
        BackColorSk(sender, 1)
    End Sub

    Private Sub TxtHRS_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtHRS.KeyDown
        If e.KeyCode = Keys.Enter Then

            ' The equipment is checked again here because the combo may have changed after its own
            ' Enter check ran.
            If Val(Trim(Mid(CboSubProduct.Text, InStr(Trim(CboSubProduct.Text), "`") + 1))) <= 0 Then
                MsgBox("Invalid Equipment")
            ElseIf Val(TxtHRS.Text) <= 0 Then
                MsgBox("Invalid HRS")
            ElseIf Val(TxtPQty.Text) <= 0 Then
                MsgBox("Invalid LTR")
            Else
                Dim str As String = ""
                Dim sdr1 As SqlDataReader

                ' A missing SubProduct row or a blank SubShName leaves str empty, and the line is
                ' refused.
                sdr1 = SKDATA("Select * from SubProduct where SubCode=" & Val(Trim(Mid(CboSubProduct.Text, InStr(Trim(CboSubProduct.Text), "`") + 1))) & "", MainCon)
                If sdr1.Read Then
                    str = Trim(sdr1("SubShName") & "")
                End If
                sdr1.Close()
                If Trim(str) = "" Then
                    MsgBox("Invalid ShortName")
                Else
                    Dim st As String
                    Dim k As Integer
                    Dim pqty, Hrs As Double
                    Dim SdrNew As SqlDataReader
                    ' The same material code k filters both hour queries below.
                    k = 24
                    pqty = 0
                    ' This gets the highest non-zero NextFixHrs among non-deleted issue records
                    ' for this equipment dated on or before the form date. When no row matches,
                    ' MAX returns NULL, which Val reads as 0.
                    st = "Select max(NextFixHrs) Qty from VehicleExpenses Where  isnull(de,'')<>'Y' and RDate<='" & Format(DtpDate.Value, "dd/MMM/yyyy") & "' and SubCode=" & Val(Trim(Mid(CboSubProduct.Text, InStr(Trim(CboSubProduct.Text), "`") + 1))) & " and RecIss='I' and MeterialCode=" & Val(k) & " and isnull(NextFixHrs,0)<>0 "
                    SdrNew = SKDATA(st, TranCon)
                    If SdrNew.Read Then
                        pqty = Val(SdrNew("Qty") & "")
                    End If
                    SdrNew.Close()

                    ' This gets the highest CurrFixHrs under the same filter. pqty keeps whichever
                    ' of the two maxima is larger.
                    st = "Select max(CurrFixHrs) Qty from VehicleExpenses Where  isnull(de,'')<>'Y' and RDate<='" & Format(DtpDate.Value, "dd/MMM/yyyy") & "' and SubCode=" & Val(Trim(Mid(CboSubProduct.Text, InStr(Trim(CboSubProduct.Text), "`") + 1))) & " and RecIss='I' and MeterialCode=" & Val(k) & " "
                    SdrNew = SKDATA(st, TranCon)
                    If SdrNew.Read Then
                        If Val(SdrNew("Qty") & "") > Val(pqty) Then
                            pqty = Val(SdrNew("Qty") & "")
                        End If

                    End If
                    SdrNew.Close()
                    ' The check only warns and does not stop the row being added. With previous
                    ' hours of 1000, an entry of 1013 (difference 13) warns, while 1012 does not.
                    If Val(TxtHRS.Text) - Val(pqty) > 12 Then
                        MsgBox("This Equiptment " + UCase(Trim(Mid(CboSubProduct.Text, 1, Math.Max(0, InStr(Trim(CboSubProduct.Text), "`") - 1)))) + " Hrs Increase 12Hrs")
                    End If
                    Dim i As Integer

                    With MsfReport
                        ' The loop renumbers column 0 for every existing row from 1 onward. Exit
                        ' Sub on a duplicate code in column 1 leaves the entered litres and hours
                        ' in place.
                        For i = 1 To (.Rows.Count - 1)
                            .Item(i, 0) = i

                            If (Val(Trim(Mid(CboSubProduct.Text, InStr(Trim(CboSubProduct.Text), "`") + 1))) = Val(.Item(i, 1) & "")) Then

                                MsgBox("This Equipment Already Exist at Line " & i & "")
                                Exit Sub
                            End If

                        Next
                        ' The new row goes at the end. Its columns hold the code (1), the
                        ' upper-cased name (2), litres (3), hours (4) and the short name (5). calc
                        ' reads column 3.
                        .Rows.Count = .Rows.Count + 1
                        .Row = .Rows.Count - 1
                        .Item(.Row, 0) = .Row
                        .Item(.Row, 1) = Val(Trim(Mid(CboSubProduct.Text, InStr(Trim(CboSubProduct.Text), "`") + 1)))
                        ' Math.Max keeps the length at zero when there is no backtick. InStr
                        ' returns 0 in that case, so the name is empty instead of causing an
                        ' error.
                        .Item(.Row, 2) = UCase(Trim(Mid(CboSubProduct.Text, 1, Math.Max(0, InStr(Trim(CboSubProduct.Text), "`") - 1))))
                        .Item(.Row, 3) = Val(TxtPQty.Text)
                        .Item(.Row, 4) = Val(TxtHRS.Text)
                        .Item(.Row, 5) = Trim(str)
                        ' Litres and hours are cleared but the equipment text is kept, and focus
                        ' returns to the equipment combo for the next line.
                        TxtPQty.Text = ""
                        TxtHRS.Text = ""
                        Call calc()
                        CboSubProduct.Focus()
                    End With
                End If

            End If
        End If
    End Sub

    Private Sub calc()
        Dim i As Integer
        ' The total is rebuilt from scratch on every call by summing column 3 over all data rows.
        ' With no data rows it stays "", which Val treats as 0.
        TxtTotalLTR.Text = ""
        With MsfReport
            For i = 1 To (.Rows.Count - 1)

                TxtTotalLTR.Text = Val(TxtTotalLTR.Text) + Val(.Item(i, 3) & "")
            Next

        End With
    End Sub

    Private Sub TxtHRS_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtHRS.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub CmdSave_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmdSave.Click
        ' The total is recomputed first so the tally check uses the grid's current contents.
        Call calc()

        ' For the four listed company codes, a mismatch between purchase litres and distributed
        ' total blocks the save. Other companies get a Yes/No prompt with No as the default
        ' button.
        If UCase(Trim(compcode)) = "SRR80" Or UCase(Trim(compcode)) = "SRR81" Or UCase(Trim(compcode)) = "SRR82" Or UCase(Trim(compcode)) = "SRRAP" Then
            If Val(TxtQty.Text) <> Val(TxtTotalLTR.Text) Then
                MsgBox("Distribution Details Not Tally")
                Exit Sub
            End If
        Else
            If Val(TxtQty.Text) <> Val(TxtTotalLTR.Text) Then
                If MsgBox("Distribution Details Not Tally Are You Allow", MsgBoxStyle.DefaultButton2 + MsgBoxStyle.Question + MsgBoxStyle.YesNo, "T.Varga") = MsgBoxResult.No Then
                    Exit Sub
                End If
            End If

        End If

        ' Party, amount and quantity are checked only after the tally check has passed. The amount
        ' is non-zero only if Enter was pressed on the rate.
        If Val(Trim(Mid(CmbParty.Text, InStr(Trim(CmbParty.Text), "`") + 1))) <= 0 Then
            MsgBox("Invalid Party")

        ElseIf Val(TxtAmount.Text) <= 0 Then
            MsgBox("Invalid Amount")
        ElseIf Val(TxtQty.Text) <= 0 Then
            MsgBox("Invalid LTR")
        Else
            ' For the four listed company codes, OTPGen("DD") must return True before Save runs.
            ' Other companies save directly.
            If UCase(Trim(compcode)) = "SRR80" Or UCase(Trim(compcode)) = "SRR81" Or UCase(Trim(compcode)) = "SRR82" Or UCase(Trim(compcode)) = "SRRAP" Then
                If OTPGen("DD") = True Then
                    Call Save()
                End If
            Else
                Call Save()
            End If
        End If
    End Sub




End Class
