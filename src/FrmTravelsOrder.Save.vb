' Saves one travels order: it checks the form, reads three account codes from ParamControl and
' asks for confirmation before writing anything. It then opens fresh main and transaction
' connections, takes the next RefNo and TravelsOrderNo from BControl, and inserts the TravelsOrder
' row. A non-zero advance adds two mirrored Collection rows and an OutStanding row, and valid
' mobile numbers queue SMS rows, all on the transaction connection. After commit it writes
' SupTravelsPrint.txt, offers printing and clears the form. Messages go through the shared
' MsgMessage, MsgTitle, MsgShow and MsgReturn values and FrmMsgBox, and SQL is built in the shared
' StrColumn and StrInsert strings.
Imports CrystalDecisions.Shared
Imports CrystalDecisions.CrystalReports.Engine
Imports System.Data.SqlClient
Partial Public Class FrmTravelsOrder
    Inherits System.Windows.Forms.Form
    ''' <summary>
    ''' Every check before the confirmation prompt exits without writing to either database, and
    ''' only the first failing check is reported.
    ''' </summary>
    Private Sub Save()
        ' Dates are compared with the server date held on MainForm, not the local clock.
        If DtpTranDate.Value > MainForm.DtpServerDate.Value Then
            MsgBox("Not Accept Future Date ")
            DtpTranDate.Focus()
            Exit Sub
        End If
        If DtpOrderDate.Value > MainForm.DtpServerDate.Value Then
            MsgBox("Not Accept Future Date ")
            DtpOrderDate.Focus()
            Exit Sub
        End If
        ' Codes sit after a backtick in the combo text, so "CITY`12" gives InStr 5 and Mid from
        ' position 6, which is 12. Without a backtick InStr is 0, Mid returns the whole text, and
        ' a name like "CITY" has a Val of 0, so it is rejected.
        If Val(Trim(Mid(CboBranch.Text, InStr(Trim(CboBranch.Text), "`") + 1))) = 0 Then
            MsgBox("Invalid Branch")
            Exit Sub
        End If
        If Val(Mid(CboScheme.Text, InStr(Trim(CboScheme.Text), "`") + 1)) = 0 Then
            MsgBox("Invalid Scheme")
            Exit Sub
        End If
        If Trim(CboStartPlace.Text) = "" Then
            MsgBox("Invalid Start Place")
            Exit Sub
        End If
        If Trim(CboEndPlace.Text) = "" Then
            MsgBox("Invalid End Place")
            Exit Sub
        End If
        If Val(RateCode) = 0 Then
            MsgBox("Invalid Rate Master Selection")
            Exit Sub
        End If
        ' This check makes sure the driver text has a backtick, which the customer SMS later needs
        ' when it cuts the driver name with InStr minus 1.
        If InStr(Trim(CboDriver.Text), "`") <= 0 Then
            MsgBox("Invalid Driver")
            Exit Sub
        End If
        Dim TCUSCODE As Double, CASHCOD As Double, CREDITCOD As Double
        Dim Mobile As String = ""
        ' The driver code after the backtick looks up the Operator row, and its Cell value becomes
        ' Mobile. Mobile stays empty when no row matches, which turns off the driver SMS and
        ' leaves the driver number out of the customer SMS.
        Dim S1Read As SqlDataReader = SKDATA("Select * from Operator where Oper_Code=" & Val(Mid(CboDriver.Text, InStr(Trim(CboDriver.Text), "`") + 1)) & "", MainCon)
        If S1Read.Read Then
            Mobile = Trim("" & S1Read.Item("Cell"))
        End If
        ' A total of zero, or a total that is not numeric, stops the save.
        If Val(TxtTotal.Text) = 0 Then
            MsgMessage = "Invalid Amount"
            MsgTitle = "S.Solsatro"
            MsgShow = "1"
            FrmMsgBox.ShowDialog()
            Exit Sub
        End If

        Dim STR As String = ""
        ' Each of the three ParamControl codes must be numeric and non-zero, or the save stops
        ' before the prompt. TCUSCODE and CASHCOD become the CusCode values of the two advance
        ' Collection rows.
        STR = SKPARAMCONTROL("TRAVELSORDERCODE", "ParamLong")
        If Val(STR) = 0 Then
            MsgMessage = "Please Set TRAVELSORDERCODE in ParamControl"
            MsgTitle = "S.Solsatro"
            MsgShow = "1"
            FrmMsgBox.ShowDialog()
            Exit Sub
        Else
            TCUSCODE = Val(STR)
        End If
        STR = "" : STR = SKPARAMCONTROL("CASHCODE", "ParamLong")
        If Val(STR) = 0 Then
            MsgMessage = "Please Set CASHCODE in ParamControl"
            MsgTitle = "S.Solsatro"
            MsgShow = "1"
            FrmMsgBox.ShowDialog()
            Exit Sub
        Else
            CASHCOD = Val(STR)
        End If
        STR = "" : STR = SKPARAMCONTROL("CREDITCODE", "ParamLong")
        If Val(STR) = 0 Then
            MsgMessage = "Please Set CREDITCODE in ParamControl"
            MsgTitle = "S.Solsatro"
            MsgShow = "1"
            FrmMsgBox.ShowDialog()
            Exit Sub
        Else
            CREDITCOD = Val(STR)
        End If
        STR = ""
        Dim Partycode As Double = 0
        ' A party of 0 is not rejected here; the check happens inside the transaction, so the
        ' counter update made there is rolled back.
        Partycode = Val(Trim(Mid(CmbParty.Text, InStr(Trim(CmbParty.Text), "`") + 1)))
        SKMsgBox("Do You Want Save?", "", "1", "2", "No", "S.Solsatro")
        FrmMsgBox.ShowDialog()
        ' Any answer other than "Yes" skips the whole block and falls through to the "No Record
        ' Save" message at the end.
        If MsgReturn = "Yes" Then
            ' REFNO and BOOKNO start at 1, so an empty BControl table or NULL counters give 1.
            ' Otherwise they are the stored value plus 1; for example, a stored RefNo of 41 gives
            ' 42.
            CmdSave.Enabled = False : Dim REFNO As Double = 1, I As Integer, BOOKNO As Long = 1, YCOD As String = ""
            Dim Y1Read As SqlDataReader = SKDATA("Select * from BControl", TranCon)
            If Y1Read.Read Then
                If Not Y1Read.Item("RefNo") Is DBNull.Value Then REFNO = Y1Read.Item("RefNo") + 1
                If Not Y1Read.Item("TravelsOrderNo") Is DBNull.Value Then BOOKNO = Y1Read.Item("TravelsOrderNo") + 1
                ' YCOD is read only from this first unlocked read and is used in every order and
                ' bill number below. It becomes an empty string when YearControl is NULL or blank.
                YCOD = IIf(Y1Read.Item("YearControl") & "" = "", "", Y1Read.Item("YearControl"))
            End If : If Y1Read.IsClosed = False Then Y1Read.Close()
            ' These two connections are separate from the shared MainCon and TranCon that SKDATA
            ' uses, so the transactions below hold only this save's statements.
            Dim MainCon1 As New SqlConnection(MainStr), StrEy As String
            Dim TranCon1 As New SqlConnection(TranStr)
            MainCon1.Open() : TranCon1.Open()
            ' Each reader is closed at once because a SqlConnection without multiple active result
            ' sets allows one open reader. Otherwise later commands on these connections would
            ' fail. The two commands are kept and reused for the transactional work.
            Dim M1Executor As New SqlCommand("Select * from sysobjects", MainCon1)
            Dim M1Read As SqlDataReader = M1Executor.ExecuteReader
            If M1Read.IsClosed = False Then M1Read.Close()
            Dim T1Executor As New SqlCommand("select * from sysobjects", TranCon1)
            Dim T1Read As SqlDataReader = T1Executor.ExecuteReader
            If T1Read.IsClosed = False Then T1Read.Close()
            Dim MainTrans As SqlTransaction, SerTrans As SqlTransaction
            ' Both transactions must start before the commands are bound to them; a SqlCommand on
            ' a connection with a pending transaction must carry that transaction.
            MainTrans = MainCon1.BeginTransaction() : SerTrans = TranCon1.BeginTransaction() : I = 1
            M1Executor.Transaction = MainTrans : T1Executor.Transaction = SerTrans
            ' From here on, any runtime error jumps to eRR1, which rolls back both transactions.
            On Error GoTo eRR1
            ' The counters are read again once the BControl row is locked inside the transaction,
            ' so two saves at once cannot take the same numbers.
            T1Executor.CommandText = "Update Bcontrol set Lok=Lok" : T1Executor.ExecuteNonQuery()
            T1Executor.CommandText = "Select * from BControl" : Y1Read = T1Executor.ExecuteReader
            If Y1Read.Read Then
                If Not Y1Read.Item("RefNo") Is DBNull.Value Then REFNO = Y1Read.Item("RefNo") + 1
                If Not Y1Read.Item("TravelsOrderNo") Is DBNull.Value Then BOOKNO = Y1Read.Item("TravelsOrderNo") + 1
            End If : Y1Read.Close()
            ' The new counters are written inside SerTrans, so they commit or roll back together
            ' with the order. Stored values 41 and 7 become RefNo 42 and TravelsOrderNo 8.
            T1Executor.CommandText = "Update Bcontrol set RefNo=" & REFNO & ",TravelsOrderNo=" & BOOKNO
            T1Executor.ExecuteNonQuery()

            ' The message is shown first and Err.Description is empty here, so eRR1 rolls back
            ' without showing a second box.
            If Partycode = 0 Then MsgMessage = "Invalid Customer" : MsgTitle = "S.Solsatro" : MsgShow = "1" : FrmMsgBox.ShowDialog() : GoTo eRR1
            ' Column names and values are built in two parallel strings, so each column must be
            ' added with its value at the same position. Numbers and dates are placed directly in
            ' the SQL, and free text goes through @ parameters.
            StrColumn = "CusCode," : StrInsert = Partycode & ","
            StrColumn = StrColumn & "RDate," : StrInsert = StrInsert & "'" & Format(DtpTranDate.Value, "dd/MMM/yyyy") & "',"
            StrColumn = StrColumn & "OrderDate," : StrInsert = StrInsert & "'" & Format(DtpOrderDate.Value, "dd/MMM/yyyy") & "',"
            ' The order number is "OR", the book number, a dash, YCOD, then the branch code;
            ' BOOKNO 8, YCOD "A" and branch 12 give "OR8-A12". The same string is used as BillNo
            ' and OrderNo in the rows below and in both SMS texts.
            StrColumn = StrColumn & "OrderNo," : StrInsert = StrInsert & "'OR" & Val(BOOKNO) & "-" & YCOD & Val(Trim(Mid(CboBranch.Text, InStr(Trim(CboBranch.Text), "`") + 1))) & "',"
            StrColumn = StrColumn & "Procode," : StrInsert = StrInsert & Val(Mid(CboProduct.Text, InStr(Trim(CboProduct.Text), "`") + 1)) & ","
            StrColumn = StrColumn & "Subcode," : StrInsert = StrInsert & Val(Mid(CboSubProduct.Text, InStr(Trim(CboSubProduct.Text), "`") + 1)) & ","
            StrColumn = StrColumn & "Drivercode," : StrInsert = StrInsert & Val(Mid(CboDriver.Text, InStr(Trim(CboDriver.Text), "`") + 1)) & ","
            StrColumn = StrColumn & "DriverMsg1," : StrInsert = StrInsert & "@DriverMsg1,"
            StrColumn = StrColumn & "DriverMsg2," : StrInsert = StrInsert & "@DriverMsg2,"
            StrColumn = StrColumn & "DriverMsg3," : StrInsert = StrInsert & "@DriverMsg3,"
            StrColumn = StrColumn & "StartPlace," : StrInsert = StrInsert & "@StartPlace,"
            StrColumn = StrColumn & "EndPlace," : StrInsert = StrInsert & "@EndPlace,"
            StrColumn = StrColumn & "Startdate," : StrInsert = StrInsert & "'" & Format(DtpStartDate.Value, "dd/MMM/yyyy") & "',"
            StrColumn = StrColumn & "Enddate," : StrInsert = StrInsert & "'" & Format(DtpEndDate.Value, "dd/MMM/yyyy") & "',"
            ' StartTime and EndTime take their time from the same pickers as the dates, in 12-hour
            ' form with AM/PM.
            StrColumn = StrColumn & "StartTime," : StrInsert = StrInsert & "'" & Format(DtpStartDate.Value, "dd/MMM/yyyy hh:mm tt") & "',"
            StrColumn = StrColumn & "EndTime," : StrInsert = StrInsert & "'" & Format(DtpEndDate.Value, "dd/MMM/yyyy hh:mm tt") & "',"
            StrColumn = StrColumn & "RefNo," : StrInsert = StrInsert & REFNO & ","
            StrColumn = StrColumn & "YearControl," : StrInsert = StrInsert & "'" & YCOD & "',"
            StrColumn = StrColumn & "Branch," : StrInsert = StrInsert & Val(Trim(Mid(CboBranch.Text, InStr(Trim(CboBranch.Text), "`") + 1))) & ","
            StrColumn = StrColumn & "Node_Id," : StrInsert = StrInsert & "'" & Node_Id & "',"
            StrColumn = StrColumn & "CashCounterCode," : StrInsert = StrInsert & "@CashCounter,"
            StrColumn = StrColumn & "Passengers," : StrInsert = StrInsert & Val(Trim(TxtPassengers.Text)) & ","
            StrColumn = StrColumn & "OilKM," : StrInsert = StrInsert & Val(Trim(TxtOilKM.Text)) & ","
            StrColumn = StrColumn & "WaitingAmtPerHrs," : StrInsert = StrInsert & Val(Trim(TxtWaitAmtHrs.Text)) & ","
            StrColumn = StrColumn & "DriverBata," : StrInsert = StrInsert & Val(Trim(TxtDriverBata.Text)) & ","
            ' ProjectCode is the fixed literal 9 in this row and in the Collection and OutStanding
            ' rows.
            StrColumn = StrColumn & "ProjectCode," : StrInsert = StrInsert & "9" & ","
            StrColumn = StrColumn & "SchemeCode," : StrInsert = StrInsert & Val(Mid(CboScheme.Text, InStr(Trim(CboScheme.Text), "`") + 1)) & ","
            StrColumn = StrColumn & "KM," : StrInsert = StrInsert & Val(Trim(TxtKM.Text)) & ","
            StrColumn = StrColumn & "RatePerKM," : StrInsert = StrInsert & Val(Trim(TxtRateKM.Text)) & ","
            StrColumn = StrColumn & "Amount," : StrInsert = StrInsert & Val(Trim(TxtAmount.Text)) & ","
            StrColumn = StrColumn & "StartAmt," : StrInsert = StrInsert & Val(Trim(TxtStartAmt.Text)) & ","
            StrColumn = StrColumn & "FreeHours," : StrInsert = StrInsert & Val(Trim(TxtFreeHrs.Text)) & ","
            StrColumn = StrColumn & "ExAmtPerKM," : StrInsert = StrInsert & Val(Trim(TxtExAmtKM.Text)) & ","
            StrColumn = StrColumn & "ExAmtPerHrs," : StrInsert = StrInsert & Val(Trim(TxtExAmtHrs.Text)) & ","
            StrColumn = StrColumn & "Total," : StrInsert = StrInsert & Val(Trim(TxtTotal.Text)) & ","
            StrColumn = StrColumn & "Halt," : StrInsert = StrInsert & Val(Trim(TxtHaltAmt.Text)) & ","
            StrColumn = StrColumn & "RateCode," : StrInsert = StrInsert & Val(RateCode) & ","
            ' Only the first character of the trimmed AC/non-AC selection is stored.
            StrColumn = StrColumn & "AcNonAc," : StrInsert = StrInsert & "'" & Trim(Mid(Trim(CboAcNonAc.Text), 1, 1)) & "',"
            StrColumn = StrColumn & "TotalAmt," : StrInsert = StrInsert & Val(Trim(TxtTotal.Text)) & ","
            StrColumn = StrColumn & "RecIssNo," : StrInsert = StrInsert & Val(BOOKNO) & ","
            ' updated, upstaff and uptime record the save moment and the logged-in user code from
            ' frmSKSUNMAIN, not the transaction date.
            StrColumn = StrColumn & "updated," : StrInsert = StrInsert & "'" & Now.ToString("dd/MMM/yyyy") & "',"
            StrColumn = StrColumn & "upstaff," : StrInsert = StrInsert & Val(Trim(frmSKSUNMAIN.lblusercode.Text)) & ","
            ' Hour, minute and second are not zero-padded, so 9:05:03 is written as 9:5:3.
            StrColumn = StrColumn & "uptime," : StrInsert = StrInsert & "'" & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "',"
            StrColumn = StrColumn & "edi," : StrInsert = StrInsert & "'N',"
            StrColumn = StrColumn & "de" : StrInsert = StrInsert & "'N'"
            ' Parameters added to T1Executor stay on it for every later command in this save. This
            ' is how the Collection and OutStanding inserts can name @CashCounter without adding
            ' it again.
            T1Executor.Parameters.AddWithValue("@DriverMsg1", UCase(Trim(TxtDriverMsg1.Text)))
            T1Executor.Parameters.AddWithValue("@DriverMsg2", UCase(Trim(TxtDriverMsg2.Text)))
            T1Executor.Parameters.AddWithValue("@DriverMsg3", UCase(Trim(TxtDriverMsg3.Text)))
            T1Executor.Parameters.AddWithValue("@StartPlace", UCase(Trim(CboStartPlace.Text)))
            T1Executor.Parameters.AddWithValue("@EndPlace", UCase(Trim(CboEndPlace.Text)))
            ' The cash counter code is passed as trimmed text after the backtick, not converted
            ' with Val.
            T1Executor.Parameters.AddWithValue("@CashCounter", Trim(Mid(CboCashCounter.Text, InStr(Trim(CboCashCounter.Text), "`") + 1)))
            T1Executor.CommandText = "insert into TravelsOrder(" & StrColumn & ") values (" & StrInsert & ")"
            T1Executor.ExecuteNonQuery() : I = 2
            Dim RUP As Double = 0, RDOWN As Double = 0
            T1Executor.CommandText = "Update Bcontrol set RefNo=" & REFNO
            T1Executor.ExecuteNonQuery()
            ' PCUSCODE is parsed the same way as Partycode, so both hold the same party code.
            Dim ADVAMT As Double = Val(TxtAdvance.Text), PCUSCODE As Double = Val(Trim(Mid(CmbParty.Text, InStr(Trim(CmbParty.Text), "`") + 1)))

            ' A negative advance also posts rows; only a zero advance skips the Collection and
            ' OutStanding entries.
            If Val(ADVAMT) <> 0 Then

                ' StrInsert is set to the code alone without a comma, so the next line starts its
                ' value with ",".
                StrColumn = "CusCode," : StrInsert = TCUSCODE
                StrColumn = StrColumn & "RDate," : StrInsert = StrInsert & "," & "'" & Format(DtpTranDate.Value, "dd/MMM/yyyy") & "',"
                StrColumn = StrColumn & "BillDate," : StrInsert = StrInsert & "'" & Format(DtpTranDate.Value, "dd/MMM/yyyy") & "',"
                StrColumn = StrColumn & "BillNo," : StrInsert = StrInsert & "'OR" & Val(BOOKNO) & "-" & YCOD & Val(Trim(Mid(CboBranch.Text, InStr(Trim(CboBranch.Text), "`") + 1))) & "',"
                StrColumn = StrColumn & "OrderNo," : StrInsert = StrInsert & "'OR" & Val(BOOKNO) & "-" & YCOD & Val(Trim(Mid(CboBranch.Text, InStr(Trim(CboBranch.Text), "`") + 1))) & "',"
                StrColumn = StrColumn & "Pieces," : StrInsert = StrInsert & "0" & ","
                StrColumn = StrColumn & "Weight," : StrInsert = StrInsert & "0" & ","
                StrColumn = StrColumn & "LessWeight," : StrInsert = StrInsert & "0" & ","
                StrColumn = StrColumn & "NetWeight," : StrInsert = StrInsert & "0" & ","
                StrColumn = StrColumn & "PureWeight," : StrInsert = StrInsert & "0" & ","
                StrColumn = StrColumn & "Amount," : StrInsert = StrInsert & Format(Val(ADVAMT), "0.00") & ","
                StrColumn = StrColumn & "flag," : StrInsert = StrInsert & "'OR" & "'" & ","
                ' In both Collection rows, TCusCode holds the party code, and CusCode holds the
                ' travels order account or the cash account.
                StrColumn = StrColumn & "TCusCode," : StrInsert = StrInsert & Val(PCUSCODE) & ","
                StrColumn = StrColumn & "RefNo," : StrInsert = StrInsert & REFNO & ","
                StrColumn = StrColumn & "RecIssNo," : StrInsert = StrInsert & BOOKNO & ","
                StrColumn = StrColumn & "YearControl," : StrInsert = StrInsert & "'" & YCOD & "',"
                StrColumn = StrColumn & "Node_Id," : StrInsert = StrInsert & "'" & Node_Id & "',"
                StrColumn = StrColumn & "CashCounterCode," : StrInsert = StrInsert & "@CashCounter,"
                StrColumn = StrColumn & "Branch," : StrInsert = StrInsert & Val(Trim(Mid(CboBranch.Text, InStr(Trim(CboBranch.Text), "`") + 1))) & ","
                StrColumn = StrColumn & "updated," : StrInsert = StrInsert & "'" & Now.ToString("dd/MMM/yyyy") & "',"
                StrColumn = StrColumn & "upstaff," : StrInsert = StrInsert & Val(Trim(frmSKSUNMAIN.lblusercode.Text)) & ","
                StrColumn = StrColumn & "uptime," : StrInsert = StrInsert & "'" & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "',"
                StrColumn = StrColumn & "edi," : StrInsert = StrInsert & "'N',"
                StrColumn = StrColumn & "de," : StrInsert = StrInsert & "'N',"
                StrColumn = StrColumn & "ProjectCode," : StrInsert = StrInsert & "9" & ","
                StrColumn = StrColumn & "EntryPoint," : StrInsert = StrInsert & "'TravelsBooking'" & ","
                StrColumn = StrColumn & "RecIss"
                ' For this row the sign chooses RecIss: an advance of 500 gives 'R' and -500 gives
                ' 'I'. The amount keeps its sign, for example "-500.00".
                If Val(ADVAMT) > 0 Then
                    StrInsert = StrInsert & "'R'"
                Else
                    StrInsert = StrInsert & "'I'"
                End If
                T1Executor.CommandText = "insert into Collection(" & StrColumn & ") values (" & StrInsert & ")"
                T1Executor.ExecuteNonQuery()
                ' The second Collection row repeats the first with CASHCOD, flag 'C' and the
                ' opposite RecIss, so each advance has a matching pair.
                StrColumn = "CusCode," : StrInsert = CASHCOD
                StrColumn = StrColumn & "RDate," : StrInsert = StrInsert & "," & "'" & Format(DtpTranDate.Value, "dd/MMM/yyyy") & "',"
                StrColumn = StrColumn & "BillDate," : StrInsert = StrInsert & "'" & Format(DtpTranDate.Value, "dd/MMM/yyyy") & "',"
                StrColumn = StrColumn & "BillNo," : StrInsert = StrInsert & "'OR" & Val(BOOKNO) & "-" & YCOD & Val(Trim(Mid(CboBranch.Text, InStr(Trim(CboBranch.Text), "`") + 1))) & "',"
                StrColumn = StrColumn & "OrderNo," : StrInsert = StrInsert & "'OR" & Val(BOOKNO) & "-" & YCOD & Val(Trim(Mid(CboBranch.Text, InStr(Trim(CboBranch.Text), "`") + 1))) & "',"
                StrColumn = StrColumn & "Pieces," : StrInsert = StrInsert & "0" & ","
                StrColumn = StrColumn & "Weight," : StrInsert = StrInsert & "0" & ","
                StrColumn = StrColumn & "LessWeight," : StrInsert = StrInsert & "0" & ","
                StrColumn = StrColumn & "NetWeight," : StrInsert = StrInsert & "0" & ","
                StrColumn = StrColumn & "PureWeight," : StrInsert = StrInsert & "0" & ","
                StrColumn = StrColumn & "Amount," : StrInsert = StrInsert & Format(Val(ADVAMT), "0.00") & ","
                StrColumn = StrColumn & "flag," : StrInsert = StrInsert & "'C'" & ","
                StrColumn = StrColumn & "TCusCode," : StrInsert = StrInsert & Val(PCUSCODE) & ","
                StrColumn = StrColumn & "RefNo," : StrInsert = StrInsert & REFNO & ","
                StrColumn = StrColumn & "RecIssNo," : StrInsert = StrInsert & BOOKNO & ","
                StrColumn = StrColumn & "YearControl," : StrInsert = StrInsert & "'" & YCOD & "',"
                StrColumn = StrColumn & "Node_Id," : StrInsert = StrInsert & "'" & Node_Id & "',"
                StrColumn = StrColumn & "CashCounterCode," : StrInsert = StrInsert & "@CashCounter,"
                StrColumn = StrColumn & "Branch," : StrInsert = StrInsert & Val(Trim(Mid(CboBranch.Text, InStr(Trim(CboBranch.Text), "`") + 1))) & ","
                StrColumn = StrColumn & "updated," : StrInsert = StrInsert & "'" & Now.ToString("dd/MMM/yyyy") & "',"
                StrColumn = StrColumn & "upstaff," : StrInsert = StrInsert & Val(Trim(frmSKSUNMAIN.lblusercode.Text)) & ","
                StrColumn = StrColumn & "uptime," : StrInsert = StrInsert & "'" & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "',"
                StrColumn = StrColumn & "edi," : StrInsert = StrInsert & "'N',"
                StrColumn = StrColumn & "de," : StrInsert = StrInsert & "'N',"
                StrColumn = StrColumn & "ProjectCode," : StrInsert = StrInsert & "9" & ","
                StrColumn = StrColumn & "EntryPoint," : StrInsert = StrInsert & "'TravelsBooking'" & ","
                StrColumn = StrColumn & "RecIss"
                ' Reversed against the first row: a positive advance makes this cash row 'I'.
                If Val(ADVAMT) > 0 Then
                    StrInsert = StrInsert & "'I'"
                Else
                    StrInsert = StrInsert & "'R'"
                End If
                T1Executor.CommandText = "insert into Collection(" & StrColumn & ") values (" & StrInsert & ")"
                T1Executor.ExecuteNonQuery()
            End If
            If Val(ADVAMT) <> 0 Then
                ' The OutStanding row is booked to the party, with the travels order account as
                ' AgainstCusCode, and its RecIss follows the first Collection row.
                StrColumn = "CusCode," : StrInsert = Partycode & ","
                StrColumn = StrColumn & "AgainstCusCode," : StrInsert = StrInsert & TCUSCODE & ","
                StrColumn = StrColumn & "RDate," : StrInsert = StrInsert & "'" & Format(DtpTranDate.Value, "dd/MMM/yyyy") & "',"
                StrColumn = StrColumn & "BillDate," : StrInsert = StrInsert & "'" & Format(DtpTranDate.Value, "dd/MMM/yyyy") & "',"
                StrColumn = StrColumn & "BillNo," : StrInsert = StrInsert & "'OR" & Val(BOOKNO) & "-" & YCOD & Val(Trim(Mid(CboBranch.Text, InStr(Trim(CboBranch.Text), "`") + 1))) & "',"
                StrColumn = StrColumn & "OrderNo," : StrInsert = StrInsert & "'OR" & Val(BOOKNO) & "-" & YCOD & Val(Trim(Mid(CboBranch.Text, InStr(Trim(CboBranch.Text), "`") + 1))) & "',"
                StrColumn = StrColumn & "Amount," : StrInsert = StrInsert & Format(Val(ADVAMT), "0.00") & ","
                StrColumn = StrColumn & "RefNo," : StrInsert = StrInsert & REFNO & ","
                StrColumn = StrColumn & "RecIssNo," : StrInsert = StrInsert & Val(BOOKNO) & ","
                StrColumn = StrColumn & "YearControl," : StrInsert = StrInsert & "'" & YCOD & "',"
                StrColumn = StrColumn & "Node_Id," : StrInsert = StrInsert & "'" & Node_Id & "',"
                StrColumn = StrColumn & "CashCounterCode," : StrInsert = StrInsert & "@CashCounter,"
                StrColumn = StrColumn & "Branch," : StrInsert = StrInsert & Val(Trim(Mid(CboBranch.Text, InStr(Trim(CboBranch.Text), "`") + 1))) & ","
                StrColumn = StrColumn & "ProjectCode," : StrInsert = StrInsert & "9" & ","
                StrColumn = StrColumn & "updated," : StrInsert = StrInsert & "'" & Now.ToString("dd/MMM/yyyy") & "',"
                StrColumn = StrColumn & "upstaff," : StrInsert = StrInsert & Val(Trim(frmSKSUNMAIN.lblusercode.Text)) & ","
                StrColumn = StrColumn & "uptime," : StrInsert = StrInsert & "'" & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "',"
                StrColumn = StrColumn & "edi," : StrInsert = StrInsert & "'N',"
                StrColumn = StrColumn & "de," : StrInsert = StrInsert & "'N',"
                StrColumn = StrColumn & "EntryPoint," : StrInsert = StrInsert & "'TravelsBooking'" & ","
                StrColumn = StrColumn & "RecIss"
                If Val(ADVAMT) > 0 Then
                    StrInsert = StrInsert & "'R'"
                Else
                    StrInsert = StrInsert & "'I'"
                End If
                T1Executor.CommandText = "insert into OutStanding(" & StrColumn & ") values (" & StrInsert & ")"
                T1Executor.ExecuteNonQuery()
            End If
            ' An SMS row is queued only when the trimmed number has 10 to 12 characters, so an
            ' empty or short Cell skips the driver message.
            If Len(Trim(Mobile)) >= 10 And Len(Trim(Mobile)) <= 12 Then
                ' The display name is the part before the backtick, with the customer name cut to
                ' 30 characters. If CmbParty has no backtick, Mid gets a length of -1, which raises
                ' an error and sends the save to eRR1; a CboProduct without one is taken whole.
                StrColumn = "Message" : StrEy = "Book No : OR" & Val(BOOKNO) & "-" & YCOD & Val(Trim(Mid(CboBranch.Text, InStr(Trim(CboBranch.Text), "`") + 1))) & " Mr/Mrs." & Trim(Mid(Trim(Mid(CmbParty.Text, 1, InStr(Trim(CmbParty.Text), "`") - 1)), 1, 30)) & " " & CustomerMobile & " " & Format(DtpStartDate.Value, "dd/MMM/yyyy hh:mm tt") & " - " & Format(DtpEndDate.Value, "dd/MMM/yyyy hh:mm tt")
                StrEy = StrEy & " " & Trim(Mid(CboProduct.Text, 1, InStr(Trim(CboProduct.Text) & "`", "`") - 1))
                ' The message goes in as a parameter, and StrEy is then reused as the values list,
                ' starting with the parameter name.
                T1Executor.Parameters.AddWithValue("@DriverSms", StrEy) : StrEy = "@DriverSms"
                StrColumn = StrColumn & "," & "INSERTDATE" : StrEy = StrEy & "," & "'" & Now.ToString("dd/MMM/yyyy") & "'"
                StrColumn = StrColumn & "," & "INSERTTIME" : StrEy = StrEy & "," & "'" & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "'"
                StrColumn = StrColumn & "," & "SEND" : StrEy = StrEy & "," & "'N'"
                StrColumn = StrColumn & "," & "PORTNO" : StrEy = StrEy & "," & "''"
                StrColumn = StrColumn & "," & "Node_Id" : StrEy = StrEy & "," & "'" & Trim(Node_Id) & "'"
                ' CUSCODE gets its value on the next line together with Mobile; for the driver SMS
                ' it holds the driver's Oper_Code.
                StrColumn = StrColumn & "," & "CUSCODE"
                StrColumn = StrColumn & "," & "Mobile" : StrEy = StrEy & "," & "" & Val(Mid(CboDriver.Text, InStr(Trim(CboDriver.Text), "`") + 1)) & "" & "," & "'" & Trim(Mobile) & "'"
                ' The SMS table is named through MAINDB but written on the transaction connection
                ' inside SerTrans, so queued messages commit or roll back with the order. Each row
                ' is stored with SEND 'N'.
                T1Executor.CommandText = "insert into " & MAINDB & ".Dbo.SMSTable(" & StrColumn & ") values (" & StrEy & ")"
                T1Executor.ExecuteNonQuery()
            End If
            ' The customer SMS uses the same 10-to-12-character rule on CustomerMobile.
            If Len(Trim(CustomerMobile)) >= 10 And Len(Trim(CustomerMobile)) <= 12 Then
                StrColumn = "Message" : StrEy = "Thank U for your Booking, No: OR" & Val(BOOKNO) & "-" & YCOD & Val(Trim(Mid(CboBranch.Text, InStr(Trim(CboBranch.Text), "`") + 1))) & " " & Trim(Mid(CboProduct.Text, 1, InStr(Trim(CboProduct.Text) & "`", "`") - 1)) & "-" & Trim(Mid(CboSubProduct.Text, 1, InStr(Trim(CboSubProduct.Text) & "`", "`") - 1)) & " " & Format(DtpStartDate.Value, "dd/MMM/yyyy hh:mm tt") & " - " & Format(DtpEndDate.Value, "dd/MMM/yyyy hh:mm tt")
                ' The driver name is the text before the backtick, cut to 30 characters, followed
                ' by the driver's Cell.
                StrEy = StrEy & " Driver: " & Trim(Mid(Trim(Mid(CboDriver.Text, 1, InStr(Trim(CboDriver.Text), "`") - 1)), 1, 30)) & "-" & Mobile & " By BRIROVEL TRAVELS, Contact : 2000000, 9000000000"
                T1Executor.Parameters.AddWithValue("@CustomerSms", StrEy) : StrEy = "@CustomerSms"
                StrColumn = StrColumn & "," & "INSERTDATE" : StrEy = StrEy & "," & "'" & Now.ToString("dd/MMM/yyyy") & "'"
                StrColumn = StrColumn & "," & "INSERTTIME" : StrEy = StrEy & "," & "'" & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "'"
                StrColumn = StrColumn & "," & "SEND" : StrEy = StrEy & "," & "'N'"
                StrColumn = StrColumn & "," & "PORTNO" : StrEy = StrEy & "," & "''"
                StrColumn = StrColumn & "," & "Node_Id" : StrEy = StrEy & "," & "'" & Trim(Node_Id) & "'"
                StrColumn = StrColumn & "," & "CUSCODE"
                ' CUSCODE holds the party code here, and the customer number is sent as the
                ' @CustomerMobile parameter, not placed directly in the SQL.
                StrColumn = StrColumn & "," & "Mobile" : StrEy = StrEy & "," & "" & Val(Mid(CmbParty.Text, InStr(Trim(CmbParty.Text), "`") + 1)) & "" & "," & "@CustomerMobile"
                T1Executor.Parameters.AddWithValue("@CustomerMobile", Trim(CustomerMobile))
                T1Executor.CommandText = "insert into " & MAINDB & ".Dbo.SMSTable(" & StrColumn & ") values (" & StrEy & ")"
                T1Executor.ExecuteNonQuery()
            End If
            ' Any leftover text in Err.Description sends the save to rollback instead of commit.
            If Trim(Err.Description) = "" Then GoTo AAA Else GoTo eRR1
' SerTrans, which holds every statement of this save, is committed before MainTrans.
AAA:        SerTrans.Commit()
            MainTrans.Commit()
            MainCon1.Close() : TranCon1.Close()
            ' After commit, errors go to eRR2, which cannot undo the saved order; it only closes
            ' the file, reports and resets the form.
            On Error GoTo eRR2
            Partycode = 0

            ' File number 1 is opened for output, which replaces any earlier SupTravelsPrint.txt
            ' in SKCurDir.
            FileOpen(1, SKCurDir & "\SupTravelsPrint.txt", OpenMode.Output, OpenAccess.Write, OpenShare.Default, Len(1))
            ' Labels are padded to 12 characters so every colon lands in column 13: "RefNo" is 5
            ' plus 7 spaces, and "YearControl" is 11 plus 1.
            PrintLine(1, "RefNo" & Space(7) & ":" & Val(REFNO))
            PrintLine(1, "RecIssNo" & Space(4) & ":" & Val(BOOKNO))
            PrintLine(1, "BillType" & Space(4) & ":I")
            PrintLine(1, "YearControl" & Space(1) & ":" & Trim(YCOD))
            PrintLine(1, "BillDate" & Space(4) & ":" & Format(DtpTranDate.Value, "dd/MMM/yyyy"))
            FileClose(1)

            ' MsgReturn is reset to "No" so the earlier "Yes" from the save prompt cannot answer
            ' this question if the dialog leaves it unchanged.
            MsgReturn = "No" : MsgMessage = "Do You Want Print ?" : MsgTitle = "S.Solsatro" : MsgShow = "2" : MsgFocus = "1" : FrmMsgBox.ShowDialog()
            If MsgReturn = "Yes" Then
                RecPrint()
            End If
            ' The form is cleared and a new entry started after every committed save, whether or
            ' not it was printed.
            cls()
            CmdAdd_Click(CmdAdd, SKClick)
            Exit Sub
' Reached only after commit. FileClose(1) runs in case the error happened while the print file was
' open.
eRR2:       FileClose(1)
            If Trim(Err.Description) <> "" Then MsgBox(Err.Description)
            Err.Description = ""
            cls()
            CmdAdd_Click(CmdAdd, SKClick)
            Exit Sub
' Rolls back both transactions, which also undoes the BControl counter update, then shows the
' error text if there is any.
eRR1:       SerTrans.Rollback()
            MainTrans.Rollback()
            MainCon1.Close() : TranCon1.Close()
            If Trim(Err.Description) <> "" Then MsgBox(Err.Description)
            Err.Description = "" : Exit Sub
        End If
        ' Reached only when the confirmation answer is not "Yes", because every path inside the
        ' Yes block ends with Exit Sub.
        SKMsgBox("No Record Save", "", "", "1", "", "S.Solsatro")
        FrmMsgBox.ShowDialog() : Exit Sub
    End Sub
End Class
