' Handles keyboard entry and saving for a purchase line on this form. Each field changes its
' background through BackColorSk on Enter and Leave, and pressing Enter on most fields checks the
' value and moves focus along party, material, quantity, rate, then contract supervisor. Combo
' items hold a name followed by a backtick and a numeric code, and the handlers read that code
' with InStr, Mid and Val. Choosing a material fills in its rate, and the rate step computes the
' amount that the save checks need.
Imports System.Data.SqlClient
Imports Microsoft.SqlServer.Management.Smo
Imports System.Math
Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.ReportSource
Imports CrystalDecisions.Shared
Partial Public Class FrmPurchaseProduction
    Inherits System.Windows.Forms.Form

    Private Sub CmbParty_Enter(sender As Object, e As EventArgs) Handles CmbParty.Enter
        BackColorSk(sender, 1)
    End Sub

    Private Sub CmbParty_KeyDown(sender As Object, e As KeyEventArgs) Handles CmbParty.KeyDown
        If e.KeyCode = Keys.Enter Then
            ' Reads the code after the backtick. For "ABC TRADERS`105", InStr returns 12, Mid
            ' starts at 13 and Val gives 105. With no backtick, InStr returns 0, so Mid returns
            ' the whole text and Val of a leading name is 0, which is rejected.
            If Val(Trim(Mid(CmbParty.Text, InStr(Trim(CmbParty.Text), "`") + 1))) <= 0 Then
                MsgBox("Invalid Party") : Exit Sub
            End If
            CboSubProduct.Focus()
        ElseIf e.KeyCode = Keys.F1 Then
            ' F1 reloads the list with vendors only. It joins AcHeadMaster to the customer table
            ' in the MAINDB database and leaves out rows whose de flag is 'Y' on either side. The
            ' combo returned by FillComboBox1 replaces CmbParty.
            CmbParty = FillComboBox1(CmbParty, "select B.CUSNAME NAME,A.CusCode CODE from AcHeadMaster  A INNER JOIN " & MAINDB & ".dbo.customer B ON B.cuscode =a.cuscode  " & _
                                             "where isnull(A.de,'')<>'Y' AND ISNULL(B.DE,'')<>'Y'  AND ISNULL(B.Category,'')='VENDOR' Order By B.CusName", TranCon, "", 1)
        End If
    End Sub

    Private Sub CmbParty_Leave(sender As Object, e As EventArgs) Handles CmbParty.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub TxtQty_Enter(sender As Object, e As EventArgs) Handles TxtQty.Enter
        BackColorSk(sender, 1)
    End Sub

    Private Sub TxtQty_KeyDown(sender As Object, e As KeyEventArgs) Handles TxtQty.KeyDown
        If e.KeyCode = Keys.Enter Then
            If Val(TxtQty.Text) <= 0 Then MsgBox("Invalid Weight") : Exit Sub
            TxtRate.Focus()
        End If
    End Sub

    Private Sub TxtQty_Leave(sender As Object, e As EventArgs) Handles TxtQty.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub TxtRate_Enter(sender As Object, e As EventArgs) Handles TxtRate.Enter
        BackColorSk(sender, 1)
    End Sub

    Private Sub TxtRate_KeyDown(sender As Object, e As KeyEventArgs) Handles TxtRate.KeyDown
        If e.KeyCode = Keys.Enter Then
            If Val(TxtRate.Text) <= 0 Then MsgBox("Invalid Rate") : Exit Sub
            ' This is the only place the amount is set. For example, 12.5 × 80 gives "1000.00".
            ' Save rejects an amount of zero or less, so the rate must be confirmed with Enter
            ' before saving.
            TxtAmount.Text = Format(Val(TxtQty.Text) * Val(TxtRate.Text), "0.00")
            CboConSup.Focus()
        End If
    End Sub

    Private Sub TxtRate_Leave(sender As Object, e As EventArgs) Handles TxtRate.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub TxtRemarks_Enter(sender As Object, e As EventArgs) Handles TxtRemarks.Enter
        BackColorSk(sender, 1)
    End Sub

    Private Sub TxtRemarks_KeyDown(sender As Object, e As KeyEventArgs) Handles TxtRemarks.KeyDown
        ' Enter is ignored here, so focus stays in the remarks box.
        If e.KeyCode = Keys.Enter Then

        End If
    End Sub

    Private Sub TxtRemarks_Leave(sender As Object, e As EventArgs) Handles TxtRemarks.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub CboSubProduct_Enter(sender As Object, e As EventArgs) Handles CboSubProduct.Enter
        BackColorSk(sender, 1)
    End Sub

    Private Sub CboSubProduct_KeyDown(sender As Object, e As KeyEventArgs) Handles CboSubProduct.KeyDown
        If e.KeyCode = Keys.Enter Then
            If Val(Trim(Mid(CboSubProduct.Text, InStr(Trim(CboSubProduct.Text), "`") + 1))) <= 0 Then
                MsgBox("Invalid Equipment") : Exit Sub
            End If
            TxtRate.Text = ""
            ' SUM always returns one row. When no active rate exists it is NULL, so Rate & "" is
            ' empty, Val gives 0 and the rate shows "0.00".
            RsCus = SKDATA("select Sum(isnull(Rate,0)) Rate from PurRateMaster with (nolock) where SubCode=" & Val(Trim(Mid(CboSubProduct.Text, InStr(Trim(CboSubProduct.Text), "`") + 1))) & " and isnull(Active,'')<>'N'", MainCon)
            If RsCus.Read Then
                TxtRate.Text = Format(Val(RsCus.Item("Rate") & ""), "0.00")
            End If
            TxtQty.Focus()
        ElseIf e.KeyCode = Keys.F1 Then
            ' F1 lists only active sub products flagged PurchaseReturn='Y'. Sending F4 then opens
            ' the dropdown.
            CboSubProduct = FillComboBox1(CboSubProduct, "Select distinct SubProName Name,SubCode Code from SubProduct where isnull(PurchaseReturn,'')='Y' and isnull(active,'')<>'N' Order by Name", MainCon, "", 1)
            SendKeys.Send("{F4}")
        End If
    End Sub

    Private Sub CboSubProduct_Leave(sender As Object, e As EventArgs) Handles CboSubProduct.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub calc()

    End Sub
    Private Sub CmdSave_Click(sender As Object, e As EventArgs) Handles CmdSave.Click
        Dim RsCus As SqlDataReader
        calc()
        If Trim(CboConSup.Text) = "" Then MsgBox("Invalid Contract Supervisor") : Exit Sub
        If Trim(CboSalesMan.Text) = "" Then MsgBox("Invalid RBM Supervisor Name") : Exit Sub
        If Trim(CboVehicle.Text) = "" Then MsgBox("Invalid VehicleNo") : Exit Sub
        If Trim(CboVehicleName.Text) = "" Then MsgBox("Invalid Vehicle Board Name") : Exit Sub
        If Trim(CboDriver.Text) = "" Then MsgBox("Invalid Driver Name") : Exit Sub
        If Trim(CboDriverCellNo.Text) = "" Then MsgBox("Invalid Driver Cell No") : Exit Sub
        If Val(Trim(Mid(CboSubProduct.Text, InStr(Trim(CboSubProduct.Text), "`") + 1))) <= 0 Then MsgBox("Invalid Material") : Exit Sub

        If Val(TxtAmount.Text) <= 0 Then MsgBox("Invalid Amount") : Exit Sub
        If Val(TxtQty.Text) <= 0 Then MsgBox("Invalid Weight") : Exit Sub
        ' Counts the non-deleted purchase rows ('PUM' bills, BType 'PU') already entered on the
        ' chosen date for this material and branch, and sums their Pieces.
        RsCus = SKDATA("Select count(*) Cnt,Sum(Pieces) Qty from InventoryTrans where isnull(de,'')<>'Y' and TranDate='" & Format(DtpDate.Value, "dd/MMM/yyyy") & "' and BillNo like 'PUM%' and SubCode=" & Val(Trim(Mid(CboSubProduct.Text, InStr(Trim(CboSubProduct.Text), "`") + 1))) & " and BType='PU' and Branch=" & Val(Trim(Mid(CboBranch.Text, InStr(Trim(CboBranch.Text), "`") + 1))) & "", TranCon)
        If RsCus.Read Then
            ' The cap depends on how many rows exist. With one row, the day's total plus this
            ' quantity must not exceed 1400; with two or more rows the limit is 2800; with none
            ' there is no cap. For example, 1000 already entered plus 500 gives 1500, which is
            ' over 1400 and is refused.
            If Val(RsCus.Item("Cnt") & "") = 1 Then
                If Val(Val(RsCus.Item("Qty") & "") + Val(TxtQty.Text)) > 1400 Then
                    MsgBox("Already PurChase " & Val(RsCus.Item("Qty") & "") & " Allowed Maximum Purchase 1400") : Exit Sub
                End If
            ElseIf Val(RsCus.Item("Cnt") & "") > 1 Then
                If Val(Val(RsCus.Item("Qty") & "") + Val(TxtQty.Text)) > 2800 Then
                    MsgBox("Already PurChase " & Val(RsCus.Item("Qty") & "") & " Allowed Maximum Purchase 2800") : Exit Sub
                End If
            End If
        End If
        ' SaveYN is cleared here, and nothing in this method sets it back. The method writes no
        ' record. It only enlarges and shows FrameMsg with the stock figure.
        SaveYN = False
        With FrameMsg
            .Width = 1235
            .Height = 612
            .Visible = True
            CmdOk.Width = 212
            CmdOk.Height = 60
            CmdOk.Refresh()
            Dim SUBSTK As Double
            Dim MSG As String = ""
            ' Receipts ('R') add and every other row subtracts. The total covers the selected
            ' material and branch over all non-deleted rows up to the entry date.
            RsCus = SKDATA("select sum(Case when RecIss='R' then Pieces Else -Pieces end) Pcs from inventorytrans where isnull(de,'')<>'Y' and TranDate<='" & Format(DtpDate.Value, "dd/MMM/yyyy") & "' and SubCode=" & Val(Trim(Mid(CboSubProduct.Text, InStr(Trim(CboSubProduct.Text), "`") + 1))) & " and Branch=" & Val(Trim(Mid(CboBranch.Text, InStr(Trim(CboBranch.Text), "`") + 1))) & "", TranCon)
            If RsCus.Read Then
                ' Format rounds to three decimals, and the string is converted back to a Double.
                ' For example, 12.34567 becomes 12.346. When no rows match, SUM is NULL and the
                ' stock is 0.
                SUBSTK = Format(Val(RsCus.Item("Pcs") & ""), "0.000")
            End If
            ' Pieces are shown in tons, so quantities in this form are treated as weight.
            LblStock.Text = "Available Stock " & Format(Val(SUBSTK), "0.000") & " Ton."
        End With

    End Sub

    Private Sub TxtBillNo_Enter(sender As Object, e As EventArgs) Handles TxtBillNo.Enter
        BackColorSk(sender, 1)
    End Sub

    Private Sub TxtBillNo_KeyDown(sender As Object, e As KeyEventArgs) Handles TxtBillNo.KeyDown
        ' Enter on the bill number jumps straight to quantity and skips the material step.
        If e.KeyCode = Keys.Enter Then
            TxtQty.Focus()
        End If
    End Sub

    Private Sub TxtBillNo_Leave(sender As Object, e As EventArgs) Handles TxtBillNo.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub TxtBillNo_TextChanged(sender As Object, e As EventArgs) Handles TxtBillNo.TextChanged

    End Sub
End Class
