' Posts one expense from the selected MsfReport grid row as a matched pair of Collection ledger
' rows, a cash-side 'CR' row and an expense-side 'EXP' row, and for TOLL or OTHERS also a
' VehicleExpenses row plus an increment on the linked TravelsBill row. It first checks the branch,
' the cash counter, the row's column 12 flag and the CASHCODE parameter. It then reads the next
' payment and reference numbers from BControl over MainCon and writes everything through one
' SqlCommand on TranCon inside a single transaction. On success it commits, reports the payment
' number, reloads the grid through CmdView_Click and restores the selected row; any error raised
' after the On Error line shows its message and rolls back.
Imports System.Data.SqlClient
Imports C1.Win.C1FlexGrid
Imports Microsoft.VisualBasic.Compatibility
Partial Public Class FrmVehicleLogBook
    Inherits Form

    Private Sub SaveOth(RecIss As String, IssType As String, DblAmount As Double, Remarks As String, ExpCode As Double, PartsName As String, MeterialCode As Integer)

        ' The branch code is the text after the first backtick, so "Main`3" gives InStr 5, Mid
        ' from 6, and Val 3; with no backtick InStr is 0 and the whole text is parsed, which gives
        ' 0 for a plain name and fails this check.
        If Val(Trim(Mid$(CboBranch.Text, InStr(Trim(CboBranch.Text), "`") + 1))) <= 0.0# Then
            MsgBox("Invalid Branch")
            Return
        End If
        ' The cash counter is parsed the same way; an empty code returns without any message.
        If Trim(Mid$(CboCashCounter.Text, InStr(Trim(CboCashCounter.Text), "`") + 1)) = "" Then
            Return
        End If
        ' Only rows whose column 12 reads "Y", in any case, can be posted.
        If UCase(Trim(MsfReport(MsfReport.Row, 12) & "")) <> "Y" Then
            MsgBox("Invalid Selection Kindly ReTry")
            Return
        End If
        Dim RsTrans As SqlDataReader
        Dim StrSqlQry As String
        Dim II As Integer = 0
        Dim RecIssNo As Long
        Dim RefNoT As Double
        Dim Flds As String
        Dim Vals As String
        Dim StrYearControl As String
        Dim PCash As Double
        StrSqlQry = "select * from paramcontrol where paramcode='CASHCODE'"
        RsTrans = SKDATA(StrSqlQry, MainCon)
        If RsTrans.Read Then
            ' A missing CASHCODE row or a null paramlong leaves PCash at 0, which the next check
            ' rejects.
            If RsTrans("paramlong") Is System.DBNull.Value = False Then PCash = RsTrans("ParamLong")
        End If
        If Val(PCash) = 0 Then
            MsgBox("Please Fill ParamControl Set Cash Account Code")
            Exit Sub
        End If
        ' Only errors raised from here on reach EndLine; failures in the checks above raise
        ' normally.
        On Error GoTo EndLine

        II = 0

        MainForm.RSS = SKDATA("Select * from BControl where isnull(Lok,'')<>'Y'", TranCon)
        If MainForm.RSS.IsClosed = False Then MainForm.RSS.Close()

        MainForm.StrSqlT = New SqlCommand("select * from CardTrans", TranCon)
        ' ConnectionState 0 is Closed, so an open TranCon is closed and reopened, which leaves it
        ' open before BeginTransaction is called below.
        If MainForm.StrSqlT.Connection.State <> 0 Then MainForm.StrSqlT.Connection.Close()
        MainForm.StrSqlT.Connection.Open()
        MainForm.StrSqlT.ExecuteNonQuery()
        Dim TrnT As SqlTransaction = TranCon.BeginTransaction()

        II = 1
        ' The counters are read over MainCon from TRANDB's BControl, so this read is not part of
        ' TrnT.
        MainForm.StrSql = New SqlCommand("Select * from " & TRANDB & ".Dbo.BControl", MainCon)
        If MainForm.StrSql.Connection.State <> 0 Then MainForm.StrSql.Connection.Close()

        MainForm.StrSql.Connection.Open()
        MainForm.StrSql.ExecuteNonQuery()
        MainForm.RSS = MainForm.StrSql.ExecuteReader

        RecIssNo = 1
        RefNoT = 1
        StrYearControl = ""
        If MainForm.RSS.Read Then
            ' Each counter becomes its stored value plus one, for example PaymentNo 41 gives
            ' RecIssNo 42. With no row or a null value the counter stays 1.
            If MainForm.RSS("PaymentNo") Is System.DBNull.Value = False Then RecIssNo = MainForm.RSS("PaymentNo") + 1
            If MainForm.RSS("RefNo") Is System.DBNull.Value = False Then RefNoT = MainForm.RSS("RefNo") + 1
            ' A null YearControl becomes an empty string.
            StrYearControl = IIf(MainForm.RSS("YearControl") & "" = "", "", MainForm.RSS("YearControl"))
        End If

        If MainForm.RSS.IsClosed = False Then MainForm.RSS.Close()

        MainForm.StrSqlT = New SqlCommand("select * from CardTrans", TranCon)
        ' This command replaces the earlier one and is bound to TrnT, so every statement below
        ' commits or rolls back together.
        MainForm.StrSqlT.Transaction = TrnT
        ' The Update has no Where clause, so every BControl row reachable on TranCon gets the new
        ' PaymentNo and RefNo.
        MainForm.StrSqlT.CommandText = "Update Bcontrol set PaymentNo=" & RecIssNo & ",RefNo=" & RefNoT
        MainForm.StrSqlT.ExecuteNonQuery()

        With MsfReport
            ' PCash is reassigned from grid column 21. From here on the CASHCODE value only served
            ' as the entry check, and column 21 supplies the account written to both Collection
            ' rows.
            PCash = Val(.Item(.Row, 21) & "")
            ' With a zero amount no rows are inserted, but the BControl update above is still
            ' committed and the PaymentNo message still appears.
            If Val(DblAmount) <> 0 Then
                ' The parameters stay on the command for all later statements, because each
                ' statement below only changes CommandText. @Remarks and @PartsName are added just
                ' before their first use.
                MainForm.StrSqlT.Parameters.AddWithValue("@BillDate", Format(.Item(.Row, 13), "dd/MMM/yyyy"))
                MainForm.StrSqlT.Parameters.AddWithValue("@BillNo", Trim(.Item(.Row, 22) & ""))
                MainForm.StrSqlT.Parameters.AddWithValue("@YearControl", StrYearControl & "")
                MainForm.StrSqlT.Parameters.AddWithValue("@Node_Id", Node_Id & "")
                MainForm.StrSqlT.Parameters.AddWithValue("@CashCounterCode", Trim(Mid$(CboCashCounter.Text, InStr(Trim(CboCashCounter.Text), "`") + 1)))
                MainForm.StrSqlT.Parameters.AddWithValue("@BillYearControl", Trim(.Item(.Row, 15) & ""))

                Flds = "CusCode,"
                ' Vals starts without a trailing comma, so the RDate value below opens with its
                ' own comma.
                Vals = PCash

                Flds = Flds & "RDate,"
                Vals = Vals & ",'" & Format(ServerDate, "dd/MMM/yyyy") & "',"

                Flds = Flds & "BillDate,"
                Vals = Vals & "@BillDate,"

                Flds = Flds & "BillNo,"
                Vals = Vals & "@BillNo,"

                Flds = Flds & "OrderNo,"
                Vals = Vals & "@BillNo,"

                Flds = Flds & "Pieces,"
                Vals = Vals & "1,"

                Flds = Flds & "Weight,"
                Vals = Vals & "0,"

                Flds = Flds & "LessWeight,"
                Vals = Vals & "0,"

                Flds = Flds & "NetWeight,"
                Vals = Vals & "0,"

                Flds = Flds & "PureWeight,"
                Vals = Vals & "0,"

                Flds = Flds & "Amount,"
                ' The amount is always written as a positive value, so -250 becomes "250.00". The
                ' sign is carried only by RecIss.
                If Val(DblAmount) > 0 Then
                    Vals = Vals & Format(Val(DblAmount), "0.00") & ","
                Else
                    Vals = Vals & Format(Val(DblAmount) * -1, "0.00") & ","
                End If

                Flds = Flds & "flag,"
                Vals = Vals & "'CR',"

                Flds = Flds & "TCusCode,"
                Vals = Vals & Val(.Item(.Row, 23) & "") & ","

                Flds = Flds & "AgainstCusCode,"
                Vals = Vals & Val(ExpCode) & ","

                Flds = Flds & "RefNo,"
                Vals = Vals & RefNoT & ","

                Flds = Flds & "RecIssNo,"
                Vals = Vals & RecIssNo & ","

                Flds = Flds & "YearControl,"
                Vals = Vals & "@YearControl,"

                Flds = Flds & "Node_Id,"
                Vals = Vals & "@Node_Id,"

                Flds = Flds & "CashCounterCode,"
                Vals = Vals & "@CashCounterCode,"

                Flds = Flds & "Branch,"
                Vals = Vals & Val(Trim(Mid$(CboBranch.Text, InStr(Trim(CboBranch.Text), "`") + 1))) & ","

                Flds = Flds & "updated,"
                ' RDate uses ServerDate, while updated and uptime come from the local clock.
                Vals = Vals & "'" & Now.ToString("dd/MMM/yyyy") & "',"

                Flds = Flds & "upstaff,"
                Vals = Vals & Val(Trim(frmSKSUNMAIN.lblusercode.Text)) & ","

                Flds = Flds & "uptime,"
                ' The parts are not zero-padded, so 9:05:03 is written as 9:5:3.
                Vals = Vals & "'" & (Now.Hour & ":" & Now.Minute & ":" & Now.Second) & "',"

                Flds = Flds & "edi,"
                Vals = Vals & "'N',"

                Flds = Flds & "EntryPoint,"
                Vals = Vals & "'Vehicle LogBook',"

                Flds = Flds & "de,"
                Vals = Vals & "'N',"

                Flds = Flds & "ProjectCode,"
                Vals = Vals & "26,"

                Flds = Flds & "Remarks,"
                Vals = Vals & "@Remarks,"

                ' RecIss is the last field, with no trailing comma. With RecIss "P" a positive
                ' amount gives 'R' and a negative one gives 'I'; any other RecIss reverses this.
                Flds = Flds & "RecIss"
                If RecIss = "P" Then
                    If Val(DblAmount) > 0 Then Vals = Vals & "'R'" Else Vals = Vals & "'I'"
                Else
                    If Val(DblAmount) > 0 Then Vals = Vals & "'I'" Else Vals = Vals & "'R'"
                End If
                MainForm.StrSqlT.Parameters.AddWithValue("@Remarks", Remarks & "")
                MainForm.StrSqlT.CommandText = "insert into Collection(" & Flds & ") values (" & Vals & ")"
                MainForm.StrSqlT.ExecuteNonQuery()

                ' The expense-side row swaps the accounts: CusCode is ExpCode and AgainstCusCode
                ' is the column 21 account.
                Flds = "CusCode,"
                Vals = Val(ExpCode)

                Flds = Flds & "RDate,"
                Vals = Vals & ",'" & Format(ServerDate, "dd/MMM/yyyy") & "',"

                Flds = Flds & "BillDate,"
                Vals = Vals & "@BillDate,"

                Flds = Flds & "BillNo,"
                Vals = Vals & "@BillNo,"

                Flds = Flds & "OrderNo,"
                Vals = Vals & "@BillNo,"

                Flds = Flds & "Pieces,"
                Vals = Vals & "1,"

                Flds = Flds & "Weight,"
                Vals = Vals & "0,"

                Flds = Flds & "LessWeight,"
                Vals = Vals & "0,"

                Flds = Flds & "NetWeight,"
                Vals = Vals & "0,"

                Flds = Flds & "PureWeight,"
                Vals = Vals & "0,"

                Flds = Flds & "Amount,"
                If Val(DblAmount) > 0 Then
                    Vals = Vals & Format(Val(DblAmount), "0.00") & ","
                Else
                    Vals = Vals & Format(Val(DblAmount) * -1, "0.00") & ","
                End If

                Flds = Flds & "flag,"
                Vals = Vals & "'EXP',"

                Flds = Flds & "TCusCode,"
                Vals = Vals & Val(.Item(.Row, 23) & "") & ","

                Flds = Flds & "AgainstCusCode,"
                Vals = Vals & Val(PCash) & ","

                Flds = Flds & "RefNo,"
                Vals = Vals & RefNoT & ","

                Flds = Flds & "RecIssNo,"
                Vals = Vals & RecIssNo & ","

                Flds = Flds & "YearControl,"
                Vals = Vals & "@YearControl,"

                Flds = Flds & "Node_Id,"
                Vals = Vals & "@Node_Id,"

                Flds = Flds & "CashCounterCode,"
                Vals = Vals & "@CashCounterCode,"

                Flds = Flds & "Branch,"
                Vals = Vals & Val(Trim(Mid$(CboBranch.Text, InStr(Trim(CboBranch.Text), "`") + 1))) & ","

                Flds = Flds & "updated,"
                Vals = Vals & "'" & Now.ToString("dd/MMM/yyyy") & "',"

                Flds = Flds & "upstaff,"
                Vals = Vals & Val(Trim(frmSKSUNMAIN.lblusercode.Text)) & ","

                Flds = Flds & "uptime,"
                Vals = Vals & "'" & (Now.Hour & ":" & Now.Minute & ":" & Now.Second) & "',"

                Flds = Flds & "edi,"
                Vals = Vals & "'N',"

                Flds = Flds & "EntryPoint,"
                Vals = Vals & "'Vehicle LogBook',"

                Flds = Flds & "de,"
                Vals = Vals & "'N',"

                Flds = Flds & "ProjectCode,"
                Vals = Vals & "26,"


                Flds = Flds & "Remarks,"
                Vals = Vals & "@Remarks,"

                Flds = Flds & "RecIss"
                ' Each case here gives the opposite letter to the first row, so the pair always
                ' holds one 'R' and one 'I'.
                If RecIss = "P" Then
                    If Val(DblAmount) > 0 Then Vals = Vals & "'I'" Else Vals = Vals & "'R'"
                Else
                    If Val(DblAmount) > 0 Then Vals = Vals & "'R'" Else Vals = Vals & "'I'"
                End If
                MainForm.StrSqlT.CommandText = "insert into Collection(" & Flds & ") values (" & Vals & ")"
                MainForm.StrSqlT.ExecuteNonQuery()


                ' The comparisons are case-sensitive, so only the exact strings "TOLL" and
                ' "OTHERS" add the VehicleExpenses row and the TravelsBill update.
                If IssType = "TOLL" Or IssType = "OTHERS" Then

                    Flds = "DriverCode,"
                    ' DriverCode and CusCode both take column 21, CurrFix and NextFix both take
                    ' column 3, and PartsName and EanCode share @PartsName.
                    Vals = Val(.Item(.Row, 21) & "") & ","

                    Flds = Flds & "CusCode,"
                    Vals = Vals & Val(.Item(.Row, 21) & "") & ","

                    Flds = Flds & "TCusCode,"
                    Vals = Vals & Val(ExpCode) & ","

                    Flds = Flds & "CurrFix,"
                    Vals = Vals & Val(.Item(.Row, 3) & "") & ","

                    Flds = Flds & "NextFix,"
                    Vals = Vals & Val(.Item(.Row, 3) & "") & ","

                    Flds = Flds & "MainTainType,"
                    Vals = Vals & "'KM',"

                    Flds = Flds & "PartsName,"
                    Vals = Vals & "@PartsName,"

                    Flds = Flds & "EanCode,"
                    Vals = Vals & "@PartsName,"


                    Flds = Flds & "RDate,"
                    Vals = Vals & "'" & Format(ServerDate, "dd/MMM/yyyy") & "',"

                    Flds = Flds & "BillDate,"
                    Vals = Vals & "@BillDate,"

                    Flds = Flds & "BillNo,"
                    Vals = Vals & "@BillNo,"

                    Flds = Flds & "SubCode,"
                    Vals = Vals & Val(Trim(.Item(.Row, 25) & "")) & ","

                    Flds = Flds & "MeterialCode,"
                    Vals = Vals & Val(MeterialCode) & ","

                    Flds = Flds & "Amount,"
                    If Val(DblAmount) > 0 Then
                        Vals = Vals & Format(Val(DblAmount), "0.00") & ","
                    Else
                        Vals = Vals & Format(Val(DblAmount) * -1, "0.00") & ","
                    End If

                    Flds = Flds & "RefNo,"
                    Vals = Vals & RefNoT & ","

                    Flds = Flds & "RecIssNo,"
                    Vals = Vals & Val(RecIssNo) & ","

                    Flds = Flds & "YearControl,"
                    Vals = Vals & "@YearControl,"

                    Flds = Flds & "Remarks,"
                    Vals = Vals & "'TOLL GATE',"

                    Flds = Flds & "Node_Id,"
                    Vals = Vals & "@Node_Id,"

                    Flds = Flds & "CashCounterCode,"
                    Vals = Vals & "@CashCounterCode,"

                    Flds = Flds & "Branch,"
                    Vals = Vals & Val(Trim(Mid$(CboBranch.Text, InStr(Trim(CboBranch.Text), "`") + 1))) & ","

                    Flds = Flds & "ProjectCode,"
                    Vals = Vals & "26,"

                    Flds = Flds & "updated,"
                    Vals = Vals & "'" & Now.ToString("dd/MMM/yyyy") & "',"

                    Flds = Flds & "upstaff,"
                    Vals = Vals & Val(Trim(frmSKSUNMAIN.lblusercode.Text)) & ","

                    Flds = Flds & "uptime,"
                    Vals = Vals & "'" & (Now.Hour & ":" & Now.Minute & ":" & Now.Second) & "',"

                    Flds = Flds & "edi,"
                    Vals = Vals & "'N',"

                    Flds = Flds & "de,"
                    Vals = Vals & "'N',"

                    Flds = Flds & "RecPay,"
                    Vals = Vals & "'EXP',"


                    Flds = Flds & "FullTank,"
                    Vals = Vals & "'N',"

                    Flds = Flds & "DOP,"
                    Vals = Vals & "'" & Trim(IssType) & "',"

                    Flds = Flds & "Flag,"
                    Vals = Vals & "'C',"

                    Flds = Flds & "RecIss"

                    ' Here RecIss depends only on the sign of the amount, not on the RecIss
                    ' argument.
                    If Val(DblAmount) > 0 Then Vals = Vals & "'I'" Else Vals = Vals & "'R'"

                    MainForm.StrSqlT.Parameters.AddWithValue("@PartsName", PartsName & "")
                    MainForm.StrSqlT.CommandText = "insert into VehicleExpenses(" & Flds & ") values (" & Vals & ")"
                    MainForm.StrSqlT.ExecuteNonQuery()

                End If

                If IssType = "TOLL" Then
                    ' Unlike the inserts, the signed amount is added, so -50 lowers TollGateAmt by
                    ' 50. The target row is matched on column 24 as Rno, column 16 as RefNo, and
                    ' the row's bill date, number and year.
                    MainForm.StrSqlT.CommandText = "UpDate TravelsBill Set TollGateAmt=isnull(TollGateAmt,0)+" & Val(DblAmount) & " Where Rno=" & Val(.Item(.Row, 24) & "") & " And RDate=@BillDate and BillNo=@BillNo and YearControl=@BillYearControl and RefNo=" & Val(.Item(.Row, 16) & "") & " "
                    MainForm.StrSqlT.ExecuteNonQuery()
                ElseIf IssType = "OTHERS" Then
                    ' OTHERS adds the signed amount to ExAmount on the same TravelsBill row.
                    MainForm.StrSqlT.CommandText = "UpDate TravelsBill Set ExAmount=isnull(ExAmount,0)+" & Val(DblAmount) & " Where Rno=" & Val(.Item(.Row, 24) & "") & " And RDate=@BillDate and BillNo=@BillNo and YearControl=@BillYearControl and RefNo=" & Val(.Item(.Row, 16) & "") & " "
                    MainForm.StrSqlT.ExecuteNonQuery()
                End If

            End If


        End With

EndLine:
        ' An empty Err.Description means nothing raised after the On Error line. TrnT is still
        ' Nothing if the failure came before BeginTransaction, hence the guard.
        If Trim(Err.Description) <> "" Then
            MsgBox(Err.Description)
            If TrnT IsNot Nothing Then TrnT.Rollback()
        Else
            TrnT.Commit()
            Dim M5 As Integer
            ' CmdView_Click reloads the grid, so the current row is saved here and restored
            ' afterwards.
            M5 = MsfReport.Row
            MsgBox("PaymentNo : " & RecIssNo)
            CmdView_Click(CmdView, SKClick)
            MsfReport.Row = M5
            MsfReport.Focus()
        End If
    End Sub
End Class
