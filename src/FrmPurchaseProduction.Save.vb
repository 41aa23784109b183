Imports System.Data.SqlClient
Partial Public Class FrmPurchaseProduction
    Inherits Form

#Region "  SAVE  "
    ''' <summary>
    ''' Saves one material purchase inside a single transaction on TranCon. It validates the inputs,
    ''' allocates a reference number and a control number, and in edit mode flags the earlier rows
    ''' as deleted. It then writes one 'R' DPurchase line per active rate row, an 'I' summary line,
    ''' CGST and SGST lines when the tax is non-zero, and one InventoryTrans receipt. Checks made
    ''' before the error handler is set simply exit; later failures go to L1, which commits or rolls
    ''' back.
    ''' </summary>
    Private Sub Save()


        ' Dates later than the server date shown on the main form are refused before any database
        ' access, and focus returns to the date picker.
        If DtpDate.Value > MainForm.DtpServerDate.Value Then
            MsgBox("Not Accept Future Date ")
            DtpDate.Focus()
            Exit Sub
        End If


        ' Val of empty or non-numeric text is 0, so a blank weight is rejected here along with
        ' zero and negative weights.
        If (Val(TxtQty.Text)) <= 0 Then
            MsgBox("Invalid Weight")
            Exit Sub
        End If


        Dim DA As SqlDataAdapter
        Dim RsBranch As SqlDataReader
        Dim SCGST As Double
        Dim cmd As SqlCommandBuilder
        Dim Conn As SqlConnection
        Dim ct As Integer
        Dim GrAmount, GrMakChrg, SIGST As Double
        Dim PurCtrlNo As Long
        Dim SNtPrice, Rd, NtTax, NtAmount, cusCode As Double
        Dim cntss As Integer
        Dim NewRefNo As Double
        Dim rs As SqlDataReader
        Dim DtSet2 As DataTable
        Dim SSGST As Double
        Dim SQL As String
        Dim SubCode As Integer = 0
        Dim AgentCode As Double = 0
        Dim Cat As String = ""
        Dim GrmPer1 As Double = 0

        If Trim(CboSalesMan.Text) = "" Then
            MsgBox("Invalid RBM Supervisor")
            Exit Sub
        End If

        ' The agent is matched by its exact trimmed name among non-deleted rows. Single quotes are
        ' doubled so a name containing an apostrophe stays inside the SQL literal. If no row
        ' matches, AgentCode stays 0 and the save stops.
        rs = SKDATA("Select * from AgentMaster where isnull(de,'')<>'Y' and AgentName='" & Replace(Trim(CboSalesMan.Text), "'", "''") & "'", MainCon)
        If rs.Read Then
            AgentCode = Val(rs("AgentCode") & "")
        End If
        If Val(AgentCode) = 0 Then
            MsgBox("Invalid RBM Supervisor")
            Exit Sub
        End If

        ' The material must be active and flagged PurchaseReturn, which is the same filter the F1
        ' list uses. Category comes from the first product row for its ProCode, and TaxPer comes
        ' from that category's PTax. A missing category gives empty text, and a missing tax
        ' percent gives 0.
        rs = SKDATA("Select SubCode,(Select Top 1 Category from Product where ProCode=S.ProCode) Category,(select top 1 PTax from Category where CategoryCode=(Select Top 1 Category from Product where ProCode=S.ProCode)) TaxPer from SubProduct S where ISNULL(Active,'')<>'N' AND ISNULL(PurchaseReturn,'')='Y' and SubCode=" & Val(Trim(Mid(CboSubProduct.Text, InStr(Trim(CboSubProduct.Text), "`") + 1))), MainCon)
        If rs.Read Then
            SubCode = Val(rs("SubCode") & "")
            Cat = Trim(rs("Category") & "")
            GrmPer1 = Val(rs("TaxPer") & "")
        Else
            MsgBox("Meterial Name Invalid")
            CboSubProduct.Focus()
            Exit Sub
        End If

        If Val(SubCode) = 0 Then
            MsgBox("Invalid Meterial Name")
            Exit Sub
        End If

        ' An empty category stops the save, because later steps look up the tax accounts by this
        ' code and write it to every line.
        If Trim(Cat) = "" Then
            MsgBox("Invalid Category")
            Exit Sub
        End If
        If Val(TxtQty.Text) = 0 Then
            MsgBox("Invalid Weight")
            Exit Sub
        End If

        ' From here on, every run-time error jumps to L1. The checks above exit without having
        ' opened a transaction.
        On Error GoTo L1
L0:

        ' ct stays 0 until the transaction exists, so the rollback at L1 and at label a runs only
        ' when ct is 1.
        ct = 0
        MainForm.RSS = SKDATA("Select * from BControl where isnull(Lok,'')<>'Y'", TranCon)
        If Not MainForm.RSS.IsClosed Then MainForm.RSS.Close()


        ' The query matches no rows (1=2). State is nonzero for anything but Closed, so an open
        ' connection is closed and reopened, leaving TranCon open before the transaction starts on
        ' it.
        MainForm.StrSqlT = New SqlCommand("select * from CardTrans where 1=2", TranCon)
        If MainForm.StrSqlT.Connection.State Then MainForm.StrSqlT.Connection.Close()

        MainForm.StrSqlT.Connection.Open()

        MainForm.StrSqlT.ExecuteNonQuery()
        ' TRANS covers every later write made through StrSqlT, and none of those writes is kept
        ' until the Commit near the end.
        TRANS = TranCon.BeginTransaction


        ct = 1

        ' The reference counter is read through MainCon from TRANDB, outside the transaction. With
        ' no row or a NULL RefNo, NewRefNo stays 1; otherwise it is RefNo + 1, so 41 gives 42.
        MainForm.StrSql = New SqlCommand("Select * from " + TRANDB + ".Dbo.BControl", MainCon)
        If MainForm.StrSql.Connection.State Then MainForm.StrSql.Connection.Close()
        MainForm.StrSql.Connection.Open()
        MainForm.StrSql.ExecuteNonQuery()
        MainForm.RSS = MainForm.StrSql.ExecuteReader
        PurCtrlNo = 1
        NewRefNo = 1

        Dim NewYearControl As String = ""
        If MainForm.RSS.Read Then
            If Not MainForm.RSS.Item("RefNo") Is DBNull.Value Then NewRefNo = MainForm.RSS.Item("RefNo") + 1
            ' YearControl is copied as text and is empty when NULL. It is quoted in every insert
            ' and also placed inside the bill number.
            NewYearControl = IIf(MainForm.RSS.Item("YearControl") & "" = "", "", MainForm.RSS.Item("YearControl"))
        End If
        If Not MainForm.RSS.IsClosed Then MainForm.RSS.Close()

        ' The branch code is the number after the backtick in CboBranch. A new entry (EntMode 1)
        ' takes SuperMarketPurNo + 1, and other modes take the current value. With no branch row
        ' or a NULL counter, PurCtrlNo stays 1.
        RsBranch = SKDATA("Select * from " + TRANDB + ".Dbo.BranchBControl where BranchCodes=" & Val(Trim(Mid(CboBranch.Text, InStr(Trim(CboBranch.Text), "`") + 1))), MainCon)
        If RsBranch.Read Then
            If EntMode = 1 Then
                If Not RsBranch("SuperMarketPurNo") Is DBNull.Value Then PurCtrlNo = RsBranch.Item("SuperMarketPurNo") + 1
            Else
                If Not RsBranch("SuperMarketPurNo") Is DBNull.Value Then PurCtrlNo = RsBranch.Item("SuperMarketPurNo")
            End If
        End If
        If Not RsBranch.IsClosed Then RsBranch.Close()

        ' This new command is bound to TRANS, and the same object runs every later update and
        ' insert, so each of them joins the transaction.
        MainForm.StrSqlT = New SqlCommand("select * from CardTrans where 1=2", TranCon)
        MainForm.StrSqlT.Transaction = TRANS
        ' The statement has no WHERE clause, so every BControl row takes the new RefNo. A rollback
        ' restores the old value.
        MainForm.StrSqlT.CommandText = "Update Bcontrol set RefNo=" & NewRefNo
        MainForm.StrSqlT.ExecuteNonQuery()

        ' In edit mode the control number comes from the entry being edited (ERecIssNo), and the
        ' branch counter is written back as it stands, so editing does not consume a new number.
        If EntMode = 2 Then
            PurCtrlNo = ERecIssNo

            MainForm.StrSqlT.CommandText = "Update BranchBControl set SuperMarketPurNo=SuperMarketPurNo  where branchcodes=" & Val(Trim(Mid(CboBranch.Text, InStr(Trim(CboBranch.Text), "`") + 1))) & ""
            MainForm.StrSqlT.ExecuteNonQuery()

            ' Rows of the edited entry are not removed. They are flagged de='Y' with the staff
            ' code, date and time, matched on control number, reference number, year control, date
            ' and bill number. Dpurchase and OutStanding rows are also limited to this entry
            ' point. The replacement rows are inserted below under the new RefNo.
            MainForm.StrSqlT.CommandText = "Update Dpurchase set Transfered='',de='Y',DESTAFF=" & Val(UserCode) & ",dedated='" & Now.ToString("dd/MMM/yyyy") & "',DEtime='" & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "' where RecIssNo=" & Val(ERecIssNo) & " and RefNo=" & Val(ERefNo) & " and YearControl =" & Trim(EYearControl) & " and Rdate='" & ERDate & "' and isnull(BillNo,'')='" & Trim(EBillNo) & "' and EntryPoint='METERIAL PURCHASE' "
            MainForm.StrSqlT.ExecuteNonQuery()
            MainForm.StrSqlT.CommandText = "Update InventoryTrans set Transfered='',de='Y',DESTAFF=" & Val(UserCode) & ",dedated='" & Now.ToString("dd/MMM/yyyy") & "',DEtime='" & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "' where RecIssNo=" & Val(ERecIssNo) & " and RefNo=" & Val(ERefNo) & " and YearControl =" & Trim(EYearControl) & " and Trandate='" & ERDate & "' and isnull(BillNo,'')='" & Trim(EBillNo) & "' "
            MainForm.StrSqlT.ExecuteNonQuery()
            MainForm.StrSqlT.CommandText = "Update OutStanding set Transfered='',de='Y',DESTAFF=" & Val(UserCode) & ",dedated='" & Now.ToString("dd/MMM/yyyy") & "',DEtime='" & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "' where RecIssNo=" & Val(ERecIssNo) & " and RefNo=" & Val(ERefNo) & " and YearControl =" & Trim(EYearControl) & " and Rdate='" & ERDate & "' and EntryPoint='METERIAL PURCHASE' "
            MainForm.StrSqlT.ExecuteNonQuery()

        Else
            ' For a new entry the incremented counter is stored back inside the transaction, so a
            ' rollback also releases the number.
            MainForm.StrSqlT.CommandText = "Update BranchBControl set SuperMarketPurNo=" & PurCtrlNo & "  where branchcodes=" & Val(Trim(Mid(CboBranch.Text, InStr(Trim(CboBranch.Text), "`") + 1))) & ""
            MainForm.StrSqlT.ExecuteNonQuery()
        End If

        ' The totals start at zero because the loop below adds to them once for each rate row.
        GrAmount = 0
        GrMakChrg = 0
        Rd = 0
        NtAmount = 0
        NtTax = 0
        SNtPrice = 0

        ' Rate rows are read without locks (nolock), using the same active filter as the rate
        ' lookup on the entry screen.
        SQL = "select * from PurRateMaster with (nolock) where SubCode=" & Val(SubCode) & " and isnull(Active,'')<>'N'"

        ' A separate connection on MainStr fills a DataTable and is closed right away, so the loop
        ' below holds no open reader while it writes through StrSqlT. If an error hits before
        ' Close, L1 closes Conn.
        Conn = New SqlConnection
        Conn.ConnectionString = MainStr
        Conn.Open()
        cmd = New SqlCommandBuilder
        DA = New SqlDataAdapter
        DtSet2 = New DataTable
        DtSet2 = New DataTable
        DA = New SqlDataAdapter(SQL, Conn)
        cmd = New SqlCommandBuilder(DA)
        DA.Fill(DtSet2)
        Conn.Close()
        cntss = 0

        ' One DPurchase receipt line is written per active rate row, and each row supplies its own
        ' party (CusCode) and rate. With no rows the loop is skipped, and the check after it rolls
        ' back.
        Do While cntss < DtSet2.Rows.Count
            cusCode = Val(DtSet2.Rows(cntss).Item("CusCode") & "")
            Rd = Val(DtSet2.Rows(cntss).Item("Rate") & "")


            ' Column names and values are built in two parallel strings. Every name appended must
            ' be matched by a value in the same position, and the final pair (RecIss) carries no
            ' trailing comma.
            StrColumn = "CusCode,"
            StrInsert = "" & cusCode & ","

            StrColumn = StrColumn & "RDate,"
            StrInsert = StrInsert & "'" + Format(DtpDate.Value, "dd/MMM/yyyy") + "',"

            StrColumn = StrColumn & "BillDate,"
            StrInsert = StrInsert & "'" + Format(DtpDate.Value, "dd/MMM/yyyy") + "',"

            StrColumn = StrColumn & "InvDate,"
            StrInsert = StrInsert & "'" + Format(DtpDate.Value, "dd/MMM/yyyy") + "',"
            StrColumn = StrColumn & "BillNo,"
            If Trim(EBillNo) = "" Then
                ' A new bill number is "PUM" + cash counter code + control number + "-" + year
                ' control + branch code. For example, counter 2, control 57, year control A and
                ' branch 4 give PUM257-A4. When EBillNo is set, it is reused unchanged.
                StrInsert = StrInsert & "'" & "PUM" & Replace(Trim(Mid(CboCashCounter.Text, InStr(Trim(CboCashCounter.Text), "`") + 1)), "'", "''") & Val(PurCtrlNo) & "-" & NewYearControl & Val(Trim(Mid(CboBranch.Text, InStr(Trim(CboBranch.Text), "`") + 1))) & "',"
            Else
                StrInsert = StrInsert & "'" & Trim(EBillNo) & "',"
            End If

            StrColumn = StrColumn & "InvoiceNo,"
            ' InvoiceNo holds the control number as text.
            StrInsert = StrInsert & "'" & Trim(PurCtrlNo) & "',"

            StrColumn = StrColumn & "ProCode,"
            StrInsert = StrInsert & "0,"

            StrColumn = StrColumn & "SubCode,"
            StrInsert = StrInsert & "" & Val(SubCode) & ","

            StrColumn = StrColumn & "TaxType,"
            StrInsert = StrInsert & "'LOCAL GST',"

            StrColumn = StrColumn & "Purity,"
            StrInsert = StrInsert & "0,"

            StrColumn = StrColumn & "Pieces,"
            ' Pieces and WOFreePieces both hold the entered weight, since free pieces are written
            ' as 0.
            StrInsert = StrInsert & "" & Val(TxtQty.Text) & ","

            StrColumn = StrColumn & "FreePieces,"
            StrInsert = StrInsert & "0,"

            StrColumn = StrColumn & "WOFreePieces,"
            StrInsert = StrInsert & "" & Val(TxtQty.Text) & ","

            StrColumn = StrColumn & "Weight,"
            StrInsert = StrInsert & "0,"

            StrColumn = StrColumn & "LessWeight,"
            StrInsert = StrInsert & "0,"

            StrColumn = StrColumn & "NetWeight,"
            StrInsert = StrInsert & "0,"

            StrColumn = StrColumn & "PureWeight,"
            StrInsert = StrInsert & "0,"

            StrColumn = StrColumn & "Rate,"
            StrInsert = StrInsert & "" & Val(Rd) & ","

            StrColumn = StrColumn & "MakCharge,"
            StrInsert = StrInsert & "0,"
            StrColumn = StrColumn & "Amount,"

            ' The rate is treated as tax-inclusive. With no tax percent, the whole gross is the
            ' amount and the tax is 0. Otherwise the net is gross / (1 + percent/100) to one
            ' decimal, the tax is gross minus that net, and the net is recomputed from the tax so
            ' that net + tax equals the gross exactly. For example, 2.5 × 1200 = 3000 at 5% gives
            ' 3000 / 1.05 = 2857.1, tax 142.9 and net 2857.1.
            If Val(GrmPer1) = 0 Then
                GrAmount = Val(TxtQty.Text) * Val(Rd)
                GrMakChrg = 0.0
            Else
                GrAmount = Format((Val(Val(TxtQty.Text) * Val(Rd))) / Val(1 + Val(Val(GrmPer1) / 100)), "0.0")
                GrMakChrg = Format((Val(Val(TxtQty.Text) * Val(Rd))) - Val(GrAmount), "0.0")
                GrAmount = Val(TxtQty.Text) * Val(Rd) - GrMakChrg
            End If
            ' Amount, WDiscAmt and TotalAmt all carry the gross (net + tax), because the discount
            ' is 0.
            StrInsert = StrInsert & "" & Val(GrAmount) + Val(GrMakChrg) & ","
            ' These running totals feed the summary line and the tax lines written after the loop.
            NtAmount = NtAmount + Val(GrAmount) + Val(GrMakChrg)
            SNtPrice = SNtPrice + Val(GrAmount)
            NtTax = NtTax + Val(GrMakChrg)

            StrColumn = StrColumn & "DiscPer,"
            StrInsert = StrInsert & "0,"

            StrColumn = StrColumn & "Discount,"
            StrInsert = StrInsert & "0,"

            StrColumn = StrColumn & "WDiscAmt,"
            StrInsert = StrInsert & "" & Val(GrAmount) + Val(GrMakChrg) & ","

            StrColumn = StrColumn & "TotalAmt,"
            StrInsert = StrInsert & "" & Val(GrAmount) + Val(GrMakChrg) & ","

            StrColumn = StrColumn & "PurRate,"
            StrInsert = StrInsert & "" & Val(Rd) & ","

            StrColumn = StrColumn & "MRP,"
            StrInsert = StrInsert & "" & Val(Rd) & ","

            StrColumn = StrColumn & "SalRate,"
            StrInsert = StrInsert & "" & Val(Rd) & ","

            StrColumn = StrColumn & "EanCode,"
            ' EanCode holds the material code as text.
            StrInsert = StrInsert & "'" & Val(SubCode) & "',"

            StrColumn = StrColumn & "IntLineSet,"
            StrInsert = StrInsert & "1,"

            StrColumn = StrColumn & "Wastage,"
            StrInsert = StrInsert & "0,"

            StrColumn = StrColumn & "Categorycode,"
            StrInsert = StrInsert & "'" & Trim(Cat) & "',"
            StrColumn = StrColumn & "Tax,"
            ' Tax is this line's own tax share, while TaxPer is the full percent.
            StrInsert = StrInsert & "" & Val(GrMakChrg) & ","

            StrColumn = StrColumn & "TaxPer,"
            StrInsert = StrInsert & "" & Val(GrmPer1) & ","


            StrColumn = StrColumn & "Flag,"
            ' Flag 'D' with IntLineSet 1 marks these per-rate lines. The summary line uses 'P'
            ' with 2, and the tax lines use 'T' with 3 and 4.
            StrInsert = StrInsert & "'D',"

            StrColumn = StrColumn & "ConvertString,"
            StrInsert = StrInsert & "'',"

            StrColumn = StrColumn & "VehicleNo,"
            ' The vehicle number goes to VehicleNo and the vehicle board name goes to HoldReason.
            StrInsert = StrInsert & "'" & Replace(Trim(CboVehicle.Text), "'", "''") & "',"

            StrColumn = StrColumn & "HoldReason,"
            StrInsert = StrInsert & "'" & Replace(Trim(CboVehicleName.Text), "'", "''") & "',"

            StrColumn = StrColumn & "SalesMan,"
            StrInsert = StrInsert & "" & AgentCode & ","

            StrColumn = StrColumn & "Remarks,"
            ' When the driver text ends with a positive code after a backtick, only the name
            ' before the backtick is stored. Typed free text is stored upper-cased as it is.
            If Val(Mid(CboDriver.Text, InStr(Trim(CboDriver.Text), "`") + 1)) > 0 Then
                StrInsert = StrInsert & "'" & Replace(Trim(Mid(CboDriver.Text, 1, InStr(Trim(CboDriver.Text), "`") - 1)), "'", "''") & "',"
            Else
                StrInsert = StrInsert & "'" & Replace(UCase(Trim(CboDriver.Text)), "'", "''") & "',"
            End If

            StrColumn = StrColumn & "OthRemarks,"
            ' The contract supervisor goes, upper-cased, into OthRemarks, and the driver cell
            ' number goes into DealerTagID.
            StrInsert = StrInsert & "'" & Replace(UCase(Trim(CboConSup.Text)), "'", "''") & "',"

            StrColumn = StrColumn & "DealerTagID,"
            StrInsert = StrInsert & "'" & Replace(Trim(CboDriverCellNo.Text), "'", "''") & "',"

            StrColumn = StrColumn & "RefNo,"
            ' RefNo, RecIssNo and YearControl are the same on every row of this save. The edit
            ' path matches on them when it flags these rows later.
            StrInsert = StrInsert & "" & NewRefNo & ","
            StrColumn = StrColumn & "RecIssNo,"
            StrInsert = StrInsert & "" & PurCtrlNo & ","

            StrColumn = StrColumn & "YearControl,"
            StrInsert = StrInsert & "'" & NewYearControl & "',"

            StrColumn = StrColumn & "Branch,"
            StrInsert = StrInsert & "" & Val(Trim(Mid(CboBranch.Text, InStr(Trim(CboBranch.Text), "`") + 1))) & ","
            StrColumn = StrColumn & "CashCounterCode,"
            StrInsert = StrInsert & "'" & Replace(Trim(Mid(CboCashCounter.Text, InStr(Trim(CboCashCounter.Text), "`") + 1)), "'", "''") & "',"

            StrColumn = StrColumn & "Node_Id,"
            StrInsert = StrInsert & "'" & Node_Id & "',"

            StrColumn = StrColumn & "upstaff,"
            ' The staff code is read from the main form's user-code label.
            StrInsert = StrInsert & "" & Val(Trim(frmSKSUNMAIN.lblusercode.Text)) & ","


            StrColumn = StrColumn & "updated,"
            ' The time is built from unpadded parts, so 9:05:03 is stored as 9:5:3.
            StrInsert = StrInsert & "'" & Now.ToString("dd/MMM/yyyy") & "',"

            StrColumn = StrColumn & "uptime,"
            StrInsert = StrInsert & "'" & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "',"


            StrColumn = StrColumn & "edi,"
            StrInsert = StrInsert & "'N',"

            StrColumn = StrColumn & "de,"
            StrInsert = StrInsert & "'N',"

            StrColumn = StrColumn & "Projectcode,"
            StrInsert = StrInsert & "26,"

            StrColumn = StrColumn & "BillType,"
            StrInsert = StrInsert & "'CR',"

            StrColumn = StrColumn & "CreditDays,"
            StrInsert = StrInsert & "15,"

            StrColumn = StrColumn & "EntryPoint,"
            StrInsert = StrInsert & "'METERIAL PURCHASE',"


            StrColumn = StrColumn & "RecIss"
            StrInsert = StrInsert & "'R'"

            ' The insert runs on StrSqlT, so it is part of TRANS.
            MainForm.StrSqlT.CommandText = "insert into DPurchase(" + StrColumn + ") values (" + StrInsert + ")"
            MainForm.StrSqlT.ExecuteNonQuery()


            cntss = cntss + 1
        Loop
        ' No rate row means no purchase line was written. The jump goes to the rollback path,
        ' which also undoes the counter and RefNo updates.
        If cntss <= 0 Then
            MsgBox("Purchase RateMaster Not Exist, Kindly Create Purchase Rate Master")
            GoTo a
        End If
        SSGST = 0
        SCGST = 0
        SIGST = 0
        ' The category row in MAINDB supplies the purchase account for the summary line and the
        ' CGST, SGST and IGST account codes. An unknown category rolls the save back.
        rs = SKDATA("select * from " & MAINDB & ".Dbo.Category with (nolock) where CategoryCode='" & Trim(Cat) & "' ", BackCon)
        If rs.Read Then
            SCGST = Val(rs("PurTaxCGSTCode") & "")
            SSGST = Val(rs("PurTaxSGSTCode") & "")
            SIGST = Val(rs("PurTaxIGSTCode") & "")

            StrColumn = "CusCode,"
            ' The column strings restart here for the summary line. Its CusCode is the category's
            ' purchase account, and the same code is repeated in AgainstCusCode below.
            StrInsert = "" & Val(rs("PurchaseCode") & "") & ","
            cusCode = Val(rs("PurchaseCode") & "")
        Else
            MsgBox("TaxCategory Not Valid")
            GoTo a
        End If


        rs.Close()

        ' The summary line uses the loop totals, net amount and total tax. Its rate is the rate
        ' typed on the form, not the rate master values.
        GrAmount = SNtPrice
        GrMakChrg = NtTax
        Rd = Val(TxtRate.Text)



        StrColumn = StrColumn & "RDate,"
        StrInsert = StrInsert & "'" + Format(DtpDate.Value, "dd/MMM/yyyy") + "',"

        StrColumn = StrColumn & "BillDate,"
        StrInsert = StrInsert & "'" + Format(DtpDate.Value, "dd/MMM/yyyy") + "',"

        StrColumn = StrColumn & "InvDate,"
        StrInsert = StrInsert & "'" + Format(DtpDate.Value, "dd/MMM/yyyy") + "',"

        StrColumn = StrColumn & "AgainstCusCode,"
        StrInsert = StrInsert & "" & cusCode & ","

        StrColumn = StrColumn & "BillNo,"
        If Trim(EBillNo) = "" Then
            StrInsert = StrInsert & "'" & "PUM" & Replace(Trim(Mid(CboCashCounter.Text, InStr(Trim(CboCashCounter.Text), "`") + 1)), "'", "''") & Val(PurCtrlNo) & "-" & NewYearControl & Val(Trim(Mid(CboBranch.Text, InStr(Trim(CboBranch.Text), "`") + 1))) & "',"
        Else
            StrInsert = StrInsert & "'" & Trim(EBillNo) & "',"
        End If

        StrColumn = StrColumn & "InvoiceNo,"
        StrInsert = StrInsert & "'" & PurCtrlNo & "',"

        StrColumn = StrColumn & "ProCode,"
        StrInsert = StrInsert & "0,"

        StrColumn = StrColumn & "SubCode,"
        StrInsert = StrInsert & "" & Val(SubCode) & ","

        StrColumn = StrColumn & "TaxType,"
        StrInsert = StrInsert & "'LOCAL GST',"

        StrColumn = StrColumn & "Purity,"
        StrInsert = StrInsert & "0,"

        StrColumn = StrColumn & "Pieces,"
        StrInsert = StrInsert & "" & Val(TxtQty.Text) & ","

        StrColumn = StrColumn & "FreePieces,"
        StrInsert = StrInsert & "0,"

        StrColumn = StrColumn & "WOFreePieces,"
        StrInsert = StrInsert & "" & Val(TxtQty.Text) & ","

        StrColumn = StrColumn & "Weight,"
        StrInsert = StrInsert & "0,"

        StrColumn = StrColumn & "LessWeight,"
        StrInsert = StrInsert & "0,"

        StrColumn = StrColumn & "NetWeight,"
        StrInsert = StrInsert & "0,"

        StrColumn = StrColumn & "PureWeight,"
        StrInsert = StrInsert & "0,"

        StrColumn = StrColumn & "Rate,"
        StrInsert = StrInsert & "" & Val(Rd) & ","

        StrColumn = StrColumn & "MakCharge,"
        StrInsert = StrInsert & "0,"
        StrColumn = StrColumn & "Amount,"
        ' The net total is rounded to a whole number, so 2857.1 is written as 2857. This line's
        ' Tax is 0, because the tax is carried by the lines below.
        StrInsert = StrInsert & "" & Format(Val(GrAmount), "0") & ","

        StrColumn = StrColumn & "DiscPer,"
        StrInsert = StrInsert & "0,"

        StrColumn = StrColumn & "Discount,"
        StrInsert = StrInsert & "0,"

        StrColumn = StrColumn & "WDiscAmt,"
        StrInsert = StrInsert & "" & Format(Val(GrAmount), "0") & ","

        StrColumn = StrColumn & "TotalAmt,"
        StrInsert = StrInsert & "" & Format(Val(GrAmount), "0") & ","

        StrColumn = StrColumn & "PurRate,"
        StrInsert = StrInsert & "" & Val(Rd) & ","

        StrColumn = StrColumn & "MRP,"
        StrInsert = StrInsert & "" & Val(Rd) & ","

        StrColumn = StrColumn & "SalRate,"
        StrInsert = StrInsert & "" & Val(Rd) & ","

        StrColumn = StrColumn & "EanCode,"
        StrInsert = StrInsert & "'" & Val(SubCode) & "',"

        StrColumn = StrColumn & "IntLineSet,"
        StrInsert = StrInsert & "2,"

        StrColumn = StrColumn & "Wastage,"
        StrInsert = StrInsert & "0,"

        StrColumn = StrColumn & "Categorycode,"
        StrInsert = StrInsert & "'" & Trim(Cat) & "',"
        StrColumn = StrColumn & "Tax,"
        StrInsert = StrInsert & "0,"
        StrColumn = StrColumn & "TaxPer,"
        StrInsert = StrInsert & "" & Val(GrmPer1) & ","

        StrColumn = StrColumn & "Flag,"
        StrInsert = StrInsert & "'P',"

        StrColumn = StrColumn & "ConvertString,"
        StrInsert = StrInsert & "'',"

        StrColumn = StrColumn & "VehicleNo,"
        StrInsert = StrInsert & "'" & Replace(Trim(CboVehicle.Text), "'", "''") & "',"

        StrColumn = StrColumn & "HoldReason,"
        StrInsert = StrInsert & "'" & Replace(Trim(CboVehicleName.Text), "'", "''") & "',"

        StrColumn = StrColumn & "SalesMan,"
        StrInsert = StrInsert & "" & AgentCode & ","

        StrColumn = StrColumn & "Remarks,"
        If Val(Mid(CboDriver.Text, InStr(Trim(CboDriver.Text), "`") + 1)) > 0 Then
            StrInsert = StrInsert & "'" & Replace(Trim(Mid(CboDriver.Text, 1, InStr(Trim(CboDriver.Text), "`") - 1)), "'", "''") & "',"
        Else
            StrInsert = StrInsert & "'" & Replace(UCase(Trim(CboDriver.Text)), "'", "''") & "',"
        End If

        StrColumn = StrColumn & "OthRemarks,"
        StrInsert = StrInsert & "'" & Replace(UCase(Trim(CboConSup.Text)), "'", "''") & "',"

        StrColumn = StrColumn & "DealerTagID,"
        StrInsert = StrInsert & "'" & Replace(Trim(CboDriverCellNo.Text), "'", "''") & "',"

        StrColumn = StrColumn & "RefNo,"
        StrInsert = StrInsert & "" & NewRefNo & ","
        StrColumn = StrColumn & "RecIssNo,"
        StrInsert = StrInsert & "" & PurCtrlNo & ","

        StrColumn = StrColumn & "YearControl,"
        StrInsert = StrInsert & "'" & NewYearControl & "',"

        StrColumn = StrColumn & "Branch,"
        StrInsert = StrInsert & "" & Val(Trim(Mid(CboBranch.Text, InStr(Trim(CboBranch.Text), "`") + 1))) & ","

        StrColumn = StrColumn & "CashCounterCode,"
        StrInsert = StrInsert & "'" & Replace(Trim(Mid(CboCashCounter.Text, InStr(Trim(CboCashCounter.Text), "`") + 1)), "'", "''") & "',"

        StrColumn = StrColumn & "Node_Id,"
        StrInsert = StrInsert & "'" & Node_Id & "',"

        StrColumn = StrColumn & "upstaff,"
        StrInsert = StrInsert & "" & Val(Trim(frmSKSUNMAIN.lblusercode.Text)) & ","

        StrColumn = StrColumn & "updated,"
        StrInsert = StrInsert & "'" & Now.ToString("dd/MMM/yyyy") & "',"

        StrColumn = StrColumn & "uptime,"
        StrInsert = StrInsert & "'" & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "',"
        StrColumn = StrColumn & "edi,"
        StrInsert = StrInsert & "'N',"
        StrColumn = StrColumn & "de,"
        StrInsert = StrInsert & "'N',"
        StrColumn = StrColumn & "Projectcode,"
        StrInsert = StrInsert & "26,"
        StrColumn = StrColumn & "BillType,"
        StrInsert = StrInsert & "'CR',"

        StrColumn = StrColumn & "CreditDays,"
        StrInsert = StrInsert & "15,"

        StrColumn = StrColumn & "EntryPoint,"
        StrInsert = StrInsert & "'METERIAL PURCHASE',"


        StrColumn = StrColumn & "RecIss"
        ' The summary line is an issue ('I'), set against the per-rate receipt lines.
        StrInsert = StrInsert & "'I'"

        MainForm.StrSqlT.CommandText = "insert into DPurchase(" + StrColumn + ") values (" + StrInsert + ")"
        MainForm.StrSqlT.ExecuteNonQuery()


        ' With a total tax of 0, from a 0% category or all-zero rates, the CGST and SGST lines are
        ' skipped and the stock row is written next.
        If Val(GrMakChrg) = 0 Then GoTo oveer
        ' Both tax account codes must be set on the category. If either is missing, the whole save
        ' rolls back.
        If Val(SCGST) = 0 Then
            MsgBox("CGSTCODE NOT UPDATE IN CATEGORY MASTER")
            GoTo a
        End If
        If Val(SSGST) = 0 Then
            MsgBox("CGSTCODE NOT UPDATE IN CATEGORY MASTER")
            GoTo a
        End If
        ' For the CGST line, CusCode is the CGST account and TAXID is 'CGST'.
        StrColumn = "CusCode,"
        StrInsert = "" & Val(SCGST) & ","

        StrColumn = StrColumn & "RDate,"
        StrInsert = StrInsert & "'" + Format(DtpDate.Value, "dd/MMM/yyyy") + "',"

        StrColumn = StrColumn & "TAXID,"
        StrInsert = StrInsert & "'CGST',"

        StrColumn = StrColumn & "BillDate,"
        StrInsert = StrInsert & "'" + Format(DtpDate.Value, "dd/MMM/yyyy") + "',"

        StrColumn = StrColumn & "InvDate,"
        StrInsert = StrInsert & "'" + Format(DtpDate.Value, "dd/MMM/yyyy") + "',"
        StrColumn = StrColumn & "BillNo,"
        If Trim(EBillNo) = "" Then
            StrInsert = StrInsert & "'" & "PUM" & Replace(Trim(Mid(CboCashCounter.Text, InStr(Trim(CboCashCounter.Text), "`") + 1)), "'", "''") & Val(PurCtrlNo) & "-" & NewYearControl & Val(Trim(Mid(CboBranch.Text, InStr(Trim(CboBranch.Text), "`") + 1))) & "',"
        Else
            StrInsert = StrInsert & "'" & Trim(EBillNo) & "',"
        End If

        StrColumn = StrColumn & "InvoiceNo,"
        StrInsert = StrInsert & "'" & PurCtrlNo & "',"

        StrColumn = StrColumn & "ProCode,"
        StrInsert = StrInsert & "0,"

        StrColumn = StrColumn & "SubCode,"
        StrInsert = StrInsert & "" & Val(SubCode) & ","

        StrColumn = StrColumn & "TaxType,"
        StrInsert = StrInsert & "'LOCAL GST',"


        StrColumn = StrColumn & "Purity,"
        StrInsert = StrInsert & "0,"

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

        StrColumn = StrColumn & "Wastage,"
        StrInsert = StrInsert & "0,"

        StrColumn = StrColumn & "Rate,"
        StrInsert = StrInsert & "0,"

        StrColumn = StrColumn & "MakCharge,"
        StrInsert = StrInsert & "0,"
        StrColumn = StrColumn & "Amount,"
        ' Each tax line gets half of the total tax rounded to a whole number, written to two
        ' decimals. For example, tax 142.9 rounds to 143, so each half is 71.50. TaxPer is halved
        ' the same way, so 5 gives 2.50.
        StrInsert = StrInsert & "" & Format((Val(Format(Val(GrMakChrg), "0")) / (1 * 2)), "0.00") & ","

        StrColumn = StrColumn & "Categorycode,"
        StrInsert = StrInsert & "'" & Trim(Cat) & "',"
        StrColumn = StrColumn & "Tax,"
        StrInsert = StrInsert & "0,"
        StrColumn = StrColumn & "TaxPer,"
        StrInsert = StrInsert & "" & Format((Val(GrmPer1) / (1 * 2)), "0.00") & ","

        StrColumn = StrColumn & "Flag,"
        StrInsert = StrInsert & "'T',"

        StrColumn = StrColumn & "ConvertString,"
        StrInsert = StrInsert & "'',"

        StrColumn = StrColumn & "VehicleNo,"
        StrInsert = StrInsert & "'" & Replace(Trim(CboVehicle.Text), "'", "''") & "',"

        StrColumn = StrColumn & "HoldReason,"
        StrInsert = StrInsert & "'" & Replace(Trim(CboVehicleName.Text), "'", "''") & "',"

        StrColumn = StrColumn & "SalesMan,"
        StrInsert = StrInsert & "" & AgentCode & ","

        StrColumn = StrColumn & "Remarks,"
        If Val(Mid(CboDriver.Text, InStr(Trim(CboDriver.Text), "`") + 1)) > 0 Then
            StrInsert = StrInsert & "'" & Replace(Trim(Mid(CboDriver.Text, 1, InStr(Trim(CboDriver.Text), "`") - 1)), "'", "''") & "',"
        Else
            StrInsert = StrInsert & "'" & Replace(UCase(Trim(CboDriver.Text)), "'", "''") & "',"
        End If

        StrColumn = StrColumn & "OthRemarks,"
        StrInsert = StrInsert & "'" & Replace(UCase(Trim(CboConSup.Text)), "'", "''") & "',"

        StrColumn = StrColumn & "DealerTagID,"
        StrInsert = StrInsert & "'" & Replace(Trim(CboDriverCellNo.Text), "'", "''") & "',"

        StrColumn = StrColumn & "RefNo,"
        StrInsert = StrInsert & "" & NewRefNo & ","
        StrColumn = StrColumn & "RecIssNo,"
        StrInsert = StrInsert & "" & PurCtrlNo & ","

        StrColumn = StrColumn & "YearControl,"
        StrInsert = StrInsert & "'" & NewYearControl & "',"

        StrColumn = StrColumn & "Branch,"
        StrInsert = StrInsert & "" & Val(Trim(Mid(CboBranch.Text, InStr(Trim(CboBranch.Text), "`") + 1))) & ","

        StrColumn = StrColumn & "CashCounterCode,"
        StrInsert = StrInsert & "'" & Replace(Trim(Mid(CboCashCounter.Text, InStr(Trim(CboCashCounter.Text), "`") + 1)), "'", "''") & "',"

        StrColumn = StrColumn & "Node_Id,"
        StrInsert = StrInsert & "'" & Node_Id & "',"

        StrColumn = StrColumn & "upstaff,"
        StrInsert = StrInsert & "" & Val(Trim(frmSKSUNMAIN.lblusercode.Text)) & ","

        StrColumn = StrColumn & "updated,"
        StrInsert = StrInsert & "'" & Now.ToString("dd/MMM/yyyy") & "',"

        StrColumn = StrColumn & "uptime,"
        StrInsert = StrInsert & "'" & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "',"
        StrColumn = StrColumn & "IntLineSet,"
        ' IntLineSet 3 marks CGST and 4 marks SGST. AdjFlag 'R' is written only on these two tax
        ' lines.
        StrInsert = StrInsert & "3,"

        StrColumn = StrColumn & "edi,"
        StrInsert = StrInsert & "'N',"
        StrColumn = StrColumn & "de,"
        StrInsert = StrInsert & "'N',"
        StrColumn = StrColumn & "Projectcode,"
        StrInsert = StrInsert & "26,"
        StrColumn = StrColumn & "AdjFlag,"
        StrInsert = StrInsert & "'R',"
        StrColumn = StrColumn & "BillType,"
        StrInsert = StrInsert & "'CR',"

        StrColumn = StrColumn & "CreditDays,"
        StrInsert = StrInsert & "15,"

        StrColumn = StrColumn & "EntryPoint,"
        StrInsert = StrInsert & "'METERIAL PURCHASE',"


        StrColumn = StrColumn & "RecIss"
        StrInsert = StrInsert & "'I'"

        MainForm.StrSqlT.CommandText = "insert into DPurchase(" + StrColumn + ") values (" + StrInsert + ")"
        MainForm.StrSqlT.ExecuteNonQuery()


        ' The SGST line has the same layout as CGST but uses the SGST account, TAXID 'SGST' and
        ' IntLineSet 4.
        StrColumn = "CusCode,"
        StrInsert = "" & Val(SSGST) & ","

        StrColumn = StrColumn & "RDate,"
        StrInsert = StrInsert & "'" + Format(DtpDate.Value, "dd/MMM/yyyy") + "',"

        StrColumn = StrColumn & "TAXID,"
        StrInsert = StrInsert & "'SGST',"

        StrColumn = StrColumn & "BillDate,"
        StrInsert = StrInsert & "'" + Format(DtpDate.Value, "dd/MMM/yyyy") + "',"

        StrColumn = StrColumn & "InvDate,"
        StrInsert = StrInsert & "'" + Format(DtpDate.Value, "dd/MMM/yyyy") + "',"
        StrColumn = StrColumn & "BillNo,"
        If Trim(EBillNo) = "" Then
            StrInsert = StrInsert & "'" & "PUM" & Replace(Trim(Mid(CboCashCounter.Text, InStr(Trim(CboCashCounter.Text), "`") + 1)), "'", "''") & Val(PurCtrlNo) & "-" & NewYearControl & Val(Trim(Mid(CboBranch.Text, InStr(Trim(CboBranch.Text), "`") + 1))) & "',"
        Else
            StrInsert = StrInsert & "'" & Trim(EBillNo) & "',"
        End If


        StrColumn = StrColumn & "InvoiceNo,"
        StrInsert = StrInsert & "'" & PurCtrlNo & "',"

        StrColumn = StrColumn & "ProCode,"
        StrInsert = StrInsert & "0,"

        StrColumn = StrColumn & "SubCode,"
        StrInsert = StrInsert & "" & Val(SubCode) & ","

        StrColumn = StrColumn & "TaxType,"
        StrInsert = StrInsert & "'LOCAL GST',"

        StrColumn = StrColumn & "Purity,"
        StrInsert = StrInsert & "0,"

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

        StrColumn = StrColumn & "Wastage,"
        StrInsert = StrInsert & "0,"

        StrColumn = StrColumn & "Rate,"
        StrInsert = StrInsert & "0,"

        StrColumn = StrColumn & "MakCharge,"
        StrInsert = StrInsert & "0,"
        StrColumn = StrColumn & "Amount,"
        StrInsert = StrInsert & "" & Format((Val(Format(Val(GrMakChrg), "0")) / (1 * 2)), "0.00") & ","

        StrColumn = StrColumn & "Categorycode,"
        StrInsert = StrInsert & "'" & Trim(Cat) & "',"
        StrColumn = StrColumn & "Tax,"
        StrInsert = StrInsert & "0,"
        StrColumn = StrColumn & "TaxPer,"
        StrInsert = StrInsert & "" & Format((Val(GrmPer1) / (1 * 2)), "0.00") & ","

        StrColumn = StrColumn & "Flag,"
        StrInsert = StrInsert & "'T',"

        StrColumn = StrColumn & "ConvertString,"
        StrInsert = StrInsert & "'',"

        StrColumn = StrColumn & "VehicleNo,"
        StrInsert = StrInsert & "'" & Replace(Trim(CboVehicle.Text), "'", "''") & "',"

        StrColumn = StrColumn & "HoldReason,"
        StrInsert = StrInsert & "'" & Replace(Trim(CboVehicleName.Text), "'", "''") & "',"

        StrColumn = StrColumn & "SalesMan,"
        StrInsert = StrInsert & "" & AgentCode & ","

        StrColumn = StrColumn & "Remarks,"
        If Val(Mid(CboDriver.Text, InStr(Trim(CboDriver.Text), "`") + 1)) > 0 Then
            StrInsert = StrInsert & "'" & Replace(Trim(Mid(CboDriver.Text, 1, InStr(Trim(CboDriver.Text), "`") - 1)), "'", "''") & "',"
        Else
            StrInsert = StrInsert & "'" & Replace(UCase(Trim(CboDriver.Text)), "'", "''") & "',"
        End If

        StrColumn = StrColumn & "OthRemarks,"
        StrInsert = StrInsert & "'" & Replace(UCase(Trim(CboConSup.Text)), "'", "''") & "',"

        StrColumn = StrColumn & "DealerTagID,"
        StrInsert = StrInsert & "'" & Replace(Trim(CboDriverCellNo.Text), "'", "''") & "',"

        StrColumn = StrColumn & "RefNo,"
        StrInsert = StrInsert & "" & NewRefNo & ","
        StrColumn = StrColumn & "RecIssNo,"
        StrInsert = StrInsert & "" & PurCtrlNo & ","

        StrColumn = StrColumn & "YearControl,"
        StrInsert = StrInsert & "'" & NewYearControl & "',"

        StrColumn = StrColumn & "Branch,"
        StrInsert = StrInsert & "" & Val(Trim(Mid(CboBranch.Text, InStr(Trim(CboBranch.Text), "`") + 1))) & ","

        StrColumn = StrColumn & "CashCounterCode,"
        StrInsert = StrInsert & "'" & Replace(Trim(Mid(CboCashCounter.Text, InStr(Trim(CboCashCounter.Text), "`") + 1)), "'", "''") & "',"

        StrColumn = StrColumn & "Node_Id,"
        StrInsert = StrInsert & "'" & Node_Id & "',"

        StrColumn = StrColumn & "upstaff,"
        StrInsert = StrInsert & "" & Val(Trim(frmSKSUNMAIN.lblusercode.Text)) & ","

        StrColumn = StrColumn & "updated,"
        StrInsert = StrInsert & "'" & Now.ToString("dd/MMM/yyyy") & "',"

        StrColumn = StrColumn & "uptime,"
        StrInsert = StrInsert & "'" & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "',"
        StrColumn = StrColumn & "IntLineSet,"
        StrInsert = StrInsert & "4,"
        StrColumn = StrColumn & "edi,"
        StrInsert = StrInsert & "'N',"
        StrColumn = StrColumn & "de,"
        StrInsert = StrInsert & "'N',"
        StrColumn = StrColumn & "Projectcode,"
        StrInsert = StrInsert & "26,"
        StrColumn = StrColumn & "AdjFlag,"
        StrInsert = StrInsert & "'R',"
        StrColumn = StrColumn & "BillType,"
        StrInsert = StrInsert & "'CR',"

        StrColumn = StrColumn & "CreditDays,"
        StrInsert = StrInsert & "15,"

        StrColumn = StrColumn & "EntryPoint,"
        StrInsert = StrInsert & "'METERIAL PURCHASE',"


        StrColumn = StrColumn & "RecIss"
        StrInsert = StrInsert & "'I'"

        MainForm.StrSqlT.CommandText = "insert into DPurchase(" + StrColumn + ") values (" + StrInsert + ")"
        MainForm.StrSqlT.ExecuteNonQuery()
oveer:

        ' This point is reached after the tax lines, or directly when there is no tax. The
        ' InventoryTrans receipt ('R') adds the weight to branch stock, and the stock total in
        ' CmdSave_Click adds 'R' rows and subtracts all others.
        StrColumn = "CusCode,"
        StrInsert = "" & Val(0) & ","
        StrColumn = StrColumn & "Procode,"
        StrInsert = StrInsert & "" & Val(0) & ","
        StrColumn = StrColumn & "TranDate,"
        StrInsert = StrInsert & "'" + Format(DtpDate.Value, "dd/MMM/yyyy") + "',"

        StrColumn = StrColumn & "BillDate,"
        StrInsert = StrInsert & "'" + Format(DtpDate.Value, "dd/MMM/yyyy") + "',"

        StrColumn = StrColumn & "InvDate,"
        StrInsert = StrInsert & "'" + Format(DtpDate.Value, "dd/MMM/yyyy") + "',"

        StrColumn = StrColumn & "BillNo,"
        ' In edit mode the old bill number is kept; otherwise the same PUM number as on the
        ' DPurchase lines is built. A 'PU' row with a 'PUM' bill number is what CmdSave_Click
        ' counts for the daily cap per material and branch.
        If EntMode = 2 Then
            StrInsert = StrInsert & "'" & Trim(EBillNo) & "',"
        Else
            StrInsert = StrInsert & "'" & "PUM" & Replace(Trim(Mid(CboCashCounter.Text, InStr(Trim(CboCashCounter.Text), "`") + 1)), "'", "''") & Val(PurCtrlNo) & "-" & NewYearControl & Val(Trim(Mid(CboBranch.Text, InStr(Trim(CboBranch.Text), "`") + 1))) & "',"
        End If
        StrColumn = StrColumn & "InvoiceNo,"
        StrInsert = StrInsert & "'" & PurCtrlNo & "',"

        StrColumn = StrColumn & "SubCode,"
        StrInsert = StrInsert & "" & Val(SubCode) & ","

        StrColumn = StrColumn & "Pieces,"
        ' The weight is stored to three decimals, so 2.5 becomes 2.500, while the rates below use
        ' two decimals.
        StrInsert = StrInsert & "" & Format(Val(TxtQty.Text), "0.000") & ","

        StrColumn = StrColumn & "Active,"
        StrInsert = StrInsert & "'Y',"

        StrColumn = StrColumn & "EanCode,"
        StrInsert = StrInsert & "'" & SubCode & "',"

        StrColumn = StrColumn & "MRP,"
        StrInsert = StrInsert & "" & Format(Val(Rd), "0.00") & ","

        StrColumn = StrColumn & "SalRate,"
        StrInsert = StrInsert & "" & Format(Val(Rd), "0.00") & ","

        StrColumn = StrColumn & "PurRate,"
        StrInsert = StrInsert & "" & Format(Val(Rd), "0.00") & ","

        StrColumn = StrColumn & "RefNo,"
        StrInsert = StrInsert & "" & NewRefNo & ","
        StrColumn = StrColumn & "RecIssNo,"
        StrInsert = StrInsert & "" & PurCtrlNo & ","

        StrColumn = StrColumn & "YearControl,"
        StrInsert = StrInsert & "'" & NewYearControl & "',"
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
        ' Branch and IssBranch are both set to the selected branch.
        StrColumn = StrColumn & "IssBranch,"
        StrInsert = StrInsert & "" & Val(Trim(Mid(CboBranch.Text, InStr(Trim(CboBranch.Text), "`") + 1))) & ","
        StrColumn = StrColumn & "de"
        StrInsert = StrInsert & "'N'"

        MainForm.StrSqlT.CommandText = "insert into InventoryTrans(" + StrColumn + ") values (" + StrInsert + ")"
        MainForm.StrSqlT.ExecuteNonQuery()


' L1 is reached by falling through after the last insert and also by any error since On Error GoTo
' L1. Err.Description tells the two apart: empty means success and leads to the commit.
L1:
        If Conn IsNot Nothing Then Conn.Close()
        If Trim(Err.Description) <> "" Then
            ' On Yes the error is cleared, any begun transaction is rolled back, and Resume L0
            ' repeats the save from the counter reads, so the numbers are read afresh. On No the
            ' flow falls through to label a.
            If MsgBox(Err.Description + "Are You Continue", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
                Err.Description = ""
                If ct = 1 Then TRANS.Rollback()
                Resume L0
            End If
' Label a is also the target of the checks that fail inside the transaction. It rolls back only
' when ct is 1.
a:
            If ct = 1 Then TRANS.Rollback()

        Else
            ' After the commit, errors while writing the print file go to L2. A file failure shows
            ' a message, but the saved entry stays committed.
            TRANS.Commit()
            On Error GoTo L2
            TxtAmount.Text = ""
            TxtQty.Text = ""
            ' Print.txt in SKCurDir is overwritten with this save's reference number, control
            ' number, bill type, year control and bill date.
            FileOpen(1, SKCurDir + "\Print.txt", OpenMode.Output, OpenAccess.Write, , Len(1))
            PrintLine(1, "RefNo" + Space(7) + ":" & Val(NewRefNo))
            ' The control number is prefixed RE when the transaction type is RECEIPT, and PA
            ' otherwise.
            If Trim(CboTranType.Text) = "RECEIPT" Then
                PrintLine(1, "RecIssNo" + Space(4) + ":" + "RE" & Val(PurCtrlNo))
            Else
                PrintLine(1, "RecIssNo" + Space(4) + ":" + "PA" & Val(PurCtrlNo))
            End If
            PrintLine(1, "BillType" + Space(4) + ":" + "J")
            PrintLine(1, "YearControl" + Space(1) + ":" + Trim(NewYearControl))
            PrintLine(1, "BillDate" + Space(4) + ":" + Format(DtpDate.Value, "dd/MMM/yyyy"))
            FileClose(1)
L2:
            ' When a write failed midway, FileClose here releases file 1 before the message is
            ' shown.
            If Err.Number <> 0 Then
                FileClose(1)
                MsgBox(Err.Description)
            End If
            On Error GoTo 0

            ' CmdAdd_Click resets the form for a new entry. SaveYN is set True only here, after
            ' the commit.
            MsgBox("Success")
            CmdAdd_Click(CmdAdd, SKClick)
            SaveYN = True

        End If

    End Sub

#End Region

End Class
