' Handles the keyboard flow of the voucher form, which has two field chains. One chain enters a
' voucher and ends in Save. The other sets filters and ends at the grid of existing vouchers.
' Pressing Enter moves focus along each chain and checks the field just left, and F1 reloads a
' combo box's list. On entry and exit, text boxes and combos call BackColorSk with 1 and 0
' respectively. The grid's key handler prints, exports to Excel, deletes the selected voucher
' through SKCREATE, or starts a bulk print on the form's SKPrint document.
Imports System.IO
Imports System.Drawing.Drawing2D
Imports System.Drawing.Imaging
Imports System.Security.Cryptography
Imports System.Drawing.Printing
Partial Public Class FrmVoucher
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Enter moves to the branch filter. F1 reloads the voucher names from BankMaster, keeping only
    ''' active rows with a nonzero code and flag 'VO', and passes "ALL" so this filter list differs
    ''' from the one loaded in cboVoucher_KeyDown.
    ''' </summary>
    Private Sub CboCouponNameV_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CboVoucherNameV.KeyDown
        If e.KeyCode = Keys.Enter Then
            CboBranchV.Focus()
        ElseIf e.KeyCode = Keys.F1 Then
            CboVoucherNameV = FillComboBox1(CboVoucherNameV, "Select BankName Name,code code from BankMaster where isnull(Active,'')<>'N' and isnull(code,0)<>0 and isnull(flag,'') in('VO') order by BankName", HeadMainCon, "ALL", 1)
        End If
    End Sub

    Private Sub CboBranchV_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboBranchV.Enter
        BackColorSk(sender, 1)
    End Sub

    ''' <summary>
    ''' F1 reloads the branch filter with active branches sorted by name. The result of
    ''' FillComboBox1 is assigned back to the control, as in every other F1 handler in this file.
    ''' </summary>
    Private Sub CboBranchV_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CboBranchV.KeyDown
        If e.KeyCode = Keys.Enter Then
            DtpFrDateV.Focus()
        ElseIf e.KeyCode = Keys.F1 Then
            CboBranchV = FillComboBox1(CboBranchV, "select Branch Name,BranchCode Code from Branch where isnull(Active,'')<>'N' Order by Branch", HeadMainCon, "", 1)
        End If
    End Sub

    Private Sub CboBranchV_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboBranchV.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub CboBranchV_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboBranchV.SelectedIndexChanged

    End Sub

    Private Sub DtpFrDateV_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles DtpFrDateV.KeyDown
        If e.KeyCode = Keys.Enter Then
            DtpToDateV.Focus()
        End If
    End Sub

    Private Sub DtpToDateV_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles DtpToDateV.KeyDown
        If e.KeyCode = Keys.Enter Then
            TxtFrAmtV.Focus()
        End If
    End Sub

    ''' <summary>
    ''' Selecting the whole text on entry lets a typed value replace the old one instead of being
    ''' added to it.
    ''' </summary>
    Private Sub TxtToAmtV_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtToAmtV.Enter
        BackColorSk(sender, 1)
        TxtToAmtV.SelectionStart = 0
        TxtToAmtV.SelectionLength = Len(TxtToAmtV.Text)
    End Sub

    Private Sub TxtToAmtV_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtToAmtV.KeyDown
        If e.KeyCode = Keys.Enter Then
            CboType.Focus()
        End If
    End Sub

    ''' <summary>
    ''' The help line lists the keys that Msf_KeyDown acts on while the grid has focus.
    ''' </summary>
    Private Sub Msf_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles Msf.Enter
        LblHelp.Text = "[B] BULK VOUCHER PRINT [P] REPORT PRINT [F4] EXCEL POSTING [DELETE] DELETE THE VOUCHER "
    End Sub

    ''' <summary>
    ''' Works on the current row of Msf. Ctrl+P prints the grid fitted to the page, with page setup
    ''' and preview dialogs. F4 exports the grid to .xls. Delete marks the row's voucher as deleted.
    ''' B sends a bulk print to the chosen printer.
    ''' </summary>
    Private Sub Msf_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Msf.KeyDown
        If e.KeyCode = Keys.P AndAlso e.Modifiers = Keys.Control Then
            Msf.PrintGrid("VOUCHERMASTER", C1.Win.C1FlexGrid.PrintGridFlags.FitToPage Or C1.Win.C1FlexGrid.PrintGridFlags.ShowPreviewDialog Or C1.Win.C1FlexGrid.PrintGridFlags.ShowPageSetupDialog, "GIFTCOUPONMASTER", "")
        ElseIf e.KeyCode = Keys.F4 Then
            ' fName stays empty when the save dialog is cancelled, so the check that follows shows
            ' "InValid File" and exits before anything is written.
            Dim fName As String = ""
            Dim fd As New SaveFileDialog()

            fd.Filter = "(*.xls)|*.xls"
            If fd.ShowDialog = Windows.Forms.DialogResult.OK Then
                fName = fd.FileName
                fd.Dispose()
            End If
            If Trim(fName) = "" Then
                MsgBox("InValid File")
                Exit Sub
            End If

            ' The grid is saved with its fixed cells, so column headers go into the file. It is
            ' then opened in Excel only if NewExcel returns an object; otherwise the file stays on
            ' disk and an error message is shown.
            Msf.SaveExcel(fName, "VOUCHERMASTER", C1.Win.C1FlexGrid.FileFlags.IncludeFixedCells)
            Dim objExcel As Object = NewExcel()
            If objExcel Is Nothing Then
                MsgBox("It appears that Excel is not installed on this machine. This operation requires MS Excel to be installed on this machine.", vbCritical)
            Else
                objExcel.Workbooks.Open(fName)
                objExcel.Visible = True
            End If
        ElseIf e.KeyCode = Keys.Delete Then
            ' The default button is No, so pressing Enter on the prompt keeps the voucher.
            If MsgBox("Confirm Delete", vbYesNo + vbDefaultButton2, "J.Smith") = vbYes Then
                With Msf
                    Dim Dc As New SqlClient.SqlCommandBuilder
                    Dim Da As New SqlClient.SqlDataAdapter
                    Dim DtTemp As New DataTable
                    Dim SSQL As String
                    Dim Con As New SqlClient.SqlConnection
                    Con.ConnectionString = HeadMainStr
                    Con.Open()
                    SSQL = ""
                    DtTemp = New DataTable
                    ' Reads every branch so that each one's BR<code> column in VoucherTrans can be
                    ' cleared in the same update. The connection is closed right after the fill
                    ' because the update goes through HeadTranCon.
                    Da = New SqlClient.SqlDataAdapter("Select * from branch Order by BranchCode", Con)
                    Dc = New SqlClient.SqlCommandBuilder(Da)
                    Da.Fill(DtTemp)
                    Con.Close()
                    Con.Dispose()
                    For R = 0 To DtTemp.Rows.Count - 1
                        ' Branch codes whose Val is 0 get no column. For example, branch codes 1,
                        ' 0 and 3 give "BR1='',BR3=''," and the trailing comma is joined to DE='Y'
                        ' in the statement below.
                        If Val(DtTemp.Rows(R).Item("BranchCode") & "") <> 0 Then
                            SSQL = SSQL & "BR" & Val(DtTemp.Rows(R).Item("BranchCode") & "") & "='',"
                        End If
                    Next
                    ' Marks the row deleted (DE='Y') instead of removing it, and clears Transfered
                    ' and every branch column. It stamps the user code, the date as dd/MMM/yyyy,
                    ' and a time built without padding, so 9:05:07 is stored as "9:5:7". The
                    ' isnull(De,'')<>'Y' condition leaves rows that are already deleted untouched.
                    If SKCREATE("UpDate VoucherTrans SET Transfered=''," & SSQL & "DE='Y',destaff=" & Val(Trim(frmSKSUNMAIN.lblusercode.Text)) & ",dedated='" & Now.ToString("dd/MMM/yyyy") & "',detime='" & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "'  where Rno=" & Val(.Item(.Row, "Rno")) & " and isnull(De,'')<>'Y' ", HeadTranCon) Then
                        ' The grid row is removed only when SKCREATE reports success, so the grid
                        ' and VoucherTrans stay in step.
                        .RemoveItem(.Row)
                    Else
                        MsgBox(("Fail Kindly Retry"))
                    End If
                End With
            End If
        ElseIf e.KeyCode = Keys.B Then
            ' StartPos is form-level state, set to 1 before SKPrint.Print() starts a new run. It
            ' is only changed if the user confirms the printer dialog.
            StartPos = 1
            If SKPrintDialog.ShowDialog() <> Windows.Forms.DialogResult.OK Then
                Exit Sub
            End If
            SKPrint.PrinterSettings.PrinterName = SKPrintDialog.PrinterSettings.PrinterName
            ' One copy is forced whatever the dialog chose. The chosen printer name is copied to
            ' SKPrint, because the dialog's settings are not used for the print itself.
            SKPrint.PrinterSettings.Copies = 1
            SKPrint.Print()
        End If
    End Sub


    Private Sub cboVoucher_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboVoucher.Enter
        BackColorSk(sender, 1)
    End Sub

    Private Sub cboVoucher_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles cboVoucher.KeyDown
        If e.KeyCode = Keys.Enter Then
            ' Combo text is expected to end in a backtick followed by a numeric code. "Gift
            ' 500`12" gives InStr 10, Mid from 11, and Val 12, so it passes. Text with no backtick
            ' gives InStr 0, so Mid returns the whole text, Val usually yields 0, and the entry is
            ' rejected.
            If Val(Trim(Mid(cboVoucher.Text, InStr(Trim(cboVoucher.Text), "`") + 1))) = 0 Then
                MsgBox("Invalid Voucher Name")
                Exit Sub
            End If
            CboBranch.Focus()
        ElseIf e.KeyCode = Keys.F1 Then
            ' Fills the entry voucher list from the same BankMaster query as the filter combo, but
            ' passes "" in place of "ALL".
            cboVoucher = FillComboBox1(cboVoucher, "Select BankName Name,code code from BankMaster where isnull(Active,'')<>'N' and isnull(code,0)<>0 and isnull(flag,'') in('VO') order by BankName", HeadMainCon, "", 1)
        End If
    End Sub

    Private Sub cboVoucher_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboVoucher.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub cboVoucher_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboVoucher.SelectedIndexChanged

    End Sub
    ''' <summary>
    ''' The transaction date starts the entry chain: date, voucher, branch, and on through amount,
    ''' qty, from-date and party, to remarks.
    ''' </summary>
    Private Sub DtpTranDate_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles DtpTranDate.KeyDown
        If e.KeyCode = Keys.Enter Then
            cboVoucher.Focus()
        End If
    End Sub

    Private Sub DtpTranDate_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles DtpTranDate.ValueChanged

    End Sub
    Private Sub CboBranch_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboBranch.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub CboBranch_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboBranch.SelectedIndexChanged

    End Sub
    Private Sub cboProject_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboProject.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub cboProject_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboProject.SelectedIndexChanged

    End Sub
    Private Sub TxtAmount_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtAmount.Enter
        BackColorSk(sender, 1)
        TxtAmount.SelectionStart = 0
        TxtAmount.SelectionLength = Len(TxtAmount.Text)
    End Sub
    ''' <summary>
    ''' This step rejects only an amount of 0, so a negative value moves on to TxtQty. It is then
    ''' refused by the &lt;= 0 check in TxtRemarks_KeyDown before Save.
    ''' </summary>
    Private Sub TxtAmount_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtAmount.KeyDown
        If e.KeyCode = Keys.Enter Then
            If Val(TxtAmount.Text) = 0 Then
                MsgBox("Invalid Amount")
                Exit Sub
            End If
            TxtQty.Focus()
        End If
    End Sub
    Private Sub TxtAmount_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtAmount.Leave
        BackColorSk(sender, 0)
    End Sub
    Private Sub TxtAmount_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtAmount.TextChanged

    End Sub
    Private Sub TxtQty_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtQty.Enter
        BackColorSk(sender, 1)
        TxtQty.SelectionStart = 0
        TxtQty.SelectionLength = Len(TxtQty.Text)
    End Sub

    ''' <summary>
    ''' Quantity must be positive. Val("abc") is 0, so non-numeric text is refused here as well.
    ''' </summary>
    Private Sub TxtQty_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtQty.KeyDown
        If e.KeyCode = Keys.Enter Then
            If Val(TxtQty.Text) <= 0 Then
                MsgBox("Invalid Qty")
                Exit Sub
            End If
            DtpFrdate.Focus()
        End If
    End Sub

    Private Sub TxtQty_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtQty.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub TxtQty_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtQty.TextChanged

    End Sub

    Private Sub DtpFrdate_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles DtpFrdate.KeyDown
        If e.KeyCode = Keys.Enter Then
            CmbParty.Focus()
        End If
    End Sub

    Private Sub DtpFrdate_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles DtpFrdate.ValueChanged

    End Sub
    Private Sub CboVoucherNameV_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboVoucherNameV.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub CboVoucherNameV_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboVoucherNameV.SelectedIndexChanged

    End Sub
    Private Sub DtpToDateV_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles DtpToDateV.ValueChanged

    End Sub
    Private Sub TxtFrAmtV_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtFrAmtV.Enter
        BackColorSk(sender, 1)
        TxtFrAmtV.SelectionStart = 0
        TxtFrAmtV.SelectionLength = Len(TxtFrAmtV.Text)
    End Sub

    ''' <summary>
    ''' Copying the from-amount into the to-amount makes a single-value range the default. For
    ''' example, entering 500 sets both bounds to 500 until the user edits TxtToAmtV.
    ''' </summary>
    Private Sub TxtFrAmtV_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtFrAmtV.KeyDown
        If e.KeyCode = Keys.Enter Then
            TxtToAmtV.Text = TxtFrAmtV.Text
            TxtToAmtV.Focus()
        End If
    End Sub

    Private Sub TxtFrAmtV_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtFrAmtV.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub TxtFrAmtV_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtFrAmtV.TextChanged

    End Sub
    Private Sub TxtToAmtV_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtToAmtV.Leave
        BackColorSk(sender, 0)
    End Sub
    Private Sub CboType_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboType.Enter
        BackColorSk(sender, 1)
    End Sub
    ''' <summary>
    ''' F1 rebuilds the status list from fixed values. Clearing first means pressing F1 again never
    ''' duplicates the five entries.
    ''' </summary>
    Private Sub CboType_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CboType.KeyDown
        If e.KeyCode = Keys.Enter Then
            CmbPartyV.Focus()
        ElseIf e.KeyCode = Keys.F1 Then
            With CboType
                .Items.Clear()
                .Items.Add("ALL")
                .Items.Add("ISSUED")
                .Items.Add("WITHOUT ISSUED")
                .Items.Add("ADJUSTED")
                .Items.Add("PENDING")
            End With
        End If
    End Sub
    Private Sub CboType_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboType.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub CboType_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboType.SelectedIndexChanged

    End Sub
    Private Sub TxtRemarks_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtRemarks.Enter
        BackColorSk(sender, 1)
    End Sub
    ''' <summary>
    ''' Enter on remarks is the only path to Save in this file. Every coded combo and the amount and
    ''' qty fields are checked again here, so values changed after their own Enter checks cannot be
    ''' saved, and the first failure shows its message and stops.
    ''' </summary>
    Private Sub TxtRemarks_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtRemarks.KeyDown
        If e.KeyCode = Keys.Enter Then
            If Val(Trim(Mid(CmbParty.Text, InStr(Trim(CmbParty.Text), "`") + 1))) = 0 Then
                MsgBox("Invalid Party Name")
                Exit Sub
            End If

            If Val(Trim(Mid(CboBranch.Text, InStr(Trim(CboBranch.Text), "`") + 1))) = 0 Then
                MsgBox("Invalid Branch Name")
                Exit Sub
            End If
            If Val(Trim(Mid(cboProject.Text, InStr(Trim(cboProject.Text), "`") + 1))) = 0 Then
                MsgBox("Invalid Project Name")
                Exit Sub
            End If
            If Val(Trim(Mid(cboVoucher.Text, InStr(Trim(cboVoucher.Text), "`") + 1))) = 0 Then
                MsgBox("Invalid Voucher Name")
                Exit Sub
            End If
            If Val(TxtAmount.Text) <= 0 Then
                MsgBox("Invalid Amount")
                Exit Sub
            End If
            If Val(TxtQty.Text) <= 0 Then
                MsgBox("Invalid Qty")
                Exit Sub
            End If
            Save()
        End If
    End Sub
    Private Sub TxtRemarks_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtRemarks.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub TxtRemarks_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtRemarks.TextChanged

    End Sub
    Private Sub CmbParty_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmbParty.Enter
        BackColorSk(sender, 1)
    End Sub
    ''' <summary>
    ''' A valid party hides GroupBox3 before focus goes to remarks. F1 loads distinct customers that
    ''' are not marked deleted. It then sends F4, which makes a Windows combo box drop its list open
    ''' so the freshly loaded names are visible at once.
    ''' </summary>
    Private Sub CmbParty_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CmbParty.KeyDown
        If e.KeyCode = Keys.Enter Then
            If Val(Trim(Mid(CmbParty.Text, InStr(Trim(CmbParty.Text), "`") + 1))) = 0 Then
                MsgBox("Invalid Party Name")
                Exit Sub
            End If

            GroupBox3.Visible = False
            TxtRemarks.Focus()
        ElseIf e.KeyCode = Keys.F1 Then
            CmbParty = FillComboBox1(CmbParty, "Select Distinct CusName Name,CusCode Code from Customer where isnull(de,'')<>'Y' Order by CusName", HeadMainCon, "", 1)
            SendKeys.Send("{F4}")
        End If
    End Sub
    Private Sub CmbParty_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmbParty.Leave
        BackColorSk(sender, 0)
    End Sub
End Class
