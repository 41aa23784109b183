' Saves a travels advance when Enter is pressed in TxtAdvBalance, and recomputes a trip total from
' TxtHaltAmt. The save first checks branch, amount, type, order number, the three ParamControl
' codes and the party, then asks for confirmation through FrmMsgBox, which reads the shared
' MsgMessage, MsgTitle and MsgShow globals and leaves its answer in MsgReturn. It then takes the
' next reference and receipt/issue numbers from BControl and opens a transaction on each of two
' connections. Inside them it writes the new counters, two Collection rows and one OutStanding
' row. Both transactions are committed together or rolled back together.
Imports System.Data.SqlClient
Partial Public Class FrmTravelsSlip
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Only the Enter key starts a save. The checks run in a fixed order and the first one that
    ''' fails shows a message and exits before any database work.
    ''' </summary>
    Private Sub TxtAdvBalance_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtAdvBalance.KeyDown
        If e.KeyCode = 13 Then
            ' The branch code is the number after the backtick in the combo text. For example,
            ' "MAIN`3" gives InStr 5, Mid from 6 gives "3", and Val gives 3. If there is no
            ' backtick, InStr is 0, so Val reads the whole text and a name yields 0, which is
            ' rejected here.
            If Val(Trim(Mid(CboBranch.Text, InStr(Trim(CboBranch.Text), "`") + 1))) = Nothing Then
                MsgBox("Invalid Branch")
                Exit Sub
            End If
            ' Zero, negative and non-numeric amounts are all rejected here. That is why the later
            ' "<> Nothing" amount tests always pass on this path.
            If Val(TxtCurrent.Text) <= 0 Then
                MsgMessage = "Invalid Amount"
                MsgTitle = "T.Anand"
                MsgShow = "1"
                FrmMsgBox.ShowDialog()
                Exit Sub
            End If
            If Trim(CboRecIss.Text) = "" Then
                MsgMessage = "Invalid Type"
                MsgTitle = "T.Anand"
                MsgShow = "1"
                FrmMsgBox.ShowDialog()
                Exit Sub
            End If
            If Trim(CboOrderNo.Text) = "" Then
                MsgMessage = "Invalid OrderNo"
                MsgTitle = "T.Anand"
                MsgShow = "1"
                FrmMsgBox.ShowDialog()
                Exit Sub
            End If
            Dim Reader As SqlDataReader
            ' The order must exist for the logged-in branch EBranch, not for the branch picked in
            ' CboBranch, and must not be marked de='Y'. Quotes are doubled because the order
            ' number is pasted into the SQL text.
            Reader = SKDATA("select * from TravelsOrder where isnull(de,'')<>'Y' and OrderNo='" & Replace(Trim(CboOrderNo.Text), "'", "''") & "' and branch=" & Val(EBranch) & " ", TranCon)
            If Reader.Read = False Then
                Reader.Close()
                MsgBox("Invalid Order No")
                Exit Sub
            Else
                Reader.Close()
            End If
            Dim ID As String
            ID = ""
            ' TRAVELSORDERCODE becomes CodeID. It is the account charged in the first Collection
            ' row and the AgainstCusCode in the OutStanding row. A missing or zero value stops the
            ' save.
            ID = SKPARAMCONTROL("TRAVELSORDERCODE", "ParamLong")
            If Val(ID) = 0 Then
                MsgMessage = "Please Set TRAVELSORDERCODE in ParamControl"
                MsgTitle = "T.Anand"
                MsgShow = "1"
                FrmMsgBox.ShowDialog()
                Exit Sub
            End If
            Dim CodeID As Double
            CodeID = Val(ID)
            ID = ""
            ' CASHCODE becomes CashId, the account of the second, balancing Collection row.
            ID = SKPARAMCONTROL("CASHCODE", "ParamLong")
            If Val(ID) = 0 Then
                MsgMessage = "Please Set CASHCODE in ParamControl"
                MsgTitle = "T.Anand"
                MsgShow = "1"
                FrmMsgBox.ShowDialog()
                Exit Sub
            End If
            Dim CashId As Double
            CashId = Val(ID)
            ID = ""
            ' CREDITCODE must also be non-zero for the save to go ahead.
            ID = SKPARAMCONTROL("CREDITCODE", "ParamLong")
            If Val(ID) = 0 Then
                MsgMessage = "Please Set CREDITCODE in ParamControl"
                MsgTitle = "T.Anand"
                MsgShow = "1"
                FrmMsgBox.ShowDialog()
                Exit Sub
            End If
            Dim CredId As Double
            CredId = Val(ID)

            ID = ""
            Dim PCusCode As Double
            ' The party code is parsed the same way as the branch, from the text after the
            ' backtick in CmbParty. Because Nothing for a Double is 0, the test below rejects a
            ' zero code.
            PCusCode = Val(Trim(Mid(CmbParty.Text, InStr(Trim(CmbParty.Text), "`") + 1)))
            If PCusCode = Nothing Then
                MsgMessage = "Invalid Customer"
                MsgTitle = "T.Anand"
                MsgShow = "1"
                FrmMsgBox.ShowDialog()
                Exit Sub
            End If

            ' Only the answer "Yes" in MsgReturn proceeds. Any other answer shows "No Record
            ' Save".
            SKMsgBox("Do You Want Save?", "", "1", "2", "No", "T.Anand")
            FrmMsgBox.ShowDialog()
            If MsgReturn = "Yes" Then
                Dim TransState As Integer
                On Error GoTo AAA
                TransState = 0
                ' The handler is switched off again here. Any error while reading BControl or
                ' opening the connections is raised to the caller rather than reaching AAA.
                On Error GoTo 0
                Dim SalesAuto As Long
                Dim RefNo As Double
                SalesAuto = 1
                RefNo = 1
                Dim YearControl As String
                YearControl = ""
                ' Each counter defaults to 1 when BControl has no row or the column is null.
                ' Otherwise it is the stored value plus one. For example, RefNo 41 and
                ' OutStandReceiptNo 17 on a RECEIPT give RefNo 42 and SalesAuto 18.
                Reader = SKDATA("Select * from BControl", TranCon)
                If Reader.Read = True Then
                    If Reader.Item("RefNo") Is DBNull.Value = False Then
                        RefNo = Reader.Item("RefNo") + 1
                    End If
                    If Trim(CboRecIss.Text) = "RECEIPT" Then
                        If Reader.Item("OutStandReceiptNo") Is DBNull.Value = False Then
                            SalesAuto = Reader.Item("OutStandReceiptNo") + 1
                        End If
                    Else
                        If Reader.Item("OutStandIssueNo") Is DBNull.Value = False Then
                            SalesAuto = Reader.Item("OutStandIssueNo") + 1
                        End If
                    End If
                    ' A null YearControl concatenated with "" becomes "", so the inserts below
                    ' write an empty string rather than failing on DBNull.
                    YearControl = IIf(Reader.Item("YearControl") & "" = "", "", Reader.Item("YearControl"))
                End If
                If Reader.IsClosed = False Then Reader.Close()
                ' MainStr and TranStr each get their own connection so that each can carry its own
                ' transaction. Each one runs and closes a reader on sysobjects before its
                ' transaction begins.
                Dim SqlAutoCon As New SqlClient.SqlConnection(MainStr)
                Dim SqlcomAuto As SqlClient.SqlCommand
                Dim SqlReadAuto As SqlClient.SqlDataReader
                Dim TransReadAuto As SqlDataReader
                Dim SqlTransCon As New SqlClient.SqlConnection(TranStr)
                Dim SqlTransCmd As SqlClient.SqlCommand
                SqlAutoCon.Open()
                SqlTransCon.Open()
                SqlcomAuto = New SqlClient.SqlCommand("Select * from sysobjects", SqlAutoCon)
                SqlReadAuto = SqlcomAuto.ExecuteReader
                If SqlReadAuto.IsClosed = False Then SqlReadAuto.Close()
                SqlTransCmd = New SqlClient.SqlCommand("select * from sysobjects", SqlTransCon)
                TransReadAuto = SqlTransCmd.ExecuteReader
                If TransReadAuto.IsClosed = False Then TransReadAuto.Close()
                Dim SalesTran As SqlClient.SqlTransaction
                Dim TransTrans As SqlClient.SqlTransaction
                ' From here on, every write goes through SqlTransCmd on the TranStr connection.
                ' SalesTran is only committed or rolled back alongside TransTrans.
                SalesTran = SqlAutoCon.BeginTransaction
                TransTrans = SqlTransCon.BeginTransaction
                TransState = 1
                ' Any runtime error from this point jumps to AAA with Err.Description set, which
                ' leads to the rollback at ERR11.
                On Error GoTo AAA
                SqlcomAuto.Transaction = SalesTran
                SqlTransCmd.Transaction = TransTrans
                ' Only the counter for the chosen type is advanced. RefNo is advanced for both
                ' types.
                If Trim(CboRecIss.Text) = "RECEIPT" Then
                    SqlTransCmd.CommandText = "Update Bcontrol set RefNo=" & RefNo & ",OutStandReceiptNo=" & SalesAuto & ""
                Else
                    SqlTransCmd.CommandText = "Update Bcontrol set RefNo=" & RefNo & ",OutStandIssueNo=" & SalesAuto & ""
                End If
                SqlTransCmd.ExecuteNonQuery()
                Dim PartyAmount, CustID As Double
                '=================================AMOUNT PROCESS ===========================================
                If PCusCode = Nothing Then
                    MsgMessage = "Invalid Customer"
                    MsgTitle = "T.Anand"
                    MsgShow = "1"
                    FrmMsgBox.ShowDialog()
                    GoTo ERR11
                End If
                PartyAmount = Val(TxtCurrent.Text)
                CustID = Val(Trim(Mid(CmbParty.Text, InStr(Trim(CmbParty.Text), "`") + 1)))
                '=============================PARTY PROCESS ===========================================
                If Val(PartyAmount) <> Nothing Then
                    StrColumn = "CusCode,"
                    ' StrInsert starts as the bare numeric code. The RDate line that follows
                    ' begins with a comma to separate it.
                    StrInsert = CodeID
                    StrColumn = StrColumn & "RDate,"
                    StrInsert = StrInsert & ",'" & Format(DtpAdvDate.Value, "dd/MMM/yyyy") & "',"
                    StrColumn = StrColumn & "BillDate,"
                    StrInsert = StrInsert & "'" & Format(DtpAdvDate.Value, "dd/MMM/yyyy") & "',"
                    StrColumn = StrColumn & "BillNo,"
                    StrInsert = StrInsert & "'" & Replace(Trim(CboOrderNo.Text), "'", "''") & "',"
                    StrColumn = StrColumn & "OrderNo,"
                    StrInsert = StrInsert & "'" & Replace(Trim(CboOrderNo.Text), "'", "''") & "',"
                    StrColumn = StrColumn & "Pieces,"
                    StrInsert = StrInsert & "0,"
                    StrColumn = StrColumn & "Weight,"
                    StrInsert = StrInsert & "0,"
                    StrColumn = StrColumn & "LessWeight,"
                    StrInsert = StrInsert & "0,"
                    StrColumn = StrColumn & "NetWeight,"
                    StrInsert = StrInsert & "0,"
                    StrColumn = StrColumn & "PureWeight,"
                    StrInsert = StrInsert & "0,"
                    StrColumn = StrColumn & "Amount,"
                    StrInsert = StrInsert & "" & Format(Val(PartyAmount), "0.00") & ","
                    StrColumn = StrColumn & "flag,"
                    StrInsert = StrInsert & "'OR',"
                    StrColumn = StrColumn & "TCusCode,"
                    StrInsert = StrInsert & "" & Val(CustID) & ","
                    StrColumn = StrColumn & "RefNo,"
                    StrInsert = StrInsert & "" & RefNo & ","
                    StrColumn = StrColumn & "RecIssNo,"
                    StrInsert = StrInsert & "" & SalesAuto & ","
                    StrColumn = StrColumn & "YearControl,"
                    StrInsert = StrInsert & "'" & YearControl & "',"
                    StrColumn = StrColumn & "Node_Id,"
                    StrInsert = StrInsert & "'" & Node_Id & "',"
                    StrColumn = StrColumn & "CashCounterCode,"
                    StrInsert = StrInsert & "'" & Replace(Trim(Mid(CboCashCounter.Text, InStr(Trim(CboCashCounter.Text), "`") + 1)), "'", "''") & "',"
                    StrColumn = StrColumn & "Branch,"
                    StrInsert = StrInsert & "" & Val(Trim(Mid(CboBranch.Text, InStr(Trim(CboBranch.Text), "`") + 1))) & ","
                    StrColumn = StrColumn & "updated,"
                    StrInsert = StrInsert & "'" & Now.ToString("dd/MMM/yyyy") & "',"
                    StrColumn = StrColumn & "upstaff,"
                    StrInsert = StrInsert & "" & Val(Trim(frmSKSUNMAIN.lblusercode.Text)) & ","
                    StrColumn = StrColumn & "uptime,"
                    ' The parts of the time are not zero-padded. For example, 9:05:07 is written as
                    ' 9:5:7.
                    StrInsert = StrInsert & "'" & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "',"
                    StrColumn = StrColumn & "edi,"
                    StrInsert = StrInsert & "'N',"
                    StrColumn = StrColumn & "de,"
                    StrInsert = StrInsert & "'N',"
                    StrColumn = StrColumn & "ProjectCode,"
                    StrInsert = StrInsert & "9,"
                    StrColumn = StrColumn & "EntryPoint,"
                    StrInsert = StrInsert & "'TravelsAdvance',"
                    StrColumn = StrColumn & "RecIss"
                    If Trim(CboRecIss.Text) = "RECEIPT" Then
                        StrInsert = StrInsert & "'R'"
                    Else
                        StrInsert = StrInsert & "'I'"
                    End If
                    ' The columns and values are built in step, so each column added above must
                    ' have a value at the same position.
                    SqlTransCmd.CommandText = "insert into Collection(" & StrColumn & ") values (" & StrInsert & ")"
                    SqlTransCmd.ExecuteNonQuery()
                    ' This second row mirrors the first, with CashId as the account. Only the flag
                    ' and the RecIss direction differ.
                    StrColumn = "CusCode,"
                    StrInsert = CashId
                    StrColumn = StrColumn & "RDate,"
                    StrInsert = StrInsert & ",'" & Format(DtpAdvDate.Value, "dd/MMM/yyyy") & "',"
                    StrColumn = StrColumn & "BillDate,"
                    StrInsert = StrInsert & "'" & Format(DtpAdvDate.Value, "dd/MMM/yyyy") & "',"
                    StrColumn = StrColumn & "BillNo,"
                    StrInsert = StrInsert & "'" & Replace(Trim(CboOrderNo.Text), "'", "''") & "',"
                    StrColumn = StrColumn & "OrderNo,"
                    StrInsert = StrInsert & "'" & Replace(Trim(CboOrderNo.Text), "'", "''") & "',"
                    StrColumn = StrColumn & "Pieces,"
                    StrInsert = StrInsert & "0,"
                    StrColumn = StrColumn & "Weight,"
                    StrInsert = StrInsert & "0,"
                    StrColumn = StrColumn & "LessWeight,"
                    StrInsert = StrInsert & "0,"
                    StrColumn = StrColumn & "NetWeight,"
                    StrInsert = StrInsert & "0,"
                    StrColumn = StrColumn & "PureWeight,"
                    StrInsert = StrInsert & "0,"
                    StrColumn = StrColumn & "Amount,"
                    StrInsert = StrInsert & "" & Format(Val(PartyAmount), "0.00") & ","
                    StrColumn = StrColumn & "flag,"
                    StrInsert = StrInsert & "'C',"
                    StrColumn = StrColumn & "TCusCode,"
                    StrInsert = StrInsert & "" & Val(CustID) & ","
                    StrColumn = StrColumn & "RefNo,"
                    StrInsert = StrInsert & "" & RefNo & ","
                    StrColumn = StrColumn & "RecIssNo,"
                    StrInsert = StrInsert & "" & SalesAuto & ","
                    StrColumn = StrColumn & "YearControl,"
                    StrInsert = StrInsert & "'" & YearControl & "',"
                    StrColumn = StrColumn & "Node_Id,"
                    StrInsert = StrInsert & "'" & Node_Id & "',"
                    StrColumn = StrColumn & "CashCounterCode,"
                    StrInsert = StrInsert & "'" & Replace(Trim(Mid(CboCashCounter.Text, InStr(Trim(CboCashCounter.Text), "`") + 1)), "'", "''") & "',"
                    StrColumn = StrColumn & "Branch,"
                    StrInsert = StrInsert & "" & Val(Trim(Mid(CboBranch.Text, InStr(Trim(CboBranch.Text), "`") + 1))) & ","
                    StrColumn = StrColumn & "updated,"
                    StrInsert = StrInsert & "'" & Now.ToString("dd/MMM/yyyy") & "',"
                    StrColumn = StrColumn & "upstaff,"
                    StrInsert = StrInsert & "" & Val(Trim(frmSKSUNMAIN.lblusercode.Text)) & ","
                    StrColumn = StrColumn & "uptime,"
                    StrInsert = StrInsert & "'" & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "',"
                    StrColumn = StrColumn & "edi,"
                    StrInsert = StrInsert & "'N',"
                    StrColumn = StrColumn & "de,"
                    StrInsert = StrInsert & "'N',"
                    StrColumn = StrColumn & "ProjectCode,"
                    StrInsert = StrInsert & "9,"
                    StrColumn = StrColumn & "EntryPoint,"
                    StrInsert = StrInsert & "'TravelsAdvance',"
                    StrColumn = StrColumn & "RecIss"
                    ' This row is reversed: a RECEIPT writes 'I' here, while the CodeID row above
                    ' got 'R'.
                    If Trim(CboRecIss.Text) = "RECEIPT" Then
                        StrInsert = StrInsert & "'I'"
                    Else
                        StrInsert = StrInsert & "'R'"
                    End If
                    SqlTransCmd.CommandText = "insert into Collection(" & StrColumn & ") values (" & StrInsert & ")"
                    SqlTransCmd.ExecuteNonQuery()
                End If
                ' This block writes one OutStanding row for the chosen party. Its AgainstCusCode
                ' is CodeID, and it uses the same RefNo, RecIssNo and amount as the Collection
                ' pair.
                If Val(PartyAmount) <> Nothing Then
                    StrColumn = "CusCode,"
                    ' Unlike the Collection rows, this insert starts with a trailing comma because
                    ' a second code column follows.
                    StrInsert = "" & PCusCode & ","
                    StrColumn = StrColumn & "AgainstCusCode,"
                    StrInsert = StrInsert & "" & CodeID & ","
                    StrColumn = StrColumn & "RDate,"
                    StrInsert = StrInsert & "'" & Format(DtpAdvDate.Value, "dd/MMM/yyyy") & "',"
                    StrColumn = StrColumn & "BillDate,"
                    StrInsert = StrInsert & "'" & Format(DtpAdvDate.Value, "dd/MMM/yyyy") & "',"
                    StrColumn = StrColumn & "BillNo,"
                    StrInsert = StrInsert & "'" & Replace(Trim(CboOrderNo.Text), "'", "''") & "',"
                    StrColumn = StrColumn & "OrderNo,"
                    StrInsert = StrInsert & "'" & Replace(Trim(CboOrderNo.Text), "'", "''") & "',"
                    StrColumn = StrColumn & "Amount,"
                    StrInsert = StrInsert & "" & Format(Val(PartyAmount), "0.00") & ","
                    StrColumn = StrColumn & "RefNo,"
                    StrInsert = StrInsert & "" & RefNo & ","
                    StrColumn = StrColumn & "RecIssNo,"
                    StrInsert = StrInsert & "" & Val(SalesAuto) & ","
                    StrColumn = StrColumn & "YearControl,"
                    StrInsert = StrInsert & "'" & YearControl & "',"
                    StrColumn = StrColumn & "Node_Id,"
                    StrInsert = StrInsert & "'" & Node_Id & "',"
                    StrColumn = StrColumn & "CashCounterCode,"
                    StrInsert = StrInsert & "'" & Replace(Trim(Mid(CboCashCounter.Text, InStr(Trim(CboCashCounter.Text), "`") + 1)), "'", "''") & "',"
                    StrColumn = StrColumn & "Branch,"
                    StrInsert = StrInsert & "" & Val(Trim(Mid(CboBranch.Text, InStr(Trim(CboBranch.Text), "`") + 1))) & ","
                    StrColumn = StrColumn & "ProjectCode,"
                    StrInsert = StrInsert & "9,"
                    StrColumn = StrColumn & "updated,"
                    StrInsert = StrInsert & "'" & Now.ToString("dd/MMM/yyyy") & "',"
                    StrColumn = StrColumn & "upstaff,"
                    StrInsert = StrInsert & "" & Val(Trim(frmSKSUNMAIN.lblusercode.Text)) & ","
                    StrColumn = StrColumn & "uptime,"
                    StrInsert = StrInsert & "'" & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "',"
                    StrColumn = StrColumn & "edi,"
                    StrInsert = StrInsert & "'N',"
                    StrColumn = StrColumn & "de,"
                    StrInsert = StrInsert & "'N',"
                    StrColumn = StrColumn & "EntryPoint,"
                    StrInsert = StrInsert & "'TravelsAdvance',"
                    StrColumn = StrColumn & "RecIss"
                    If Trim(CboRecIss.Text) = "RECEIPT" Then
                        StrInsert = StrInsert & "'R'"
                    Else
                        StrInsert = StrInsert & "'I'"
                    End If
                    ' This is the last write. If it succeeds, execution falls straight into AAA
                    ' with no error set.
                    SqlTransCmd.CommandText = "insert into OutStanding(" & StrColumn & ") values (" & StrInsert & ")"
                    SqlTransCmd.ExecuteNonQuery()
                End If
AAA:
                ' An empty Err.Description means every write succeeded, so control goes to the
                ' commit. Otherwise it drops through to ERR11.
                If Trim(Err.Description) = "" Then
                    GoTo MAINSAVE
                End If
' Both transactions are rolled back and both connections are closed before any error text is
' shown. Clearing Err.Description keeps the next save from seeing a stale message.
ERR11:
                TransTrans.Rollback()
                SalesTran.Rollback()
                SqlTransCon.Close()
                SqlAutoCon.Close()
                If Trim(Err.Description) <> "" Then MsgBox(Err.Description)
                Err.Description = ""
                Exit Sub
MAINSAVE:
                ' TransTrans, which holds the BControl update and the inserts, is committed before
                ' SalesTran.
                TransTrans.Commit()
                SalesTran.Commit()
                On Error GoTo 0
                SqlTransCon.Close()
                SqlAutoCon.Close()
                PCusCode = Nothing
                If Trim(CboRecIss.Text) = "RECEIPT" Then
                    ' The number shown is SalesAuto, the receipt or issue number just stored in
                    ' BControl and on every row.
                    MsgBox("ReceiptNo : " & SalesAuto, MsgBoxStyle.Information + MsgBoxStyle.MsgBoxSetForeground, "T.Anand")
                Else
                    MsgBox("IssueNo : " & SalesAuto, MsgBoxStyle.Information + MsgBoxStyle.MsgBoxSetForeground, "T.Anand")
                End If
                ' After a successful save, the form is cleared, the advance frame is hidden, and
                ' the Add button's click handler is called with SKClick.
                cls()
                FrameAdvance.Visible = False
                CmdAdd_Click(CmdAdd, SKClick)
            Else
                SKMsgBox("No Record Save", "", "", "1", "", "T.Anand")
                FrmMsgBox.ShowDialog()
            End If
        Else
            ' Keys other than Enter are marked as handled. Together with the KeyPress handler
            ' below, this keeps typed input out of TxtAdvBalance.
            e.Handled = True
        End If
    End Sub

    Private Sub TxtAdvBalance_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtAdvBalance.KeyPress
        ' Every character is swallowed, so TxtAdvBalance only acts as the place where Enter
        ' triggers the save.
        e.Handled = True
    End Sub

    Private Sub TxtHaltAmt_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtHaltAmt.Enter
        ' BackColorSk is called with 1 on entry and with 0 in the Leave handler below.
        BackColorSk(sender, 1)
    End Sub

    Private Sub TxtHaltAmt_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtHaltAmt.KeyDown
        If e.KeyCode = 13 Then
            ' Val turns blank boxes into 0, so the total is the sum of the filled amounts. For
            ' example, 1500 + 300 + 200 + blank gives 2000. Focus then moves to TxtAdvance.
            TxtTotal.Text = Val(TxtAmount.Text) + Val(TxtDriverBata.Text) + Val(TxtStartAmt.Text) + Val(TxtHaltAmt.Text)
            TxtAdvance.Focus()
        End If
    End Sub

    Private Sub TxtHaltAmt_Leave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtHaltAmt.Leave
        BackColorSk(sender, 0)
    End Sub
End Class
