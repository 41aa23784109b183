' Handles keyboard-driven entry on a diesel issue form: a vendor party, litres and rate, then
' equipment lines of litres and hours collected in the MsfReport grid before saving. Pressing
' Enter in a field checks its value and moves focus to the next field. F1 in either combo box
' loads its list from a query. Combo text is parsed as a name, a backtick, then a numeric code.
' Each equipment line is checked against earlier recorded hours and against existing grid rows.
' calc totals the litres column, and CmdSave_Click re-runs it before validating and calling Save.
Imports System.Data.SqlClient
Partial Public Class FrmDieselIssue
    Inherits System.Windows.Forms.Form

    Private Sub CmbParty_KeyDown(sender As Object, e As KeyEventArgs) Handles CmbParty.KeyDown
        If e.KeyCode = Keys.Enter Then
            ' The code is the number after the first backtick, so "ACME`105" gives 105; with no
            ' backtick InStr returns 0, Mid starts at 1, and Val("ACME") is 0, so the entry is
            ' rejected.
            If Val(Trim(Mid(CmbParty.Text, InStr(Trim(CmbParty.Text), "`") + 1))) <= 0 Then MsgBox("Invalid Party") : Exit Sub
            TxtBillNo.Focus()
        ElseIf e.KeyCode = Keys.F1 Then
            ' Lists only VENDOR-category customers that have an account head here, with neither
            ' side marked deleted; the combo returned by FillComboBox1 is assigned back to
            ' CmbParty.
            CmbParty = FillComboBox1(CmbParty, "select B.CUSNAME NAME,A.CusCode CODE from AcHeadMaster " & _
                                               " A INNER JOIN " & MAINDB & ".dbo.customer B ON B.cuscode =a.cuscode " & _
                                               " where isnull(A.de,'')<>'Y' AND ISNULL(B.DE,'')<>'Y' " & _
                                               " AND ISNULL(B.Category,'')='VENDOR' Order By B.CusName", TranCon, "", 1)
        End If
    End Sub

    Private Sub CmbParty_Leave(sender As Object, e As EventArgs) Handles CmbParty.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub CmbParty_SelectedIndexChanged(sender As Object, e As EventArgs) Handles CmbParty.SelectedIndexChanged
    End Sub

    Private Sub TxtQty_Enter(sender As Object, e As EventArgs) Handles TxtQty.Enter
        BackColorSk(sender, 1)
    End Sub

    Private Sub TxtQty_KeyDown(sender As Object, e As KeyEventArgs) Handles TxtQty.KeyDown
        If e.KeyCode = Keys.Enter Then
            If Val(TxtQty.Text) <= 0 Then MsgBox("Invalid LTR") : Exit Sub
            TxtRate.Focus()
        End If
    End Sub

    Private Sub TxtQty_Leave(sender As Object, e As EventArgs) Handles TxtQty.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub TxtQty_TextChanged(sender As Object, e As EventArgs) Handles TxtQty.TextChanged

    End Sub

    Private Sub TxtRate_Enter(sender As Object, e As EventArgs) Handles TxtRate.Enter
        BackColorSk(sender, 1)
    End Sub

    Private Sub TxtRate_KeyDown(sender As Object, e As KeyEventArgs) Handles TxtRate.KeyDown
        If e.KeyCode = Keys.Enter Then
            If Val(TxtRate.Text) <= 0 Then MsgBox("Invalid Rate") : Exit Sub
            TxtOpeStock.Text = "" : Dim Str As String
            ' Stock is receipts minus issues of Pieces for DieselCode over non-deleted rows, e.g.
            ' 500 received and 120 issued shows 380 in TxtOpeStock.
            Str = "Select sum(Case when RecIss='R' then Pieces else -Pieces end) Qty from Inventorytrans where isnull(de,'')<>'Y' and SubCode=" & DieselCode & ""
            Dim Dr1 As SqlDataReader = SKDATA(Str, TranCon)
            ' With no matching rows SUM yields NULL, and appending "" before Val turns that into
            ' 0.
            If Dr1.Read Then
                TxtOpeStock.Text = Val(Dr1.Item("Qty") & "")
            End If
            Dr1.Close()
            CboSubProduct.Focus()
        End If
    End Sub

    Private Sub TxtRate_Leave(sender As Object, e As EventArgs) Handles TxtRate.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub TxtRemarks_Enter(sender As Object, e As EventArgs) Handles TxtRemarks.Enter
        BackColorSk(sender, 1)
    End Sub

    Private Sub TxtRemarks_KeyDown(sender As Object, e As KeyEventArgs) Handles TxtRemarks.KeyDown
        ' Remarks are optional, so Enter moves on without any check.
        If e.KeyCode = Keys.Enter Then CboSubProduct.Focus()
    End Sub

    Private Sub TxtRemarks_Leave(sender As Object, e As EventArgs) Handles TxtRemarks.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub CboSubProduct_Enter(sender As Object, e As EventArgs) Handles CboSubProduct.Enter
        BackColorSk(sender, 1)
    End Sub

    Private Sub CboSubProduct_KeyDown(sender As Object, e As KeyEventArgs) Handles CboSubProduct.KeyDown
        If e.KeyCode = Keys.Enter Then
            If Val(Trim(Mid(CboSubProduct.Text, InStr(Trim(CboSubProduct.Text), "`") + 1))) <= 0 Then MsgBox("Invalid Equipment") : Exit Sub
            TxtPQty.Focus()
        ElseIf e.KeyCode = Keys.F1 Then
            ' These four company codes are offered only department 3 sub-products; every other
            ' code also gets department 2.
            If UCase(Trim(compcode)) = "SRR80" Or UCase(Trim(compcode)) = "SRR81" Or UCase(Trim(compcode)) = "SRR82" Or UCase(Trim(compcode)) = "SRRAP" Then
                CboSubProduct = FillComboBox1(CboSubProduct, "Select distinct SubProName Name,SubCode Code from SubProduct where PdepartmentCode=3 and isnull(active,'')<>'N' Order by Name", MainCon, "", 1)
            Else


                CboSubProduct = FillComboBox1(CboSubProduct, "Select distinct SubProName Name,SubCode Code from SubProduct where PdepartmentCode in(2,3) and isnull(active,'')<>'N' Order by Name", MainCon, "", 1)
            End If
            ' Sending F4 drops the freshly loaded list open so the user can pick at once.
            SendKeys.Send("{F4}")
        End If
    End Sub

    Private Sub CboSubProduct_Leave(sender As Object, e As EventArgs) Handles CboSubProduct.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub CboSubProduct_SelectedIndexChanged(sender As Object, e As EventArgs) Handles CboSubProduct.SelectedIndexChanged
    End Sub

    Private Sub TxtPQty_Enter(sender As Object, e As EventArgs) Handles TxtPQty.Enter
        BackColorSk(sender, 1)
    End Sub

    Private Sub TxtPQty_KeyDown(sender As Object, e As KeyEventArgs) Handles TxtPQty.KeyDown
        If e.KeyCode = Keys.Enter Then
            If Val(TxtPQty.Text) <= 0 Then MsgBox("Invalid LTR") : Exit Sub
            TxtHRS.Focus()
        End If
    End Sub

    Private Sub TxtPQty_Leave(sender As Object, e As EventArgs) Handles TxtPQty.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub TxtPQty_TextChanged(sender As Object, e As EventArgs) Handles TxtPQty.TextChanged
    End Sub

    Private Sub TxtHRS_Enter(sender As Object, e As EventArgs) Handles TxtHRS.Enter
        BackColorSk(sender, 1)
    End Sub

    Private Sub TxtHRS_KeyDown(sender As Object, e As KeyEventArgs) Handles TxtHRS.KeyDown

        If e.KeyCode = Keys.Enter Then
            ' The equipment is checked again because this field can be reached without pressing
            ' Enter in the equipment combo.
            If Val(Trim(Mid(CboSubProduct.Text, InStr(Trim(CboSubProduct.Text), "`") + 1))) <= 0 Then MsgBox("Invalid Equipment") : Exit Sub
            If Val(TxtHRS.Text) <= 0 Then MsgBox("Invalid HRS") : Exit Sub
            If Val(TxtPQty.Text) <= 0 Then MsgBox("Invalid LTR") : Exit Sub
            Dim mysql As String
            Dim mydr As SqlDataReader
            Dim MyShrotNm As String = ""
            ' Fetches the equipment's short name, which is stored in grid column 5; a missing row
            ' or blank SubShName stops the line from being added.
            mydr = SKDATA("Select * from SubProduct where SubCode=" & Val(Trim(Mid(CboSubProduct.Text, InStr(Trim(CboSubProduct.Text), "`") + 1))), MainCon)
            If mydr.Read Then
                MyShrotNm = Trim(mydr.Item("SubShName") & "")
            End If
            mydr.Close()
            If Trim(MyShrotNm) = "" Then
                MsgBox("Invalid ShortName")
                Exit Sub
            End If
            ' This fixed material code filters both VehicleExpenses queries below.
            Dim Itcode As Integer = 24
            'Vehicle Expenses Filing

            Dim MaxNexthrs As Double = 0
            ' Takes the highest non-zero NextFixHrs among non-deleted issue rows dated on or
            ' before the form date for this equipment.
            mysql = "Select max(NextFixHrs) Qty from VehicleExpenses Where  isnull(de,'')<>'Y' and RDate<='" &
                            Format(DtpDate.Value, "dd/MMM/yyyy") & "' and SubCode=" & Val(Trim(Mid(CboSubProduct.Text, InStr(Trim(CboSubProduct.Text), "`") + 1))) & " and RecIss='I' and MeterialCode=" & Val(Itcode) & " and isnull(NextFixHrs,0)<>0 "
            mydr = SKDATA(mysql, TranCon)
            If mydr.Read Then
                MaxNexthrs = Val(mydr.Item("Qty") & "")
            End If
            mydr.Close()
            ' Also takes the highest CurrFixHrs for the same rows, with no zero filter, and the
            ' larger of the two values becomes the baseline.
            mysql = "Select max(CurrFixHrs) Qty from VehicleExpenses Where  isnull(de,'')<>'Y' and RDate<='" &
                       Format(DtpDate.Value, "dd/MMM/yyyy") & "' and SubCode=" & Val(Trim(Mid(CboSubProduct.Text, InStr(Trim(CboSubProduct.Text), "`") + 1))) & " and RecIss='I' and MeterialCode=" & Val(Itcode) & " "
            mydr = SKDATA(mysql, TranCon)
            If mydr.Read Then
                If Val(mydr.Item("Qty") & "") > Val(MaxNexthrs) Then
                    MaxNexthrs = Val(mydr.Item("Qty") & "")
                End If
            End If
            mydr.Close()
            ' The check is only a warning. With a baseline of 1000, entering 1015 exceeds it by 15
            ' and shows the message, but the line is still added; entering 1012 gives no message.
            If Val(TxtHRS.Text) - Val(MaxNexthrs) > 12 Then
                MsgBox("This Equiptment " + UCase(Trim(Mid(CboSubProduct.Text, 1, Math.Max(0, InStr(Trim(CboSubProduct.Text), "`") - 1)))) + " Hrs Increase 12Hrs")
            End If
            With MsfReport
                ' Renumbers column 0 as it scans. A duplicate equipment code in column 1 aborts
                ' with the line number, which leaves the fields filled.
                For R As Integer = 1 To .Rows.Count - 1
                    .Item(R, 0) = R
                    If Val(Trim(Mid(CboSubProduct.Text, InStr(Trim(CboSubProduct.Text), "`") + 1))) = Val(.Item(R, 1) & "") Then MsgBox("This Equipment Already Exist at Line " & R) : Exit Sub
                Next
                ' Appends a row holding the code, the upper-cased name before the backtick,
                ' litres, hours and the short name in columns 1 to 5.
                .Rows.Count = .Rows.Count + 1
                .Row = .Rows.Count - 1
                .Item(.Row, 0) = .Row
                .Item(.Row, 1) = Val(Trim(Mid(CboSubProduct.Text, InStr(Trim(CboSubProduct.Text), "`") + 1)))
                .Item(.Row, 2) = UCase(Trim(Mid(CboSubProduct.Text, 1, Math.Max(0, InStr(Trim(CboSubProduct.Text), "`") - 1))))
                .Item(.Row, 3) = Val(TxtPQty.Text)
                .Item(.Row, 4) = Val(TxtHRS.Text)
                .Item(.Row, 5) = Trim(MyShrotNm)
            End With
            ' Clears the per-line fields and refreshes the total, then returns focus to the
            ' equipment combo for the next line.
            TxtPQty.Text = ""
            TxtHRS.Text = ""
            calc()
            CboSubProduct.Focus()
        End If
    End Sub


    ''' <summary>
    ''' Sums column 3 over rows 1 onward, skipping the header row 0; lines of 40 and 25.5 give 65.5.
    ''' With an empty grid the box stays blank, and Val reads that as 0.
    ''' </summary>
    Private Sub calc()
        TxtTotalLTR.Text = ""
        With MsfReport
            For R As Integer = 1 To .Rows.Count - 1
                TxtTotalLTR.Text = Val(TxtTotalLTR.Text) + Val(.Item(R, 3) & "")
            Next
        End With
    End Sub

    Private Sub TxtHRS_Leave(sender As Object, e As EventArgs) Handles TxtHRS.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub CmdSave_Click(sender As Object, e As EventArgs) Handles CmdSave.Click
        ' Recomputes the total first so the check reflects the grid as it is now rather than a
        ' stale text box.
        calc()
        If Val(TxtTotalLTR.Text) <= 0 Then MsgBox("Invalid LTR") : Exit Sub
        If Val(TxtRate.Text) <= 0 Then MsgBox("Invalid Rate") : Exit Sub
        If UCase(Trim(compcode)) = "SRR80" Or UCase(Trim(compcode)) = "SRR81" Or UCase(Trim(compcode)) = "SRR82" Or UCase(Trim(compcode)) = "SRRAP" Then
            ' For the four listed company codes, Save runs only when OTPGen("DD") returns True;
            ' otherwise it runs directly.
            If OTPGen("DD") = True Then Save()
        Else
            Save()
        End If
    End Sub
End Class
