' Validates a daily production entry and only then calls Save, while a small helper restyles
' button-like controls. CmdSave_Click runs its checks in a fixed order: total quantity, shift,
' equipment hours, stock rows, the stock tally, and then purchases already recorded for the same
' date, branch and shift. The first failed check shows a message and leaves without saving.
Imports C1.Win.C1FlexGrid

Partial Public Class FrmDailyProduction
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Str is late-bound, so On Error Resume Next skips any property the passed object lacks.
    ''' Pattern 1 gives a pink, borderless look, and any other value gives a transparent look with a
    ''' 2-pixel border.
    ''' </summary>
    Private Sub BackColorButton(ByVal Str As Object, ByVal Pattern As Integer)
        On Error Resume Next
        With Str

            If Pattern = 1 Then
                .BackgroundImage = Nothing
                .BackColor = Color.HotPink
                .ForeColor = Color.Black
                .flatappearance.bordersize = 0
            Else
                .BackgroundImage = Nothing
                .BackColor = Color.Transparent
                .ForeColor = Color.Blue
                .flatappearance.bordersize = 2
            End If
        End With

    End Sub
    Private Sub OvalShape1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub
    Private Sub OvalShape1_MouseHover(ByVal sender As Object, ByVal e As System.EventArgs)

    End Sub
    Private Sub CmdSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdSave.Click
        If Val(TxtTotalQty.Text) > 1500 Then
            MsgBox("Production Exceed 1500 Ton ")
            Exit Sub
        End If
        If Trim(CboShift.Text) = "" Then
            MsgBox("Invalid Shift")
            Exit Sub
        End If
        DtpTime.Value = Now.ToString("dd/MMM/yyyy hh:mm:ss tt")
        With MsfEquipment
            ' Column 5 is rebuilt as column 4 minus column 3, but only when column 4 is positive;
            ' for example, 3 and 10.5 give 7.5. Any row above 12 or below 0 stops the save.
            For i = 1 To .Rows.Count - 1

                .Item(i, 5) = ""
                If Val(.Item(i, 4) & "") > 0 Then
                    .Item(i, 5) = Val(.Item(i, 4) & "") - Val(.Item(i, 3) & "")
                End If
                If (Val(.Item(i, 5) & "")) > 12 Then
                    MsgBox("This Equiptment " & Trim(.Item(i, 1) & "") & " Hrs Increase 12Hrs")
                    Exit Sub
                End If
                If (Val(.Item(i, 5) & "")) < 0 Then
                    MsgBox("This Equiptment " & Trim(.Item(i, 1) & "") & " Hrs Mismatch")
                    Exit Sub
                End If
                ' The row whose column 2 is 25 feeds the DG fields. The result is (machine qty +
                ' stock to machine) / LblDGAvgHrs and the idle hours are usage minus result; for
                ' example, 120 / 20 = 6.00 and 8 - 6 = 2.00. Both stay blank when the divisor or
                ' the quantity is zero.
                If (Val(.Item(i, 2) & "")) = 25 Then
                    TxtDGHourUsage.Text = Val(.Item(i, 5) & "")
                    LblDGHourUsage.Text = Val(.Item(i, 5) & "")
                    TxtResult.Text = ""
                    TxtIdealHrs.Text = ""
                    lblMachineProduction.Text = (Val(TxtMachineQty.Text) + Val(TxtStockToMachine.Text))
                    If (Val(Val(TxtMachineQty.Text) + Val(TxtStockToMachine.Text)) > 0) And Val(LblDGAvgHrs.Text) <> 0 Then
                        TxtResult.Text = Format((Val(TxtMachineQty.Text) + Val(TxtStockToMachine.Text)) / Val(LblDGAvgHrs.Text), "0.00")
                        TxtIdealHrs.Text = Format(Val(TxtDGHourUsage.Text) - Val(TxtResult.Text), "0.00")
                    End If

                End If
            Next i
        End With
        Dim SRQty As Double = 0
        With MsfStock
            ' Every row from 2 onward must be ticked in column 4. A positive quantity needs a
            ' positive column 2, and only those quantities are summed.
            For i = 2 To .Rows.Count - 1

                If .Item(i, 4) = False Then
                    MsgBox("Kindly Select at Line " & i & " " & Trim(.Item(i, 1) & ""))
                    Exit Sub
                End If
                If Val(.Item(i, 3) & "") < 0 Then
                    MsgBox("Invalid Qty at Line " & i & " " & Trim(.Item(i, 1) & "") & " Qty " & Val(.Item(i, 3) & ""))
                    Exit Sub
                End If
                If Val(.Item(i, 3) & "") > 0 And Val(.Item(i, 2) & "") <= 0 Then
                    MsgBox("Invalid Item at Line " & i & " " & Trim(.Item(i, 1) & "") & " Qty " & Val(.Item(i, 3) & ""))
                    Exit Sub

                End If
                If Val(.Item(i, 3) & "") > 0 And Val(.Item(i, 2) & "") > 0 Then
                    SRQty = Val(SRQty) + Val(.Item(i, 3) & "")
                End If

            Next i
        End With
        ' The summed stock must equal machine plus stock-to-machine; for example, 60 + 40 passes
        ' against 80 + 20.
        If Val(SRQty) <> Val(Val(TxtMachineQty.Text) + Val(TxtStockToMachine.Text)) Then
            MsgBox("Machine Qty " & Val(Val(TxtMachineQty.Text) + Val(TxtStockToMachine.Text)) & " Not Tally To Stock Qty " & Val(SRQty))
            Exit Sub
        End If

        Dim ProCode As Integer = Val(Trim(conset.SKPARAMCONTROL("KATTISUBPROCODE", "ParamText")))
        Dim rs As SqlClient.SqlDataReader
        ' The branch number is the text after the backtick in CboBranch, and without a backtick
        ' InStr gives 0, so the whole text is used. Apostrophes in the shift are doubled.
        rs = conset.SKDATA("Select count(*) Cnt,Sum(Pieces) Qty from InventoryTrans where isnull(de,'')<>'Y' and TranDate='" & Format(DtpTranDate.Value, "dd/MMM/yyyy") & "' and BillNo like 'PUM%' and SubCode=" & Val(ProCode) & " and BType='PU' and Branch=" & Val(Trim(Mid(CboBranch.Text, InStr(Trim(CboBranch.Text), "`") + 1))) & " and OrderNo='" & Replace(Trim(CboShift.Text), "'", "''") & "'", conset.TranCon)
        If rs.Read Then
            ' One earlier entry caps the combined total at 1400, and two or more cap it at 2800.
            ' No earlier entry leaves only the 1500 check.
            If Val(rs!Cnt & "") = 1 Then
                If (Val(rs!Qty & "") + Val(TxtTotalQty.Text)) > 1400 Then
                    MsgBox("Already PurChase " & Val(rs!Qty & "") & " Allowed Maximum Purchase 1400")
                    Exit Sub
                End If
            Else
                If Val(rs!Cnt & "") > 1 Then
                    If (Val(rs!Qty & "") + Val(TxtTotalQty.Text)) > 2800 Then
                        MsgBox("Already PurChase " & Val(rs!Qty & "") & " Allowed Maximum Purchase 2800")
                        Exit Sub
                    End If
                End If
            End If
        End If
        rs.Close()

        ' Save is reached only after every check above has passed.
        Call Save()

    End Sub

End Class
