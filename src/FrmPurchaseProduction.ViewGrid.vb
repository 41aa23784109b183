' Handles keyboard and focus events for the view grid and the chain of entry combo boxes on the
' purchase production form. In the grid, Ctrl+P prints it with a title built from the checked
' branches and the date range, F4 exports it to an .xls file and opens that file in Excel, and
' Delete soft-deletes the selected row's records and then reloads the grid through CmdView_Click.
' In the combo boxes, Enter checks the current entry and moves focus down the chain: contract
' supervisor, salesman, vehicle, vehicle name, driver, driver cell number. F1 fills a list from
' the database, and Enter and Leave set the highlight through BackColorSk with 1 and 0. CmdOk
' requires exactly one of the two check boxes before it calls Save.
Imports System.Data.SqlClient

Partial Public Class FrmPurchaseProduction
    Inherits System.Windows.Forms.Form

    Private Sub MsfView_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MsfView.KeyDown
        Dim pPrint As Integer
        ' Modifiers must equal Control exactly, so Ctrl+Shift+P does not print. Any non-zero
        ' pPrint counts as True in the test below.
        pPrint = If(e.KeyCode = Keys.P And e.Modifiers = Keys.Control, 1, 0)
        If pPrint Then
            Dim BrName As String

            Dim i As Integer
            BrName = ""
            With CboBranch
                ' The loop starts at index 1 because item 0 acts as "all": when it is checked,
                ' every branch is added to the title.
                For i = 1 To .Items.Count - 1
                    If .Items(i).Checked = True Or .Items(0).Checked = True Then
                        If Trim(BrName) <> "" Then BrName = BrName & ","
                        ' Keeps the text before the backtick, so every item's text must contain
                        ' one. For "Main`3", InStr gives 5 and Mid(text, 1, 4) gives "Main".
                        BrName = BrName & Trim(Mid(.Items(i).Text, 1, InStr(Trim(.Items(i).Text), "`") - 1))
                    End If
                Next
            End With
            ' Both dates are formatted as dd/MMM/yyyy, and branches are comma-separated inside the
            ' brackets.
            Dim RepName As String = "PURCHASE PRODUCTION [" & BrName & "] FROM  " & Format(DtpFrDate.Value, "dd/MMM/yyyy") & " TO " & Format(DtpToDate.Value, "dd/MMM/yyyy")
            Dim PS As System.Drawing.Printing.PageSettings
            Dim PrintDoc As Printing.PrintDocument
            ' These edits change the default page settings of the grid's own print document, so
            ' they carry over to the PrintGrid call below. Margins are in hundredths of an inch.
            PrintDoc = MsfView.PrintParameters.PrintDocument
            PS = PrintDoc.DefaultPageSettings
            PS.Landscape = False
            PS.Margins.Left = 50 : PS.Margins.Top = 100 : PS.Margins.Bottom = 100
            PS.Margins.Right = 10
            ' Clearing PS only drops the local reference; the settings already written stay on
            ' PrintDoc.
            PS = Nothing
            ' Prints to fit the page width, stretches the last column, and shows the page setup
            ' and preview dialogs first. {0} and {1} in the footer are filled with the page number
            ' and the page count.
            MsfView.PrintGrid("PURCHASEPRODUCTION", C1.Win.C1FlexGrid.PrintGridFlags.ExtendLastCol Or C1.Win.C1FlexGrid.PrintGridFlags.FitToPageWidth Or C1.Win.C1FlexGrid.PrintGridFlags.ShowPageSetupDialog Or C1.Win.C1FlexGrid.PrintGridFlags.ShowPreviewDialog, RepName, vbTab & vbTab & "Page {0} of {1}")
        ElseIf e.KeyCode = Keys.F4 Then
            Dim SDig As New SaveFileDialog
            Dim SFileNm As String = ""
            ' A cancelled dialog leaves SFileNm empty, which is rejected below before anything is
            ' written.
            SDig.Filter = "(*.xls)|*.xls"
            If SDig.ShowDialog() = Windows.Forms.DialogResult.OK Then
                SFileNm = SDig.FileName
            End If
            SDig.Dispose()
            If Trim(SFileNm) = "" Then
                MsgBox("InValid File", MsgBoxStyle.ApplicationModal)
                Exit Sub
            End If
            ' IncludeFixedCells makes the header rows part of the export.
            MsfView.SaveExcel(SFileNm, "PURCHASEPRODUCTION", C1.Win.C1FlexGrid.FileFlags.IncludeFixedCells)
            Dim vkey As Object
            ' A Nothing result is treated as Excel not being available. The file has already been
            ' saved by then, so it stays on disk.
            vkey = NewExcel()
            If vkey Is Nothing Then
                MsgBox("It appears that Excel is not installed on this machine. This operation requires MS Excel to be installed on this machine.", MsgBoxStyle.Critical)
                Exit Sub
            End If
            ' The calls are late-bound through Object, so they depend on the Excel automation
            ' object at run time.
            vkey.Workbooks.Open(SFileNm)
            vkey.Visible = True
        ElseIf e.KeyCode = Keys.Delete Then
            ' The entry is trimmed and upper-cased before being compared with a fixed literal. Any
            ' mismatch stops the delete.
            If UCase(Trim(InputBox("Enter the Password", , ))) <> "XX" Then MsgBox("Invalid Password") : Exit Sub
            With MsfView
                Dim StrUpDate As String
                ' Soft delete: the row is kept, marked De='Y', Transfered is cleared, and the
                ' date, time and staff code are stamped.
                StrUpDate = "Update InventoryTrans Set De='Y',"
                StrUpDate = StrUpDate & "Transfered='',"
                StrUpDate = StrUpDate & "DeDated='" & Now.ToString("dd/MMM/yyyy") & "',"
                ' The time parts are not zero-padded, so 9 h 5 m 7 s is stored as 9:5:7.
                StrUpDate = StrUpDate & "DeTime='" & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "',"
                StrUpDate = StrUpDate & "Destaff='" & Val(MainForm.lblUserCode.Text) & "'"
                ' The key comes from the selected grid row. Each cell is joined with "" so a null
                ' becomes an empty string, and Val turns that into 0. YearControl and BillNo are
                ' also run through Val even though they are quoted, so a cell holding 12 is
                ' matched as '12'. Only receipt rows (RecIss='R') that are not already deleted are
                ' touched.
                StrUpDate = StrUpDate & " where SubCode=" & Val(.Item(.Row, "SubCode") & "") & " and RecIss='R' and isnull(de,'')<>'Y' and RecIssNo=" & Val(.Item(.Row, "RecIssNo") & "") & "  and RefNo=" & Val(.Item(.Row, "RefNo") & "") & "  and YearControl='" & Val(.Item(.Row, "YearControl") & "") & "'  and Branch=" & Val(.Item(.Row, "Branch") & "") & " and BillNo='" & Val(.Item(.Row, "BillNo") & "") & "'"
                ' InventoryTrans is updated first. If that update fails, the method exits before
                ' DPurchase is changed.
                If SKCREATE(StrUpDate, TranCon) = False Then MsgBox("Delete Error Kindly ReTry") : Exit Sub
                StrUpDate = "Update DPurchase Set De='Y',"
                StrUpDate = StrUpDate & "Transfered='',"
                StrUpDate = StrUpDate & "DeDated='" & Now.ToString("dd/MMM/yyyy") & "',"
                StrUpDate = StrUpDate & "DeTime='" & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "',"
                StrUpDate = StrUpDate & "Destaff='" & Val(MainForm.lblUserCode.Text) & "'"
                ' The same key is used, narrowed to rows whose EntryPoint is 'METERIAL PURCHASE'.
                ' If this second update fails, the InventoryTrans rows updated above stay marked.
                StrUpDate = StrUpDate & " where SubCode=" & Val(.Item(.Row, "SubCode") & "") & " and RecIss='R' and isnull(de,'')<>'Y' and RecIssNo=" & Val(.Item(.Row, "RecIssNo") & "") & "  and RefNo=" & Val(.Item(.Row, "RefNo") & "") & "  and YearControl='" & Val(.Item(.Row, "YearControl") & "") & "'  and Branch=" & Val(.Item(.Row, "Branch") & "") & " and BillNo='" & Val(.Item(.Row, "BillNo") & "") & "' and EntryPoint='METERIAL PURCHASE'"
                If SKCREATE(StrUpDate, TranCon) = False Then MsgBox("Delte Error Kindly ReTry") : Exit Sub
                ' Re-runs the view so the deleted row disappears from the grid.
                CmdView_Click(CmdView, SKClick)
            End With
        End If
    End Sub

    Private Sub MsfView_RowColChange(ByVal sender As Object, ByVal e As System.EventArgs) Handles MsfView.RowColChange
        If DataFind = True Then Exit Sub
    End Sub

    Private Sub MsfView_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MsfView.Click

    End Sub

    Private Sub CboSubProduct_SelectedIndexChanged_1(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboSubProduct.SelectedIndexChanged

    End Sub

    Private Sub CmbParty_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmbParty.SelectedIndexChanged

    End Sub

    Private Sub TxtRemarks_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtRemarks.TextChanged

    End Sub

    Private Sub CmbPartyV_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmbPartyV.Enter
        BackColorSk(sender, 1)
    End Sub

    Private Sub CmbPartyV_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CmbPartyV.KeyDown
        If e.KeyCode = Keys.Enter Then
            ' The party code is the number after the backtick and must be positive. "ABC`125"
            ' passes with 125. Text without a backtick is read whole, so a plain name gives 0 and
            ' is rejected.
            If Val(Trim(Mid(CmbPartyV.Text, InStr(Trim(CmbPartyV.Text), "`") + 1))) <= 0 Then MsgBox("Invalid Party", MsgBoxStyle.ApplicationModal) : Exit Sub
            DtpFrDate.Focus()
        ElseIf e.KeyCode = Keys.F1 Then
            ' No is the default button. Yes lists every customer that appears in PurRateMaster; No
            ' keeps only those whose rate rows are not marked active='N'. Both queries join
            ' AcHeadMaster with the customer table in the MAINDB database and skip deleted rows on
            ' either side.
            If MsgBox("All Party", MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, "A.Example") = MsgBoxResult.Yes Then
                ' FillComboBox1 returns the filled combo, which is assigned back to the control.
                CmbPartyV = FillComboBox1(CmbPartyV, "select B.CUSNAME NAME,A.CusCode CODE from AcHeadMaster  A INNER JOIN " & MAINDB & ".dbo.customer B ON B.cuscode =a.cuscode  where isnull(A.de,'')<>'Y' AND ISNULL(B.DE,'')<>'Y'  AND ISNULL(B.CusCode,0) in((Select distinct CusCode from " & MAINDB & ".Dbo.PurRateMaster P )) Order By B.CusName", TranCon, "", 1)
            Else
                CmbPartyV = FillComboBox1(CmbPartyV, "select B.CUSNAME NAME,A.CusCode CODE from AcHeadMaster  A INNER JOIN " & MAINDB & ".dbo.customer B ON B.cuscode =a.cuscode  where isnull(A.de,'')<>'Y' AND ISNULL(B.DE,'')<>'Y'  AND ISNULL(B.CusCode,0) in((Select distinct CusCode from " & MAINDB & ".Dbo.PurRateMaster P where isnull(active,'')<>'N')) Order By B.CusName", TranCon, "", 1)
            End If
        End If
    End Sub

    Private Sub CmbPartyV_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmbPartyV.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub TxtRate_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtRate.TextChanged

    End Sub

    Private Sub CboConSup_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboConSup.Enter
        BackColorSk(sender, 1)
    End Sub

    Private Sub CboConSup_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CboConSup.KeyDown
        If e.KeyCode = Keys.Enter Then
            If Trim(CboConSup.Text) = "" Then MsgBox("Invalid Contract Supervisor", MsgBoxStyle.ApplicationModal) : Exit Sub
            CboSalesMan.Focus()
        ElseIf e.KeyCode = Keys.F1 Then
        End If
    End Sub

    Private Sub CboConSup_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboConSup.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub CboConSup_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboConSup.SelectedIndexChanged

    End Sub

    Private Sub CboSalesMan_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboSalesMan.Enter
        BackColorSk(sender, 1)
    End Sub

    Private Sub CboSalesMan_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CboSalesMan.KeyDown
        If e.KeyCode = Keys.Enter Then
            ' Enter passes only for a non-empty name that matches an undeleted AgentMaster row on
            ' MainCon. Single quotes are doubled so names containing them still match.
            If Trim(CboSalesMan.Text) = "" Then MsgBox("Invalid RBM Supervisor Name", MsgBoxStyle.ApplicationModal) : Exit Sub
            Dim DbRead As SqlDataReader
            DbRead = SKDATA("Select * from AgentMaster where isnull(de,'')<>'Y' and AgentName='" & Replace(Trim(CboSalesMan.Text), "'", "''") & "'", MainCon)
            If Not DbRead.Read Then MsgBox("Invalid RBM Supervisor Name") : Exit Sub

            CboVehicle.Focus()
        ElseIf e.KeyCode = Keys.F1 Then
            ' F1 reloads the distinct agent names, ordered by name.
            CboSalesMan = FillComboBoxNormal(CboSalesMan, "Select distinct AgentName Name from AgentMaster where isnull(de,'')<>'Y' order by Name", MainCon, "")
        End If
    End Sub

    Private Sub CboSalesMan_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboSalesMan.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub CboVehicle_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboVehicle.Enter
        BackColorSk(sender, 1)
    End Sub

    Private Sub CboVehicle_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CboVehicle.KeyDown
        If e.KeyCode = Keys.Enter Then
            If Trim(CboVehicle.Text) = "" Then MsgBox("Invalid VehicleNo", MsgBoxStyle.ApplicationModal) : Exit Sub
            ' Loads the board names (HoldReason) recorded for this vehicle on undeleted material
            ' purchase rows and preselects the first one. If there is none, the typed text is left
            ' as it is.
            CboVehicleName = FillComboBoxNormal(CboVehicleName, "Select distinct HoldReason Name from DPurchase where isnull(De,'')<>'Y'  and EntryPoint='METERIAL PURCHASE' and isnull(VehicleNo,'')='" & Replace(Trim(CboVehicle.Text), "'", "''") & "' order by Name", TranCon, "")
            If CboVehicleName.Items.Count > 0 Then CboVehicleName.Text = CboVehicleName.Items.Item(0)
            CboVehicleName.Focus()
        ElseIf e.KeyCode = Keys.F1 Then
            CboVehicle = FillComboBoxNormal(CboVehicle, "Select distinct VehicleNo Name from DPurchase where isnull(De,'')<>'Y'  and EntryPoint='METERIAL PURCHASE' order by Name", TranCon, "")
        End If
    End Sub

    Private Sub CboVehicle_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboVehicle.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub CboVehicle_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboVehicle.SelectedIndexChanged

    End Sub

    Private Sub CboVehicleName_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CboVehicleName.KeyDown
        If e.KeyCode = Keys.Enter Then
            If Trim(CboVehicleName.Text) = "" Then MsgBox("Invalid Vehicle Board Name", MsgBoxStyle.ApplicationModal) : Exit Sub
            ' Driver names come from the Remarks column of the same material purchase rows.
            CboDriver = FillComboBoxNormal(CboDriver, "Select distinct Remarks Name from DPurchase where isnull(De,'')<>'Y' and EntryPoint='METERIAL PURCHASE' order by Name", TranCon, "")
            CboDriver.Focus()
        ElseIf e.KeyCode = Keys.F1 Then
            ' F1 reloads the board names for the vehicle currently in CboVehicle, so a vehicle
            ' should be entered first.
            CboVehicleName = FillComboBoxNormal(CboVehicleName, "Select distinct HoldReason Name from DPurchase where isnull(De,'')<>'Y' and EntryPoint='METERIAL PURCHASE' and isnull(VehicleNo,'')='" & Replace(Trim(CboVehicle.Text), "'", "''") & "' order by Name", TranCon, "")
        End If
    End Sub

    Private Sub CboVehicleName_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboVehicleName.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub CboVehicleName_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboVehicleName.SelectedIndexChanged
        BackColorSk(sender, 1)
    End Sub

    Private Sub CboDriver_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboDriver.Enter
        BackColorSk(sender, 1)
    End Sub

    Private Sub CboDriver_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CboDriver.KeyDown
        If e.KeyCode = Keys.Enter Then
            If Trim(CboDriver.Text) = "" Then MsgBox("Invalid Driver Name", MsgBoxStyle.ApplicationModal) : Exit Sub
            Dim DbRead As SqlDataReader
            ' Looks up the cell number stored in DealerTagId for rows with this driver name, from
            ' any entry point. Only the first row read is used, and with no match the existing
            ' cell number text stays.
            DbRead = SKDATA("Select distinct DealerTagId from DPurchase where Remarks='" & Replace(Trim(CboDriver.Text), "'", "''") & "' and isnull(de,'')<>'Y' and isnull(DealerTagId,'')<>''", TranCon)
            If DbRead.Read Then CboDriverCellNo.Text = Trim(DbRead("DealerTagId") & "")
            CboDriverCellNo.Focus()
        ElseIf e.KeyCode = Keys.F1 Then
            CboDriver = FillComboBoxNormal(CboDriver, "Select distinct Remarks Name from DPurchase where isnull(De,'')<>'Y' and EntryPoint='METERIAL PURCHASE' order by Name", TranCon, "")
        End If
    End Sub

    Private Sub CboDriver_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboDriver.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub CboDriverCellNo_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboDriverCellNo.Enter
        BackColorSk(sender, 1)
    End Sub

    Private Sub CboDriverCellNo_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CboDriverCellNo.KeyDown
        If e.KeyCode = Keys.Enter Then
            ' Enter only checks that the value is non-empty; focus does not move on from here.
            If Trim(CboDriverCellNo.Text) = "" Then MsgBox("Invalid Driver Cell No", MsgBoxStyle.ApplicationModal) : Exit Sub
        ElseIf e.KeyCode = Keys.F1 Then

        End If
    End Sub

    Private Sub CboDriverCellNo_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboDriverCellNo.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub CboDriverCellNo_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboDriverCellNo.SelectedIndexChanged

    End Sub

    Private Sub CboDriver_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboDriver.SelectedIndexChanged

    End Sub

    Private Sub CmdOk_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmdOk.Click
        ' Exactly one of the two check boxes must be ticked; both or neither stops before saving.
        If CheckBox1.Checked = True And CheckBox2.Checked = True Then
            MsgBox("Kindly Select Any One Option") : Exit Sub
        ElseIf CheckBox1.Checked = False And CheckBox2.Checked = False Then
            MsgBox("Kindly Select Any One Option") : Exit Sub
        End If
        ' The message frame is hidden before Save runs.
        FrameMsg.Visible = False
        Save()
    End Sub

    Private Sub SkTimer_Tick(ByVal sender As Object, ByVal e As System.EventArgs) Handles SkTimer.Tick

    End Sub

    Private Sub CboSalesMan_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboSalesMan.SelectedIndexChanged

    End Sub
End Class
