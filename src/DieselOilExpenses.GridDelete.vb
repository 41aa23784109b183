' Handles two keys on the expense grid. Delete soft-deletes the current row's voucher across four
' tables, and D writes the row's keys to a text file and then calls RecPrint. Delete needs a
' confirmation, a row not already marked De='Y', and a reason of at least 10 characters. It then
' opens TranCon and MainCon with a transaction on each, and chains four updates through
' SKCREATETRAN so that each runs only when the one before returned True.
Imports ADODB
Partial Public Class DieselOilExpenses
    Inherits System.Windows.Forms.Form

    Private MaintainCode As Long

    Private Sub DataGrid_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles DataGrid.KeyDown
        If e.KeyCode = Keys.Delete Then
            If MsgBox("Do You Confirm Delete", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
                With DataGrid
                    ' The check ignores case and surrounding spaces, so "y" or " Y " also counts
                    ' as already deleted.
                    If UCase(Trim(.Item("De", .CurrentRow.Index).Value)) = "Y" Then
                        MsgBox("Already Delete")
                    Else
                        Dim DelReason As String
                        DelReason = InputBox("Enter The Delete Reason")
                        ' The reason is trimmed before it is counted, so "  broken  " counts as 6
                        ' letters and is refused before any connection is touched.
                        If Len(Trim(DelReason)) < 10 Then MsgBox("Reason Minimum 10 Letters") : Exit Sub
                        ' The three TranCon updates run in TRANS and the VehicleMaintain update in MTRANS on
                        ' MainCon: both commit only when all four succeeded, and both roll back otherwise.
                        Dim MTRANS As SqlClient.SqlTransaction
                        ' Each connection is closed and reopened so that its transaction always
                        ' starts on a freshly opened connection.
                        If TranCon.State <> ConnectionState.Closed Then TranCon.Close()
                        TranCon.Open() : TRANS = TranCon.BeginTransaction
                        If MainCon.State <> ConnectionState.Closed Then MainCon.Close()
                        MainCon.Open() : MTRANS = MainCon.BeginTransaction
                        ' The row is matched on seven key columns: RecIssNo, RefNo, YearControl,
                        ' Rdate, Branch, Node_Id and cashcountercode. Text values have their
                        ' quotes doubled, so A'B is sent as A''B, and Val turns non-numeric text
                        ' into 0. DEtime is not zero-padded, so 9 hours, 5 minutes and 3 seconds
                        ' is written as 9:5:3.
                        If SKCREATETRAN("Update OutStanding set Transfered='',DelReason='" & Replace(Trim(DelReason), "'", "''") & "',de='Y',DESTAFF=" & Val(UserCode) & ",dedated='" & Now.ToString("dd/MMM/yyyy") & "',DEtime='" & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "' where RecIssNo=" & Val(.Item("RecIssno", .CurrentRow.Index).Value) & " and RefNo=" & Val(.Item("RefNo", .CurrentRow.Index).Value) & " and YearControl ='" & Replace(Trim(.Item("YearControl", .CurrentRow.Index).Value & ""), "'", "''") & "' and Rdate='" & (Format(.Item("RDate", .CurrentRow.Index).Value, "dd/MMM/yyyy")) & "' and Branch =" & Val(Trim(.Item("Branch", .CurrentRow.Index).Value & "")) & " and Node_Id ='" & Replace(Trim(.Item("Node_Id", .CurrentRow.Index).Value & ""), "'", "''") & "' and cashcountercode ='" & Replace(Trim(.Item("CashCounterCode", .CurrentRow.Index).Value & ""), "'", "''") & "'", TRANS) = True Then
                            ' This is the same soft delete and the same key as the OutStanding
                            ' update, applied to Collection.
                            If SKCREATETRAN("Update Collection set Transfered='',DelReason='" & Replace(Trim(DelReason), "'", "''") & "',de='Y',DESTAFF=" & Val(UserCode) & ",dedated='" & Now.ToString("dd/MMM/yyyy") & "',DEtime='" & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "' where RecIssNo=" & Val(.Item("RecIssno", .CurrentRow.Index).Value) & " and RefNo=" & Val(.Item("RefNo", .CurrentRow.Index).Value) & " and YearControl ='" & Replace(Trim(.Item("YearControl", .CurrentRow.Index).Value & ""), "'", "''") & "' and Rdate='" & (Format(.Item("RDate", .CurrentRow.Index).Value, "dd/MMM/yyyy")) & "' and Branch =" & Val(Trim(.Item("Branch", .CurrentRow.Index).Value & "")) & " and Node_Id ='" & Replace(Trim(.Item("Node_Id", .CurrentRow.Index).Value & ""), "'", "''") & "' and cashcountercode ='" & Replace(Trim(.Item("CashCounterCode", .CurrentRow.Index).Value & ""), "'", "''") & "'", TRANS) = True Then
                                ' This update goes through MainCon in MTRANS, while the other three
                                ' use TranCon in TRANS. NextDue and NextDueDate are copied back from
                                ' their Tmp columns. A blank MaintainCode gives Val 0, and the isnull
                                ' guard means it matches no row.
                                If SKCREATETRAN("Update VehicleMaintain set Transfered='',NextDue=TmpNextDue,NextDueDate=TmpNextDueDate where code=" & Val(.Item("maintaincode", .CurrentRow.Index).Value) & " and isnull(code,0)<>0 ", MTRANS) = True Then
                                    ' Success only means that no exception was raised. An update
                                    ' that matches no rows still counts, which is why a zero
                                    ' maintaincode does not stop the chain.
                                    If SKCREATETRAN("Update VehicleExpenses set Transfered='',DelReason='" & Replace(Trim(DelReason), "'", "''") & "',de='Y',DESTAFF=" & Val(UserCode) & ",dedated='" & Now.ToString("dd/MMM/yyyy") & "',DEtime='" & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "' where RecIssNo=" & Val(.Item("RecIssno", .CurrentRow.Index).Value) & " and RefNo=" & Val(.Item("RefNo", .CurrentRow.Index).Value) & " and YearControl ='" & Replace(Trim(.Item("YearControl", .CurrentRow.Index).Value & ""), "'", "''") & "' and Rdate='" & (Format(.Item("RDate", .CurrentRow.Index).Value, "dd/MMM/yyyy")) & "' and Branch =" & Val(Trim(.Item("Branch", .CurrentRow.Index).Value & "")) & " and Node_Id ='" & Replace(Trim(.Item("Node_Id", .CurrentRow.Index).Value & ""), "'", "''") & "' and cashcountercode ='" & Replace(Trim(.Item("CashCounterCode", .CurrentRow.Index).Value & ""), "'", "''") & "'", TRANS) = True Then
                                        ' TRANS is committed before MTRANS.
                                        TRANS.Commit() : MTRANS.Commit()
                                        MsgBox("Delete Over")
                                    Else
                                        TRANS.Rollback() : MTRANS.Rollback()
                                        MsgBox("Failure")
                                    End If
                                Else
                                    TRANS.Rollback() : MTRANS.Rollback()
                                    MsgBox("Failure")
                                End If
                            Else
                                TRANS.Rollback() : MTRANS.Rollback()
                                MsgBox("Failure")
                            End If
                        Else
                            ' Each failure branch rolls back both transactions, so none of the
                            ' four updates is kept.
                            TRANS.Rollback() : MTRANS.Rollback()
                            MsgBox("Failure")
                        End If
                        ' The grid is reloaded after both success and failure, but not after the
                        ' early exits above.
                        CmdView_Click(CmdView, E1)
                    End If
                End With
            End If
        ElseIf e.KeyCode = Keys.D Then
            If MsgBox("Do You Want Print", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
                With DataGrid
                    ' File number 1 is opened in Output mode, so each print overwrites
                    ' DOPPrint.txt in SKCurDir.
                    FileOpen(1, SKCurDir & "\DOPPrint.txt", OpenMode.Output, OpenAccess.Write, OpenShare.Default, Len(1))
                    ' The labels are padded to 12 characters so the colons line up. For example,
                    ' "RefNo" (5) plus 7 spaces is 12, and "YearControl" (11) plus 1 space is 12.
                    PrintLine(1, "RefNo" & Space(7) & ":" & Val(.Item("RefNo", .CurrentRow.Index).Value))
                    PrintLine(1, "RecIssNo" & Space(4) & ":" & Val(.Item("RecIssno", .CurrentRow.Index).Value))
                    ' BillType is always written as I.
                    PrintLine(1, "BillType" & Space(4) & ":I")
                    PrintLine(1, "YearControl" & Space(1) & ":" & Trim(.Item("YearControl", .CurrentRow.Index).Value))
                    PrintLine(1, "BillDate" & Space(4) & ":" & Format(.Item("RDate", .CurrentRow.Index).Value, "dd/MMM/yyyy"))
                    ' The file is closed before RecPrint runs, so everything written above is on
                    ' disk.
                    FileClose(1)
                    RecPrint()
                End With
            End If
        End If
    End Sub

    ''' <summary>As SKCREATE, but runs the statement in the open transaction trans, on its own connection.</summary>
    Private Function SKCREATETRAN(ByVal sql As String, ByVal trans As SqlClient.SqlTransaction) As Boolean
        ' The command runs on trans.Connection inside trans. Any exception is swallowed and
        ' reported only as False, so callers see just "Failure".
        Try
            Call New SqlClient.SqlCommand(sql, trans.Connection, trans).ExecuteNonQuery()
            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function

End Class
