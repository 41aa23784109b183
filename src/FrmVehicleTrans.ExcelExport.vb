' Exports a FlexGrid's contents to a new Excel workbook through late-bound COM automation, and
' handles keyboard and focus events for the sub-pit combo box. MsfToExcelColor writes a header
' row, copies the grid rows, autofits the columns, deletes the marked columns, freezes the top row
' and first column, and saves. It then ends any Excel process that was not running before it
' started. The sub-pit handlers check the selection against the material combo and fill the list
' from SubPitMaster, filtered by the pit code read from CboPit.
Imports C1.Win.C1FlexGrid
Imports System.Data.SqlClient
Imports System.Math

Partial Public Class FrmVehicleTrans
    Inherits System.Windows.Forms.Form

    Private Sub Msf_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Msf.KeyDown
    End Sub
    ''' <summary>
    ''' Returns True only when the save finishes; an empty file name, Excel not being available, or
    ''' any exception leaves the default False.
    ''' </summary>
    Private Function MsfToExcelColor(ByVal Msf As C1.Win.C1FlexGrid.C1FlexGrid, ByVal StrFileName As String) As Boolean
        Dim Rw As Integer
        Dim Col As Integer
        Dim i As Integer
        Dim j As Integer
        Dim objApp
        Dim Excel_File As String
        If Trim(StrFileName) = "" Then
            MsgBox("InValid File")
            Exit Function
        End If
        ' The spreadsheet processes already running are noted, so that only the one this export starts is ended.
        Dim ExcelIds As New List(Of Integer)
        For Each P As Diagnostics.Process In Diagnostics.Process.GetProcessesByName("EXCEL")
            ExcelIds.Add(P.Id)
        Next
        objApp = CreateObject("Excel.Application")

        If objApp Is Nothing Then
            MsgBox("It appears that Excel is not installed on this machine. This operation requires MS Excel to be installed on this machine.", MsgBoxStyle.Critical)
            Exit Function
        End If
        Rw = 0
        j = 0
        Try
            With objApp
                .workbooks.Add()
                .SheetsInNewWorkbook = 1
StartFill:
                j = j + 1
                .Worksheets.add
                .Worksheets("Sheet" & j).Select

                Col = 1

                ' Grid column i goes to sheet column i+1. Zero-width or hidden grid columns get
                ' marker text so they can be deleted after the autofit.
                For i = 0 To Msf.Cols.Count - 1
                    If Val(Msf.Cols(i).Width) = 0 Then
                        .cells(1, Col).value = "SKSKSKSK"
                    ElseIf Not Msf.Cols(i).Visible Then
                        .cells(1, Col).value = "SKSKSKSK"
                    Else
                        .cells(1, Col).value = Msf.Item(0, i)
                    End If
                    .cells(1, Col).EntireRow.Font.Bold = True
                    .Cells(1, Col).Interior.ColorIndex = 4
                    .cells(1, Col).Borders.Weight = 2
                    Col = Col + 1
                Next

                Col = 2
                Dim FixCol As Integer
                FixCol = 1
                Col = 2
                ' Col is reused here as the sheet row. Rw starts at 0, so grid row 0 is also
                ' written, to sheet row 2.
                For Rw = Rw To Msf.Rows.Count - 1
                    FixCol = 1

                    For i = 0 To Msf.Cols.Count - 1
                        .cells(Col, FixCol).value = Msf.Item(Rw, i)
                        .cells(Col, FixCol).Borders.Weight = 2
                        FixCol = FixCol + 1
                    Next
                    Msf.Refresh()
                    Col = Col + 1
                    ' After grid row k is written, Col is k+3, so the first sheet stops after grid
                    ' row 59998. Rw then becomes 59999, and the jump starts a new sheet whose loop
                    ' resumes from that row.
                    If Col >= 60001 Then
                        Rw = Rw + 1
                        For Col = 0 To Msf.Cols.Count - 1
                            .Columns(Col + 1).AutoFit()
                        Next
                        GoTo StartFill
                    End If
                Next

                For Col = 0 To Msf.Cols.Count - 1
                    .Columns(Col + 1).AutoFit()
                Next
' Deleting a column shifts the later ones left, so the scan restarts after each deletion until no
' marker is left.
NextCol:
                For Col = 0 To Msf.Cols.Count - 1
                    If .cells(1, Col + 1).value = "SKSKSKSK" Then
                        .Columns(Col + 1).delete
                        GoTo NextCol
                    End If
                Next

                .Cells(2, 2).Select
                .ActiveWindow.FreezePanes = True

                Excel_File = StrFileName
                .ActiveCell.Worksheet.SaveAs(Excel_File)
            End With

            ' The COM reference is released before the process cleanup below.
            If System.Runtime.InteropServices.Marshal.IsComObject(objApp) Then System.Runtime.InteropServices.Marshal.ReleaseComObject(objApp)
            objApp = Nothing

            MsfToExcelColor = True
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try

        ' Runs even after an exception. It ends only Excel processes whose IDs were not recorded
        ' before CreateObject.
        Dim proc() As Diagnostics.Process
        Dim ExcelProcess As Diagnostics.Process
        proc = Diagnostics.Process.GetProcessesByName("EXCEL")
        For Each ExcelProcess In proc
            If Not ExcelIds.Contains(ExcelProcess.Id) Then ExcelProcess.Kill()
        Next
    End Function

    Private Sub CboSubPit_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboSubPit.Enter
        BackColorSk(sender, 1)
    End Sub
    Private Sub CboSubPit_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CboSubPit.KeyDown
        If e.KeyCode = Keys.Enter Then
            ' On Enter, the user cannot move on to trips while the material is REJECTION and no
            ' sub-pit is chosen.
            If Trim(CboMeterial.Text) = "REJECTION" And Trim(CboSubPit.Text) = "" Then
                MsgBox("INVALID SELECTION")
                Exit Sub
            End If
            TxtTrips.Focus()
        ElseIf e.KeyCode = Keys.F1 Then
            ' On F1, the pit code is the text after the backtick in CboPit; for "North`12" it is
            ' 12. Val gives 0 when no number follows.
            CboSubPit = FillComboBox1(CboSubPit, "Select SubPitName Name, SubPitCode Code from SubPitMaster where isnull(active,'')<>'N' and PitCode=" & Val(Mid(Trim(CboPit.Text), InStr(Trim(CboPit.Text), "`") + 1)) & " order by SubPitName", MainCon, "", 1)
        End If
    End Sub
    Private Sub CboSubPit_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboSubPit.Leave
        BackColorSk(sender, 0)
    End Sub
    Private Sub TxtTrips_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtTrips.TextChanged

    End Sub
End Class
