' Handles keyboard commands on the payments grid shown over the day-summary report: Escape hides
' it and returns focus to the report grid, Ctrl+P prints it, F4 saves it as an Excel file and
' opens that file, and F3 marks the selected customer as a bad debt. Print and export titles come
' from column 5 of the report grid's current row, plus the form's date range for the printed
' header.
Partial Public Class FrmDaySummary
    Inherits System.Windows.Forms.Form

    Private Sub MsfPayments_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MsfPayments.KeyDown
        Dim Header As String, Mcolstr As String
        If e.KeyCode = Keys.Escape Then
            MsfPayments.Visible = False : MsfReport.Focus()
        ElseIf e.KeyCode = Keys.P AndAlso e.Modifiers = Keys.Control Then
            Mcolstr = ""
            ' Appending "" turns an empty cell into a string before CStr, so the title is the
            ' trimmed, upper-cased text of the report row's column 5.
            Header = UCase(Trim(CStr(MsfReport.Item(MsfReport.Row, 5) & ""))) & " REPORT " & Mcolstr & " FROM " & Format(DtpFrDate.Value, "dd/MMM/yyyy") & " TO " & Format(DtpToDate.Value, "dd/MMM/yyyy")
            ' The document name joins the title to REPORT with no space, while the header uses the
            ' spaced form built above.
            MsfPayments.PrintGrid(UCase(Trim(CStr(MsfReport.Item(MsfReport.Row, 5) & ""))) & "REPORT", C1.Win.C1FlexGrid.PrintGridFlags.FitToPageWidth Or C1.Win.C1FlexGrid.PrintGridFlags.ShowPreviewDialog Or C1.Win.C1FlexGrid.PrintGridFlags.ShowPageSetupDialog Or C1.Win.C1FlexGrid.PrintGridFlags.ShowPrintDialog, Header, vbTab & vbTab & "Page {0} of {1}")
        ElseIf e.KeyCode = Keys.F4 Then
            Dim xLexls As Object
            Dim FSave As New SaveFileDialog, FName As String = ""
            FSave.Filter = "(*.xls)|*.xls"
            ' Cancelling the dialog leaves FName empty, so the check below stops the export before
            ' anything is written.
            If FSave.ShowDialog() = Windows.Forms.DialogResult.OK Then FName = FSave.FileName()
            FSave.Dispose()
            If Trim(FName) = "" Then MsgBox("InValid File") : Exit Sub
            ' The file is saved before Excel is looked for, so it exists even when Excel cannot be
            ' started.
            MsfPayments.SaveExcel(FName, UCase(Trim(CStr(MsfReport.Item(MsfReport.Row, 5) & ""))) & "REPORT", 1)
            xLexls = NewExcel() 'CREATE EXCEL OBJECT
            If xLexls Is Nothing Then
                MsgBox("It appears that Excel is not installed on this machine. This operation requires MS Excel to be installed on this machine.", _
                    vbCritical)
                Exit Sub
            End If
            xLexls.Workbooks.Open(FName)
            xLexls.Visible = True
        ElseIf e.KeyCode = Keys.F3 Then
            With MsfPayments
                ' Val gives 0 for a blank or non-numeric code, so such rows never reach the
                ' prompt.
                If Val(.Item(.Row, "CusCode") & "") > 0 Then
                    ' DefaultButton2 makes No the default, so pressing Enter leaves the customer
                    ' unchanged.
                    If MsgBox("Are You confirm BadDebts", MsgBoxStyle.DefaultButton2 + MsgBoxStyle.YesNo, "M.Rajan") = MsgBoxResult.Yes Then
                        ' The customer is matched on the numeric value from Val, so a code such as
                        ' 0012 updates customer 12.
                        If SKCREATE("Update Customer Set baddebts='Y' where Cuscode=" & Val(.Item(.Row, "CusCode") & ""), MainCon) Then
                            MsgBox("UpDate Success")
                        Else
                            MsgBox("UpDate Failure")
                        End If
                    End If
                End If
            End With
        End If
    End Sub

    Private Sub MsfPayments_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MsfPayments.Click

    End Sub

    Private Sub MsfReport_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MsfReport.Click

    End Sub

End Class
