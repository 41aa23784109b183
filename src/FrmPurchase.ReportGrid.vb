' Handles keys on the purchase report grid: Ctrl+P prints it, F4 exports it to an Excel workbook
' and opens it, and Delete soft-deletes the purchase on the selected row. Deletion goes ahead only
' after a user code, an access check, a confirmation and a reason of at least five characters all
' pass. It then flags matching rows in three tables inside one transaction on TranCon. On success
' it commits and reloads the report through CmdView_Click; on error it rolls back and shows the
' error.
Imports System.IO
Imports System.Data.SqlClient
Partial Public Class FrmPurchase
    Inherits System.Windows.Forms.Form


    Private Sub MsfReport_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MsfReport.KeyDown
        ' Ctrl must be the only modifier, since Modifiers is compared for equality, so
        ' Ctrl+Shift+P does not print.
        If e.KeyCode = Keys.P And e.Modifiers = Keys.Control Then
            Dim Head1 As String = ""
            ' Head1 is empty here, so the title runs straight from the report name into the
            ' FROM/TO range taken from the two date pickers.
            Dim Head2 As String = "METERIAL PURCHASE REPORT " & Head1 & " FROM " & Format(DtpFrDate.Value, "dd/MMM/yyyy") & " TO " & Format(DtpToDate.Value, "dd/MMM/yyyy")
            ' Shows preview and page setup dialogs, widens the last column and scales to page
            ' width; the footer's {0} and {1} are filled with the page number and page count.
            MsfReport.PrintGrid("CASHRECEIPTS", C1.Win.C1FlexGrid.PrintGridFlags.ShowPreviewDialog Or C1.Win.C1FlexGrid.PrintGridFlags.ShowPageSetupDialog Or C1.Win.C1FlexGrid.PrintGridFlags.ExtendLastCol Or C1.Win.C1FlexGrid.PrintGridFlags.FitToPageWidth, Head2, "" & vbTab & vbTab & "Page {0} of {1}")
        ElseIf e.KeyCode = Keys.F4 Then
            Dim SFD As New SaveFileDialog
            Dim FName As String = ""
            SFD.Filter = "(*.xls)|*.xls"
            If SFD.ShowDialog = Windows.Forms.DialogResult.OK Then
                FName = SFD.FileName
                SFD.Dispose()
            End If
            ' A cancelled dialog leaves FName empty, which ends the export before anything is
            ' written.
            If Trim(FName) = "" Then
                MsgBox("InValid File")
                Exit Sub
            Else
                MsfReport.SaveExcel(FName, "CASHRECEIPTS", C1.Win.C1FlexGrid.FileFlags.IncludeFixedCells)
            End If
            ' A Nothing result is treated as Excel being unavailable; the .xls file has already
            ' been saved by then, so only opening it is skipped.
            Dim xlA As Object = NewExcel()
            If xlA Is Nothing Then
                MsgBox("It appears that Excel is not installed on this machine. This operation requires MS Excel to be installed on this machine.", MsgBoxStyle.Critical)
            Else
                xlA.Workbooks.Open(FName)
                xlA.Visible = True
            End If

        ElseIf e.KeyCode = Keys.Delete Then
            ' Val of a blank or non-numeric user code gives 0, which is rejected before the
            ' permission lookup.
            If Val(Trim(UserCode)) = 0 Then
                MsgBox("Invalid User")
                Exit Sub
            End If

            If SKAccess("SK20", Val(Trim(UserCode))) = False Then
                MsgBox("You are not Authorised")
                Exit Sub
            End If
            If MsgBox("Do You Delete", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
                Dim [Rem] As String = InputBox("Enter the Delete Reason Minimum 5 Characters")
                If Len(Trim([Rem])) < 5 Then
                    MsgBox("Reason Minimum 5 Characters")
                    Exit Sub
                End If
                With MsfReport
                    ' Any runtime error from here jumps to TransExit, where a non-empty
                    ' Err.Description selects rollback over commit.
                    On Error GoTo TransExit
                    ' MainTime becomes 1 only after BeginTransaction runs, so an error while
                    ' opening the connection skips Rollback for a transaction not begun here.
                    Dim MainTime As Integer = 0
                    ' The 1=2 filter returns no rows; the command only serves to reopen TranCon
                    ' before the transaction starts.
                    MainForm.StrSqlT = New SqlClient.SqlCommand("select * from CardTrans where 1=2", TranCon)
                    If MainForm.StrSqlT.Connection.State <> ConnectionState.Closed Then MainForm.StrSqlT.Connection.Close()
                    MainForm.StrSqlT.Connection.Open()
                    MainForm.StrSqlT.ExecuteNonQuery()
                    TRANS = TranCon.BeginTransaction
                    MainTime = 1

                    MainForm.StrSql = New SqlClient.SqlCommand("Select * from " & TRANDB & ".Dbo.BControl", MainCon)
                    If MainForm.StrSql.Connection.State <> ConnectionState.Closed Then MainForm.StrSql.Connection.Close()
                    MainForm.StrSql.Connection.Open()
                    MainForm.StrSql.ExecuteNonQuery()
                    MainForm.RSS = MainForm.StrSql.ExecuteReader

                    ' One command and its parameters are reused for all three updates, each
                    ' enlisted in TRANS so they commit or roll back together.
                    MainForm.StrSqlT = New SqlClient.SqlCommand("select * from CardTrans where 1=2", TranCon)
                    MainForm.StrSqlT.Transaction = TRANS
                    MainForm.StrSqlT.Parameters.AddWithValue("@DelReason", Trim([Rem]))
                    MainForm.StrSqlT.Parameters.AddWithValue("@BillNo", Trim(.Item(.Row, "BillNo") & ""))
                    MainForm.StrSqlT.Parameters.AddWithValue("@YearControl", Trim(.Item(.Row, "YearControl") & ""))
                    ' Rows are flagged, not removed: de='Y' plus reason, staff code, date and an
                    ' unpadded time, e.g. 9:05:03 is stored as 9:5:3. The match uses the selected
                    ' row's BillNo, RefNo, YearControl and RDate.
                    MainForm.StrSqlT.CommandText = "Update Dpurchase set DelReason=@DelReason,Transfered='',de='Y',DESTAFF=" & Val(UserCode) & ",dedated='" & Now.ToString("dd/MMM/yyyy") & "',DEtime='" & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "' where BillNo=@BillNo and RefNo=" & Val(.Item(.Row, "RefNo") & "") & " and YearControl =@YearControl and Rdate='" & Format(.Item(.Row, "RDate"), "dd/MMM/yyyy") & "' and EntryPoint='METERIAL PURCHASE'"
                    MainForm.StrSqlT.ExecuteNonQuery()
                    MainForm.StrSqlT.CommandText = "Update Inventorytrans set DelReason=@DelReason,Transfered='',de='Y',DESTAFF=" & Val(UserCode) & ",dedated='" & Now.ToString("dd/MMM/yyyy") & "',DEtime='" & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "' where BillNo=@BillNo and RefNo=" & Val(.Item(.Row, "RefNo") & "") & " and YearControl =@YearControl and Trandate='" & Format(.Item(.Row, "RDate"), "dd/MMM/yyyy") & "' "
                    MainForm.StrSqlT.ExecuteNonQuery()

                    ' Here BillNo passes through Val and is quoted as a number string, so a grid
                    ' value of 0042 is matched as '42'.
                    MainForm.StrSqlT.CommandText = "Update Outstanding set DelReason=@DelReason,Transfered='',de='Y',DESTAFF=" & Val(UserCode) & ",dedated='" & Now.ToString("dd/MMM/yyyy") & "',DEtime='" & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "' where BillNo='" & Val(.Item(.Row, "BillNo") & "") & "' and RefNo=" & Val(.Item(.Row, "RefNo") & "") & " and YearControl =@YearControl and Rdate='" & Format(.Item(.Row, "RDate"), "dd/MMM/yyyy") & "' and EntryPoint='METERIAL PURCHASE'"
                    MainForm.StrSqlT.ExecuteNonQuery()
TransExit:

                    If Trim(Err.Description) <> "" Then
                        If MainTime = 1 Then TRANS.Rollback()
                        MsgBox(Err.Description)
                        Exit Sub
                    Else
                        ' After commit the report is reloaded through CmdView_Click so the grid
                        ' reflects the flagged rows.
                        TRANS.Commit()
                        MsgBox("Delete Success", MsgBoxStyle.Information Or MsgBoxStyle.MsgBoxSetForeground, "R.Anand")
                        CmdView_Click(CmdView, SKClick)
                    End If
                End With
            End If
        End If
    End Sub

    Private Sub MsfReport_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MsfReport.Click

    End Sub
End Class
