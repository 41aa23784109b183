' Records a batch of numbered vouchers plus the matching receipt and issue entries, and handles
' the keyboard and focus events of the branch and view-filter combos. Save gathers the form values
' into parallel column and value lists, takes the next reference number from BControl, inserts one
' VoucherTrans row per unit of quantity, then writes two Collection rows for the total amount. All
' head-office writes run inside two transactions, one on each head connection, which commit
' together or roll back together. HoConChk reopens those two connections and reports the result
' through HoCon.
Imports System.Data.SqlClient
Imports System.Math
Partial Public Class FrmVoucher
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Column names and values grow in step in StrColumn and StrInsert, each entry ending with a
    ''' comma, so both lists must gain entries in the same order for the insert to line up.
    ''' </summary>
    Private Sub Save()
        Dim TSql As SqlClient.SqlCommand
        Dim T As SqlClient.SqlTransaction
        Dim RCntr As Integer
        Dim TDr As SqlClient.SqlDataReader
        Dim Cash_Ac_Code, BillCode As Double

        ' Both account codes come from the parameter table; a missing or non-numeric entry gives
        ' Val zero, and the save stops before anything is written.
        Cash_Ac_Code = Val(SKPARAMCONTROL("CASHCODE", "ParamLong"))
        BillCode = Val(SKPARAMCONTROL("VOUCHERACCODE", "ParamLong"))
        If Val(Cash_Ac_Code) <= 0 Then
            MsgBox("Invalid Cash A/c Code Kindly Update Cash Ac Code in Param Control")
            Exit Sub
        End If
        If Val(BillCode) <= 0 Then
            MsgBox("Invalid Voucher A/c Code Kindly Update Voucher Ac Code in Param Control")
            Exit Sub
        End If

        ' EntMode is set to add mode before the confirmation, so it stays 1 even if the user
        ' answers No.
        EntMode = 1
        If MsgBox("Do You Want Add Record", MsgBoxStyle.YesNo + MsgBoxStyle.Question, "Lantalor Question?") = MsgBoxResult.Yes Then
            StrColumn = "Rdate,"
            StrInsert = "'" & Format(DtpTranDate.Value, "dd/MMM/yyyy") & "',"
            StrColumn = StrColumn & "CreateDate,"
            StrInsert = StrInsert & "'" & Format(DtpTranDate.Value, "dd/MMM/yyyy") & "',"
            StrColumn = StrColumn & "Todate,"
            StrInsert = StrInsert & "'" & Format(DtpFrdate.Value, "dd/MMM/yyyy") & "',"
            StrColumn = StrColumn & "Amount,"
            StrInsert = StrInsert & Format(Val(TxtAmount.Text), "0.00") & ","
            StrColumn = StrColumn & "Branch,"
            ' Combo items carry their code after a backtick, and the text after the first backtick
            ' is read as a number. For example "North`7" gives 7; with no backtick InStr returns
            ' 0, Mid takes the whole text, and Val("North") gives 0.
            StrInsert = StrInsert & Val(Trim$(Mid$(CboBranch.Text, InStr(Trim(CboBranch.Text), "`") + 1))) & ","
            StrColumn = StrColumn & "ProjectCode,"
            StrInsert = StrInsert & Val(Trim$(Mid$(cboProject.Text, InStr(Trim(cboProject.Text), "`") + 1))) & ","

            StrColumn = StrColumn & "VoucherCode,"
            StrInsert = StrInsert & Val(Trim$(Mid$(cboVoucher.Text, InStr(Trim(cboVoucher.Text), "`") + 1))) & ","

            StrColumn = StrColumn & "TCusCode,"
            StrInsert = StrInsert & Val(Trim$(Mid$(CmbParty.Text, InStr(Trim(CmbParty.Text), "`") + 1))) & ","

            StrColumn = StrColumn & "Remarks,"
            ' Single quotes are doubled so the remark stays inside its SQL string literal;
            ' "O'Neil" becomes 'O''Neil'.
            StrInsert = StrInsert & "'" & Replace(Trim(TxtRemarks.Text), "'", "''") & "',"

            StrColumn = StrColumn & "upstaff,"
            StrInsert = StrInsert & Val(Trim$(frmSKSUNMAIN.lblusercode.Text)) & ","
            StrColumn = StrColumn & "updated,"
            StrInsert = StrInsert & "'" & Now.ToString("dd/MMM/yyyy") & "',"
            StrColumn = StrColumn & "uptime,"
            ' The parts are not zero-padded, so 9:05:03 is stored as 9:5:3.
            StrInsert = StrInsert & "'" & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "',"

            StrColumn = StrColumn & "edi,"
            StrInsert = StrInsert & "'N',"
            StrColumn = StrColumn & "de,"
            StrInsert = StrInsert & "'N',"

            ' From here any runtime error jumps to ER1, where both transactions are rolled back.
            On Error GoTo ER1
            TSql = New SqlClient.SqlCommand("Select * from " & TRANDB & ".Dbo.BControl", MainCon)
            MainForm.StrSql = New SqlCommand("Select * from CODE", HeadMainCon)
            ' Each reader is closed at once so that its connection is free for the transaction and
            ' the commands that follow.
            MainForm.RSS = MainForm.StrSql.ExecuteReader
            If MainForm.RSS.IsClosed = False Then MainForm.RSS.Close()
            MainForm.StrSqlT = New SqlCommand("Select * from VoucherTrans", HeadTranCon)
            MainForm.RSS = MainForm.StrSql.ExecuteReader
            If MainForm.RSS.IsClosed = False Then MainForm.RSS.Close()

            ' A transaction is opened on each head connection. A command on a connection with a
            ' pending transaction must carry that transaction, so both shared commands are bound
            ' to theirs here.
            T = HeadMainCon.BeginTransaction
            TRANS = HeadTranCon.BeginTransaction
            MainForm.StrSql.Transaction = T
            MainForm.StrSqlT.Transaction = TRANS
            ' The BControl command's connection is closed and reopened, so it starts with no
            ' leftover reader or state.
            If TSql.Connection.State <> ConnectionState.Closed Then TSql.Connection.Close()
            TSql = New SqlClient.SqlCommand("Select * from " & TRANDB & ".Dbo.BControl", MainCon)
            TSql.Connection.Open()
            TSql.ExecuteNonQuery()
            MainForm.RSS = TSql.ExecuteReader
            Dim rctr As Double
            Dim FinYear As String
            rctr = 1
            FinYear = ""
            ' RefNo becomes the stored value plus one, or 1 when there is no row or the value is
            ' NULL; for example, a stored 41 gives 42. FinYear stays empty unless YearControl
            ' holds text.
            If MainForm.RSS.Read = True Then
                If MainForm.RSS.Item("RefNo") Is DBNull.Value = False Then
                    rctr = MainForm.RSS.Item("RefNo") + 1
                End If
                FinYear = IIf(MainForm.RSS.Item("YearControl") & "" = "", "", MainForm.RSS.Item("YearControl"))
            End If
            If MainForm.RSS.IsClosed = False Then MainForm.RSS.Close()
            ' The new RefNo goes through StrSqlT, so it is part of TRANS and is undone if a later
            ' step fails.
            MainForm.StrSqlT.CommandText = "Update " & TRANDB & ".Dbo.BControl set RefNo=" & rctr
            MainForm.StrSqlT.ExecuteNonQuery()

            StrColumn = StrColumn & "RefNo,"
            StrInsert = StrInsert & rctr & ","
            StrColumn = StrColumn & "YearControl,"
            StrInsert = StrInsert & "'" & FinYear & "',"

            StrColumn = StrColumn & "RecIss,"
            StrInsert = StrInsert & "'I',"
            Dim StrColumn1 As String
            Dim StrInsert1 As String
            StrInsert1 = ""
            ' Runs once per unit of quantity; a quantity of zero or a non-numeric one inserts no
            ' voucher rows but still writes both Collection rows.
            For RCntr = 1 To Val(TxtQty.Text)
                ' Probes upward from the current VoucherCode until no VoucherTrans row has that
                ' number. If 100 and 101 exist, the voucher gets 102. The probe uses MainCon
                ' outside the transactions with nolock.
                Do While True
                    TDr = SKDATA("Select * from " & HeadTranDB & ".DBO.VoucherTrans with (nolock) where VoucherCode=" & Val(VoucherCode), MainCon)
                    If TDr.Read = False Then Exit Do
                    VoucherCode = Val(VoucherCode) + 1
                Loop
                TDr.Close()

                ' StrColumn1 and StrInsert1 are rebuilt from the shared lists on each pass, so one
                ' voucher's BillNo and VoucherNo never carry over into the next insert.
                StrColumn1 = StrColumn & "BillNo,"
                ' BillNo is "VO" followed by the cash counter code, the voucher number, a dash,
                ' FinYear and the branch code. Counter "C1", voucher 102, year "Y1" and branch 3
                ' give "VOC1102-Y13".
                StrInsert1 = StrInsert & "'VO" & Replace(Trim$(Mid$(CboCashCounter.Text, InStr(Trim(CboCashCounter.Text), "`") + 1)), "'", "''") & Val(VoucherCode) & "-" & FinYear & Val(Trim$(Mid$(CboBranch.Text, InStr(Trim(CboBranch.Text), "`") + 1))) & "',"

                StrColumn1 = StrColumn1 & "VoucherNo"
                StrInsert1 = StrInsert1 & Val(VoucherCode) & ""

                MainForm.StrSqlT.CommandText = "insert into VoucherTrans(" & StrColumn1 & ") values (" & StrInsert1 & ")"
                MainForm.StrSqlT.ExecuteNonQuery()
                ' Leaves VoucherCode one past the last number used; that value is what gets saved
                ' to Code on success.
                VoucherCode = VoucherCode + 1
            Next RCntr

            ' The list is restarted for the first Collection row: a receipt ('R', flag 'VO')
            ' against the voucher account. The comma after this first value is supplied by the
            ' next value line.
            StrColumn = "CusCode,"
            StrInsert = Val(BillCode)

            StrColumn = StrColumn & "RDate,"
            StrInsert = StrInsert & ",'" & Format(DtpTranDate.Value, "dd/MMM/yyyy") & "',"
            StrColumn = StrColumn & "BillDate,"
            StrInsert = StrInsert & "'" & Format(DtpTranDate.Value, "dd/MMM/yyyy") & "',"
            StrColumn = StrColumn & "BillNo,"
            ' The voucher-number part of this BillNo is always 0, so counter "C1", year "Y1" and
            ' branch 3 give "VOC10-Y13" for every batch on that counter and branch.
            StrInsert = StrInsert & "'VO" & Replace(Trim$(Mid$(CboCashCounter.Text, InStr(Trim(CboCashCounter.Text), "`") + 1)), "'", "''") & Val(0) & "-" & FinYear & Val(Trim$(Mid$(CboBranch.Text, InStr(Trim(CboBranch.Text), "`") + 1))) & "',"
            StrColumn = StrColumn & "BType,"
            StrInsert = StrInsert & "'VPAY',"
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
            ' Total amount is the unit amount times the quantity; 50 and 4 give "200.00".
            StrInsert = StrInsert & Format(Val(TxtAmount.Text) * Val(TxtQty.Text), "0.00") & ","
            StrColumn = StrColumn & "flag,"
            StrInsert = StrInsert & "'VO',"
            StrColumn = StrColumn & "TCusCode,"
            StrInsert = StrInsert & Val(Trim$(Mid$(CmbParty.Text, InStr(Trim(CmbParty.Text), "`") + 1))) & ","
            StrColumn = StrColumn & "RefNo,"
            ' Both Collection rows share the RefNo taken from BControl, which links them to each
            ' other and to the voucher rows.
            StrInsert = StrInsert & rctr & ","
            StrColumn = StrColumn & "RecIssNo,"
            StrInsert = StrInsert & "0,"
            StrColumn = StrColumn & "YearControl,"
            StrInsert = StrInsert & "'" & FinYear & "',"
            StrColumn = StrColumn & "Remarks,"
            StrInsert = StrInsert & "'" & Replace(Trim(TxtRemarks.Text), "'", "''") & "',"
            StrColumn = StrColumn & "Node_Id,"
            StrInsert = StrInsert & "'" & Node_Id & "',"
            StrColumn = StrColumn & "CashCounterCode,"
            StrInsert = StrInsert & "'" & Replace(Trim$(Mid$(CboCashCounter.Text, InStr(Trim(CboCashCounter.Text), "`") + 1)), "'", "''") & "',"
            StrColumn = StrColumn & "Branch,"
            StrInsert = StrInsert & Val(Trim$(Mid$(CboBranch.Text, InStr(Trim(CboBranch.Text), "`") + 1))) & ","
            StrColumn = StrColumn & "updated,"
            StrInsert = StrInsert & "'" & Now.ToString("dd/MMM/yyyy") & "',"
            StrColumn = StrColumn & "upstaff,"
            StrInsert = StrInsert & Val(Trim$(frmSKSUNMAIN.lblusercode.Text)) & ","
            StrColumn = StrColumn & "uptime,"
            StrInsert = StrInsert & "'" & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "',"
            StrColumn = StrColumn & "edi,"
            StrInsert = StrInsert & "'N',"
            StrColumn = StrColumn & "de,"
            StrInsert = StrInsert & "'N',"
            StrColumn = StrColumn & "ProjectCode,"
            ' Unlike the voucher rows, the project code here is parsed without Trim.
            StrInsert = StrInsert & Val(Mid$(cboProject.Text, InStr(cboProject.Text, "`") + 1)) & ","
            StrColumn = StrColumn & "EntryPoint,"
            StrInsert = StrInsert & "'VOUCHER MASTER',"
            StrColumn = StrColumn & "RecIss"
            StrInsert = StrInsert & "'R'"

            MainForm.StrSqlT.CommandText = "insert into Collection(" & StrColumn & ") values (" & StrInsert & ")"
            MainForm.StrSqlT.ExecuteNonQuery()

            ' The second Collection row is the matching issue ('I', flag 'C') against the cash
            ' account, for the same total and reference.
            StrColumn = "CusCode,"
            StrInsert = Val(Cash_Ac_Code)

            StrColumn = StrColumn & "RDate,"
            StrInsert = StrInsert & ",'" & Format(DtpTranDate.Value, "dd/MMM/yyyy") & "',"

            StrColumn = StrColumn & "BillDate,"
            StrInsert = StrInsert & "'" & Format(DtpTranDate.Value, "dd/MMM/yyyy") & "',"
            StrColumn = StrColumn & "BillNo,"
            StrInsert = StrInsert & "'VO" & Replace(Trim$(Mid$(CboCashCounter.Text, InStr(Trim(CboCashCounter.Text), "`") + 1)), "'", "''") & Val(0) & "-" & FinYear & Val(Trim$(Mid$(CboBranch.Text, InStr(Trim(CboBranch.Text), "`") + 1))) & "',"
            StrColumn = StrColumn & "BType,"
            StrInsert = StrInsert & "'VPAY',"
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
            StrInsert = StrInsert & Format(Val(TxtAmount.Text) * Val(TxtQty.Text), "0.00") & ","
            StrColumn = StrColumn & "flag,"
            StrInsert = StrInsert & "'C',"

            StrColumn = StrColumn & "TCusCode,"
            StrInsert = StrInsert & Val(Trim$(Mid$(CmbParty.Text, InStr(Trim(CmbParty.Text), "`") + 1))) & ","
            StrColumn = StrColumn & "RefNo,"
            StrInsert = StrInsert & rctr & ","
            StrColumn = StrColumn & "RecIssNo,"
            StrInsert = StrInsert & "0,"
            StrColumn = StrColumn & "YearControl,"
            StrInsert = StrInsert & "'" & FinYear & "',"
            StrColumn = StrColumn & "Remarks,"
            StrInsert = StrInsert & "'" & Replace(Trim(TxtRemarks.Text), "'", "''") & "',"
            StrColumn = StrColumn & "Node_Id,"
            StrInsert = StrInsert & "'" & Node_Id & "',"
            StrColumn = StrColumn & "CashCounterCode,"
            StrInsert = StrInsert & "'" & Replace(Trim$(Mid$(CboCashCounter.Text, InStr(Trim(CboCashCounter.Text), "`") + 1)), "'", "''") & "',"

            StrColumn = StrColumn & "Branch,"
            StrInsert = StrInsert & Val(Trim$(Mid$(CboBranch.Text, InStr(Trim(CboBranch.Text), "`") + 1))) & ","
            StrColumn = StrColumn & "updated,"
            StrInsert = StrInsert & "'" & Now.ToString("dd/MMM/yyyy") & "',"
            StrColumn = StrColumn & "upstaff,"
            StrInsert = StrInsert & Val(Trim$(frmSKSUNMAIN.lblusercode.Text)) & ","
            StrColumn = StrColumn & "uptime,"
            StrInsert = StrInsert & "'" & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "',"
            StrColumn = StrColumn & "edi,"
            StrInsert = StrInsert & "'N',"
            StrColumn = StrColumn & "de,"
            StrInsert = StrInsert & "'N',"
            StrColumn = StrColumn & "ProjectCode,"
            StrInsert = StrInsert & Val(Mid$(cboProject.Text, InStr(cboProject.Text, "`") + 1)) & ","
            StrColumn = StrColumn & "EntryPoint,"
            StrInsert = StrInsert & "'VOUCHER MASTER',"
            StrColumn = StrColumn & "RecIss"
            StrInsert = StrInsert & "'I'"

            MainForm.StrSqlT.CommandText = "insert into Collection(" & StrColumn & ") values (" & StrInsert & ")"
            MainForm.StrSqlT.ExecuteNonQuery()

' Both the normal path and the error path arrive here; an empty Err.Description is what marks the
' save as successful.
ER1:
            If Trim$(Err.Description) <> "" Then
                MsgBox(Err.Description)
                ' Each rollback is guarded by the transaction's Connection, which is Nothing once
                ' a transaction has finished, so a transaction that already ended is not rolled
                ' back again.
                If TRANS IsNot Nothing AndAlso TRANS.Connection IsNot Nothing Then TRANS.Rollback()
                If T IsNot Nothing AndAlso T.Connection IsNot Nothing Then T.Rollback()
            Else
                ' The next free voucher number is stored in Code through StrSql, so it commits
                ' with T alongside the head-office inserts.
                MainForm.StrSql.CommandText = "Update Code set VoucherCode=" & Val(VoucherCode)

                MainForm.StrSql.ExecuteNonQuery()

                TRANS.Commit()
                T.Commit()
                MsgBox("Saved", MsgBoxStyle.Information + MsgBoxStyle.MsgBoxSetForeground, "S.Solsatro")
                ' After the commit, the add-button handler is called to set up for the next entry.
                CmdAdd_Click(CmdAdd, E1)
            End If
        End If

    End Sub
    Private Sub CboBranch_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboBranch.Enter
        ' BackColorSk is called with 1 on Enter and with 0 on Leave in the handlers below.
        Call BackColorSk(sender, 1)
    End Sub
    Private Sub CboBranch_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CboBranch.KeyDown
        ' Enter moves on to the project combo; F1 reloads the branch list.
        Select Case e.KeyCode
            Case Keys.Enter
                cboProject.Focus()
            Case Keys.F1
                ' isnull treats a NULL Active as active, so only branches marked 'N' are left out.
                CboBranch = FillComboBox(CboBranch, "select Branch Name,BranchCode Code from Branch where isnull(Active,'')<>'N' Order by Branch", HeadMainCon, "")
        End Select

    End Sub
    ''' <summary>
    ''' HoCon is cleared first and set to True only after both head connections have opened. On any
    ''' failure the message is shown and HoCon stays False.
    ''' </summary>
    Private Sub HoConChk()
        On Error GoTo ER1

        HoCon = False

        ' The connection is closed before its ConnectionString is set, because the string cannot
        ' be changed while the connection is open.
        If HeadMainCon.State <> ConnectionState.Closed Then HeadMainCon.Close()
        HeadMainCon.ConnectionString = HeadMainStr
        HeadMainCon.Open()

        If HeadTranCon.State <> ConnectionState.Closed Then HeadTranCon.Close()
        HeadTranCon.ConnectionString = HeadTranStr
        HeadTranCon.Open()
        HoCon = True

        Exit Sub
ER1:
        MsgBox(Err.Description)
    End Sub
    Private Sub CmdView_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdView.Click
        ' Viewing begins by moving focus to the project filter combo.
        CboProjectV.Focus()
    End Sub
    Private Sub CboProjectV_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboProjectV.Enter
        Call BackColorSk(sender, 1)
    End Sub
    Private Sub CboProjectV_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CboProjectV.KeyDown
        ' Enter passes focus to the voucher-name filter; F1 reloads active projects in
        ' project-code order from the head connection.
        Select Case e.KeyCode
            Case Keys.Enter
                CboVoucherNameV.Focus()
            Case Keys.F1
                CboProjectV = FillComboBox(CboProjectV, "select ProjectName Name,ProjectCode Code from Project where isnull(Active,'')<>'N'  Order By ProjectCode", HeadMainCon, "")
        End Select

    End Sub
    Private Sub CboProjectV_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboProjectV.Leave
        ' Passes 0 to BackColorSk on leaving, the opposite of the Enter handler.
        Call BackColorSk(sender, 0)
    End Sub
    Private Sub CboProjectV_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CboProjectV.SelectedIndexChanged

    End Sub
    Private Sub CboVoucherNameV_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboVoucherNameV.Enter
        ' Same focus handling as the other filter combos, with 1 passed on entry.
        Call BackColorSk(sender, 1)
    End Sub
End Class
