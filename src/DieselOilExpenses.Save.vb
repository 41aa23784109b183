' Saves a diesel and oil expense voucher from the grid Msf as one database transaction. Save
' checks the date and the grid, asks for confirmation, takes the next payment and reference
' numbers from BControl and writes them back. Each grid row then becomes two Collection ledger
' rows (an issue side and a receipt side), one VehicleExpenses row, and an update that marks
' matching earlier VehicleExpenses rows as adjusted. Any runtime error jumps to L1, which rolls
' back and then either retries from the start or stops. Without an error the same label commits,
' shows the payment number and calls the view and add handlers.
Imports System.Drawing.Printing
Imports System.Data.SqlClient
Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.Shared
Partial Public Class DieselOilExpenses
    Inherits System.Windows.Forms.Form
    ''' <summary>
    ''' Uses MainForm's shared StrSql, StrSqlT and RSS objects and the form-level TRANS, StrColumn
    ''' and StrInsert, so their earlier contents are replaced or overwritten here.
    ''' </summary>
    Private Sub Save()
        Dim RetVal As String
        ' Calc is called on every save attempt, before any check, including attempts that are
        ' rejected below.
        Calc()
        ' The transaction date may not be later than the server date held on MainForm; an equal
        ' date passes because the test is strictly greater.
        If DtpTranDate.Value > MainForm.DtpServerDate.Value Then
            MsgBox("Not Accept Future Date ")
            DtpTranDate.Focus()
            Exit Sub
        End If
        ' The loop below never reads row 0, so the grid needs at least two rows for one detail row
        ' to be saved.
        If Msf.Rows.Count <= 1 Then
            MsgBox("Invalid Details Kindly ReTry")
            Exit Sub
        End If
        ' Only the prompt text depends on EntMode (1 add, 2 edit); both modes run the same
        ' inserts, and only a Yes answer reaches the save body.
        If EntMode = 1 Then
            RetVal = MsgBox("Do You Want Add Record", MsgBoxStyle.Question + MsgBoxStyle.YesNo, "Lantalor Question?")
        End If
        If EntMode = 2 Then
            RetVal = MsgBox("Do You Want Edit Record", MsgBoxStyle.Question + MsgBoxStyle.YesNo, "Lantalor Question?")
        End If


        ' K records whether a transaction has begun, so the error handler knows whether there is
        ' anything to roll back; M is the grid row index.
        Dim K As Integer, M As Integer
        If RetVal = vbYes Then
            ' Disabled at once so the button cannot start a second save while this one runs; this
            ' method does not enable it again.
            CmdSave.Enabled = False
            Dim RecAmt As Double
            RecAmt = 0

            CboColl.Text = "CREDIT"

            Dim TCusCode As Double, CollCode As Double
            If CboColl.Text = "CREDIT" Then
                ' Takes the text after the first backtick in the party combo and parses its
                ' leading number, so "Party`125" gives 125. With no backtick InStr returns 0, Mid
                ' starts at 1, and Val of the whole text is usually 0, which is rejected below.
                CollCode = Val(Trim(Mid(CmbParty1.Text, InStr(Trim(CmbParty1.Text), "`") + 1)))
                If CollCode = 0 Then
                    MsgBox("Invalid Party Ac")
                    Exit Sub
                End If
            End If

            ' From here any runtime error jumps to L1. The normal path also falls through to L1
            ' once the loop ends, and there an empty error description means commit.
            On Error GoTo L1
' Retry target for Resume Ls0, so the reopening of the connection and the renumbering are both
' done again.
Ls0:
            ' Reset before the transaction exists, so an error during connection setup does not
            ' trigger a rollback.
            K = 0


            ' An open data reader blocks other commands on the same connection, so the shared
            ' reader is closed first.
            If MainForm.RSS.IsClosed = False Then
                MainForm.RSS.Close()
            End If
            ' State is a ConnectionState value whose Closed member is 0, so any other state counts
            ' as True and the connection is closed before it is reused.
            If MainForm.StrSql.Connection.State Then MainForm.StrSql.Connection.Close()
            ' Creates a command on the transaction connection and runs its query once the
            ' connection is open; the result is never read.
            MainForm.StrSqlT = New SqlCommand("select * from CardTrans", conset.TranCon)
            If MainForm.StrSqlT.Connection.State Then MainForm.StrSqlT.Connection.Close()
            MainForm.StrSqlT.Connection.Open()
            MainForm.StrSqlT.ExecuteNonQuery()
            ' Every write below goes through StrSqlT bound to this transaction; K becomes 1 just
            ' after it begins.
            TRANS = conset.TranCon.BeginTransaction
            K = 1

            ' BControl is read through MainCon and qualified with the TRANDB database name, so
            ' this read runs outside TRANS.
            MainForm.StrSql = New SqlCommand("Select * from " & conset.TRANDB & ".Dbo.BControl", conset.MainCon)
            If MainForm.StrSql.Connection.State Then MainForm.StrSql.Connection.Close()
            MainForm.StrSql.Connection.Open()
            MainForm.StrSql.ExecuteNonQuery()
            MainForm.RSS = MainForm.StrSql.ExecuteReader
            ' Defaults used when BControl has no row or a column is null: payment 1, reference 1
            ' and an empty year control.
            Dim RecPayNo As Long
            RecPayNo = 1
            Dim jobNo As Double
            jobNo = 1
            Dim YearCon As String
            YearCon = ""
            If MainForm.RSS.Read Then
                If Not MainForm.RSS!PaymentNo Is DBNull.Value Then
                    ' Next payment number: a stored 41 becomes 42. The same value is written as
                    ' RecIssNo on every Collection and VehicleExpenses row of this voucher.
                    RecPayNo = MainForm.RSS!PaymentNo + 1
                End If
                If Not MainForm.RSS!RefNo Is DBNull.Value Then
                    jobNo = MainForm.RSS!RefNo + 1
                End If
                ' A null or empty YearControl becomes an empty string, which is later written
                ' between quotes.
                YearCon = IIf(MainForm.RSS!YearControl & "" = "", "", MainForm.RSS!YearControl)
            End If
            If MainForm.RSS.IsClosed = False Then
                MainForm.RSS.Close()
            End If
            ' A fresh command on TranCon is bound to TRANS and reused for every statement below,
            ' so they all commit or roll back together.
            MainForm.StrSqlT = New SqlCommand("select * from CardTrans", conset.TranCon)
            MainForm.StrSqlT.Transaction = TRANS

            ' Writes the new numbers back to Bcontrol inside the transaction, so a rollback also
            ' undoes the numbering.
            MainForm.StrSqlT.CommandText = "Update Bcontrol set PaymentNo=" & RecPayNo & ",RefNo=" & jobNo
            MainForm.StrSqlT.ExecuteNonQuery()
            With Msf
                ' Each row produces three inserts and one update, all with the same RefNo and
                ' RecIssNo.
                For M = 1 To .Rows.Count - 1
                    ' Parameters are cleared and added again for each row so each statement sees
                    ' this row's values. Type, part and EAN go in twice: upper-cased for the
                    ' insert and unchanged for the key match in the update.
                    MainForm.StrSqlT.Parameters.Clear()
                    MainForm.StrSqlT.Parameters.AddWithValue("@BillNo", Trim(TxtBillNo.Text))
                    MainForm.StrSqlT.Parameters.AddWithValue("@Remarks", Trim(.Item(M, 15) & ""))
                    MainForm.StrSqlT.Parameters.AddWithValue("@RemarksUp", UCase(Trim(.Item(M, 15) & "")))
                    MainForm.StrSqlT.Parameters.AddWithValue("@CashCounter", Trim(Mid(CboCashCounter.Text, InStr(Trim(CboCashCounter.Text), "`") + 1) & ""))
                    ' Bound as the raw text of column 19; it is used only when column 18 reads
                    ' DATE.
                    MainForm.StrSqlT.Parameters.AddWithValue("@NextFixDate", Trim(.Item(M, 19) & ""))
                    MainForm.StrSqlT.Parameters.AddWithValue("@MainTainType", UCase(Trim(.Item(M, 10) & "")))
                    MainForm.StrSqlT.Parameters.AddWithValue("@PartsName", UCase(Trim(.Item(M, 9) & "")))
                    MainForm.StrSqlT.Parameters.AddWithValue("@EanCode", UCase(Trim(.Item(M, 11) & "")))
                    MainForm.StrSqlT.Parameters.AddWithValue("@MainTainTypeKey", Trim(.Item(M, 10) & ""))
                    MainForm.StrSqlT.Parameters.AddWithValue("@PartsNameKey", Trim(.Item(M, 9) & ""))
                    MainForm.StrSqlT.Parameters.AddWithValue("@EanCodeKey", Trim(.Item(M, 11) & ""))
                    MainForm.StrSqlT.Parameters.AddWithValue("@ChqNo", Trim(TxtChqNo.Text))
                    MainForm.StrSqlT.Parameters.AddWithValue("@FullTank", UCase(Trim(.Item(M, 14) & "")))
                    MainForm.StrSqlT.Parameters.AddWithValue("@TranNo", Trim(CboTranNo.Text))
                    MainForm.StrSqlT.Parameters.AddWithValue("@DOP", UCase(Trim(.Item(M, 5) & "")))

                    ' First Collection row: the issue side ('I', flag 'EXP'), with the row's
                    ' account from column 4 as CusCode and the party as TCusCode. StrColumn and
                    ' StrInsert grow in step, so each column name needs its value at the same
                    ' position.
                    StrColumn = "CusCode,"
                    StrInsert = Val(Trim(.Item(M, 4) & ""))
                    StrColumn = StrColumn & "RDate,"
                    StrInsert = StrInsert & ",'" & Format(DtpTranDate.Value, "dd/MMM/yyyy") & "',"
                    StrColumn = StrColumn & "BillDate,"
                    StrInsert = StrInsert & "'" & Format(DtpBillDate.Value, "dd/MMM/yyyy") & "',"
                    StrColumn = StrColumn & "BillNo,"
                    StrInsert = StrInsert & "@BillNo,"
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
                    ' Amount from column 8 is formatted with two decimals; text that does not
                    ' start with a number gives 0.00.
                    StrInsert = StrInsert & Format(Val(.Item(M, 8) & ""), "0.00") & ","
                    StrColumn = StrColumn & "Remarks,"
                    StrInsert = StrInsert & "@Remarks,"
                    StrColumn = StrColumn & "TCusCode,"
                    StrInsert = StrInsert & Val(CollCode) & ","
                    StrColumn = StrColumn & "RefNo,"
                    StrInsert = StrInsert & jobNo & ","
                    StrColumn = StrColumn & "RecIssNo,"
                    StrInsert = StrInsert & RecPayNo & ","
                    StrColumn = StrColumn & "YearControl,"
                    StrInsert = StrInsert & "'" & YearCon & "',"
                    StrColumn = StrColumn & "Node_Id,"
                    StrInsert = StrInsert & "'" & conset.Node_Id & "',"
                    StrColumn = StrColumn & "CashCounterCode,"
                    StrInsert = StrInsert & "@CashCounter,"
                    StrColumn = StrColumn & "Branch,"
                    ' Branch code is the number after the backtick in the branch combo, parsed the
                    ' same way as the party code.
                    StrInsert = StrInsert & Val(Trim(Mid(CboBranch.Text, InStr(Trim(CboBranch.Text), "`") + 1) & "")) & ","

                    StrColumn = StrColumn & "updated,"
                    ' updated is today's date as text in dd/MMM/yyyy, the same literal format used
                    ' for RDate and BillDate.
                    StrInsert = StrInsert & "'" & Now.ToString("dd/MMM/yyyy") & "',"
                    StrColumn = StrColumn & "upstaff,"
                    ' upstaff is the numeric user code taken from the main screen label, or 0 if
                    ' the label does not start with a number.
                    StrInsert = StrInsert & Val(Trim(frmSKSUNMAIN.lblusercode.Text)) & ","
                    StrColumn = StrColumn & "uptime,"
                    ' The time parts are not zero-padded, so 9:05:07 is written as 9:5:7.
                    StrInsert = StrInsert & "'" & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "',"
                    StrColumn = StrColumn & "edi,"
                    StrInsert = StrInsert & "'N',"
                    StrColumn = StrColumn & "de,"
                    StrInsert = StrInsert & "'N',"

                    StrColumn = StrColumn & "ProjectCode,"
                    StrInsert = StrInsert & "26,"
                    StrColumn = StrColumn & "RecIss,"
                    StrInsert = StrInsert & "'I',"
                    StrColumn = StrColumn & "EntryPoint,"
                    StrInsert = StrInsert & "'DieselOilExpenses',"
                    StrColumn = StrColumn & "flag"
                    StrInsert = StrInsert & "'EXP'"
                    MainForm.StrSqlT.CommandText = "insert into Collection(" & StrColumn & ") values (" & StrInsert & ")"
                    MainForm.StrSqlT.ExecuteNonQuery()

                    ' The second Collection row mirrors the first: the party becomes CusCode, the
                    ' row's account becomes TCusCode, and the row is recorded as a receipt ('R').
                    StrColumn = "CusCode,"
                    StrInsert = Val(CollCode)

                    StrColumn = StrColumn & "RDate,"
                    StrInsert = StrInsert & ",'" & Format(DtpTranDate.Value, "dd/MMM/yyyy") & "',"
                    StrColumn = StrColumn & "BillDate,"
                    StrInsert = StrInsert & "'" & Format(DtpBillDate.Value, "dd/MMM/yyyy") & "',"
                    StrColumn = StrColumn & "BillNo,"
                    StrInsert = StrInsert & "@BillNo,"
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
                    StrInsert = StrInsert & Format(Val(.Item(M, 8) & ""), "0.00") & ","
                    StrColumn = StrColumn & "Remarks,"
                    StrInsert = StrInsert & "@Remarks,"
                    StrColumn = StrColumn & "flag,"
                    If Val(CollCode) = Val(TCusCode) Then
                        StrInsert = StrInsert & "'C',"
                    Else
                        StrInsert = StrInsert & "'CR',"
                    End If
                    StrColumn = StrColumn & "TCusCode,"
                    StrInsert = StrInsert & Val(.Item(M, 4) & "") & ","
                    StrColumn = StrColumn & "RefNo,"
                    StrInsert = StrInsert & jobNo & ","

                    StrColumn = StrColumn & "RecIssNo,"
                    StrInsert = StrInsert & RecPayNo & ","

                    StrColumn = StrColumn & "YearControl,"
                    StrInsert = StrInsert & "'" & YearCon & "',"
                    StrColumn = StrColumn & "Node_Id,"
                    StrInsert = StrInsert & "'" & conset.Node_Id & "',"
                    StrColumn = StrColumn & "CashCounterCode,"
                    StrInsert = StrInsert & "@CashCounter,"
                    StrColumn = StrColumn & "Branch,"
                    StrInsert = StrInsert & Val(Trim(Mid(CboBranch.Text, InStr(Trim(CboBranch.Text), "`") + 1) & "")) & ","

                    StrColumn = StrColumn & "updated,"
                    StrInsert = StrInsert & "'" & Now.ToString("dd/MMM/yyyy") & "',"
                    StrColumn = StrColumn & "upstaff,"
                    StrInsert = StrInsert & Val(Trim(frmSKSUNMAIN.lblusercode.Text)) & ","
                    StrColumn = StrColumn & "uptime,"
                    StrInsert = StrInsert & "'" & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "',"
                    StrColumn = StrColumn & "edi,"
                    StrInsert = StrInsert & "'N',"
                    StrColumn = StrColumn & "de,"
                    StrInsert = StrInsert & "'N',"

                    StrColumn = StrColumn & "ProjectCode,"
                    StrInsert = StrInsert & "26,"

                    StrColumn = StrColumn & "EntryPoint,"
                    StrInsert = StrInsert & "'DieselOilExpenses',"

                    StrColumn = StrColumn & "RecIss"
                    StrInsert = StrInsert & "'R'"

                    MainForm.StrSqlT.CommandText = "insert into Collection(" & StrColumn & ") values (" & StrInsert & ")"
                    MainForm.StrSqlT.ExecuteNonQuery()
                    ' VehicleExpenses row: driver, accounts, maintenance code from column 17, and
                    ' current and next fix values from columns 12 and 13, together with the row's
                    ' rate, litres and amount.
                    StrColumn = "DriverCode,"
                    StrInsert = Val(Trim(Mid(CboDriver.Text, InStr(Trim(CboDriver.Text), "`") + 1))) & ","
                    StrColumn = StrColumn & "CusCode,"
                    StrInsert = StrInsert & Val(.Item(M, 4) & "") & ","

                    StrColumn = StrColumn & "TCusCode,"
                    StrInsert = StrInsert & Val(Trim(Mid(CmbParty1.Text, InStr(Trim(CmbParty1.Text), "`") + 1))) & ","
                    StrColumn = StrColumn & "CollCode,"
                    StrInsert = StrInsert & Val(CollCode) & ","
                    StrColumn = StrColumn & "MaintainCode,"
                    StrInsert = StrInsert & Val(.Item(M, 17) & "") & ","
                    StrColumn = StrColumn & "CurrFix,"
                    StrInsert = StrInsert & Val(.Item(M, 12) & "") & ","
                    StrColumn = StrColumn & "NextFix,"
                    StrInsert = StrInsert & Val(.Item(M, 13) & "") & ","
                    ' Column 18 chooses which measure is stored. DATE writes the transaction date
                    ' and the next fix date from column 19, KILO METER writes column 12 as
                    ' RunningKM, HOURS writes it as RunningHrs, and any other value adds none of
                    ' these columns.
                    If UCase(Trim(.Item(M, 18) & "")) = "DATE" Then
                        StrColumn = StrColumn & "CurrFixDate,"
                        StrInsert = StrInsert & "'" & Format(DtpTranDate.Value, "dd/MMM/yyyy") & "',"
                        StrColumn = StrColumn & "NextFixDate,"
                        StrInsert = StrInsert & "@NextFixDate,"
                    ElseIf UCase(Trim(.Item(M, 18) & "")) = "KILO METER" Then
                        StrColumn = StrColumn & "RunningKM,"
                        StrInsert = StrInsert & Val(.Item(M, 12) & "") & ","
                    ElseIf UCase(Trim(.Item(M, 18) & "")) = "HOURS" Then
                        StrColumn = StrColumn & "RunningHrs,"
                        StrInsert = StrInsert & Val(.Item(M, 12) & "") & ","
                    End If
                    StrColumn = StrColumn & "MainTainType,"
                    StrInsert = StrInsert & "@MainTainType,"
                    StrColumn = StrColumn & "PartsName,"
                    StrInsert = StrInsert & "@PartsName,"
                    StrColumn = StrColumn & "EanCode,"
                    StrInsert = StrInsert & "@EanCode,"
                    StrColumn = StrColumn & "RDate,"
                    StrInsert = StrInsert & "'" & Format(DtpTranDate.Value, "dd/MMM/yyyy") & "',"
                    StrColumn = StrColumn & "BillDate,"
                    StrInsert = StrInsert & "'" & Format(DtpBillDate.Value, "dd/MMM/yyyy") & "',"
                    StrColumn = StrColumn & "BillNo,"
                    StrInsert = StrInsert & "@BillNo,"
                    StrColumn = StrColumn & "SubCode,"
                    StrInsert = StrInsert & Val(Trim(.Item(M, 2) & "")) & ","
                    StrColumn = StrColumn & "MeterialCode,"
                    StrInsert = StrInsert & Val(Trim(.Item(M, 20) & "")) & ","
                    StrColumn = StrColumn & "Amount,"
                    StrInsert = StrInsert & Format(Val(.Item(M, 8) & ""), "0.00") & ","
                    StrColumn = StrColumn & "RefNo,"
                    StrInsert = StrInsert & jobNo & ","
                    StrColumn = StrColumn & "RecIssNo,"
                    StrInsert = StrInsert & Val(RecPayNo) & ","
                    StrColumn = StrColumn & "YearControl,"
                    StrInsert = StrInsert & "'" & YearCon & "',"
                    StrColumn = StrColumn & "Remarks,"
                    StrInsert = StrInsert & "@RemarksUp,"
                    ' Cheque number and cheque date are added only when a cheque number was typed,
                    ' so both columns stay unset otherwise.
                    If Trim(TxtChqNo.Text) <> "" Then
                        StrColumn = StrColumn & "ChqNo,"
                        StrInsert = StrInsert & "@ChqNo,"
                    End If
                    If Trim(TxtChqNo.Text) <> "" Then
                        StrColumn = StrColumn & "ChqDate,"
                        StrInsert = StrInsert & "'" & Format(DtpChqdate.Value, "dd/MMM/yyyy") & "',"
                    End If
                    StrColumn = StrColumn & "Node_Id,"
                    StrInsert = StrInsert & "'" & conset.Node_Id & "',"
                    StrColumn = StrColumn & "CashCounterCode,"
                    StrInsert = StrInsert & "@CashCounter,"
                    StrColumn = StrColumn & "Branch,"
                    StrInsert = StrInsert & Val(Trim(Mid(CboBranch.Text, InStr(Trim(CboBranch.Text), "`") + 1) & "")) & ","

                    StrColumn = StrColumn & "ProjectCode,"
                    StrInsert = StrInsert & "26,"

                    StrColumn = StrColumn & "updated,"
                    StrInsert = StrInsert & "'" & Now.ToString("dd/MMM/yyyy") & "',"
                    StrColumn = StrColumn & "upstaff,"
                    StrInsert = StrInsert & Val(Trim(frmSKSUNMAIN.lblusercode.Text)) & ","
                    StrColumn = StrColumn & "uptime,"
                    StrInsert = StrInsert & "'" & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "',"
                    StrColumn = StrColumn & "edi,"
                    StrInsert = StrInsert & "'N',"
                    StrColumn = StrColumn & "de,"
                    StrInsert = StrInsert & "'N',"

                    StrColumn = StrColumn & "RecPay,"
                    StrInsert = StrInsert & "'EXP',"

                    StrColumn = StrColumn & "FullTank,"
                    StrInsert = StrInsert & "@FullTank,"
                    StrColumn = StrColumn & "TranNo,"
                    StrInsert = StrInsert & "@TranNo,"
                    StrColumn = StrColumn & "DOP,"
                    StrInsert = StrInsert & "@DOP,"
                    StrColumn = StrColumn & "Rate,"
                    StrInsert = StrInsert & Format(Val(.Item(M, 6) & ""), "0.00") & ","
                    StrColumn = StrColumn & "Ltr,"
                    StrInsert = StrInsert & Format(Val(.Item(M, 7) & ""), "0.00") & ","
                    StrColumn = StrColumn & "Flag,"
                    ' Flag is 'Q' only when the collection mode reads CHEQUE; any other text gives
                    ' 'C'.
                    If UCase(Trim(CboColl.Text)) = "CHEQUE" Then
                        StrInsert = StrInsert & "'Q',"
                    Else
                        StrInsert = StrInsert & "'C',"
                    End If

                    StrColumn = StrColumn & "RecIss"
                    StrInsert = StrInsert & "'I'"
                    MainForm.StrSqlT.CommandText = "insert into VehicleExpenses(" & StrColumn & ") values (" & StrInsert & ")"
                    MainForm.StrSqlT.ExecuteNonQuery()

                    ' Marks existing issue rows as adjusted when their maintenance type, part
                    ' name, EAN code, sub code and maintenance code match this row. Rows already
                    ' deleted (de = 'Y') or already adjusted are skipped, and AdjtDate takes the
                    ' transaction date.
                    StrColumn = "Update VehicleExpenses Set Adjt='Y',"
                    StrColumn = StrColumn & "Transfered='',"
                    StrColumn = StrColumn & "AdjtDate='" & Format(DtpTranDate.Value, "dd/MMM/yyyy") & "',"
                    StrColumn = StrColumn & "Adjttime='" & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "',"
                    StrColumn = StrColumn & "Adjtstaff='" & Val(MainForm.lblUserCode.Text) & "' "

                    StrColumn = StrColumn & " where SubCode=" & Val(Trim(.Item(M, 12) & "")) & " and RecIss='I' and " & _
                    " MainTainType=@MainTainTypeKey and PartsName =@PartsNameKey and " & _
                    "isnull(EanCode,'')=@EanCodeKey and SubCode=" & Val(Trim(.Item(M, 2) & "")) & _
                    " and isnull(de,'')<>'Y' and isnull(Adjt,'')<>'Y' and MaintainCode=" & Val(Trim(.Item(M, 17) & ""))

                    ' Runs once per grid row, after that row's three inserts.
                    MainForm.StrSqlT.CommandText = StrColumn
                    MainForm.StrSqlT.ExecuteNonQuery()
                Next
            End With
' Reached both after an error and after the loop ends normally; a non-empty Err.Description tells
' the two apart.
L1:
            If Trim(Err.Description) <> "" Then
                ' Yes clears the error text, rolls back if a transaction had begun, and resumes at
                ' Ls0 to try the whole save again with freshly read numbers. No only rolls back.
                If MsgBox(Err.Description & "Are You Continue", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
                    Err.Description = ""
                    If K = 1 Then TRANS.Rollback()
                    Resume Ls0
                Else
                    If K = 1 Then TRANS.Rollback()
                End If
            Else
                ' No error occurred, so the BControl update and every row's statements are
                ' committed together.
                TRANS.Commit()
                ' Shows the new payment number, then calls the view and add click handlers
                ' directly, passing conset.SKClick as their event arguments.
                MsgBox("PaymentNo : " & RecPayNo & " Do You Want Print", MsgBoxStyle.YesNo + MsgBoxStyle.Question, "Print Confirmation")
                CmdView_Click(CmdView, conset.SKClick)
                CmdAdd_Click(CmdAdd, conset.SKClick)

            End If
        End If
    End Sub

End Class
