' Drives keyboard entry for the form's project and date fields. F1 on the project box fills it
' from the Project table, limited to project code 13 for certain company codes. Enter there fills
' the cash counters for the current node and calls the cash-counter key handler directly. Enter on
' the date rejects dates later than the main form's server date; otherwise it moves focus to the
' party box.
Partial Public Class FrmPurchaseProduction
    Inherits System.Windows.Forms.Form

    Private Sub cboProject_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles cboProject.KeyDown
        If e.KeyCode = Keys.F1 Then
            ' The company code is trimmed and upper-cased before matching, so " srr13" still
            ' matches.
            If UCase(Trim(compcode)) = "SRR09" Or UCase(Trim(compcode)) = "SRR13" Or UCase(Trim(compcode)) = "SRR14" Or UCase(Trim(compcode)) = "SRR15" Or UCase(Trim(compcode)) = "SRR16" Or UCase(Trim(compcode)) = "SRR17" Or UCase(Trim(compcode)) = "SRR18" Or UCase(Trim(compcode)) = "SRR19" Or UCase(Trim(compcode)) = "SRR20" Or UCase(Trim(compcode)) = "SRR21" Or UCase(Trim(compcode)) = "SRR22" Or UCase(Trim(compcode)) = "SRR23" Then
                cboProject = FillComboBox(cboProject, "select ProjectName Name,ProjectCode Code from Project where isnull(Active,'')<>'N' and ProjectCode in(13) Order By ProjectCode", MainCon, "")
            Else
                cboProject = FillComboBox(cboProject, "select ProjectName Name,ProjectCode Code from Project where isnull(Active,'')<>'N' Order By ProjectCode", MainCon, "")
            End If
            ' When rows come back, the first one is preselected. An empty result only shows a
            ' warning.
            If cboProject.Items.Count > 0 Then
                cboProject.Text = cboProject.Items(0)
            Else
                MsgBox("Project Name Empty")
            End If
        ElseIf e.KeyCode = Keys.Enter Then
            ' Doubling single quotes keeps the node id inside the SQL string literal. A null
            ' Active counts as active, so only counters marked 'N' are excluded.
            CboCashCounter = FillComboBox(CboCashCounter, "select CashCounter Name,CashcounterCode Code from CashCounter where isnull(Active,'')<>'N' and isnull(Node_id,'')='" & Replace(Trim(Node_Id), "'", "''") & "'", MainCon, "")
            If CboCashCounter.Items.Count > 0 Then
                CboCashCounter.Text = CboCashCounter.Items(0)
            End If
            ' Calling the handler directly continues the entry chain without another key press.
            CboCashCounter_KeyDown(CboCashCounter, E1)
        End If
    End Sub
    Private Sub DtpDate_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles DtpDate.Enter
        LblHelp.Text = "SELECT THE DATE"
    End Sub
    Private Sub DtpDate_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles DtpDate.KeyDown
        If e.KeyCode = Keys.Enter Then
            ' Formatting to a day-month-year string and assigning it back drops the time of day,
            ' so 14:30 becomes midnight before the comparison.
            DtpDate.Value = Format(DtpDate.Value, "dd/MMM/yyyy")
            If DtpDate.Value > MainForm.DtpServerDate.Value Then
                MsgBox("Not Accept Future Date ")
                DtpDate.Focus()
                Exit Sub
            End If

            CmbParty.Focus()
        End If
    End Sub
End Class
