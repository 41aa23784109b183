Imports System.Data.SqlClient

Partial Public Class FrmDailyProduction
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Posts one day's production entry as a purchase bill, inside a single transaction on TranCon.
    ''' It first checks the date, quantity, supervisor mapping and the item named by the
    ''' KATTISUBPROCODE parameter. It then takes the next RefNo and branch bill number; in edit mode
    ''' (EntMode 2) it also marks the earlier DPurchase, InventoryTrans and OutStanding rows, found
    ''' by ERefNo, ERecIssNo, EYearControl, ERDate and EBillNo, as deleted. Next it writes one
    ''' DPurchase line per active PurRateMaster row, a summary line, CGST and SGST lines when there
    ''' is tax, InventoryTrans rows for the stock figures, and VehicleExpenses meter rows for
    ''' equipment with a Close reading. Every figure comes from the boxes and grids that
    ''' CmdAdd_Click and the grid and box handlers fill, so TxtResult, TxtIdealHrs and
    ''' TxtDGHourUsage must already be current. Runtime errors go to Rollback, where the user can
    ''' retry from L1 or give up; on success the method commits, writes Print.txt and calls
    ''' CmdAdd_Click.
    ''' </summary>
    Private Sub Save()
        Dim RSSCus As SqlDataAdapter
        Dim CusCode As Double
        Dim CategoryCode As String
        Dim Due1 As Double
        Dim cmdt As SqlCommandBuilder
        Dim MsSql As SqlConnection
        Dim YearControl As String
        ' The limit is the server date held on MainForm, not the local clock, and this check runs
        ' before any database work.
        If Me.DtpTranDate.Value > MainForm.DtpServerDate.Value Then
            MsgBox("Not Accept Future Date ")
            DtpTranDate.Focus()
            Exit Sub
        End If

        ' At least one of the total quantity and the stock-to-machine quantity must make the sum
        ' positive. TxtTotalQty holds whatever was set on the last Enter in TxtStockQty; it is not
        ' recomputed here.
        If Val(TxtTotalQty.Text) + Val(TxtStockToMachine.Text) <= 0 Then
            MsgBox("Invalid Qty")
            Exit Sub
        End If
        ' Code 24 is the same material code the Add screen uses to read opening hours from
        ' VehicleExpenses, so the meter rows written at the end are the ones the next Add finds.
        Dim MeterialCode As Integer = 24
        ' Val reads only the leading number of the parameter text. A list such as 7,9 gives 7, and
        ' a blank value gives 0, which the lookup or the zero check below rejects.
        Dim aCode As Integer = Val(Trim(SKPARAMCONTROL("KATTISUBPROCODE", "ParamText")))
        Dim TaxIncludeAmt As Double = 0

        Dim CategoryCodes As String = ""
        Dim Tax As Double = 0
        Dim CGST As Double = 0
        Dim SGST As Double = 0
        Dim IGST As Double = 0
        Dim Salesman As Double = 0
        Dim CGSTCode As Double = 0
        Dim SGSTCode As Double = 0
        Dim IGSTCode As Double = 0
        CategoryCode = ""
        Tax = 0
        ' Only a non-blank supervisor name is required here. The SalesMan value stored on the rows
        ' comes from the operator mapping below, not from this combo's text.
        If Trim(CboSalesMan.Text) = "" Then
            ' The company code changes only the wording of the message: the four listed codes show
            ' RBM and any other code shows KBM.
            If UCase(Trim(compcode)) = "SRR80" Or UCase(Trim(compcode)) = "SRR81" Or UCase(Trim(compcode)) = "SRR82" Or UCase(Trim(compcode)) = "SRRAP" Then
                MsgBox("Invalid RBM Supervisor")
            Else
                MsgBox("Invalid KBM Supervisor")
            End If
            Exit Sub
        End If
        Dim Rss2 As SqlDataReader
        ' Salesman is the AgentCode of the customer linked to the logged-in operator's Operator
        ' record, skipping operators marked de='Y'. A missing link or a null AgentCode leaves it
        ' at 0.
        Rss2 = SKDATA("Select Top 1 AgentCode from Customer where Cuscode=(Select top 1 CusCode from Operator where isnull(de,'')<>'Y' and Oper_Code=" & UserCode & ")", MainCon)
        If Rss2.Read Then
            Salesman = Val(Rss2("AgentCode") & "")
        End If
        ' The check runs before the transaction begins, so stopping here writes nothing.
        If Val(Salesman) = 0 Then
            If UCase(Trim(compcode)) = "SRR80" Or UCase(Trim(compcode)) = "SRR81" Or UCase(Trim(compcode)) = "SRR82" Or UCase(Trim(compcode)) = "SRRAP" Then
                MsgBox("Invalid RBM Supervisor Kinldy Map AgentCode in Operator/Staff Master")
            Else
                MsgBox("Invalid KBM Supervisor Kinldy Map AgentCode in Operator/Staff Master")
            End If
            Exit Sub
        End If
        ' The boulder item must be active and flagged PurchaseReturn='Y'. Its product's category
        ' becomes CategoryCodes, and that category's PTax becomes the tax percent. A null PTax
        ' reads as 0, and then no tax lines are written later.
        Rss2 = SKDATA("Select SubCode,(Select Top 1 Category from Product where ProCode=S.ProCode) Category,(select top 1 PTax from Category where CategoryCode=(Select Top 1 Category from Product where ProCode=S.ProCode)) TaxPer from SubProduct S where ISNULL(Active,'')<>'N' AND ISNULL(PurchaseReturn,'')='Y' and SubCode=" & Val(aCode), MainCon)
        If Rss2.Read Then
            aCode = Val(Rss2("SubCode") & "")
            CategoryCodes = Trim(Rss2("Category") & "")
            Tax = Val(Rss2("TaxPer") & "")
        Else
            MsgBox("Boulder Code is Invalid Kindly UpDate in Param Control KATTISUBPROCODE")
            Exit Sub
        End If
        ' A row whose SubCode reads back as 0 gets the same message as a missing row.
        If Val(aCode) = 0 Then
            MsgBox("Boulder Code is Invalid Kindly UpDate in Param Control KATTISUBPROCODE")
            Exit Sub
        End If
        ' The category is required because the tax ledger lookup after the rate lines is keyed on
        ' it.
        If Trim(CategoryCodes) = "" Then
            MsgBox("Invalid Category")
            Exit Sub
        End If

        If Val(TxtTotalQty.Text) + Val(TxtStockToMachine.Text) <= 0 Then
            MsgBox("Invalid Qty")
            Exit Sub
        End If
        Dim Details As String
        Dim Tempdue1 As Double
        Dim CreditDays As Double

        Details = ""
        Due1 = 0
        CreditDays = 0
        Details = ""
        ' From here on any runtime error jumps to Rollback. Every exit above leaves the database
        ' untouched because no transaction exists yet.
        On Error GoTo Rollback
' A retry chosen at Rollback resumes here, so the time stamp, counters and transaction are all
' taken again from scratch.
L1:
        ' Every uptime column below is formatted from DtpTime, so refreshing it here gives the
        ' rows the time of this attempt.
        Me.DtpTime.Value = Format(Now, "dd/MMM/yyyy hh:mm:ss tt")
        Dim RefNo As Double
        Dim IgnoreDuplicate As Integer
        ' IgnoreDuplicate becomes 1 only after BeginTransaction succeeds. Both rollback paths test
        ' it so Rollback is called only on a transaction that exists. It is reset on every retry.
        IgnoreDuplicate = 0
        ' Only the query runs: the reader over BControl rows without Lok='Y' is closed straight
        ' away and nothing is read from it.
        MainForm.RSS = SKDATA("Select * from BControl where isnull(Lok,'')<>'Y'", TranCon)
        If Not MainForm.RSS.IsClosed Then MainForm.RSS.Close()
        ' The 1=2 filter matches no rows, so executing it changes nothing. State is tested as a
        ' number, and Closed is 0, so a connection in any other state is closed and reopened
        ' before BeginTransaction.
        MainForm.StrSqlT = New SqlCommand("select * from CardTrans where 1=2", TranCon)
        If MainForm.StrSqlT.Connection.State Then MainForm.StrSqlT.Connection.Close()
        MainForm.StrSqlT.Connection.Open()
        MainForm.StrSqlT.ExecuteNonQuery()
        ' Every statement sent through StrSqlT after this point is attached to TRANS and is
        ' committed or rolled back as a unit.
        TRANS = TranCon.BeginTransaction
        IgnoreDuplicate = 1
        ' The last RefNo and YearControl are read from TRANDB's BControl over MainCon, outside the
        ' transaction. The connection is reopened first, and the select is executed once before
        ' the reader is taken.
        MainForm.StrSql = New SqlCommand("Select * from " & TRANDB & ".Dbo.BControl", MainCon)
        If MainForm.StrSql.Connection.State Then MainForm.StrSql.Connection.Close()
        MainForm.StrSql.Connection.Open()
        MainForm.StrSql.ExecuteNonQuery()
        MainForm.RSS = MainForm.StrSql.ExecuteReader
        Dim RecIssNo As Long = 1
        RefNo = 1
        Dim StrData As String = ""
        ' A missing row or a null RefNo leaves RefNo at 1. Otherwise it is the stored value plus
        ' one, so 41 becomes 42.
        If MainForm.RSS.Read Then
            If Not MainForm.RSS.Item("RefNo") Is DBNull.Value Then
                RefNo = MainForm.RSS.Item("RefNo") + 1
            End If
            ' StrData carries YearControl into every row and into generated bill numbers. A null
            ' value becomes an empty string.
            StrData = IIf(MainForm.RSS("YearControl") & "" = "", "", MainForm.RSS("YearControl"))
        End If
        If Not MainForm.RSS.IsClosed Then MainForm.RSS.Close()
        Dim Rss As SqlDataReader
        ' The branch code is the text after the backtick in CboBranch. For "MAIN`3", InStr gives 5
        ' and Mid from position 6 gives 3. With no backtick, InStr is 0 and the whole text goes to
        ' Val.
        Rss = SKDATA("Select * from " & TRANDB & ".Dbo.BranchBControl where BranchCodes=" & Val(Trim(Mid(CboBranch.Text, InStr(Trim(CboBranch.Text), "`") + 1))) & "", MainCon)
        If Rss.Read Then
            ' In add mode the stored counter plus one is the new bill number (14 gives 15). In
            ' edit mode the stored value is read unchanged, but the edit branch below replaces it
            ' with ERecIssNo anyway.
            If EntMode = 1 Then
                If Not Rss.Item("SuperMarketPurNo") Is DBNull.Value Then
                    RecIssNo = Rss.Item("SuperMarketPurNo") + 1
                End If
            Else
                If Not Rss.Item("SuperMarketPurNo") Is DBNull.Value Then
                    RecIssNo = Rss.Item("SuperMarketPurNo")
                End If
            End If
        End If
        If Not Rss.IsClosed Then Rss.Close()
        MainForm.StrSqlT = New SqlCommand("select * from CardTrans where 1=2", TranCon)
        ' The command is rebuilt so it carries TRANS. The @Shift and @CashCounter parameters are
        ' added once and stay attached while CommandText changes for each statement below. The
        ' cash counter code is the text after the backtick, as with the branch.
        MainForm.StrSqlT.Transaction = TRANS
        MainForm.StrSqlT.Parameters.AddWithValue("@Shift", Trim(CboShift.Text))
        MainForm.StrSqlT.Parameters.AddWithValue("@CashCounter", Trim(Mid(CboCashCounter.Text, InStr(Trim(CboCashCounter.Text), "`") + 1)))
        ' RefNo is written back inside the transaction, so a rollback also undoes the increment.
        ' The statement has no WHERE clause, so every Bcontrol row gets the new RefNo.
        MainForm.StrSqlT.CommandText = "Update Bcontrol set RefNo=" & RefNo
        MainForm.StrSqlT.ExecuteNonQuery()
        If EntMode = 2 Then
            ' An edit reuses the bill number of the entry it replaces, so the rewritten rows keep
            ' that number.
            RecIssNo = ERecIssNo
            ' The counter is assigned its own value, so an edit leaves the branch's number
            ' unchanged.
            MainForm.StrSqlT.CommandText = "Update BranchBControl set SuperMarketPurNo=SuperMarketPurNo" & " " & _
            " where branchcodes=" & Val(Trim(Mid(CboBranch.Text, InStr(Trim(CboBranch.Text), "`") + 1))) & ""
            MainForm.StrSqlT.ExecuteNonQuery()
            ' The earlier DPurchase rows of this entry are marked de='Y', with staff, date and
            ' time, rather than removed, and Transfered is cleared. They are matched on all five
            ' stored keys plus the METERIAL PURCHASE entry point.
            MainForm.StrSqlT.CommandText = "Update Dpurchase set Transfered='',de='Y',DESTAFF=" & Val(UserCode) & ",dedated='" & Now.ToString("dd/MMM/yyyy") & "',DEtime='" & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "' where RecIssNo=" & Val(ERecIssNo) & " and RefNo=" & Val(ERefNo) & " and YearControl =" & Trim(EYearControl) & " and Rdate='" & ERDate & "' and isnull(BillNo,'')='" & Trim(EBillNo) & "' and EntryPoint='METERIAL PURCHASE' "
            MainForm.StrSqlT.ExecuteNonQuery()
            ' Earlier stock rows are matched the same way, but on Trandate instead of Rdate and
            ' with no entry-point filter.
            MainForm.StrSqlT.CommandText = "Update InventoryTrans set Transfered='',de='Y',DESTAFF=" & Val(UserCode) & ",dedated='" & Now.ToString("dd/MMM/yyyy") & "',DEtime='" & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "' where RecIssNo=" & Val(ERecIssNo) & " and RefNo=" & Val(ERefNo) & " and YearControl =" & Trim(EYearControl) & " and Trandate='" & ERDate & "' and isnull(BillNo,'')='" & Trim(EBillNo) & "' "
            MainForm.StrSqlT.ExecuteNonQuery()
            ' OutStanding rows are matched on the keys and the entry point but not on BillNo.
            MainForm.StrSqlT.CommandText = "Update OutStanding set Transfered='',de='Y',DESTAFF=" & Val(UserCode) & ",dedated='" & Now.ToString("dd/MMM/yyyy") & "',DEtime='" & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "' where RecIssNo=" & Val(ERecIssNo) & " and RefNo=" & Val(ERefNo) & " and YearControl =" & Trim(EYearControl) & " and Rdate='" & ERDate & "' and EntryPoint='METERIAL PURCHASE' "
            MainForm.StrSqlT.ExecuteNonQuery()
        Else
            ' In add mode the incremented number is written back to the branch's counter inside
            ' the transaction.
            MainForm.StrSqlT.CommandText = "Update BranchBControl set SuperMarketPurNo=" & RecIssNo & "  where branchcodes=" & Val(Trim(Mid(CboBranch.Text, InStr(Trim(CboBranch.Text), "`") + 1))) & ""
            MainForm.StrSqlT.ExecuteNonQuery()
        End If
        Dim TotalAmt, DisAmt, Amt, TotTaxAmt As Double
        Dim Rate, TaxableAmt, TotTaxableAmt, NTaxable, TotNTaxable As Double
        Dim Dis, WDisc As Double
        Dim Tid As Double
        TotalAmt = 0
        DisAmt = 0
        Amt = 0
        TotTaxAmt = 0
        TotTaxableAmt = 0
        TotNTaxable = 0
        Tempdue1 = 0

        Dim CusName As String = ""
        Dim SalAddress As String = ""
        Dim PurRate As Double
        Dim PurRate1 As Double
        Dim RSSTAX As SqlDataAdapter
        Dim Psql As String
        ' The rate master is read into a DataTable on a separate MainStr connection, and that
        ' connection is closed before the loop, so no reader is open while the inserts run.
        Psql = "select * from PurRateMaster with (nolock) where SubCode=" & Val(aCode) & " and isnull(Active,'')<>'N'"
        MsSql = New SqlConnection
        MsSql.ConnectionString = MainStr
        MsSql.Open()
        cmdt = New SqlCommandBuilder
        RSSTAX = New SqlDataAdapter
        Dim RSTTAX As New DataTable
        RSTTAX = New DataTable
        RSSTAX = New SqlDataAdapter(Psql, MsSql)
        cmdt = New SqlCommandBuilder(RSSTAX)
        RSSTAX.Fill(RSTTAX)
        MsSql.Close()
        Dim IRow As Integer
        Dim SRate As Double = 0
        ' Each active PurRateMaster row for the boulder item adds one DPurchase receipt line
        ' (IntLineSet 1, RecIss 'R') at its own rate and party. SRate sums the rates: rows at 300
        ' and 20 give 320, which later becomes the rate on the summary and stock rows.
        For IRow = 0 To RSTTAX.Rows.Count - 1
            ' Here Rate holds the rate row's CusCode, which becomes the line's CusCode. The rate
            ' itself goes to PurRate.
            Rate = Val(RSTTAX.Rows(IRow)("CusCode") & "")
            PurRate = Val(RSTTAX.Rows(IRow)("Rate") & "")
            SRate = Val(SRate) + Val(PurRate)
            ' Each row restarts StrColumn and StrInsert with a plain assignment, so nothing
            ' carries over from the previous row. Column names and values must be appended in the
            ' same order.
            StrColumn = "CusCode,"
            StrInsert = "" & Rate & ","
            StrColumn += "RDate,"
            StrInsert += "'" & Format(DtpTranDate.Value, "dd/MMM/yyyy") & "',"
            StrColumn += "BillDate,"
            StrInsert += "'" & Format(DtpTranDate.Value, "dd/MMM/yyyy") & "',"
            StrColumn += "InvDate,"
            StrInsert += "'" & Format(DtpTranDate.Value, "dd/MMM/yyyy") & "',"
            StrColumn += "BillNo,"
            If Trim(EBillNo) = "" Then
                ' A new bill number is built inside SQL as PUM + cash counter + RecIssNo + "-" +
                ' YearControl + branch. Cash counter 2, RecIssNo 15, YearControl A and branch 3
                ' give PUM215-A3. An existing EBillNo is reused as it stands.
                StrInsert = StrInsert & "'PUM' + @CashCounter + '" & Val(RecIssNo) & "-" & StrData & "" & Val(Trim(Mid(CboBranch.Text, InStr(Trim(CboBranch.Text), "`") + 1))) & "',"
            Else
                StrInsert = StrInsert & "'" & Trim(EBillNo) & "',"
            End If
            StrColumn += "InvoiceNo,"
            StrInsert = StrInsert & "'" & Trim(RecIssNo) & "',"
            StrColumn += "ProCode,"
            StrInsert += "0,"
            StrColumn += "SubCode,"
            StrInsert += "" & aCode & ","
            StrColumn += "TaxType,"
            StrInsert += "'LOCAL GST',"
            StrColumn += "Purity,"
            ' Production figures are stored in general-purpose columns. Purity gets the idle
            ' hours, Pieces the total quantity, Weight the machine quantity, LessWeight the
            ' stock-to-machine quantity, NetWeight the stock quantity, PureWeight the expected
            ' hours and Wastage the generator hours used.
            StrInsert += "" & Val(TxtIdealHrs.Text) & ","
            StrColumn += "Pieces,"
            StrInsert += "" & Val(TxtTotalQty.Text) & ","
            StrColumn += "FreePieces,"
            StrInsert += "0,"
            StrColumn += "WOFreePieces,"
            StrInsert += "" & Val(TxtTotalQty.Text) & ","
            StrColumn += "MethodDetails,"
            StrInsert += "@Shift,"
            StrColumn += "Weight,"
            StrInsert += "" & Val(TxtMachineQty.Text) & ","
            StrColumn += "LessWeight,"
            StrInsert += "" & Val(TxtStockToMachine.Text) & ","
            StrColumn += "NetWeight,"
            StrInsert += "" & Val(TxtStockQty.Text) & ","
            StrColumn += "PureWeight,"
            StrInsert += "" & Val(TxtResult.Text) & ","
            StrColumn += "Rate,"
            StrInsert += "" & Val(PurRate) & ","
            StrColumn += "MakCharge,"
            StrInsert += "0,"
            StrColumn += "Amount,"
            ' Amounts include tax. The taxable part is split out to one decimal and the tax is
            ' what remains. For 100 tons at 50 with 5% tax: 5000 / 1.05 = 4761.904… gives 4761.9,
            ' and the tax is 5000 − 4761.9 = 238.1.
            If Val(Tax) = 0 Then
                DisAmt = Val(TxtTotalQty.Text) * Val(PurRate)
                NTaxable = 0
            Else
                DisAmt = Format((Val(TxtTotalQty.Text) * Val(PurRate)) / (1 + (Val(Tax) / 100)), "0.0")
                NTaxable = Format(Val(TxtTotalQty.Text) * Val(PurRate) - Val(DisAmt), "0.0")
                ' The taxable part is recomputed from the rounded tax, so taxable plus tax always
                ' equals quantity times rate exactly: 5000 − 238.1 = 4761.9.
                DisAmt = Val(TxtTotalQty.Text) * Val(PurRate) - NTaxable
            End If
            ' The line amount is the full tax-inclusive gross, 5000 in the example, and the same
            ' value goes to WDiscAmt and TotalAmt.
            StrInsert = StrInsert & "" & Val(DisAmt) + Val(NTaxable) & ","
            ' The running totals of taxable amount and tax feed the summary line and the two tax
            ' lines after the loop.
            TotTaxAmt = TotTaxAmt + Val(DisAmt) + Val(NTaxable)
            TotTaxableAmt = TotTaxableAmt + Val(DisAmt)
            TotNTaxable = TotNTaxable + Val(NTaxable)
            StrColumn += "DiscPer,"
            StrInsert += "0,"
            StrColumn += "Discount,"
            StrInsert += "0,"
            StrColumn += "WDiscAmt,"
            StrInsert = StrInsert & "" & Val(DisAmt) + Val(NTaxable) & ","
            StrColumn += "TotalAmt,"
            StrInsert = StrInsert & "" & Val(DisAmt) + Val(NTaxable) & ","
            StrColumn += "PurRate,"
            StrInsert = StrInsert & "" & Val(PurRate) & ","
            StrColumn += "MRP,"
            StrInsert = StrInsert & "" & Val(PurRate) & ","
            StrColumn += "SalRate,"
            StrInsert = StrInsert & "" & Val(PurRate) & ","
            StrColumn += "EanCode,"
            StrInsert += "'" & Val(aCode) & "',"
            StrColumn += "IntLineSet,"
            StrInsert += "1,"
            StrColumn += "Wastage,"
            StrInsert += "" & Val(TxtDGHourUsage.Text) & ","
            StrColumn += "Categorycode,"
            StrInsert += "'" & Trim(CategoryCodes) & "',"
            StrColumn += "Tax,"
            ' Tax holds this line's tax amount and TaxPer holds the percentage.
            StrInsert += "" & Val(NTaxable) & ","
            StrColumn += "TaxPer,"
            StrInsert += "" & Val(Tax) & ","
            StrColumn += "Flag,"
            StrInsert += "'D',"
            StrColumn += "ConvertString,"
            StrInsert += "'',"
            StrColumn += "SalesMan,"
            StrInsert += "" & Val(Salesman) & ","
            StrColumn += "Remarks,"
            StrInsert += "'Purchase',"
            StrColumn += "RefNo,"
            StrInsert += "" & Val(RefNo) & ","
            StrColumn += "RecIssNo,"
            StrInsert += "" & Val(RecIssNo) & ","
            StrColumn += "YearControl,"
            StrInsert += "'" & StrData & "',"
            StrColumn += "Branch,"
            StrInsert += "" & Val(Trim(Mid(CboBranch.Text, InStr(Trim(CboBranch.Text), "`") + 1))) & ","
            StrColumn += "CashCounterCode,"
            StrInsert += "@CashCounter,"
            StrColumn += "Node_Id,"
            StrInsert += "'" & Node_Id & "',"
            StrColumn += "upstaff,"
            StrInsert += "" & Val(Trim(frmSKSUNMAIN.lblusercode.Text)) & ","
            StrColumn += "updated,"
            StrInsert += "'" & Now.ToString("dd/MMM/yyyy") & "',"
            StrColumn += "uptime,"
            StrInsert += "'" & Format(DtpTime.Value, "hh:mm:ss tt") & "',"
            StrColumn += "edi,"
            StrInsert += "'N',"
            StrColumn += "de,"
            StrInsert += "'N',"
            StrColumn += "Projectcode,"
            ' Project 26, bill type CR and 15 credit days are fixed values, written the same way
            ' on every DPurchase row this method inserts.
            StrInsert += "26,"
            StrColumn += "BillType,"
            StrInsert += "'CR',"
            StrColumn += "CreditDays,"
            StrInsert += "15,"
            StrColumn += "EntryPoint,"
            StrInsert += "'METERIAL PURCHASE',"
            StrColumn += "RecIss"
            StrInsert += "'R'"
            MainForm.StrSqlT.CommandText = "insert into DPurchase(" & StrColumn & ") values (" & StrInsert & ")"
            MainForm.StrSqlT.ExecuteNonQuery()
        Next
        ' After a For loop that never ran, IRow stays 0. After one or more rows it ends above 0,
        ' so this test is true only when the rate master returned nothing.
        If Not IRow > 0 Then
            MsgBox("Purchase RateMaster Not Exist, Kindly Create Purchase Rate Master")
            ' Going to rollback1 skips the retry prompt and undoes the counter updates and any
            ' edit-mode deletions already sent.
            GoTo rollback1
        End If
        '--------Tax
        Dim RECPaymentNo As Double
        RECPaymentNo = 0
        Dim BillType As String = ""
        Dim CGSTPER As Double = 0
        Dim SGSTPER As Double = 0
        Dim IGSTPER As Double = 0
        Dim PurcCode As Double = 0
        CGSTPER = 0
        SGSTPER = 0
        IGSTPER = 0
        ' The category's purchase ledger and GST ledger codes are read from MAINDB over BackCon.
        ' The CGSTPER, SGSTPER and IGSTPER variables hold codes from the PurTax…Code columns, not
        ' percentages.
        Rss = SKDATA("select * from " & MAINDB & ".Dbo.Category with (nolock) where CategoryCode='" & Trim(CategoryCodes) & "' ", BackCon)
        If Rss.Read Then
            CGSTPER = Val(Rss!PurTaxCGSTCode & "")
            SGSTPER = Val(Rss!PurTaxSGSTCode & "")
            IGSTPER = Val(Rss!PurTaxIGSTCode & "")
            StrColumn = "CusCode,"
            ' PurchaseCode is the summary line's CusCode and is also kept in Rate, which becomes
            ' AgainstCusCode just below.
            StrInsert = "" & Val(Rss!PurchaseCode & "") & ","
            Rate = Val(Rss!PurchaseCode & "")
        Else
            MsgBox("TaxCategory Not Valid")
            GoTo rollback1
        End If
        Rss.Close()
        ' The summary line carries the totals from all rate lines rather than one line's figures,
        ' and its rate is the summed rate SRate.
        DisAmt = TotTaxableAmt
        NTaxable = TotNTaxable
        PurRate = Val(SRate)
        StrColumn += "RDate,"
        StrInsert += "'" & Format(DtpTranDate.Value, "dd/MMM/yyyy") & "',"
        StrColumn += "BillDate,"
        StrInsert += "'" & Format(DtpTranDate.Value, "dd/MMM/yyyy") & "',"
        StrColumn += "InvDate,"
        StrInsert += "'" & Format(DtpTranDate.Value, "dd/MMM/yyyy") & "',"
        StrColumn += "AgainstCusCode,"
        StrInsert += "" & Rate & ","
        StrColumn += "BillNo,"
        If Trim(EBillNo) = "" Then
            StrInsert = StrInsert & "'PUM' + @CashCounter + '" & Val(RecIssNo) & "-" & StrData & "" & Val(Trim(Mid(CboBranch.Text, InStr(Trim(CboBranch.Text), "`") + 1))) & "',"
        Else
            StrInsert = StrInsert & "'" & Trim(EBillNo) & "',"
        End If
        StrColumn += "InvoiceNo,"
        StrInsert = StrInsert & "'" & RecIssNo & "',"
        StrColumn += "ProCode,"
        StrInsert += "0,"
        StrColumn += "SubCode,"
        StrInsert += "" & aCode & ","
        StrColumn += "TaxType,"
        StrInsert += "'LOCAL GST',"
        StrColumn += "Purity,"
        StrInsert += "" & Val(TxtIdealHrs.Text) & ","
        StrColumn += "Pieces,"
        StrInsert += "" & Val(TxtTotalQty.Text) & ","
        StrColumn += "FreePieces,"
        StrInsert += "0,"
        StrColumn += "WOFreePieces,"
        StrInsert += "" & Val(TxtTotalQty.Text) & ","
        StrColumn += "MethodDetails,"
        StrInsert += "@Shift,"
        StrColumn += "Weight,"
        StrInsert += "" & Val(TxtMachineQty.Text) & ","
        StrColumn += "LessWeight,"
        StrInsert += "" & Val(TxtStockToMachine.Text) & ","
        StrColumn += "NetWeight,"
        StrInsert += "" & Val(TxtStockQty.Text) & ","
        StrColumn += "PureWeight,"
        StrInsert += "" & Val(TxtResult.Text) & ","
        StrColumn += "Rate,"
        StrInsert += "" & Val(PurRate) & ","
        StrColumn += "MakCharge,"
        StrInsert += "0,"
        StrColumn += "Amount,"
        ' The taxable total is rounded to a whole number. In the example, 4761.9 becomes 4762,
        ' which together with two tax halves of 119 gives back the 5000 gross.
        StrInsert = StrInsert & "" & Format(Val(DisAmt), "0") & ","
        StrColumn += "DiscPer,"
        StrInsert += "0,"
        StrColumn += "Discount,"
        StrInsert += "0,"
        StrColumn += "WDiscAmt,"
        StrInsert = StrInsert & "" & Format(Val(DisAmt), "0") & ","
        StrColumn += "TotalAmt,"
        StrInsert = StrInsert & "" & Format(Val(DisAmt), "0") & ","
        StrColumn += "PurRate,"
        StrInsert += "" & Val(PurRate) & ","
        StrColumn += "MRP,"
        StrInsert += "" & Val(PurRate) & ","
        StrColumn += "SalRate,"
        StrInsert += "" & Val(PurRate) & ","
        StrColumn += "EanCode,"
        StrInsert = StrInsert & "'" & Val(aCode) & "',"
        StrColumn += "IntLineSet,"
        ' IntLineSet numbers the parts of a bill: 1 for rate lines, 2 for this summary, and 3 and
        ' 4 for the CGST and SGST lines.
        StrInsert += "2,"
        StrColumn += "Wastage,"
        StrInsert += "" & Val(TxtDGHourUsage.Text) & ","
        StrColumn += "Categorycode,"
        StrInsert += "'" & Trim(CategoryCodes) & "',"
        StrColumn += "Tax,"
        ' The tax amount is left off the summary because it is posted on its own CGST and SGST
        ' lines.
        StrInsert += "0,"
        StrColumn += "TaxPer,"
        StrInsert += "" & Val(Tax) & ","
        StrColumn += "Flag,"
        StrInsert += "'P',"
        StrColumn += "ConvertString,"
        StrInsert += "'',"
        StrColumn += "SalesMan,"
        StrInsert += "" & Val(Salesman) & ","
        StrColumn += "RefNo,"
        StrInsert += "" & Val(RefNo) & ","
        StrColumn += "RecIssNo,"
        StrInsert += "" & Val(RecIssNo) & ","
        StrColumn += "YearControl,"
        StrInsert += "'" & StrData & "',"
        StrColumn += "Branch,"
        StrInsert += "" & Val(Trim(Mid(CboBranch.Text, InStr(Trim(CboBranch.Text), "`") + 1))) & ","
        StrColumn += "CashCounterCode,"
        StrInsert += "@CashCounter,"
        StrColumn += "Node_Id,"
        StrInsert += "'" & Node_Id & "',"
        StrColumn += "upstaff,"
        StrInsert += "" & Val(Trim(frmSKSUNMAIN.lblusercode.Text)) & ","
        StrColumn += "updated,"
        StrInsert += "'" & Now.ToString("dd/MMM/yyyy") & "',"
        StrColumn += "uptime,"
        StrInsert += "'" & Format(DtpTime.Value, "hh:mm:ss tt") & "',"
        StrColumn += "edi,"
        StrInsert += "'N',"
        StrColumn += "de,"
        StrInsert += "'N',"
        StrColumn += "Projectcode,"
        StrInsert += "26,"
        StrColumn += "BillType,"
        StrInsert += "'CR',"
        StrColumn += "CreditDays,"
        StrInsert += "15,"
        StrColumn += "EntryPoint,"
        StrInsert += "'METERIAL PURCHASE',"
        StrColumn += "RecIss"
        ' The summary line is posted with RecIss 'I', while the rate lines above use 'R'.
        StrInsert += "'I'"
        MainForm.StrSqlT.CommandText = "insert into DPurchase(" & StrColumn & ") values (" & StrInsert & ")"
        MainForm.StrSqlT.ExecuteNonQuery()
        ' Tax lines are written only when the total tax is nonzero. That total is always zero when
        ' the category's tax percent is 0.
        If Val(NTaxable) <> 0 Then
            'Tax
            If Val(CGSTPER) = 0 Then
                MsgBox("CGSTCODE NOT UPDATE IN CATEGORY MASTER")
                GoTo rollback1
            End If
            If Val(SGSTPER) = 0 Then
                MsgBox("SGSTCODE NOT UPDATE IN CATEGORY MASTER")
                GoTo rollback1
            End If
            StrColumn = "CusCode,"
            ' The CGST line is posted against the CGST ledger code as its CusCode.
            StrInsert = "" & Val(CGSTPER) & ","
            StrColumn += "RDate,"
            StrInsert += "'" & Format(DtpTranDate.Value, "dd/MMM/yyyy") & "',"
            StrColumn += "TAXID,"
            StrInsert += "'CGST',"
            StrColumn += "BillDate,"
            StrInsert += "'" & Format(DtpTranDate.Value, "dd/MMM/yyyy") & "',"
            StrColumn += "InvDate,"
            StrInsert += "'" & Format(DtpTranDate.Value, "dd/MMM/yyyy") & "',"
            StrColumn += "BillNo,"
            If Trim(EBillNo) = "" Then
                StrInsert = StrInsert & "'PUM' + @CashCounter + '" & Val(RecIssNo) & "-" & StrData & "" & Val(Trim(Mid(CboBranch.Text, InStr(Trim(CboBranch.Text), "`") + 1))) & "',"
            Else
                StrInsert = StrInsert & "'" & Trim(EBillNo) & "',"
            End If
            StrColumn += "InvoiceNo,"
            StrInsert = StrInsert & "'" & RecIssNo & "',"
            StrColumn += "ProCode,"
            StrInsert += "0,"
            StrColumn += "SubCode,"
            StrInsert += "" & aCode & ","
            StrColumn += "TaxType,"
            StrInsert += "'LOCAL GST',"
            StrColumn += "Purity,"
            StrInsert += "" & Val(TxtIdealHrs.Text) & ","
            StrColumn += "Pieces,"
            StrInsert += "0,"
            StrColumn += "MethodDetails,"
            StrInsert += "@Shift,"
            StrColumn += "Weight,"
            StrInsert += "" & Val(TxtMachineQty.Text) & ","
            StrColumn += "LessWeight,"
            StrInsert += "" & Val(TxtStockToMachine.Text) & ","
            StrColumn += "NetWeight,"
            StrInsert += "" & Val(TxtStockQty.Text) & ","
            StrColumn += "PureWeight,"
            StrInsert += "" & Val(TxtResult.Text) & ","
            StrColumn += "Wastage,"
            StrInsert += "" & Val(TxtDGHourUsage.Text) & ","
            StrColumn += "Rate,"
            StrInsert += "0,"
            StrColumn += "MakCharge,"
            StrInsert += "0,"
            StrColumn += "Amount,"
            ' Half of the tax rounded to a whole number: 238.1 gives 238, so the CGST line carries
            ' 119.00 and the SGST line below carries the same.
            StrInsert = StrInsert & "" & Format((Val(Format(Val(NTaxable), "0"))) / 2, "0.00") & ","
            StrColumn += "Categorycode,"
            StrInsert += "'" & Trim(CategoryCodes) & "',"
            StrColumn += "Tax,"
            StrInsert += "0,"
            StrColumn += "TaxPer,"
            ' Each half carries half the percentage, so 5% is stored as 2.50 on both lines.
            StrInsert = StrInsert & "" & Format((Val(Tax) / 2), "0.00") & ","
            StrColumn += "Flag,"
            StrInsert += "'T',"
            StrColumn += "ConvertString,"
            StrInsert += "'',"
            StrColumn += "SalesMan,"
            StrInsert += "" & Val(Salesman) & ","
            StrColumn += "RefNo,"
            StrInsert += "" & Val(RefNo) & ","
            StrColumn += "RecIssNo,"
            StrInsert += "" & Val(RecIssNo) & ","
            StrColumn += "YearControl,"
            StrInsert += "'" & StrData & "',"
            StrColumn += "Branch,"
            StrInsert += "" & Val(Trim(Mid(CboBranch.Text, InStr(Trim(CboBranch.Text), "`") + 1))) & ","
            StrColumn += "CashCounterCode,"
            StrInsert += "@CashCounter,"
            StrColumn += "Node_Id,"
            StrInsert += "'" & Node_Id & "',"
            StrColumn += "upstaff,"
            StrInsert += "" & Val(Trim(frmSKSUNMAIN.lblusercode.Text)) & ","
            StrColumn += "updated,"
            StrInsert += "'" & Now.ToString("dd/MMM/yyyy") & "',"
            StrColumn += "uptime,"
            StrInsert += "'" & Format(DtpTime.Value, "hh:mm:ss tt") & "',"
            StrColumn += "IntLineSet,"
            StrInsert += "3,"
            StrColumn += "edi,"
            StrInsert += "'N',"
            StrColumn += "de,"
            StrInsert += "'N',"
            StrColumn += "Projectcode,"
            StrInsert += "26,"
            StrColumn += "AdjFlag,"
            StrInsert += "'R',"
            StrColumn += "BillType,"
            StrInsert += "'CR',"
            StrColumn += "CreditDays,"
            StrInsert += "15,"
            StrColumn += "EntryPoint,"
            StrInsert += "'METERIAL PURCHASE',"
            StrColumn += "RecIss"
            StrInsert += "'I'"
            MainForm.StrSqlT.CommandText = "insert into DPurchase(" & StrColumn & ") values (" & StrInsert & ")"
            MainForm.StrSqlT.ExecuteNonQuery()
            ' The SGST line matches the CGST line except for its ledger code, its TAXID and
            ' IntLineSet 4.
            StrColumn = "CusCode,"
            StrInsert = "" & Val(SGSTPER) & ","
            StrColumn += "RDate,"
            StrInsert += "'" & Format(DtpTranDate.Value, "dd/MMM/yyyy") & "',"
            StrColumn += "TAXID,"
            StrInsert += "'SGST',"
            StrColumn += "BillDate,"
            StrInsert += "'" & Format(DtpTranDate.Value, "dd/MMM/yyyy") & "',"
            StrColumn += "InvDate,"
            StrInsert += "'" & Format(DtpTranDate.Value, "dd/MMM/yyyy") & "',"
            StrColumn += "BillNo,"
            If Trim(EBillNo) = "" Then
                StrInsert = StrInsert & "'PUM' + @CashCounter + '" & Val(RecIssNo) & "-" & StrData & "" & Val(Trim(Mid(CboBranch.Text, InStr(Trim(CboBranch.Text), "`") + 1))) & "',"
            Else
                StrInsert = StrInsert & "'" & Trim(EBillNo) & "',"
            End If
            StrColumn += "InvoiceNo,"
            StrInsert = StrInsert & "'" & RecIssNo & "',"
            StrColumn += "ProCode,"
            StrInsert += "0,"
            StrColumn += "SubCode,"
            StrInsert += "" & aCode & ","
            StrColumn += "TaxType,"
            StrInsert += "'LOCAL GST',"
            StrColumn += "Purity,"
            StrInsert += "" & Val(TxtIdealHrs.Text) & ","
            StrColumn += "Pieces,"
            StrInsert += "0,"
            StrColumn += "MethodDetails,"
            StrInsert += "@Shift,"
            StrColumn += "Weight,"
            StrInsert += "" & Val(TxtMachineQty.Text) & ","
            StrColumn += "LessWeight,"
            StrInsert += "" & Val(TxtStockToMachine.Text) & ","
            StrColumn += "NetWeight,"
            StrInsert += "" & Val(TxtStockQty.Text) & ","
            StrColumn += "PureWeight,"
            StrInsert += "" & Val(TxtResult.Text) & ","
            StrColumn += "Wastage,"
            StrInsert += "" & Val(TxtDGHourUsage.Text) & ","
            StrColumn += "Rate,"
            StrInsert += "0,"
            StrColumn += "MakCharge,"
            StrInsert += "0,"
            StrColumn += "Amount,"
            StrInsert = StrInsert & "" & Format((Val(Format(Val(NTaxable), "0"))) / 2, "0.00") & ","
            StrColumn += "Categorycode,"
            StrInsert += "'" & Trim(CategoryCodes) & "',"
            StrColumn += "Tax,"
            StrInsert += "0,"
            StrColumn += "TaxPer,"
            StrInsert = StrInsert & "" & Format((Val(Tax) / 2), "0.00") & ","
            StrColumn += "Flag,"
            StrInsert += "'T',"
            StrColumn += "ConvertString,"
            StrInsert += "'',"
            StrColumn += "SalesMan,"
            StrInsert += "" & Val(Salesman) & ","
            StrColumn += "RefNo,"
            StrInsert += "" & Val(RefNo) & ","
            StrColumn += "RecIssNo,"
            StrInsert += "" & Val(RecIssNo) & ","
            StrColumn += "YearControl,"
            StrInsert += "'" & StrData & "',"
            StrColumn += "Branch,"
            StrInsert += "" & Val(Trim(Mid(CboBranch.Text, InStr(Trim(CboBranch.Text), "`") + 1))) & ","
            StrColumn += "CashCounterCode,"
            StrInsert += "@CashCounter,"
            StrColumn += "Node_Id,"
            StrInsert += "'" & Node_Id & "',"
            StrColumn += "upstaff,"
            StrInsert += "" & Val(Trim(frmSKSUNMAIN.lblusercode.Text)) & ","
            StrColumn += "updated,"
            StrInsert += "'" & Now.ToString("dd/MMM/yyyy") & "',"
            StrColumn += "uptime,"
            StrInsert += "'" & Format(DtpTime.Value, "hh:mm:ss tt") & "',"
            StrColumn += "IntLineSet,"
            StrInsert += "4,"
            StrColumn += "edi,"
            StrInsert += "'N',"
            StrColumn += "de,"
            StrInsert += "'N',"
            StrColumn += "Projectcode,"
            StrInsert += "26,"
            StrColumn += "AdjFlag,"
            StrInsert += "'R',"
            StrColumn += "BillType,"
            StrInsert += "'CR',"
            StrColumn += "CreditDays,"
            StrInsert += "15,"
            StrColumn += "EntryPoint,"
            StrInsert += "'METERIAL PURCHASE',"
            StrColumn += "RecIss"
            StrInsert += "'I'"
            MainForm.StrSqlT.CommandText = "insert into DPurchase(" & StrColumn & ") values (" & StrInsert & ")"
            MainForm.StrSqlT.ExecuteNonQuery()
        End If
        ' A nonzero stock quantity becomes an InventoryTrans receipt (RecIss 'R') of the boulder
        ' item, with the shift stored in OrderNo.
        If Val(TxtStockQty.Text) <> 0 Then
            StrColumn = "CusCode,"
            StrInsert = "0,"
            StrColumn += "Procode,"
            StrInsert += "0,"
            StrColumn += "TranDate,"
            StrInsert += "'" & Format(DtpTranDate.Value, "dd/MMM/yyyy") & "',"
            StrColumn += "BillDate,"
            StrInsert += "'" & Format(DtpTranDate.Value, "dd/MMM/yyyy") & "',"
            StrColumn += "InvDate,"
            StrInsert += "'" & Format(DtpTranDate.Value, "dd/MMM/yyyy") & "',"
            StrColumn += "BillNo,"
            ' Stock and meter rows choose the bill number by EntMode, while the DPurchase rows
            ' above choose it by whether EBillNo is blank.
            If EntMode = 2 Then
                StrInsert = StrInsert & "'" & Trim(EBillNo) & "',"
            Else
                StrInsert = StrInsert & "'PUM' + @CashCounter + '" & Val(RecIssNo) & "-" & StrData & "" & Val(Trim(Mid(CboBranch.Text, InStr(Trim(CboBranch.Text), "`") + 1))) & "',"
            End If
            StrColumn += "InvoiceNo,"
            StrInsert = StrInsert & "'" & RecIssNo & "',"
            StrColumn += "SubCode,"
            StrInsert += "" & aCode & ","
            StrColumn += "Pieces,"
            ' Stock quantities are written to three decimals, for example 12.5 as 12.500.
            StrInsert = StrInsert & "" & Format(Val(TxtStockQty.Text), "0.000") & ","
            StrColumn += "Active,"
            StrInsert += "'Y',"
            StrColumn += "EanCode,"
            StrInsert = StrInsert & "'" & aCode & "',"
            StrColumn += "MRP,"
            ' The stock rows carry the summed rate SRate as MRP, sale rate and purchase rate.
            StrInsert = StrInsert & "" & Format(Val(PurRate), "0.00") & ","
            StrColumn += "SalRate,"
            StrInsert = StrInsert & "" & Format(Val(PurRate), "0.00") & ","
            StrColumn += "PurRate,"
            StrInsert = StrInsert & "" & Format(Val(PurRate), "0.00") & ","
            StrColumn += "RefNo,"
            StrInsert += "" & RefNo & ","
            StrColumn += "RecIssNo,"
            StrInsert += "" & RecIssNo & ","
            StrColumn += "YearControl,"
            StrInsert += "'" & StrData & "',"
            StrColumn += "RecIss,"
            StrInsert += "'R',"
            StrColumn += "Remarks,"
            StrInsert += "'Purchase',"
            StrColumn += "updated,"
            StrInsert += "'" & Now.ToString("dd/MMM/yyyy") & "',"
            StrColumn += "uptime,"
            StrInsert += "'" & Format(DtpTime.Value, "hh:mm:ss tt") & "',"
            StrColumn += "upstaff,"
            StrInsert += "" & Val(Trim(frmSKSUNMAIN.lblusercode.Text)) & ","
            StrColumn += "Node_Id,"
            StrInsert += "'" & Node_Id & "',"
            StrColumn += "BType,"
            StrInsert += "'PU',"
            StrColumn += "OrderNo,"
            StrInsert += "@Shift,"
            StrColumn += "Branch,"
            StrInsert += "" & Val(Trim(Mid(CboBranch.Text, InStr(Trim(CboBranch.Text), "`") + 1))) & ","
            StrColumn += "IssBranch,"
            StrInsert += "" & Val(Trim(Mid(CboBranch.Text, InStr(Trim(CboBranch.Text), "`") + 1))) & ","
            StrColumn += "de"
            StrInsert += "'N'"
            MainForm.StrSqlT.CommandText = "insert into InventoryTrans(" & StrColumn & ") values (" & StrInsert & ")"
            MainForm.StrSqlT.ExecuteNonQuery()
        End If
        ' Stock moved to the machine is posted as an InventoryTrans issue (RecIss 'I') of the
        ' boulder item. It is posted separately from the stock receipt above.
        If Val(TxtStockToMachine.Text) <> 0 Then
            StrColumn = "CusCode,"
            StrInsert = "0,"
            StrColumn += "Procode,"
            StrInsert += "0,"
            StrColumn += "TranDate,"
            StrInsert += "'" & Format(DtpTranDate.Value, "dd/MMM/yyyy") & "',"
            StrColumn += "BillDate,"
            StrInsert += "'" & Format(DtpTranDate.Value, "dd/MMM/yyyy") & "',"
            StrColumn += "InvDate,"
            StrInsert += "'" & Format(DtpTranDate.Value, "dd/MMM/yyyy") & "',"
            StrColumn += "BillNo,"
            If EntMode = 2 Then
                StrInsert = StrInsert & "'" & Trim(EBillNo) & "',"
            Else
                StrInsert = StrInsert & "'PUM' + @CashCounter + '" & Val(RecIssNo) & "-" & StrData & "" & Val(Trim(Mid(CboBranch.Text, InStr(Trim(CboBranch.Text), "`") + 1))) & "',"
            End If
            StrColumn += "InvoiceNo,"
            StrInsert = StrInsert & "'" & RecIssNo & "',"
            StrColumn += "SubCode,"
            StrInsert += "" & aCode & ","
            StrColumn += "Pieces,"
            StrInsert = StrInsert & "" & Format(Val(TxtStockToMachine.Text), "0.000") & ","
            StrColumn += "Active,"
            StrInsert += "'Y',"
            StrColumn += "EanCode,"
            StrInsert = StrInsert & "'" & aCode & "',"
            StrColumn += "MRP,"
            StrInsert = StrInsert & "" & Format(Val(PurRate), "0.00") & ","
            StrColumn += "SalRate,"
            StrInsert = StrInsert & "" & Format(Val(PurRate), "0.00") & ","
            StrColumn += "PurRate,"
            StrInsert = StrInsert & "" & Format(Val(PurRate), "0.00") & ","
            StrColumn += "RefNo,"
            StrInsert += "" & RefNo & ","
            StrColumn += "RecIssNo,"
            StrInsert += "" & RecIssNo & ","
            StrColumn += "YearControl,"
            StrInsert += "'" & StrData & "',"
            StrColumn += "RecIss,"
            StrInsert += "'I',"
            StrColumn += "Remarks,"
            StrInsert += "'Purchase',"
            StrColumn += "updated,"
            StrInsert += "'" & Now.ToString("dd/MMM/yyyy") & "',"
            StrColumn += "uptime,"
            StrInsert += "'" & Format(DtpTime.Value, "hh:mm:ss tt") & "',"
            StrColumn += "upstaff,"
            StrInsert += "" & Val(Trim(frmSKSUNMAIN.lblusercode.Text)) & ","
            StrColumn += "Node_Id,"
            StrInsert += "'" & Node_Id & "',"
            StrColumn += "BType,"
            StrInsert += "'PU',"
            StrColumn += "OrderNo,"
            StrInsert += "@Shift,"
            StrColumn += "Branch,"
            StrInsert += "" & Val(Trim(Mid(CboBranch.Text, InStr(Trim(CboBranch.Text), "`") + 1))) & ","
            StrColumn += "IssBranch,"
            StrInsert += "" & Val(Trim(Mid(CboBranch.Text, InStr(Trim(CboBranch.Text), "`") + 1))) & ","
            StrColumn += "de"
            StrInsert += "'N'"
            MainForm.StrSqlT.CommandText = "insert into InventoryTrans(" & StrColumn & ") values (" & StrInsert & ")"
            MainForm.StrSqlT.ExecuteNonQuery()
        End If
        'Stock
        Dim I As Integer
        With MsfStock
            ' Row 1 is skipped because TxtStockQty_Leave copies TxtStockQty into it, and that
            ' quantity is already posted above against aCode. Rows from 2 on are receipts of their
            ' own items.
            For I = 2 To .Rows.Count - 1
                ' Rows with no quantity jump to Skip6, so only items with a nonzero quantity get a
                ' stock row.
                If Val(.Item(I, 3) & "") = 0 Then GoTo Skip6
                StrColumn = "CusCode,"
                StrInsert = "0,"
                StrColumn += "Procode,"
                StrInsert += "0,"
                StrColumn += "TranDate,"
                StrInsert += "'" & Format(DtpTranDate.Value, "dd/MMM/yyyy") & "',"
                StrColumn += "BillDate,"
                StrInsert += "'" & Format(DtpTranDate.Value, "dd/MMM/yyyy") & "',"
                StrColumn += "InvDate,"
                StrInsert += "'" & Format(DtpTranDate.Value, "dd/MMM/yyyy") & "',"
                StrColumn += "BillNo,"
                If EntMode = 2 Then
                    StrInsert = StrInsert & "'" & Trim(EBillNo) & "',"
                Else
                    StrInsert = StrInsert & "'PUM' + @CashCounter + '" & Val(RecIssNo) & "-" & StrData & "" & Val(Trim(Mid(CboBranch.Text, InStr(Trim(CboBranch.Text), "`") + 1))) & "',"
                End If
                StrColumn += "InvoiceNo,"
                StrInsert = StrInsert & "'" & RecIssNo & "',"
                StrColumn += "SubCode,"
                ' Each grid row posts under its own SubCode from the hidden code column, while the
                ' rate stays the summed SRate.
                StrInsert = StrInsert & "" & Val(.Item(I, 2) & "") & ","
                StrColumn += "Pieces,"
                StrInsert = StrInsert & "" & Format(Val(.Item(I, 3) & ""), "0.000") & ","
                StrColumn += "Active,"
                StrInsert += "'Y',"
                StrColumn += "EanCode,"
                StrInsert = StrInsert & "'" & Val(.Item(I, 2) & "") & "',"
                StrColumn += "MRP,"
                StrInsert = StrInsert & "" & Format(Val(PurRate), "0.00") & ","
                StrColumn += "SalRate,"
                StrInsert = StrInsert & "" & Format(Val(PurRate), "0.00") & ","
                StrColumn += "PurRate,"
                StrInsert = StrInsert & "" & Format(Val(PurRate), "0.00") & ","
                StrColumn += "RefNo,"
                StrInsert += "" & RefNo & ","
                StrColumn += "RecIssNo,"
                StrInsert += "" & RecIssNo & ","
                StrColumn += "YearControl,"
                StrInsert += "'" & StrData & "',"
                StrColumn += "RecIss,"
                StrInsert += "'R',"
                StrColumn += "Remarks,"
                StrInsert += "'Purchase',"
                StrColumn += "updated,"
                StrInsert += "'" & Now.ToString("dd/MMM/yyyy") & "',"
                StrColumn += "uptime,"
                StrInsert += "'" & Format(DtpTime.Value, "hh:mm:ss tt") & "',"
                StrColumn += "upstaff,"
                StrInsert += "" & Val(Trim(frmSKSUNMAIN.lblusercode.Text)) & ","
                StrColumn += "Node_Id,"
                StrInsert += "'" & Node_Id & "',"
                StrColumn += "BType,"
                StrInsert += "'PU',"
                StrColumn += "OrderNo,"
                StrInsert += "@Shift,"
                StrColumn += "Branch,"
                StrInsert += "" & Val(Trim(Mid(CboBranch.Text, InStr(Trim(CboBranch.Text), "`") + 1))) & ","
                StrColumn += "IssBranch,"
                StrInsert += "" & Val(Trim(Mid(CboBranch.Text, InStr(Trim(CboBranch.Text), "`") + 1))) & ","
                StrColumn += "de"
                StrInsert += "'N'"
                MainForm.StrSqlT.CommandText = "insert into InventoryTrans(" & StrColumn & ") values (" & StrInsert & ")"
                MainForm.StrSqlT.ExecuteNonQuery()
Skip6:
            Next I
        End With

        With MsfEquipment
            For I = 1 To .Rows.Count - 1
                ' Only rows with an equipment code and a nonzero Close reading post meter records.
                ' Rows left blank keep their earlier open record untouched.
                If Val(.Item(I, 2) & "") > 0 And Val(.Item(I, 4) & "") <> 0 Then
                    ' Earlier open records for this equipment (material 24, NextFixHrs still 0,
                    ' not adjusted, not deleted) are closed by setting NextFixHrs to today's Close
                    ' reading and Adjt='Y'. This must run before the insert, because the new row
                    ' also has NextFixHrs 0 and would otherwise be closed with its own reading.
                    StrColumn = "Update VehicleExpenses Set Adjt='Y',"
                    StrColumn += "Transfered='',"
                    StrColumn += "AdjtDate='" & Now.ToString("dd/MMM/yyyy") & "',"
                    StrColumn += "Adjttime='" & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "',"
                    StrColumn += "Adjtstaff='" & Val(MainForm.lblUserCode.Text) & "',NextFixHrs=" & Val(.Item(I, 4) & "") & ""
                    StrColumn += " where SubCode=" & Val(.Item(I, 2) & "") & " and RecIss='I' and MeterialCode=" & Val(MeterialCode) & " and isnull(de,'')<>'Y' and isnull(Adjt,'')<>'Y' and isnull(NextFixHrs,0)=0"
                    MainForm.StrSqlT.CommandText = StrColumn
                    MainForm.StrSqlT.ExecuteNonQuery()
                    ' The new record stores the Close reading as both CurrFixHrs and RunningHrs,
                    ' with NextFixHrs 0. The next save closes it, and the Add screen's maximum
                    ' queries read a close of 1210 as the next opening figure.
                    StrColumn = "DriverCode,"
                    StrInsert = "0,"
                    StrColumn += "CusCode,"
                    StrInsert += "0,"
                    StrColumn += "CollCode,"
                    StrInsert += "0,"
                    StrColumn += "MaintainCode,"
                    StrInsert += "0,"
                    StrColumn += "CurrFixHrs,"
                    StrInsert += "" & Val(.Item(I, 4) & "") & ","
                    StrColumn += "NextFixHrs,"
                    StrInsert += "0,"
                    StrColumn += "RunningHrs,"
                    StrInsert += "" & Val(.Item(I, 4) & "") & ","
                    StrColumn += "RDate,"
                    StrInsert += "'" & Format(DtpTranDate.Value, "dd/MMM/yyyy") & "',"
                    StrColumn += "BillDate,"
                    StrInsert += "'" & Format(DtpTranDate.Value, "dd/MMM/yyyy") & "',"
                    StrColumn += "BillNo,"
                    If EntMode = 2 Then
                        StrInsert = StrInsert & "'" & Trim(EBillNo) & "',"
                    Else
                        StrInsert = StrInsert & "'PUM' + @CashCounter + '" & Val(RecIssNo) & "-" & StrData & "" & Val(Trim(Mid(CboBranch.Text, InStr(Trim(CboBranch.Text), "`") + 1))) & "',"
                    End If
                    StrColumn += "SubCode,"
                    StrInsert = StrInsert & "" & Val(.Item(I, 2) & "") & ","
                    StrColumn += "MeterialCode,"
                    StrInsert = StrInsert & "" & Val(MeterialCode) & ","
                    StrColumn += "EanCode,"
                    StrInsert = StrInsert & "'',"
                    StrColumn += "Pieces,"
                    StrInsert = StrInsert & "0,"
                    StrColumn += "Rate,"
                    StrInsert = StrInsert & "0,"
                    StrColumn += "Amount,"
                    StrInsert = StrInsert & "0,"
                    StrColumn += "RefNo,"
                    StrInsert += "" & RefNo & ","
                    StrColumn += "RecIssNo,"
                    StrInsert += "" & Val(RecIssNo) & ","
                    StrColumn += "YearControl,"
                    StrInsert += "'" & StrData & "',"
                    StrColumn += "Remarks,"
                    StrInsert += "'Purchase',"
                    StrColumn += "Node_Id,"
                    StrInsert += "'" & Node_Id & "',"
                    StrColumn += "CashCounterCode,"
                    StrInsert += "@CashCounter,"
                    StrColumn += "Branch,"
                    StrInsert += "" & Val(Trim(Mid(CboBranch.Text, InStr(Trim(CboBranch.Text), "`") + 1))) & ","
                    StrColumn += "ProjectCode,"
                    StrInsert += "26,"
                    StrColumn += "updated,"
                    StrInsert += "'" & Now.ToString("dd/MMM/yyyy") & "',"
                    StrColumn += "upstaff,"
                    StrInsert += "" & Val(Trim(frmSKSUNMAIN.lblusercode.Text)) & ","
                    StrColumn += "uptime,"
                    StrInsert += "'" & Format(DtpTime.Value, "hh:mm:ss tt") & "',"
                    StrColumn += "edi,"
                    StrInsert += "'N',"
                    StrColumn += "de,"
                    StrInsert += "'N',"
                    StrColumn += "RecPay,"
                    StrInsert += "'PU',"
                    StrColumn += "FullTank,"
                    StrInsert += "'N',"
                    StrColumn += "Flag,"
                    StrInsert += "'',"
                    StrColumn += "RecIss"
                    StrInsert += "'I'"
                    MainForm.StrSqlT.CommandText = "insert into VehicleExpenses(" & StrColumn & ") values (" & StrInsert & ")"
                    MainForm.StrSqlT.ExecuteNonQuery()

                End If
            Next
        End With
' Rollback is reached both by an error jump and by falling through after the last insert. An empty
' Err.Description means no error occurred, and the code goes on to commit.
Rollback:
        If Not Trim(Err.Description) = "" Then
            ' Answering Yes rolls back whatever was sent, clears the error and resumes at L1,
            ' which redoes the whole posting with freshly read counters. Answering No goes to
            ' rollback1.
            If MsgBox(Err.Description & "Are You Continue", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
                Err.Description = ""
                If IgnoreDuplicate = 1 Then
                    TRANS.Rollback()
                End If
                Resume L1
            End If
            GoTo rollback1
        End If
        ' All counter updates, deletions and inserts become permanent together here. Error
        ' trapping is switched off right after.
        TRANS.Commit()
        On Error GoTo 0
        ' Only these two boxes are cleared here. The other fields and both grids are reset by
        ' CmdAdd_Click below.
        TxtStockToMachine.Text = ""
        TxtTotalQty.Text = ""
        ' Print.txt in SKCurDir is overwritten on each successful save with the keys of the
        ' committed bill. RecIssNo is written with an RE prefix and the bill type as J.
        FileOpen(1, SKCurDir & "\Print.txt", OpenMode.Output, OpenAccess.Write, OpenShare.Default, Len(1))
        PrintLine(1, "RefNo" & Space(7) & ":" & Val(RefNo) & "")
        PrintLine(1, "RecIssNo" & Space(4) & ":RE" & Val(RecIssNo) & "")
        PrintLine(1, "BillType" & Space(4) & ":J")
        PrintLine(1, "YearControl" & Space(1) & ":" & Trim(StrData) & "")
        PrintLine(1, "BillDate" & Space(4) & ":" & Format(DtpTranDate.Value, "dd/MMM/yyyy") & "")
        FileClose(1)
        MsgBox("Success")
        ' Starting a new entry resets EntMode to 1 and rebuilds both grids. Their opening hours
        ' now include the Close readings just saved.
        CmdAdd_Click(CmdAdd, SKClick)
        ' SaveYN is set only on this success path. Every failure path leaves it as it was.
        SaveYN = True
        Exit Sub
' rollback1 is reached from a failed check inside the transaction or from a No answer. It rolls
' back only if the transaction was started, and the entered values stay on the form.
rollback1:
        If IgnoreDuplicate = 1 Then
            TRANS.Rollback()
        End If
    End Sub
End Class
