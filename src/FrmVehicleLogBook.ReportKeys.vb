' Handles keys and buttons on a vehicle log book report grid and its cash entry panels. Ctrl+P
' prints the grid and F4 exports it to an Excel file and opens that file in Excel. C records a
' closing odometer reading against the selected row in TravelsBill and VehicleExpenses, then
' reloads the grid through CmdView_Click. T and O post toll and other expense amounts through
' SaveOth, and the cash paid and received OK buttons check the amount before calling Save with "P"
' or "R". Remark and cash boxes change colour through BackColorSk on focus, and F1 fills remark
' lists from earlier VehicleExpenses remarks.
Imports System.Data.SqlClient
Imports WeighmentLink.WeighmentLink
Imports System.IO
Imports System.Drawing.Printing
Imports System.Management
Partial Public Class FrmVehicleLogBook
    Inherits System.Windows.Forms.Form
    ''' <summary>
    ''' Holds the SQL text last built by the C key branch; each of its update statements overwrites
    ''' it before being passed to SKCREATE.
    ''' </summary>
    Dim SQuery As String

    Private Sub MsfReport_KeyDown(sender As Object, e As KeyEventArgs) Handles MsfReport.KeyDown
        Dim Title As String, Subtitle As String
        ' Only print when Control is the sole modifier. The other branches test KeyCode alone, so
        ' C, T and O fire with or without Ctrl, Shift or Alt held.
        If e.KeyCode = Keys.P AndAlso e.Modifiers = Keys.Control Then
            Subtitle = Trim(CboSubProduct.Text)
            ' Dates use the dd/MMM/yyyy pattern, so the month shows as an abbreviated name in the
            ' report title.
            Title = "VEHICLE REPORT " & Subtitle & " FROM " & Format(DtpFrDate.Value, "dd/MMM/yyyy") & " TO " & Format(DtpToDate.Value, "dd/MMM/yyyy")
            ' The flags show page setup and preview dialogs before printing. The footer places
            ' "Page {0} of {1}" after two tabs, with the page number and page count filled in.
            MsfReport.PrintGrid("VEHICLEREPORT", C1.Win.C1FlexGrid.PrintGridFlags.ExtendLastCol Or C1.Win.C1FlexGrid.PrintGridFlags.FitToPage Or C1.Win.C1FlexGrid.PrintGridFlags.ShowPageSetupDialog Or C1.Win.C1FlexGrid.PrintGridFlags.ShowPreviewDialog, Title, vbTab & vbTab & "Page {0} of {1}")
        ElseIf e.KeyCode = Keys.F4 Then
            Dim sfd As New SaveFileDialog
            Dim FILENAME As String = ""
            sfd.Filter = "(*.xls)|*.xls"
            ' Cancelling the dialog leaves FILENAME empty, and the check below then stops with a
            ' message.
            If sfd.ShowDialog = System.Windows.Forms.DialogResult.OK Then
                FILENAME = sfd.FileName
            End If
            sfd.Dispose()
            If Trim(FILENAME) = "" Then
                MsgBox("InValid File")
                Exit Sub
            End If
            ' The file is written before Excel is started, so the workbook exists when
            ' Workbooks.Open runs.
            MsfReport.SaveExcel(FILENAME, "VEHICLEREPORT", C1.Win.C1FlexGrid.FileFlags.IncludeFixedCells)
            Dim xls As Object
            ' Excel is late bound through Object. A Nothing result is treated as Excel being
            ' absent.
            xls = NewExcel()
            If xls Is Nothing Then
                MsgBox("It appears that Excel is not installed on this machine. This operation requires MS Excel to be installed on this machine.", MsgBoxStyle.OkOnly + MsgBoxStyle.Critical)
                Exit Sub
            End If
            xls.Workbooks.Open(FILENAME)
            xls.Visible = True
        ElseIf e.KeyCode = Keys.C Then
            ' Val reads leading digits only: a cancelled prompt gives 0 and is rejected, while
            ' "15420km" gives 15420.
            Dim ANS As Double = Val(InputBox("Enter the Closing KM"))
            If Val(ANS) <= 0 Then
                MsgBox("Invalid KM")
                Exit Sub
            End If
            With MsfReport
                ' Column 25 holds the SubCode that ties the TravelsBill row to its VehicleExpenses
                ' rows.
                Dim SubCode As Integer = Val(.Item(.Row, 25) & "")
                ' When column 3 is zero, the trip is also closed by stamping EndDate, EndTime and
                ' ToHrs with the current time. Otherwise only the KM fields and the edit stamp
                ' change.
                If Val(.Item(.Row, 3) & "") = 0 Then
                    ' KM is computed in SQL as the closing reading minus FrKm, with a null FrKm
                    ' taken as 0. For example, 15420 with an FrKm of 15200 gives 220. The row is
                    ' matched on columns 24, 13, 22, 15 and 16, and single quotes in the text keys
                    ' are doubled.
                    SQuery = "UpDate TravelsBill Set Transfered='',Enddate='" & Now.ToString("dd/MMM/yyyy") & "',EndTime='" & Now.ToString("dd/MMM/yyyy") & " " & Now.ToString("hh:mm tt") & "',ToHrs='" & Now.ToString("dd/MMM/yyyy") & " " & Now.ToString("hh:mm tt") & "',ToKM=" & Val(ANS) & ",KM=" & Val(ANS) & "-isnull(FrKm,0),EdiStaff=" & Val(Trim(frmSKSUNMAIN.lblusercode.Text)) & ",EdiDated='" & Now.ToString("dd/MMM/yyyy") & "',EdiTime='" & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "' where isnull(de,'')<>'" & "Y" & "' and SubCode=" & SubCode & " and Rno=" & Val(.Item(.Row, 24) & "") & " And RDate='" & Format(.Item(.Row, 13), "dd/MMM/yyyy") & "' and BillNo='" & Replace(Trim(.Item(.Row, 22) & ""), "'", "''") & "' and YearControl='" & Replace(Trim(.Item(.Row, 15) & ""), "'", "''") & "' and RefNo=" & Val(.Item(.Row, 16) & "") & " "
                    ' A False result from SKCREATE shows a retry message and stops before the
                    ' VehicleExpenses update runs.
                    If Not SKCREATE(SQuery, TranCon) Then MsgBox("Update Error Kindly ReTry") : Exit Sub
                Else
                    SQuery = "UpDate TravelsBill Set Transfered='',ToKM=" & Val(ANS) & ",KM=" & Val(ANS) & "-isnull(FrKm,0),EdiStaff=" & Val(Trim(frmSKSUNMAIN.lblusercode.Text)) & ",EdiDated='" & Now.ToString("dd/MMM/yyyy") & "',EdiTime='" & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "' where isnull(de,'')<>'" & "Y" & "' and SubCode=" & SubCode & " and Rno=" & Val(.Item(.Row, 24) & "") & " And RDate='" & Format(.Item(.Row, 13), "dd/MMM/yyyy") & "' and BillNo='" & Replace(Trim(.Item(.Row, 22) & ""), "'", "''") & "' and YearControl='" & Replace(Trim(.Item(.Row, 15) & ""), "'", "''") & "' and RefNo=" & Val(.Item(.Row, 16) & "") & " "
                    If Not SKCREATE(SQuery, TranCon) Then MsgBox("Update Error Kindly ReTry") : Exit Sub
                End If
                ' RunningKM is only raised, never lowered. With a stored 15000, a reading of 15420
                ' updates it, while 14000 leaves it unchanged.
                SQuery = "Update VehicleExpenses Set transfered='',RunningKM=" & Val(ANS) & " where SubCode=" & SubCode & " and isnull(RunningKM,0)<" & Val(ANS)
                If Not SKCREATE(SQuery, TranCon) Then MsgBox("Update Error Kindly ReTry") : Exit Sub
                ' The grid is reloaded after the updates and the same row index is selected again,
                ' which assumes the reload keeps the row order.
                Dim iRow = .Row
                CmdView_Click(CmdView, SKClick)
                .Row = iRow
                .Focus()
            End With
        ElseIf e.KeyCode = Keys.T Then
            Dim ANS As Double = Val(InputBox("Enter the TollGate Amount"))
            If Val(ANS) <= 0 Then
                MsgBox("Invalid Amount")
                Exit Sub
            End If
            ' The amount is rounded to two decimals by formatting and re-reading it, so 45.678
            ' becomes 45.68.
            SaveOth("P", "TOLL", Val(Format(Val(ANS), "0.00")), "TOLL GATE ENTRY", 513.00001, "TOLL GATE", 38)
        ElseIf e.KeyCode = Keys.O Then
            Dim ANS As Double = Val(InputBox("Enter the Other Expenses Amount"))
            If Val(ANS) <= 0 Then
                MsgBox("Invalid Amount")
                Exit Sub
            End If
            ' Same flow as the toll entry, with its own label and numeric arguments passed to
            ' SaveOth.
            SaveOth("P", "OTHERS", Val(Format(Val(ANS), "0.00")), "OTHER EXPENSES ENTRY", 189.00003, "OTHER EXPENSES", 39)
        End If
    End Sub

    ''' <summary>
    ''' Clears the cash paid amount and its remarks without saving anything.
    ''' </summary>
    Private Sub cmdCPaidCancel_Click(sender As Object, e As EventArgs) Handles cmdCPaidCancel.Click
        TxtCashPaid.Text = ""
        TxtRemarks.Text = ""
    End Sub

    Private Sub cmdCRecdCancel_Click(sender As Object, e As EventArgs) Handles cmdCRecdCancel.Click
        TxtCashReceived.Text = ""
        TxtRemarks1.Text = ""
    End Sub

    Private Sub MsfReport_Click(sender As Object, e As EventArgs) Handles MsfReport.Click

    End Sub


    Private Sub TxtRemarks_Enter(sender As Object, e As EventArgs) Handles TxtRemarks.Enter
        ' Highlights the box while it has focus; the Leave handler restores it by passing 0.
        Call BackColorSk(sender, 1)
    End Sub


    Private Sub TxtRemarks_KeyDown(sender As Object, e As KeyEventArgs) Handles TxtRemarks.KeyDown
        If e.KeyCode = Keys.F1 Then
            ' F1 replaces the control with a list of distinct remarks from VehicleExpenses rows
            ' not flagged de='Y'.
            TxtRemarks = FillComboBoxNormal(TxtRemarks, "Select distinct Remarks from VehicleExpenses where isnull(de,'')<>'Y' order by Remarks", TranCon, "")
        End If
    End Sub

    Private Sub TxtRemarks_Layout(sender As Object, e As LayoutEventArgs) Handles TxtRemarks.Layout

    End Sub

    Private Sub TxtRemarks_Leave(sender As Object, e As EventArgs) Handles TxtRemarks.Leave
        Call BackColorSk(sender, 0)
    End Sub


    Private Sub TxtRemarks_SelectedIndexChanged(sender As Object, e As EventArgs) Handles TxtRemarks.SelectedIndexChanged
    End Sub

    Private Sub TxtRemarks1_Enter(sender As Object, e As EventArgs) Handles TxtRemarks1.Enter
        Call BackColorSk(sender, 1)
    End Sub

    Private Sub TxtRemarks1_KeyDown(sender As Object, e As KeyEventArgs) Handles TxtRemarks1.KeyDown
        If e.KeyCode = Keys.F1 Then
            TxtRemarks1 = FillComboBoxNormal(TxtRemarks1, "Select distinct Remarks from VehicleExpenses where isnull(de,'')<>'Y' order by Remarks", TranCon, "")
        End If
    End Sub

    Private Sub TxtRemarks1_Leave(sender As Object, e As EventArgs) Handles TxtRemarks1.Leave
        Call BackColorSk(sender, 0)
    End Sub

    Private Sub TxtCashPaid_Enter(sender As Object, e As EventArgs) Handles TxtCashPaid.Enter
        Call BackColorSk(sender, 1)
    End Sub

    Private Sub TxtCashPaid_KeyDown(sender As Object, e As KeyEventArgs) Handles TxtCashPaid.KeyDown
        ' Enter moves from the amount to its remarks box; the OK button performs the save.
        If e.KeyCode = Keys.Enter Then TxtRemarks.Focus()
    End Sub

    Private Sub TxtCashPaid_Leave(sender As Object, e As EventArgs) Handles TxtCashPaid.Leave
        Call BackColorSk(sender, 0)
    End Sub

    Private Sub TxtCashPaid_TextChanged(sender As Object, e As EventArgs) Handles TxtCashPaid.TextChanged

    End Sub

    Private Sub TxtCashReceived_Enter(sender As Object, e As EventArgs) Handles TxtCashReceived.Enter
        Call BackColorSk(sender, 1)
    End Sub

    Private Sub TxtCashReceived_KeyDown(sender As Object, e As KeyEventArgs) Handles TxtCashReceived.KeyDown
        If e.KeyCode = Keys.Enter Then TxtRemarks1.Focus()
    End Sub

    Private Sub TxtCashReceived_Leave(sender As Object, e As EventArgs) Handles TxtCashReceived.Leave
        Call BackColorSk(sender, 0)
    End Sub

    Private Sub TxtCashReceived_TextChanged(sender As Object, e As EventArgs) Handles TxtCashReceived.TextChanged

    End Sub

    Private Sub cmdCPaidOK_Click(sender As Object, e As EventArgs) Handles cmdCPaidOK.Click
        ' Zero, negative or non-numeric amounts are rejected and focus returns to the amount box.
        If Val(TxtCashPaid.Text) <= 0 Then
            MsgBox("Invalid Paid Amount")
            TxtCashPaid.Focus()
            Exit Sub
        End If
        ' Remarks are trimmed and uppercased before saving as a paid ("P") entry.
        Call Save("P", Val(TxtCashPaid.Text), UCase(Trim(TxtRemarks.Text)))
    End Sub

    Private Sub cmdCRecdOK_Click(sender As Object, e As EventArgs) Handles cmdCRecdOK.Click
        If Val(TxtCashReceived.Text) <= 0 Then
            MsgBox("Invalid Received Amount")
            TxtCashReceived.Focus()
            Exit Sub
        End If
        ' Same checks as the paid button, but the amount is saved as a received ("R") entry.
        Call Save("R", Val(TxtCashReceived.Text), UCase(Trim(TxtRemarks1.Text)))
    End Sub

End Class
