' Handles keyboard and focus events for the vehicle report form and its C1FlexGrid results grid.
' Pressing Enter moves focus from the from-date picker to the to-date picker, then to the opening
' checkbox, then to the view button. On the grid, Ctrl+P prints the grid and F4 saves it as an
' .xls file, then opens that file in Excel. The title comes from the hours and petrol radio
' buttons, and the print header also uses the date pickers and the opening checkbox.
Imports VB = Microsoft.VisualBasic
Imports C1.Win.C1FlexGrid
Partial Public Class FrmVehicleProfitLoss
    Inherits System.Windows.Forms.Form

    Private Sub CboPCounter_Leave(ByVal sender As Object, ByVal e As System.EventArgs)
        BackColorSk(sender, 0)
    End Sub

    Private Sub CboPCounter_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub

    Private Sub TxtPictPath_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtPictPath.Enter
        ' Enter passes 1 and Leave passes 0 to BackColorSk.
        BackColorSk(sender, 1)
    End Sub

    Private Sub CboCategory_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboCategory.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub Msf_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Msf.KeyDown
        ' Modifiers must equal Control exactly, so Ctrl+Shift+P does not print. The title checks
        ' hours first, then petrol (using the trimmed StrPDG text), and otherwise falls back to
        ' profit and loss.
        If e.KeyCode = Windows.Forms.Keys.P And e.Modifiers = Keys.Control Then

            ' When unchecked, the header shows the from and to date range; when checked, it shows
            ' only the to-date after AS ON.
            If ChkOpening.Checked = False Then
                Msf.PrintGrid("VEHICLE " & IIf(RadioHrs.Checked, "HOURS ", IIf(RadioPetrol.Checked, VB.Trim(StrPDG) & " ", " PROFIT AND LOSS")) & " REPORT", PrintGridFlags.FitToPageWidth Or PrintGridFlags.ShowPageSetupDialog, "VEHICLE " & IIf(RadioHrs.Checked, "HOURS ", IIf(RadioPetrol.Checked, VB.Trim(StrPDG) & " ", " PROFIT AND LOSS")) & " REPORT - " & Format(DtpFrDate.Value, "dd/MMM/yyyy") & " - " & Format(DtpToDate.Value, "dd/MMM/yyyy"), "")
            Else
                Msf.PrintGrid("VEHICLE " & IIf(RadioHrs.Checked, "HOURS ", IIf(RadioPetrol.Checked, VB.Trim(StrPDG) & " ", " PROFIT AND LOSS")) & " REPORT", PrintGridFlags.FitToPageWidth Or PrintGridFlags.ShowPageSetupDialog, "VEHICLE " & IIf(RadioHrs.Checked, "HOURS ", IIf(RadioPetrol.Checked, VB.Trim(StrPDG) & " ", " PROFIT AND LOSS")) & " REPORT - AS ON " & Format(DtpToDate.Value, "dd/MMM/yyyy"), "")
            End If
        ElseIf e.KeyCode = Keys.F4 Then
            Dim SaveFileDial As New SaveFileDialog
            Dim FileName As String = ""

            SaveFileDial.Filter = "(*.xls)|*.xls"
            If SaveFileDial.ShowDialog = Windows.Forms.DialogResult.OK Then
                FileName = SaveFileDial.FileName
            End If
            SaveFileDial.Dispose()
            ' A cancelled dialog leaves FileName empty, so nothing is saved and the method stops
            ' here.
            If VB.Trim(FileName) = "" Then
                MsgBox("InValid File")
                Exit Sub
            End If
            ' Fixed cells are included so the column headings reach the sheet. The petrol title
            ' here uses the literal word PETROL rather than StrPDG.
            Msf.SaveExcel(FileName, "VEHICLE " & IIf(RadioHrs.Checked, "HOURS ", IIf(RadioPetrol.Checked, "PETROL ", " PROFIT AND LOSS")) & " REPORT", FileFlags.IncludeFixedCells)

            Dim oApp As Object
            oApp = NewExcel()
            ' A Nothing result from NewExcel ends the method, but the .xls file has already been
            ' written to disk by this point.
            If oApp Is Nothing Then
                MsgBox("It appears that Excel is not installed on this machine. This operation requires MS Excel to be installed on this machine.", MsgBoxStyle.Critical)
                Exit Sub
            End If

            oApp.Workbooks.Open(FileName)
            oApp.Visible = True
        End If
    End Sub

    Private Sub Msf_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Msf.Click

    End Sub

    Private Sub CboCategory_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CboCategory.SelectedIndexChanged

    End Sub

    Private Sub DtpFrDate_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles DtpFrDate.KeyDown
        If e.KeyCode = Windows.Forms.Keys.Enter Then
            DtpToDate.Focus()
        End If
    End Sub

    Private Sub DtpToDate_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles DtpToDate.KeyDown
        If e.KeyCode = Windows.Forms.Keys.Enter Then
            ChkOpening.Focus()
        End If
    End Sub

    Private Sub ChkOpening_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles ChkOpening.KeyDown
        If e.KeyCode = Windows.Forms.Keys.Enter Then
            CmdView.Focus()
        End If
    End Sub


End Class
