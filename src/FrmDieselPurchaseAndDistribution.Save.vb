' Saves a diesel purchase and its distribution across vehicles as one SQL Server transaction. It
' first checks the date and, for four company codes, that the grid has rows, then asks the user to
' confirm. It then locks and advances the BControl counters and writes Collection, VehicleExpenses
' and InventoryTrans rows marked RecIss 'R' and 'I'. A single SqlCommand is reused for every
' statement, so its three parameters are available to each insert, while all other values are
' concatenated into the SQL text. Every row of one save shares the BillNo, RefNo, RecIssNo and
' YearControl derived from the counters; errors roll back and either retry from the start or
' abandon the save.
Imports System.Data.SqlClient
Partial Public Class FrmDieselPurchaseAndDistribution
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Returns early without touching the database on a future date, on an empty grid for the
    ''' listed company codes, or when the confirmation is not answered Yes; otherwise all writes
    ''' happen inside one transaction.
    ''' </summary>
    Private Sub Save()
        Dim iDat As String
        Dim R As Integer

        ' The date is compared with the server date held on MainForm, not the local clock, so a
        ' record dated one day after that server date is refused and focus returns to the date
        ' picker.
        If DtpDate.Value > MainForm.DtpServerDate.Value Then
            MsgBox("Not Accept Future Date ")
            DtpDate.Focus()
            Exit Sub
        End If
        ' For these four company codes the grid must hold at least one row past row 0, because the
        ' row loop below starts at index 1; a grid with only row 0 gives Rows.Count 1 and is
        ' rejected. Other codes may save with no grid rows.
        If UCase(Trim(compcode)) = "SRR80" Or UCase(Trim(compcode)) = "SRR81" Or UCase(Trim(compcode)) = "SRR82" Or UCase(Trim(compcode)) = "SRRAP" Then
            If MsfReport.Rows.Count <= 1 Then
                MsgBox("Invalid Details Kindly ReTry")
                Exit Sub
            End If
        Else
        End If
        Dim MSubcode As Double
        ' DieselMat is the material code written into SubCode, MeterialCode and EanCode on the
        ' stock rows and used to match earlier rows in the adjustment update at the end of the
        ' loop.
        Dim DieselMat As Integer = 24

        If UCase(Trim(compcode)) = "SRR80" Or UCase(Trim(compcode)) = "SRR81" Or UCase(Trim(compcode)) = "SRR82" Or UCase(Trim(compcode)) = "SRRAP" Then
            DieselMat = 24
        Else
            DieselMat = 24
        End If
        ' EntMode 1 and 2 change only the wording of the prompt; both run the same insert sequence
        ' below.
        If EntMode = 1 Then
            iDat = MsgBox("Do You Want Add Record", MsgBoxStyle.Question + MsgBoxStyle.YesNo, "Lantalor Question?")
        End If
        If EntMode = 2 Then
            iDat = MsgBox("Do You Want Edit Record", MsgBoxStyle.Question + MsgBoxStyle.YesNo, "Lantalor Question?")
        End If


        ' Only a Yes answer to the prompt reaches the database code.
        If iDat = vbYes Then
            Dim trcc As Integer = 0
            Dim I As Integer
            Dim TransactionNo As Long
            Dim SRefNo As Double
            Dim oREader As SqlDataReader
            Dim InBillNo As String = ""
            Dim StaffAlias As String
            ' MSubcode is written as TCusCode on the first Collection row and as CusCode on the
            ' second, mirroring the party code so each row names the other side.
            MSubcode = 336.00001
            StaffAlias = ""
            ' Any runtime error from here on jumps to L1, which rolls back and offers a retry; L1
            ' is also reached by falling through after the grid loop, where an empty
            ' Err.Description means success.
            On Error GoTo L1
' L0 is the retry point: Resume L0 restarts from opening a fresh connection, so counters are read
' again and a retried save may receive different numbers than the failed attempt.
L0:

            I = 0
            ' ConTran is created inside the retry region, so each pass through L0 opens its own
            ' connection; the handler closes it before retrying or leaving.
            Dim ConTran As New SqlConnection(TranStr)
            ConTran.Open()
            Dim DbCmdObj As SqlCommand
            ' The rows of this reader are never read; it is closed at once, since a SqlConnection
            ' without multiple active result sets accepts no other command while a reader is open.
            DbCmdObj = New SqlCommand("Select * from sysobjects", ConTran)
            oREader = DbCmdObj.ExecuteReader()
            If oREader.IsClosed = False Then
                oREader.Close()
            End If
            ' Every later command is enlisted in TRANS, so the counter update and all inserts and
            ' updates commit or roll back together.
            TRANS = ConTran.BeginTransaction
            I = 1
            ' UPDLOCK with HOLDLOCK keeps the BControl rows locked until commit or rollback, so
            ' two saves running at once cannot read the same counter values and write duplicate
            ' numbers.
            DbCmdObj = New SqlCommand("Select * from " & TRANDB & ".Dbo.BControl with (updlock, holdlock)", ConTran, TRANS)
            oREader = DbCmdObj.ExecuteReader()
            ' These defaults of 1 apply when BControl returns no row or a counter column is NULL.
            TransactionNo = 1
            SRefNo = 1
            Dim YearControl As String = ""
            If oREader.Read Then
                ' Next numbers are the stored values plus one: TyreTransNo 41 and RefNo 900 give
                ' TransactionNo 42 and SRefNo 901, which become RecIssNo and RefNo on every row of
                ' this save.
                If Not oREader.Item("TyreTransNo") Is DBNull.Value Then TransactionNo = oREader.Item("TyreTransNo") + 1
                If Not oREader.Item("RefNo") Is DBNull.Value Then SRefNo = oREader.Item("RefNo") + 1
                ' A NULL or empty YearControl becomes an empty string, so it drops out of BillNo
                ' and is stored as ''.
                YearControl = IIf(oREader.Item("YearControl") & "" = "", "", oREader.Item("YearControl"))
            End If
            ' The reader must be closed before DbCmdObj is reused for the update, for the same
            ' one-reader-per-connection reason as above.
            If oREader.IsClosed = False Then oREader.Close()
            ' DbCmdObj is created once and then reused for every remaining statement by changing
            ' only CommandText, so the three parameters added next stay attached and any later
            ' insert or update can reference them.
            DbCmdObj = New SqlCommand("select * from VehicleExpenses whre 1=2", ConTran)
            DbCmdObj.Transaction = TRANS
            DbCmdObj.Parameters.AddWithValue("@InvoiceNo", Trim(TxtBillNo.Text))
            DbCmdObj.Parameters.AddWithValue("@Remarks", Trim(TxtRemarks.Text))
            ' The cash counter code is the combo text after the first backtick: "Main Counter`12"
            ' gives "12". Without a backtick InStr returns 0 and the whole text is used. Party and
            ' branch codes below are taken the same way but passed through Val, so non-numeric
            ' text becomes 0.
            DbCmdObj.Parameters.AddWithValue("@CashCounterCode", Trim(Mid(CboCashCounter.Text, InStr(Trim(CboCashCounter.Text), "`") + 1)))
            ' Writing the incremented counters back inside the locked transaction reserves these
            ' numbers; on rollback the counters keep their old values.
            DbCmdObj.CommandText = "Update Bcontrol set TyreTransNo=" & TransactionNo & ",RefNo=" & SRefNo
            DbCmdObj.ExecuteNonQuery()




            ' StrColumn and StrInsert are built in step: every column name appended needs a value
            ' at the same position, and only the last pair omits the trailing comma. Values go
            ' into the SQL text directly, except the three @ parameters.
            StrColumn = "CusCode,"
            ' Example: party text "Fuel Depot`1045" gives CusCode 1045.
            StrInsert = Val(Trim(Mid(CmbParty.Text, InStr(Trim(CmbParty.Text), "`") + 1)))

            StrColumn = StrColumn & "RDate,"
            StrInsert = StrInsert & ",'" & Format(DtpDate.Value, "dd/MMM/yyyy") & "',"
            StrColumn = StrColumn & "BillDate,"
            StrInsert = StrInsert & "'" & Format(DtpDate.Value, "dd/MMM/yyyy") & "',"
            StrColumn = StrColumn & "BillNo,"
            ' BillNo joins "LI", the transaction number, a hyphen, YearControl and the branch
            ' code; TransactionNo 42, YearControl "A" and branch 3 give 'LI42-A3'. The same string
            ' is rebuilt for every row of this save.
            StrInsert = StrInsert & "'LI" & Val(TransactionNo) & "-" & YearControl & Val(Trim(Mid(CboBranch.Text, InStr(Trim(CboBranch.Text), "`") + 1))) & "',"
            StrColumn = StrColumn & "InvoiceNo,"
            StrInsert = StrInsert & "@InvoiceNo,"
            StrColumn = StrColumn & "Pieces,"
            ' Pieces takes the quantity and the Weight column takes the rate; Amount is TxtAmount
            ' as entered, not recomputed from quantity times rate.
            StrInsert = StrInsert & "" & Val(TxtQty.Text) & ","
            StrColumn = StrColumn & "Weight,"
            StrInsert = StrInsert & "" & Val(TxtRate.Text) & ","
            StrColumn = StrColumn & "LessWeight,"
            StrInsert = StrInsert & "0,"
            StrColumn = StrColumn & "NetWeight,"
            StrInsert = StrInsert & "0,"
            StrColumn = StrColumn & "PureWeight,"
            StrInsert = StrInsert & "0,"
            StrColumn = StrColumn & "Amount,"
            StrInsert = StrInsert & "" & Format(Val(TxtAmount.Text), "0.00") & ","
            StrColumn = StrColumn & "Remarks,"
            StrInsert = StrInsert & "@Remarks,"
            StrColumn = StrColumn & "TCusCode,"
            StrInsert = StrInsert & "" & Val(MSubcode) & ","
            StrColumn = StrColumn & "RefNo,"
            StrInsert = StrInsert & "" & SRefNo & ","
            StrColumn = StrColumn & "RecIssNo,"
            StrInsert = StrInsert & "" & TransactionNo & ","
            StrColumn = StrColumn & "YearControl,"
            StrInsert = StrInsert & "'" & YearControl & "',"
            StrColumn = StrColumn & "Node_Id,"
            StrInsert = StrInsert & "'" & Node_Id & "',"
            StrColumn = StrColumn & "CashCounterCode,"
            StrInsert = StrInsert & "@CashCounterCode,"
            StrColumn = StrColumn & "Branch,"
            StrInsert = StrInsert & "" & Val(Trim(Mid(CboBranch.Text, InStr(Trim(CboBranch.Text), "`") + 1))) & ","
            StrColumn = StrColumn & "updated,"
            ' updated is today's date from the local clock, while RDate and BillDate come from the
            ' date picker.
            StrInsert = StrInsert & "'" & Now.ToString("dd/MMM/yyyy") & "',"
            StrColumn = StrColumn & "upstaff,"
            StrInsert = StrInsert & "" & Val(Trim(frmSKSUNMAIN.lblusercode.Text)) & ","
            StrColumn = StrColumn & "uptime,"
            ' The time is built from unpadded parts, so 9:05:07 is written as 9:5:7.
            StrInsert = StrInsert & "'" & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "',"
            StrColumn = StrColumn & "edi,"
            StrInsert = StrInsert & "'N',"
            StrColumn = StrColumn & "de,"
            StrInsert = StrInsert & "'N',"
            StrColumn = StrColumn & "ProjectCode,"
            StrInsert = StrInsert & "26,"
            StrColumn = StrColumn & "RecIss,"
            StrInsert = StrInsert & "'R',"
            StrColumn = StrColumn & "EntryPoint,"
            StrInsert = StrInsert & "'DieselOilExpenses',"
            ' This first Collection row carries the party as CusCode and MSubcode as TCusCode,
            ' with RecIss 'R' and flag 'CR'.
            StrColumn = StrColumn & "flag"
            StrInsert = StrInsert & "'CR'"
            DbCmdObj.CommandText = "insert into Collection(" & StrColumn & ") values (" & StrInsert & ")"
            DbCmdObj.ExecuteNonQuery()


            ' The second Collection row swaps the two codes and uses RecIss 'I' with flag 'EXP';
            ' all other values match the first row, so both share BillNo, RefNo and RecIssNo.
            StrColumn = "CusCode,"
            StrInsert = Val(MSubcode)

            StrColumn = StrColumn & "RDate,"
            StrInsert = StrInsert & ",'" & Format(DtpDate.Value, "dd/MMM/yyyy") & "',"
            StrColumn = StrColumn & "BillDate,"
            StrInsert = StrInsert & "'" & Format(DtpDate.Value, "dd/MMM/yyyy") & "',"
            StrColumn = StrColumn & "BillNo,"
            StrInsert = StrInsert & "'LI" & Val(TransactionNo) & "-" & YearControl & Val(Trim(Mid(CboBranch.Text, InStr(Trim(CboBranch.Text), "`") + 1))) & "',"
            StrColumn = StrColumn & "InvoiceNo,"
            StrInsert = StrInsert & "@InvoiceNo,"
            StrColumn = StrColumn & "Pieces,"
            StrInsert = StrInsert & "" & Val(TxtQty.Text) & ","
            StrColumn = StrColumn & "Weight,"
            StrInsert = StrInsert & "" & Val(TxtRate.Text) & ","
            StrColumn = StrColumn & "LessWeight,"
            StrInsert = StrInsert & "0,"
            StrColumn = StrColumn & "NetWeight,"
            StrInsert = StrInsert & "0,"
            StrColumn = StrColumn & "PureWeight,"
            StrInsert = StrInsert & "0,"
            StrColumn = StrColumn & "Amount,"
            StrInsert = StrInsert & "" & Format(Val(TxtAmount.Text), "0.00") & ","
            StrColumn = StrColumn & "Remarks,"
            StrInsert = StrInsert & "@Remarks,"
            StrColumn = StrColumn & "TCusCode,"
            StrInsert = StrInsert & "" & Val(Trim(Mid(CmbParty.Text, InStr(Trim(CmbParty.Text), "`") + 1))) & ","
            StrColumn = StrColumn & "RefNo,"
            StrInsert = StrInsert & "" & SRefNo & ","
            StrColumn = StrColumn & "RecIssNo,"
            StrInsert = StrInsert & "" & TransactionNo & ","
            StrColumn = StrColumn & "YearControl,"
            StrInsert = StrInsert & "'" & YearControl & "',"
            StrColumn = StrColumn & "Node_Id,"
            StrInsert = StrInsert & "'" & Node_Id & "',"
            StrColumn = StrColumn & "CashCounterCode,"
            StrInsert = StrInsert & "@CashCounterCode,"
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
            StrInsert = StrInsert & "26,"
            StrColumn = StrColumn & "RecIss,"
            StrInsert = StrInsert & "'I',"
            StrColumn = StrColumn & "EntryPoint,"
            StrInsert = StrInsert & "'DieselOilExpenses',"
            StrColumn = StrColumn & "flag"
            StrInsert = StrInsert & "'EXP'"
            DbCmdObj.CommandText = "insert into Collection(" & StrColumn & ") values (" & StrInsert & ")"
            DbCmdObj.ExecuteNonQuery()

            ' For the four listed company codes no difference rows are written; for all other
            ' codes, a TxtQty that differs from TxtTotalLTR writes one extra VehicleExpenses row
            ' and one InventoryTrans row for the difference.
            If UCase(Trim(compcode)) = "SRR80" Or UCase(Trim(compcode)) = "SRR81" Or UCase(Trim(compcode)) = "SRR82" Or UCase(Trim(compcode)) = "SRRAP" Then

            Else
                ' Example: TxtQty 500, TxtTotalLTR 420 and rate 95.5 give Pieces 80 and Amount
                ' 7640.00 on the VehicleExpenses row and Pieces 80.000 on the InventoryTrans row.
                ' If TxtTotalLTR exceeds TxtQty, both values are negative.
                If Val(TxtQty.Text) <> Val(TxtTotalLTR.Text) Then
                    StrColumn = "DriverCode,"
                    StrInsert = "0,"
                    StrColumn = StrColumn & "CusCode,"
                    StrInsert = StrInsert & "" & Val(Trim(Mid(CmbParty.Text, InStr(Trim(CmbParty.Text), "`") + 1))) & ","
                    StrColumn = StrColumn & "CollCode,"
                    StrInsert = StrInsert & "0,"
                    StrColumn = StrColumn & "MaintainCode,"
                    StrInsert = StrInsert & "0,"
                    StrColumn = StrColumn & "CurrFixHrs,"
                    StrInsert = StrInsert & "0,"
                    StrColumn = StrColumn & "NextFixHrs,"
                    StrInsert = StrInsert & "0,"
                    StrColumn = StrColumn & "RunningHrs,"
                    StrInsert = StrInsert & "0,"
                    StrColumn = StrColumn & "RDate,"
                    StrInsert = StrInsert & "'" & Format(DtpDate.Value, "dd/MMM/yyyy") & "',"
                    StrColumn = StrColumn & "BillDate,"
                    StrInsert = StrInsert & "'" & Format(DtpDate.Value, "dd/MMM/yyyy") & "',"
                    StrColumn = StrColumn & "BillNo,"
                    StrInsert = StrInsert & "'LI" & Val(TransactionNo) & "-" & YearControl & Val(Trim(Mid(CboBranch.Text, InStr(Trim(CboBranch.Text), "`") + 1))) & "',"
                    StrColumn = StrColumn & "SubCode,"
                    StrInsert = StrInsert & "" & Val(DieselMat) & ","
                    StrColumn = StrColumn & "MeterialCode,"
                    StrInsert = StrInsert & "" & Val(DieselMat) & ","
                    StrColumn = StrColumn & "EanCode,"
                    StrInsert = StrInsert & "'',"
                    StrColumn = StrColumn & "Pieces,"
                    StrInsert = StrInsert & "" & Val(Val(TxtQty.Text) - Val(TxtTotalLTR.Text)) & ","
                    StrColumn = StrColumn & "Rate,"
                    StrInsert = StrInsert & "" & Format(Val(TxtRate.Text), "0.00") & ","
                    StrColumn = StrColumn & "Amount,"
                    StrInsert = StrInsert & "" & Format(Val(Val(TxtQty.Text) - Val(TxtTotalLTR.Text)) * Val(TxtRate.Text), "0.00") & ","
                    StrColumn = StrColumn & "RefNo,"
                    StrInsert = StrInsert & "" & SRefNo & ","
                    StrColumn = StrColumn & "RecIssNo,"
                    StrInsert = StrInsert & "" & Val(TransactionNo) & ","
                    StrColumn = StrColumn & "YearControl,"
                    StrInsert = StrInsert & "'" & YearControl & "',"
                    StrColumn = StrColumn & "Remarks,"
                    StrInsert = StrInsert & "@Remarks,"
                    StrColumn = StrColumn & "Node_Id,"
                    StrInsert = StrInsert & "'" & Node_Id & "',"
                    StrColumn = StrColumn & "CashCounterCode,"
                    StrInsert = StrInsert & "@CashCounterCode,"
                    StrColumn = StrColumn & "Branch,"
                    StrInsert = StrInsert & "" & Val(Trim(Mid(CboBranch.Text, InStr(Trim(CboBranch.Text), "`") + 1))) & ","
                    StrColumn = StrColumn & "ProjectCode,"
                    StrInsert = StrInsert & "26,"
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
                    StrColumn = StrColumn & "RecPay,"
                    StrInsert = StrInsert & "'LI',"
                    StrColumn = StrColumn & "FullTank,"
                    StrInsert = StrInsert & "'N',"
                    StrColumn = StrColumn & "Flag,"
                    StrInsert = StrInsert & "'',"
                    StrColumn = StrColumn & "RecIss"
                    StrInsert = StrInsert & "'R'"
                    ' This VehicleExpenses row uses DieselMat for both SubCode and MeterialCode,
                    ' RecIss 'R', and zero driver, collection and maintenance codes.
                    DbCmdObj.CommandText = "insert into VehicleExpenses(" & StrColumn & ") values (" & StrInsert & ")"
                    DbCmdObj.ExecuteNonQuery()

                    StrColumn = "CusCode,"
                    StrInsert = Val(Trim(Mid(CmbParty.Text, InStr(Trim(CmbParty.Text), "`") + 1))) & ","
                    StrColumn = StrColumn & "Procode,"
                    StrInsert = StrInsert & "0,"
                    StrColumn = StrColumn & "TranDate,"
                    StrInsert = StrInsert & "'" & Format(DtpDate.Value, "dd/MMM/yyyy") & "',"
                    StrColumn = StrColumn & "BillDate,"
                    StrInsert = StrInsert & "'" & Format(DtpDate.Value, "dd/MMM/yyyy") & "',"
                    StrColumn = StrColumn & "InvDate,"
                    StrInsert = StrInsert & "'" & Format(DtpDate.Value, "dd/MMM/yyyy") & "',"
                    StrColumn = StrColumn & "BillNo,"
                    StrInsert = StrInsert & "'LI" & Val(TransactionNo) & "-" & YearControl & Val(Trim(Mid(CboBranch.Text, InStr(Trim(CboBranch.Text), "`") + 1))) & "',"
                    StrColumn = StrColumn & "InvoiceNo,"
                    StrInsert = StrInsert & "@InvoiceNo,"
                    StrColumn = StrColumn & "SubCode,"
                    StrInsert = StrInsert & "" & Val(DieselMat) & ","
                    StrColumn = StrColumn & "Pieces,"
                    StrInsert = StrInsert & "" & Format(Val(TxtQty.Text) - Val(TxtTotalLTR.Text), "0.000") & ","
                    StrColumn = StrColumn & "Active,"
                    StrInsert = StrInsert & "'Y',"
                    StrColumn = StrColumn & "EanCode,"
                    StrInsert = StrInsert & "'" & DieselMat & "',"
                    StrColumn = StrColumn & "MRP,"
                    StrInsert = StrInsert & "" & Format(Val(TxtRate.Text), "0.00") & ","
                    StrColumn = StrColumn & "SalRate,"
                    StrInsert = StrInsert & "" & Format(Val(TxtRate.Text), "0.00") & ","
                    StrColumn = StrColumn & "PurRate,"
                    StrInsert = StrInsert & "" & Format(Val(TxtRate.Text), "0.00") & ","
                    StrColumn = StrColumn & "RefNo,"
                    StrInsert = StrInsert & "" & SRefNo & ","
                    StrColumn = StrColumn & "RecIssNo,"
                    StrInsert = StrInsert & "" & TransactionNo & ","
                    StrColumn = StrColumn & "YearControl,"
                    StrInsert = StrInsert & "'" & YearControl & "',"
                    StrColumn = StrColumn & "RecIss,"
                    StrInsert = StrInsert & "'R',"
                    StrColumn = StrColumn & "Remarks,"
                    StrInsert = StrInsert & "'Purchase',"
                    StrColumn = StrColumn & "updated,"
                    StrInsert = StrInsert & "'" & Now.ToString("dd/MMM/yyyy") & "',"
                    StrColumn = StrColumn & "uptime,"
                    StrInsert = StrInsert & "'" & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "',"
                    StrColumn = StrColumn & "upstaff,"
                    StrInsert = StrInsert & "" & Val(Trim(frmSKSUNMAIN.lblusercode.Text)) & ","
                    StrColumn = StrColumn & "Node_Id,"
                    StrInsert = StrInsert & "'" & Node_Id & "',"
                    StrColumn = StrColumn & "BType,"
                    StrInsert = StrInsert & "'PU',"
                    StrColumn = StrColumn & "Branch,"
                    StrInsert = StrInsert & "" & Val(Trim(Mid(CboBranch.Text, InStr(Trim(CboBranch.Text), "`") + 1))) & ","
                    StrColumn = StrColumn & "IssBranch,"
                    StrInsert = StrInsert & "" & Val(Trim(Mid(CboBranch.Text, InStr(Trim(CboBranch.Text), "`") + 1))) & ","
                    StrColumn = StrColumn & "de"
                    StrInsert = StrInsert & "'N'"
                    ' The rate goes into MRP, SalRate and PurRate alike, with BType 'PU' and the
                    ' branch as both Branch and IssBranch.
                    DbCmdObj.CommandText = "insert into InventoryTrans(" & StrColumn & ") values (" & StrInsert & ")"
                    DbCmdObj.ExecuteNonQuery()

                End If

            End If
            ' Each grid row past row 0 produces two VehicleExpenses rows, two InventoryTrans rows
            ' and one update of earlier rows; with Rows.Count of 1 or 0 the body never runs.
            ' Column 1 supplies a SubCode, column 3 the quantity and column 4 an hours reading,
            ' each read as Val of the cell text, so a blank or empty cell gives 0.
            With MsfReport
                For R = 1 To MsfReport.Rows.Count - 1
                StrColumn = "DriverCode,"
                StrInsert = "0,"
                StrColumn = StrColumn & "CusCode,"
                StrInsert = StrInsert & "" & Val(Trim(Mid(CmbParty.Text, InStr(Trim(CmbParty.Text), "`") + 1))) & ","
                StrColumn = StrColumn & "CollCode,"
                StrInsert = StrInsert & "0,"
                StrColumn = StrColumn & "MaintainCode,"
                StrInsert = StrInsert & "0,"
                StrColumn = StrColumn & "CurrFixHrs,"
                ' The column 4 reading fills both CurrFixHrs and RunningHrs.
                StrInsert = StrInsert & "" & Val(.Item(R, 4) & "") & ","
                StrColumn = StrColumn & "NextFixHrs,"
                StrInsert = StrInsert & "0,"
                StrColumn = StrColumn & "RunningHrs,"
                StrInsert = StrInsert & "" & Val(.Item(R, 4) & "") & ","
                StrColumn = StrColumn & "RDate,"
                StrInsert = StrInsert & "'" & Format(DtpDate.Value, "dd/MMM/yyyy") & "',"
                StrColumn = StrColumn & "BillDate,"
                StrInsert = StrInsert & "'" & Format(DtpDate.Value, "dd/MMM/yyyy") & "',"
                StrColumn = StrColumn & "BillNo,"
                StrInsert = StrInsert & "'LI" & Val(TransactionNo) & "-" & YearControl & Val(Trim(Mid(CboBranch.Text, InStr(Trim(CboBranch.Text), "`") + 1))) & "',"
                StrColumn = StrColumn & "SubCode,"
                StrInsert = StrInsert & "" & Val(DieselMat) & ","
                StrColumn = StrColumn & "MeterialCode,"
                StrInsert = StrInsert & "" & Val(DieselMat) & ","
                StrColumn = StrColumn & "EanCode,"
                StrInsert = StrInsert & "'',"
                StrColumn = StrColumn & "Pieces,"
                StrInsert = StrInsert & "" & Val(.Item(R, 3) & "") & ","
                StrColumn = StrColumn & "Rate,"
                StrInsert = StrInsert & "" & Format(Val(TxtRate.Text), "0.00") & ","
                StrColumn = StrColumn & "Amount,"
                ' Amount is the row quantity times the form rate, to two decimals: 35 at 95.5
                ' gives 3342.50.
                StrInsert = StrInsert & "" & Format(Val(.Item(R, 3) & "") * Val(TxtRate.Text), "0.00") & ","
                StrColumn = StrColumn & "RefNo,"
                StrInsert = StrInsert & "" & SRefNo & ","
                StrColumn = StrColumn & "RecIssNo,"
                StrInsert = StrInsert & "" & Val(TransactionNo) & ","
                StrColumn = StrColumn & "YearControl,"
                StrInsert = StrInsert & "'" & YearControl & "',"
                StrColumn = StrColumn & "Remarks,"
                StrInsert = StrInsert & "@Remarks,"
                StrColumn = StrColumn & "Node_Id,"
                StrInsert = StrInsert & "'" & Node_Id & "',"
                StrColumn = StrColumn & "CashCounterCode,"
                StrInsert = StrInsert & "@CashCounterCode,"
                StrColumn = StrColumn & "Branch,"
                StrInsert = StrInsert & "" & Val(Trim(Mid(CboBranch.Text, InStr(Trim(CboBranch.Text), "`") + 1))) & ","
                StrColumn = StrColumn & "ProjectCode,"
                StrInsert = StrInsert & "26,"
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
                StrColumn = StrColumn & "RecPay,"
                StrInsert = StrInsert & "'LI',"
                StrColumn = StrColumn & "FullTank,"
                StrInsert = StrInsert & "'N',"
                StrColumn = StrColumn & "Flag,"
                StrInsert = StrInsert & "'',"
                StrColumn = StrColumn & "RecIss"
                StrInsert = StrInsert & "'R'"
                ' The first row per grid line is the 'R' side, with SubCode set to DieselMat.
                DbCmdObj.CommandText = "insert into VehicleExpenses(" & StrColumn & ") values (" & StrInsert & ")"
                DbCmdObj.ExecuteNonQuery()

                StrColumn = "DriverCode,"
                StrInsert = "0,"
                StrColumn = StrColumn & "CusCode,"
                StrInsert = StrInsert & "" & Val(Trim(Mid(CmbParty.Text, InStr(Trim(CmbParty.Text), "`") + 1))) & ","
                StrColumn = StrColumn & "CollCode,"
                StrInsert = StrInsert & "0,"
                StrColumn = StrColumn & "MaintainCode,"
                StrInsert = StrInsert & "0,"
                StrColumn = StrColumn & "CurrFixHrs,"
                StrInsert = StrInsert & "" & Val(.Item(R, 4) & "") & ","
                StrColumn = StrColumn & "NextFixHrs,"
                StrInsert = StrInsert & "0,"
                StrColumn = StrColumn & "RunningHrs,"
                StrInsert = StrInsert & "" & Val(.Item(R, 4) & "") & ","
                StrColumn = StrColumn & "RDate,"
                StrInsert = StrInsert & "'" & Format(DtpDate.Value, "dd/MMM/yyyy") & "',"
                StrColumn = StrColumn & "BillDate,"
                StrInsert = StrInsert & "'" & Format(DtpDate.Value, "dd/MMM/yyyy") & "',"
                StrColumn = StrColumn & "BillNo,"
                StrInsert = StrInsert & "'LI" & Val(TransactionNo) & "-" & YearControl & Val(Trim(Mid(CboBranch.Text, InStr(Trim(CboBranch.Text), "`") + 1))) & "',"
                StrColumn = StrColumn & "SubCode,"
                ' This 'I' row differs from the 'R' row above in SubCode, taken from grid column
                ' 1, and in RecIss; the update at the end of the loop matches earlier rows on this
                ' SubCode.
                StrInsert = StrInsert & "" & Val(.Item(R, 1) & "") & ","
                StrColumn = StrColumn & "MeterialCode,"
                StrInsert = StrInsert & "" & Val(DieselMat) & ","
                StrColumn = StrColumn & "EanCode,"
                StrInsert = StrInsert & "'',"
                StrColumn = StrColumn & "Pieces,"
                StrInsert = StrInsert & "" & Val(.Item(R, 3) & "") & ","
                StrColumn = StrColumn & "Rate,"
                StrInsert = StrInsert & "" & Format(Val(TxtRate.Text), "0.00") & ","
                StrColumn = StrColumn & "Amount,"
                StrInsert = StrInsert & "" & Format(Val(.Item(R, 3) & "") * Val(TxtRate.Text), "0.00") & ","
                StrColumn = StrColumn & "RefNo,"
                StrInsert = StrInsert & "" & SRefNo & ","
                StrColumn = StrColumn & "RecIssNo,"
                StrInsert = StrInsert & "" & Val(TransactionNo) & ","
                StrColumn = StrColumn & "YearControl,"
                StrInsert = StrInsert & "'" & YearControl & "',"
                StrColumn = StrColumn & "Remarks,"
                StrInsert = StrInsert & "@Remarks,"
                StrColumn = StrColumn & "Node_Id,"
                StrInsert = StrInsert & "'" & Node_Id & "',"
                StrColumn = StrColumn & "CashCounterCode,"
                StrInsert = StrInsert & "@CashCounterCode,"
                StrColumn = StrColumn & "Branch,"
                StrInsert = StrInsert & "" & Val(Trim(Mid(CboBranch.Text, InStr(Trim(CboBranch.Text), "`") + 1))) & ","
                StrColumn = StrColumn & "ProjectCode,"
                StrInsert = StrInsert & "26,"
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
                StrColumn = StrColumn & "RecPay,"
                StrInsert = StrInsert & "'LI',"
                StrColumn = StrColumn & "FullTank,"
                StrInsert = StrInsert & "'N',"
                StrColumn = StrColumn & "Flag,"
                StrInsert = StrInsert & "'',"
                StrColumn = StrColumn & "RecIss"
                StrInsert = StrInsert & "'I'"
                DbCmdObj.CommandText = "insert into VehicleExpenses(" & StrColumn & ") values (" & StrInsert & ")"
                DbCmdObj.ExecuteNonQuery()

                ' Two InventoryTrans rows are written per grid line, 'R' and then 'I', both with
                ' SubCode DieselMat and the grid quantity to three decimals; they differ only in
                ' RecIss.
                StrColumn = "CusCode,"
                StrInsert = Val(Trim(Mid(CmbParty.Text, InStr(Trim(CmbParty.Text), "`") + 1))) & ","
                StrColumn = StrColumn & "Procode,"
                StrInsert = StrInsert & "0,"
                StrColumn = StrColumn & "TranDate,"
                StrInsert = StrInsert & "'" & Format(DtpDate.Value, "dd/MMM/yyyy") & "',"
                StrColumn = StrColumn & "BillDate,"
                StrInsert = StrInsert & "'" & Format(DtpDate.Value, "dd/MMM/yyyy") & "',"
                StrColumn = StrColumn & "InvDate,"
                StrInsert = StrInsert & "'" & Format(DtpDate.Value, "dd/MMM/yyyy") & "',"
                StrColumn = StrColumn & "BillNo,"
                StrInsert = StrInsert & "'LI" & Val(TransactionNo) & "-" & YearControl & Val(Trim(Mid(CboBranch.Text, InStr(Trim(CboBranch.Text), "`") + 1))) & "',"
                StrColumn = StrColumn & "InvoiceNo,"
                StrInsert = StrInsert & "@InvoiceNo,"
                StrColumn = StrColumn & "SubCode,"
                StrInsert = StrInsert & "" & Val(DieselMat) & ","
                StrColumn = StrColumn & "Pieces,"
                StrInsert = StrInsert & "" & Format(Val(.Item(R, 3) & ""), "0.000") & ","
                StrColumn = StrColumn & "Active,"
                StrInsert = StrInsert & "'Y',"
                StrColumn = StrColumn & "EanCode,"
                StrInsert = StrInsert & "'" & DieselMat & "',"
                StrColumn = StrColumn & "MRP,"
                StrInsert = StrInsert & "" & Format(Val(TxtRate.Text), "0.00") & ","
                StrColumn = StrColumn & "SalRate,"
                StrInsert = StrInsert & "" & Format(Val(TxtRate.Text), "0.00") & ","
                StrColumn = StrColumn & "PurRate,"
                StrInsert = StrInsert & "" & Format(Val(TxtRate.Text), "0.00") & ","
                StrColumn = StrColumn & "RefNo,"
                StrInsert = StrInsert & "" & SRefNo & ","
                StrColumn = StrColumn & "RecIssNo,"
                StrInsert = StrInsert & "" & TransactionNo & ","
                StrColumn = StrColumn & "YearControl,"
                StrInsert = StrInsert & "'" & YearControl & "',"
                StrColumn = StrColumn & "RecIss,"
                StrInsert = StrInsert & "'R',"
                StrColumn = StrColumn & "Remarks,"
                StrInsert = StrInsert & "'Purchase',"
                StrColumn = StrColumn & "updated,"
                StrInsert = StrInsert & "'" & Now.ToString("dd/MMM/yyyy") & "',"
                StrColumn = StrColumn & "uptime,"
                StrInsert = StrInsert & "'" & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "',"
                StrColumn = StrColumn & "upstaff,"
                StrInsert = StrInsert & "" & Val(Trim(frmSKSUNMAIN.lblusercode.Text)) & ","
                StrColumn = StrColumn & "Node_Id,"
                StrInsert = StrInsert & "'" & Node_Id & "',"
                StrColumn = StrColumn & "BType,"
                StrInsert = StrInsert & "'PU',"
                StrColumn = StrColumn & "Branch,"
                StrInsert = StrInsert & "" & Val(Trim(Mid(CboBranch.Text, InStr(Trim(CboBranch.Text), "`") + 1))) & ","
                StrColumn = StrColumn & "IssBranch,"
                StrInsert = StrInsert & "" & Val(Trim(Mid(CboBranch.Text, InStr(Trim(CboBranch.Text), "`") + 1))) & ","
                StrColumn = StrColumn & "de"
                StrInsert = StrInsert & "'N'"
                DbCmdObj.CommandText = "insert into InventoryTrans(" & StrColumn & ") values (" & StrInsert & ")"
                DbCmdObj.ExecuteNonQuery()

                StrColumn = "CusCode,"
                StrInsert = Val(Trim(Mid(CmbParty.Text, InStr(Trim(CmbParty.Text), "`") + 1))) & ","
                StrColumn = StrColumn & "Procode,"
                StrInsert = StrInsert & "0,"
                StrColumn = StrColumn & "TranDate,"
                StrInsert = StrInsert & "'" & Format(DtpDate.Value, "dd/MMM/yyyy") & "',"
                StrColumn = StrColumn & "BillDate,"
                StrInsert = StrInsert & "'" & Format(DtpDate.Value, "dd/MMM/yyyy") & "',"
                StrColumn = StrColumn & "InvDate,"
                StrInsert = StrInsert & "'" & Format(DtpDate.Value, "dd/MMM/yyyy") & "',"
                StrColumn = StrColumn & "BillNo,"
                StrInsert = StrInsert & "'LI" & Val(TransactionNo) & "-" & YearControl & Val(Trim(Mid(CboBranch.Text, InStr(Trim(CboBranch.Text), "`") + 1))) & "',"
                StrColumn = StrColumn & "InvoiceNo,"
                StrInsert = StrInsert & "@InvoiceNo,"
                StrColumn = StrColumn & "SubCode,"
                StrInsert = StrInsert & "" & Val(DieselMat) & ","
                StrColumn = StrColumn & "Pieces,"
                StrInsert = StrInsert & "" & Format(Val(.Item(R, 3) & ""), "0.000") & ","
                StrColumn = StrColumn & "Active,"
                StrInsert = StrInsert & "'Y',"
                StrColumn = StrColumn & "EanCode,"
                StrInsert = StrInsert & "'" & DieselMat & "',"
                StrColumn = StrColumn & "MRP,"
                StrInsert = StrInsert & "" & Format(Val(TxtRate.Text), "0.00") & ","
                StrColumn = StrColumn & "SalRate,"
                StrInsert = StrInsert & "" & Format(Val(TxtRate.Text), "0.00") & ","
                StrColumn = StrColumn & "PurRate,"
                StrInsert = StrInsert & "" & Format(Val(TxtRate.Text), "0.00") & ","
                StrColumn = StrColumn & "RefNo,"
                StrInsert = StrInsert & "" & SRefNo & ","
                StrColumn = StrColumn & "RecIssNo,"
                StrInsert = StrInsert & "" & TransactionNo & ","
                StrColumn = StrColumn & "YearControl,"
                StrInsert = StrInsert & "'" & YearControl & "',"
                StrColumn = StrColumn & "RecIss,"
                StrInsert = StrInsert & "'I',"
                StrColumn = StrColumn & "Remarks,"
                StrInsert = StrInsert & "'Purchase',"
                StrColumn = StrColumn & "updated,"
                StrInsert = StrInsert & "'" & Now.ToString("dd/MMM/yyyy") & "',"
                StrColumn = StrColumn & "uptime,"
                StrInsert = StrInsert & "'" & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "',"
                StrColumn = StrColumn & "upstaff,"
                StrInsert = StrInsert & "" & Val(Trim(frmSKSUNMAIN.lblusercode.Text)) & ","
                StrColumn = StrColumn & "Node_Id,"
                StrInsert = StrInsert & "'" & Node_Id & "',"
                StrColumn = StrColumn & "BType,"
                StrInsert = StrInsert & "'PU',"
                StrColumn = StrColumn & "Branch,"
                StrInsert = StrInsert & "" & Val(Trim(Mid(CboBranch.Text, InStr(Trim(CboBranch.Text), "`") + 1))) & ","
                StrColumn = StrColumn & "IssBranch,"
                StrInsert = StrInsert & "" & Val(Trim(Mid(CboBranch.Text, InStr(Trim(CboBranch.Text), "`") + 1))) & ","
                StrColumn = StrColumn & "de"
                StrInsert = StrInsert & "'N'"
                DbCmdObj.CommandText = "insert into InventoryTrans(" & StrColumn & ") values (" & StrInsert & ")"
                DbCmdObj.ExecuteNonQuery()


                ' Marks earlier open 'I' rows for the same grid SubCode and material as adjusted,
                ' stamps them with this save's RefNo, date, time and staff code, and copies this
                ' row's column 4 reading into their NextFixHrs.
                StrColumn = "Update VehicleExpenses Set Adjt='Y',"
                StrColumn = StrColumn & "Transfered='',"
                StrColumn = StrColumn & "AdjtRefNo=" & SRefNo & ","
                StrColumn = StrColumn & "AdjtDate='" & Format(DtpDate.Value, "dd/MMM/yyyy") & "',"
                StrColumn = StrColumn & "Adjttime='" & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "',"
                StrColumn = StrColumn & "Adjtstaff='" & Val(MainForm.lblUserCode.Text) & "',"
                StrColumn = StrColumn & "NextFixHrs=" & Val(.Item(R, 4) & "")
                StrColumn = StrColumn & " where SubCode=" & Val(.Item(R, 1) & "")
                StrColumn = StrColumn & " and RecIss='I' and MeterialCode=" & Val(DieselMat)
                ' RefNo <> SRefNo keeps the 'I' row just inserted for this save from being marked,
                ' and rows already adjusted or with de = 'Y' are left alone. Example: an open row
                ' with RefNo 880 for SubCode 77, saved now under RefNo 901 with reading 12500,
                ' gets Adjt 'Y', AdjtRefNo 901 and NextFixHrs 12500. If two grid rows share a
                ' SubCode, only the first marks the earlier rows.
                StrColumn = StrColumn & " and isnull(de,'')<>'Y' and isnull(Adjt,'')<>'Y' and RefNo<>" & Val(SRefNo)
                DbCmdObj.CommandText = StrColumn
                DbCmdObj.ExecuteNonQuery()

                Next R
            End With

' Reached either from an error or by falling through after the loop; an empty Err.Description is
' taken as success.
L1:
            If Trim(Err.Description) <> "" Then
                ' Yes clears the error text, rolls back if a transaction is open, closes the
                ' connection and restarts at L0 with fresh counters. No rolls back and leaves with
                ' nothing saved and without calling CmdAdd_Click.
                If MsgBox(Err.Description & "Are You Continue", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
                    Err.Description = ""

                    If I = 1 Then
                        TRANS.Rollback()
                    End If

                    If Not ConTran Is Nothing Then ConTran.Close()
                    Resume L0
                Else
                    If I = 1 Then TRANS.Rollback()
                    If Not ConTran Is Nothing Then ConTran.Close()
                    Exit Sub
                End If
            Else
                ' Commit releases the BControl locks and makes the counter update and every
                ' inserted and updated row permanent together.
                TRANS.Commit()
                I = 0
                ConTran.Close()

            End If

            ' CmdAdd_Click runs only after a successful commit; the retry and abandon paths never
            ' reach it.
            CmdAdd_Click(CmdAdd, SKClick)


        End If

    End Sub

End Class
