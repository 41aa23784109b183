' Records a cash payment or receipt against the row selected in MsfReport, and handles keyboard
' entry in the cash counter and branch combos that Save reads. Save checks the combos, the row's
' column-12 flag and the CASHCODE parameter. Then, in one transaction on TranCon, it takes the
' next PaymentNo and RefNo from BControl, writes a mirrored pair of Collection rows and adds the
' amount to the matching TravelsBill row. Run-time errors after the On Error line jump to L0,
' which either rolls back, or commits and reloads the grid with the same row reselected. On Enter
' or Tab the cash counter handler moves on to the branch combo, first filling the branch list from
' this node's cash counter when the branch is empty.
Imports System.Data.SqlClient
Partial Public Class FrmVehicleLogBook
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' RecIss chooses the TravelsBill column to increase ("P" adds to OilAmt, anything else to
    ''' WaitingAmt). It also sets which of the two Collection rows gets 'R' and which gets 'I'.
    ''' DblAmount may be negative; its sign flips those RecIss values and is kept in the TravelsBill
    ''' update.
    ''' </summary>
    Private Sub Save(ByVal RecIss As String, ByVal DblAmount As Double, ByVal Remarks As String)
        Dim cashcode As Double
        ' Combo text is split at the first backtick. For example, "Main`3" gives InStr 5, Mid from
        ' 6 gives "3" and Val gives 3. With no backtick InStr is 0, so the whole text is read, and
        ' a plain name gives Val 0 and is rejected.
        If Val(Trim(Mid(CboBranch.Text, InStr(Trim(CboBranch.Text), "`") + 1))) <= 0 Then MsgBox("Invalid Branch") : Exit Sub
        ' An empty cash counter code ends the save silently, with no message.
        If Trim(Mid(CboCashCounter.Text, InStr(Trim(CboCashCounter.Text), "`") + 1)) = "" Then
            Exit Sub
        End If
        ' Column 12 of the selected row must hold Y in either case, or nothing is written.
        If UCase(Trim((MsfReport.Item(MsfReport.Row, 12)) & "")) <> "Y" Then
            MsgBox("Invalid Selection Kindly ReTry") : Exit Sub
        End If
        Dim LogCollection As String
        Dim LogValues As String
        Dim srno As Integer
        Dim LNO As Long
        Dim RefNo As Double

        ' The cash account code is read on MainCon, outside the later transaction. A missing row
        ' or null ParamLong leaves cashcode at 0, and the check below catches that.
        Dim tr As String = "select * from paramcontrol where paramcode='CASHCODE'"
        Dim RdrCash As SqlDataReader
        RdrCash = conset.SKDATA(tr, conset.MainCon)
        If RdrCash.Read Then
            If RdrCash.Item("paramlong") IsNot DBNull.Value Then
                cashcode = RdrCash.Item("ParamLong")
            End If
        End If
        If Val(cashcode) = 0 Then
            MsgBox("Please Fill ParamControl Set Cash Account Code")
            Exit Sub
        End If
        ' From here on, a run-time error skips every remaining step and lands at L0 with
        ' Err.Description set.
        On Error GoTo L0
        srno = 0
        MainForm.RSS = conset.SKDATA("Select * from BControl where isnull(Lok,'')<>'Y'", conset.TranCon)
        If MainForm.RSS.IsClosed = False Then MainForm.RSS.Close()
        MainForm.StrSqlT = New SqlClient.SqlCommand("select * from CardTrans", conset.TranCon)
        ' TranCon is closed if it is open, then reopened, so BeginTransaction below always starts
        ' on a freshly opened connection.
        If MainForm.StrSqlT.Connection.State <> ConnectionState.Closed Then MainForm.StrSqlT.Connection.Close()
        MainForm.StrSqlT.Connection.Open()
        MainForm.StrSqlT.ExecuteNonQuery()
        ' Every later command must have Transaction set to Tran, or it fails on this connection.
        ' Both StrSql and StrSqlT do.
        Dim Tran As SqlTransaction = conset.TranCon.BeginTransaction
        srno = 1
        ' BControl is read on TranCon, inside the transaction, and its rows stay locked until the
        ' transaction ends. Missing or null values start both
        ' numbers at 1; for example, a stored PaymentNo of 41 gives LNO 42.
        MainForm.StrSql = New SqlClient.SqlCommand("Select * from " & conset.TRANDB & ".Dbo.BControl With (UpdLock, HoldLock)", conset.TranCon)
        MainForm.StrSql.Transaction = Tran
        MainForm.StrSql.ExecuteNonQuery()
        MainForm.RSS = MainForm.StrSql.ExecuteReader
        LNO = 1
        RefNo = 1
        Dim YearControl As String = ""
        If MainForm.RSS.Read Then
            If MainForm.RSS.Item("PaymentNo") IsNot DBNull.Value Then LNO = MainForm.RSS.Item("PaymentNo") + 1
            If MainForm.RSS.Item("RefNo") IsNot DBNull.Value Then RefNo = MainForm.RSS.Item("RefNo") + 1
            YearControl = IIf(MainForm.RSS.Item("YearControl") & "" = "", "", MainForm.RSS.Item("YearControl"))
        End If
        If MainForm.RSS.IsClosed = False Then MainForm.RSS.Close()
        MainForm.StrSqlT = New SqlClient.SqlCommand("select * from CardTrans", conset.TranCon)
        MainForm.StrSqlT.Transaction = Tran
        ' This statement has no WHERE, so every BControl row gets the new numbers. It runs before
        ' the inserts, and a later failure rolls it back with them.
        MainForm.StrSqlT.CommandText = "Update Bcontrol set PaymentNo=" & LNO & ",RefNo=" & RefNo
        MainForm.StrSqlT.ExecuteNonQuery()
        With MsfReport
            ' A zero amount writes no Collection or TravelsBill row. The incremented PaymentNo and
            ' RefNo are still committed and reported.
            If Val(DblAmount) <> 0 Then
                ' Parameters are added once and stay on StrSqlT. Both inserts and the TravelsBill
                ' update reuse them, with only CommandText changed. The one @BillNo parameter
                ' fills both BillNo and OrderNo.
                MainForm.StrSqlT.Parameters.AddWithValue("@CashCounterCode", Trim(Mid(CboCashCounter.Text, InStr(Trim(CboCashCounter.Text), "`") + 1)))
                MainForm.StrSqlT.Parameters.AddWithValue("@Remarks", If(Remarks, ""))
                MainForm.StrSqlT.Parameters.AddWithValue("@BillNo", Trim((MsfReport.Item(MsfReport.Row, 22)) & ""))
                MainForm.StrSqlT.Parameters.AddWithValue("@YearControl", YearControl & "")
                MainForm.StrSqlT.Parameters.AddWithValue("@BillYearControl", Trim((MsfReport.Item(MsfReport.Row, 15)) & ""))
                ' The first row is booked to the cash account: CusCode is cashcode, AgainstCusCode
                ' is the code in column 21, and flag is 'C'.
                LogCollection = "CusCode,"
                LogValues = cashcode
                LogCollection += "RDate,"
                ' RDate comes from conset.ServerDate, while updated and uptime come from the local
                ' clock through Now.
                LogValues += ",'" & Format(conset.ServerDate, "dd/MMM/yyyy") & "',"
                LogCollection += "BillDate,"
                LogValues += "'" & Format(MsfReport.Item(MsfReport.Row, 13), "dd/MMM/yyyy") & "',"
                LogCollection += "BillNo,"
                LogValues += "@BillNo,"
                LogCollection += "OrderNo,"
                LogValues += "@BillNo,"
                LogCollection += "Pieces,"
                LogValues += "1,"
                LogCollection += "Weight,"
                LogValues += "0,"
                LogCollection += "LessWeight,"
                LogValues += "0,"
                LogCollection += "NetWeight,"
                LogValues += "0,"
                LogCollection += "PureWeight,"
                LogValues += "0,"
                LogCollection += "Amount,"
                ' Amount is always stored positive with two decimals, so -150.5 becomes "150.50".
                ' The direction is carried by RecIss instead.
                If Val(DblAmount) > 0 Then LogValues += Format(Val(DblAmount), "0.00") & "," Else LogValues += Format(Val(DblAmount) * -1, "0.00") & ","
                LogCollection += "flag,"
                LogValues += "'C',"
                LogCollection += "TCusCode,"
                LogValues += Val((MsfReport.Item(MsfReport.Row, 23)) & "") & ","
                LogCollection += "AgainstCusCode,"
                LogValues += Val((MsfReport.Item(MsfReport.Row, 21)) & "") & ","
                LogCollection += "RefNo,"
                LogValues += RefNo & ","
                LogCollection += "RecIssNo,"
                LogValues += LNO & ","
                LogCollection += "YearControl,"
                LogValues += "@YearControl,"
                LogCollection += "Node_Id,"
                LogValues += "'" & conset.Node_Id & "',"
                LogCollection += "CashCounterCode,"
                LogValues += "@CashCounterCode,"
                LogCollection += "Branch,"
                LogValues += Val(Trim(Mid(CboBranch.Text, InStr(Trim(CboBranch.Text), "`") + 1))) & ","
                LogCollection += "updated,"
                LogValues += "'" & Now.ToString("dd/MMM/yyyy") & "',"
                LogCollection += "upstaff,"
                LogValues += Val(Trim(frmSKSUNMAIN.lblusercode.Text)) & ","
                LogCollection += "uptime,"
                ' uptime is not zero-padded, so 9:05:03 is written as 9:5:3.
                LogValues += "'" & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "',"
                LogCollection += "edi,"
                LogValues += "'N',"
                LogCollection += "EntryPoint,"
                LogValues += "'Vehicle LogBook',"
                LogCollection += "de,"
                LogValues += "'N',"
                LogCollection += "ProjectCode,"
                LogValues += "26,"
                LogCollection += "Remarks,"
                LogValues += "@Remarks,"
                LogCollection += "RecIss"
                ' With RecIss "P", a positive amount gives this row 'R' and a negative one gives
                ' 'I'. Any other RecIss swaps these. For example, "P" with 200 gives 'R' here and
                ' 'I' in the second row.
                If RecIss = "P" Then
                    If Val(DblAmount) > 0 Then
                        LogValues += "'R'"
                    Else
                        LogValues += "'I'"
                    End If
                Else
                    If Val(DblAmount) > 0 Then
                        LogValues += "'I'"
                    Else
                        LogValues += "'R'"
                    End If
                End If
                ' The column list and the value list are built in step, so a new column must be
                ' added to both at the same position. RecIss stays last because it has no trailing
                ' comma.
                MainForm.StrSqlT.CommandText = "insert into Collection(" & LogCollection & ") values (" & LogValues & ")"
                MainForm.StrSqlT.ExecuteNonQuery()

                ' The second row mirrors the first: CusCode and AgainstCusCode are swapped, flag
                ' is 'CR' and RecIss is the opposite. The pair shares RefNo and RecIssNo (LNO),
                ' which links them.
                LogCollection = "CusCode,"
                LogValues = Val((MsfReport.Item(MsfReport.Row, 21)) & "")
                LogCollection += "RDate,"
                LogValues += ",'" & Format(conset.ServerDate, "dd/MMM/yyyy") & "',"
                LogCollection += "BillDate,"
                LogValues += "'" & Format(MsfReport.Item(MsfReport.Row, 13), "dd/MMM/yyyy") & "',"
                LogCollection += "BillNo,"
                LogValues += "@BillNo,"
                LogCollection += "OrderNo,"
                LogValues += "@BillNo,"
                LogCollection += "Pieces,"
                LogValues += "1,"
                LogCollection += "Weight,"
                LogValues += "0,"
                LogCollection += "LessWeight,"
                LogValues += "0,"
                LogCollection += "NetWeight,"
                LogValues += "0,"
                LogCollection += "PureWeight,"
                LogValues += "0,"
                LogCollection += "Amount,"
                If Val(DblAmount) > 0 Then LogValues += Format(Val(DblAmount), "0.00") & "," Else LogValues += Format(Val(DblAmount) * -1, "0.00") & ","
                LogCollection += "flag,"
                LogValues += "'CR',"
                LogCollection += "TCusCode,"
                LogValues += Val((MsfReport.Item(MsfReport.Row, 23)) & "") & ","
                LogCollection += "AgainstCusCode,"
                LogValues += Val(cashcode) & ","
                LogCollection += "RefNo,"
                LogValues += RefNo & ","
                LogCollection += "RecIssNo,"
                LogValues += LNO & ","
                LogCollection += "YearControl,"
                LogValues += "@YearControl,"
                LogCollection += "Node_Id,"
                LogValues += "'" & conset.Node_Id & "',"
                LogCollection += "CashCounterCode,"
                LogValues += "@CashCounterCode,"
                LogCollection += "Branch,"
                LogValues += Val(Trim(Mid(CboBranch.Text, InStr(Trim(CboBranch.Text), "`") + 1))) & ","
                LogCollection += "updated,"
                LogValues += "'" & Now.ToString("dd/MMM/yyyy") & "',"
                LogCollection += "upstaff,"
                LogValues += Val(Trim(frmSKSUNMAIN.lblusercode.Text)) & ","
                LogCollection += "uptime,"
                LogValues += "'" & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "',"
                LogCollection += "edi,"
                LogValues += "'N',"
                LogCollection += "EntryPoint,"
                LogValues += "'Vehicle LogBook',"
                LogCollection += "de,"
                LogValues += "'N',"
                LogCollection += "ProjectCode,"
                LogValues += "26,"
                LogCollection += "Remarks,"
                LogValues += "@Remarks,"
                LogCollection += "RecIss"
                If RecIss = "P" Then
                    If Val(DblAmount) > 0 Then
                        LogValues += "'I'"
                    Else
                        LogValues += "'R'"
                    End If
                Else
                    If Val(DblAmount) > 0 Then
                        LogValues += "'R'"
                    Else
                        LogValues += "'I'"
                    End If
                End If
                MainForm.StrSqlT.CommandText = "insert into Collection(" & LogCollection & ") values (" & LogValues & ")"
                MainForm.StrSqlT.ExecuteNonQuery()
                ' Unlike Collection, TravelsBill receives the signed amount, so a negative value
                ' lowers OilAmt or WaitingAmt, and isnull counts a null as 0. The bill row is
                ' matched on Rno from column 24, date from column 13, BillNo, year from column 15
                ' and RefNo from column 16.
                If RecIss = "P" Then
                    MainForm.StrSqlT.CommandText = "UpDate TravelsBill Set OilAmt=isnull(OilAmt,0)+" & Val(DblAmount) & " Where Rno=" & Val((MsfReport.Item(MsfReport.Row, 24)) & "") & " And RDate='" & Format(MsfReport.Item(MsfReport.Row, 13), "dd/MMM/yyyy") & "' and BillNo=@BillNo and YearControl=@BillYearControl and RefNo=" & Val((MsfReport.Item(MsfReport.Row, 16)) & "") & " "
                Else
                    MainForm.StrSqlT.CommandText = "UpDate TravelsBill Set WaitingAmt=isnull(WaitingAmt,0)+" & Val(DblAmount) & " Where Rno=" & Val((MsfReport.Item(MsfReport.Row, 24)) & "") & " And RDate='" & Format(MsfReport.Item(MsfReport.Row, 13), "dd/MMM/yyyy") & "' and BillNo=@BillNo and YearControl=@BillYearControl and RefNo=" & Val((MsfReport.Item(MsfReport.Row, 16)) & "") & " "
                End If
                MainForm.StrSqlT.ExecuteNonQuery()
            End If
        End With
L0:
        ' A non-empty Err.Description is the only failure signal. The transaction, if started, is
        ' rolled back and the error message is shown.
        If Trim(Err.Description) <> "" Then
            If Tran IsNot Nothing Then Tran.Rollback()
            MsgBox(Err.Description)
        Else
            ' Commit is reached only when no error was recorded, after every write above has run
            ' inside Tran.
            Tran.Commit()

            ' The row index is saved because CmdView_Click reloads the grid, and the index is set
            ' back afterwards so the same row position stays selected.
            Dim No As Integer = MsfReport.Row
            MsgBox("PaymentNo : " & LNO)
            CmdView_Click(CmdView, conset.SKClick)
            MsfReport.Row = No
            MsfReport.Focus()
        End If
    End Sub
    Private Sub CboCashCounter_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboCashCounter.Enter
        Call BackColorSk(sender, 1)
    End Sub
    Private Sub CboCashCounter_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboCashCounter.GotFocus
        ' Sending F4 opens the combo's drop-down list as soon as it gets focus.
        SendKeys.Send("{f4}")
    End Sub
    Private Sub CboCashCounter_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CboCashCounter.KeyDown
        ' Key codes 13 and 9 are Enter and Tab. Other keys pass through untouched.
        If e.KeyCode = 13 Or e.KeyCode = 9 Then
            If Trim(CboCashCounter.Text) <> "" Then
                ' The branch list is loaded only when no branch is chosen yet. It holds active
                ' branches whose code matches the active cash counter of this node.
                If Trim(CboBranch.Text) = "" Then CboBranch = conset.FillComboBox(CboBranch, "select Branch Name,BranchCode Code from Branch where isnull(Active,'')<>'N' and branchcode=(select branchcode from cashcounter where node_id='" & Trim(conset.Node_Id) & "' and isnull(active,'')<>'N')", conset.MainCon, "")
                ' With several branches, focus moves to the branch combo if none is chosen.
                ' Otherwise the branch check runs at once.
                If CboBranch.Items.Count > 1 Then
                    If CboBranch.Text = "" Then CboBranch.Focus() Else CboBranch_KeyDown(CboBranch, e)
                    Exit Sub
                ElseIf CboBranch.Items.Count = 1 Then
                    CboBranch.Text = CboBranch.Items(0)
                    CboBranch_KeyDown(CboBranch, e)
                    Exit Sub
                Else
                    ' An empty branch list stops here with a message, and focus stays on the cash
                    ' counter.
                    conset.MsgMessage = "Please Create Branch"
                    conset.MsgTitle = "R.Anand"
                    conset.MsgShow = "1"
                    FrmMsgBox.ShowDialog()
                    Exit Sub
                End If
            Else
                conset.MsgMessage = "Please Fill CashCounter"
                conset.MsgTitle = "R.Anand"
                conset.MsgShow = "1"
                FrmMsgBox.ShowDialog()

                CboCashCounter.Focus()
            End If
        End If
    End Sub
    Private Sub CboBranch_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboBranch.Enter
        Call BackColorSk(sender, 1)
    End Sub
    Private Sub CboBranch_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboBranch.GotFocus
        SendKeys.Send("{f4}")
    End Sub
    ''' <summary>
    ''' Only checks that a branch is present when Enter or Tab is pressed. A filled branch raises no
    ''' further action here.
    ''' </summary>
    Private Sub CboBranch_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CboBranch.KeyDown
        If e.KeyCode = 13 Or e.KeyCode = 9 Then
            If Trim(CboBranch.Text) = "" Then
                conset.MsgMessage = "Please Fill BranchName"
                conset.MsgTitle = "R.Anand"
                conset.MsgShow = "1"
                FrmMsgBox.ShowDialog()
                CboBranch.Focus()
                Exit Sub
            End If
        End If
    End Sub

End Class
