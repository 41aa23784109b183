Imports System.Data.SqlClient
Partial Public Class FrmPurchase
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Saves one material purchase inside a single transaction on TranCon. It first validates the
    ''' date, the quantity and the material. It then takes the next reference numbers and, in edit
    ''' mode 2, soft-deletes the entry being replaced. Next it inserts one 'D' DPurchase row per
    ''' active rate master row, a 'P' summary row, CGST and SGST 'T' rows when tax is nonzero, and
    ''' one InventoryTrans stock row. After the commit it writes Print.txt for SKPrint_PrintPage and
    ''' runs the Add handler. Any runtime error goes to L1, where the user may retry the whole save
    ''' from L0.
    ''' </summary>
    Private Sub SAV()

        ' The entry date may not be later than the date held on MainForm.DtpServerDate, so entries
        ' cannot be posted ahead of the server's day.
        If DtpDate.Value > MainForm.DtpServerDate.Value Then
            MsgBox("Not Accept Future Date ")
            DtpDate.Focus()
            Exit Sub
        End If
        ' Val gives 0 for blank or non-numeric text, so an empty quantity is rejected here before
        ' any lookup runs.
        If Val(TxtPieces.Text) = 0 Then
            MsgBox("Invalid Qty")
            Exit Sub
        End If
        ' CusCode holds the supplier from each rate master row while the 'D' rows are built. It is
        ' then overwritten with the category's PurchaseCode for the 'P' row.
        Dim CusCode As Double
        Dim SubCode As Integer = 0
        ' AssAmt is the tax-exclusive amount and TaxTotal the tax portion, both split out of the
        ' tax-inclusive pieces × rate. TaxPer comes from the category.
        Dim TaxTotal, AssAmt, TaxPer As Double
        Dim PCategory As String
        Dim RDA As SqlDataAdapter
        Dim RSA As SqlDataReader
        Dim CMDB As SqlCommandBuilder
        ' CONN is a separate connection on MainStr, opened only to fill the rate master table. It
        ' stays outside the transaction.
        Dim CONN As SqlConnection
        PCategory = ""
        TaxPer = 0
        ' The typed name must exactly match a sub-product that is active and flagged for sales;
        ' quotes are doubled. The category comes from the parent product, and the tax percent from
        ' that category's PTax. Only the first matching row is read.
        RSA = conset.SKDATA("Select SubCode,(Select Top 1 Category from Product where ProCode=S.ProCode) Category,(select top 1 PTax from Category where CategoryCode=(Select Top 1 Category from Product where ProCode=S.ProCode)) TaxPer from SubProduct S where ISNULL(Active,'')<>'N' AND ISNULL(Sales,'')='Y' and SubProName='" & Replace(Trim(CboSubProduct.Text), "'", "''") & "'", MainCon)
        If RSA.Read Then
            ' Blank columns become 0 or "" through Val and Trim, which the checks below then
            ' reject.
            SubCode = Val(RSA("SubCode") & "")
            PCategory = Trim(RSA("Category") & "")
            TaxPer = Val(RSA("TaxPer") & "")
        Else
            MsgBox("Meterial Name Invalid")
            CboSubProduct.Focus()
            Exit Sub
        End If
        ' At least one active rate master row must exist for the sub-product. The same query runs
        ' again later to drive the 'D' rows.
        RSA = conset.SKDATA("select * from PurRateMaster with (nolock) where SubCode=" & Val(SubCode) & " and isnull(Active,'')<>'N'", MainCon)
        If RSA.Read = False Then
            MsgBox("Purchase Rate Master Not Exist, Kindly Create Purchase Rate Master")
            Exit Sub
        End If

        ' SubCode stays 0 when the SubCode column was blank, even though a row was found.
        If Val(SubCode) = 0 Then
            MsgBox("Invalid Meterial Name")
            Exit Sub
        End If
        ' A blank category would leave the tax ledger lookup below with nothing to match, so it is
        ' refused here.
        If Trim(PCategory) = "" Then
            MsgBox("Invalid Category")
            Exit Sub
        End If
        If Val(TxtPieces.Text) = 0 Then
            MsgBox("Invalid Qty")
            Exit Sub
        End If
        Dim RBranch As String = ""
        Dim RCashCode, RTranCode As Double
        RTranCode = 0
        RCashCode = 0
        CboReverse.Text = ""
        If Trim(CboReverse.Text) = "" Then
            RBranch = ""
        Else
            If InStr(Trim(CboReverse.Text), "`") > 0 Then
                RSA = conset.SKDATA("SELECT * FROM Branch  with (nolock) WHERE compcode='" & Mid(Trim(CboReverse.Text), InStr(Trim(CboReverse.Text), "`") + 1) & "'", MainCon)
                If RSA.Read = True Then
                    RBranch = "[" & Trim(RSA("servername") & "") & "]" & "." & Trim(RSA("CompCode") & "")
                    RTranCode = Val(RSA("BranchCode") & "")
                Else
                    RSA.Close()
                    MsgBox("Invalid Reverse Branch")
                    Exit Sub
                End If
                RSA.Close()
                Dim XStr As String
                XStr = "select * from " & RBranch & "Main.Dbo.paramcontrol  with (nolock) where paramcode='CASHCODE'"
                RSA = conset.SKDATA(XStr, MainCon)
                If RSA.Read Then
                    If RSA("paramlong") Is DBNull.Value Then
                    Else
                        RCashCode = RSA("ParamLong")
                    End If
                End If
                If Val(RCashCode) = 0 Then
                    MsgBox("Invalid Reverse Branch A/C Code")
                    Exit Sub
                End If
                If Val(RTranCode) = 0 Then
                    MsgBox("Invalid Reverse Branch")
                    Exit Sub
                End If
            Else
                MsgBox("Invalid Reverse Branch")
                Exit Sub
            End If

        End If

        'Open Connection
        SkCon = 6
        If SkCon = 6 Then
            ' From here any runtime error jumps to L1. L1 either retries from L0 or rolls back.
            On Error GoTo L1
' Resume L0 re-enters here after a rollback. The Dim below then runs again, so REstaff is back to
' 0 and the numbers are fetched afresh.
L0:
            ' REstaff becomes 1 only once TRANS exists, so L1 and L3 roll back only a transaction
            ' that was actually begun.
            Dim REstaff As Integer = 0
            ' The shared reader and the main connection are closed first, because both are
            ' reopened below for the BControl read.
            If Not MainForm.RSS.IsClosed Then MainForm.RSS.Close()
            If MainForm.StrSql.Connection.State <> 0 Then
                MainForm.StrSql.Connection.Close()
            End If

            ' This query matches no rows. Running it opens TranCon just before BeginTransaction,
            ' and every later StrSqlT statement joins that transaction.
            MainForm.StrSqlT = New SqlClient.SqlCommand("select * from CardTrans where 1=2", TranCon)
            If MainForm.StrSqlT.Connection.State <> 0 Then
                MainForm.StrSqlT.Connection.Close()
            End If
            MainForm.StrSqlT.Connection.Open()
            MainForm.StrSqlT.ExecuteNonQuery()
            TRANS = TranCon.BeginTransaction
            REstaff = 1
            ' BControl is read over MainCon, outside the transaction, to get the last RefNo and
            ' the YearControl.
            MainForm.StrSql = New SqlClient.SqlCommand("Select * from " & TRANDB & ".Dbo.BControl", MainCon)
            If MainForm.StrSql.Connection.State <> 0 Then
                MainForm.StrSql.Connection.Close()
            End If
            MainForm.StrSql.Connection.Open()
            MainForm.StrSql.ExecuteNonQuery()
            MainForm.RSS = MainForm.StrSql.ExecuteReader()
            Dim Ref, Rat As Double
            Dim RRef As Long = 1
            Dim PurchaseTaxCodeCgst As Double
            Dim PurchaseTaxCodeSgst As Double
            Dim PurchaseTaxCodeIgst As Double

            ' Ref defaults to 1 when BControl has no row or a null RefNo. Otherwise it is the
            ' stored value plus 1, so 41 gives 42.
            Ref = 1
            Dim YearControl As String = ""

            If MainForm.RSS.Read Then
                If Not MainForm.RSS("RefNo") Is DBNull.Value Then
                    Ref = MainForm.RSS("RefNo") + 1
                End If
                ' A null or blank YearControl becomes "". It is then embedded in every row and in
                ' the built bill number.
                YearControl = IIf(MainForm.RSS("YearControl") & "" = "", "", MainForm.RSS("YearControl"))
            End If
            If Not MainForm.RSS.IsClosed Then MainForm.RSS.Close()
            Dim RSBA As SqlDataReader
            ' The branch code is the text after the backtick in CboBranch, so "MAIN`3" gives 3.
            ' With no backtick, InStr returns 0 and the whole text goes through Val.
            RSBA = conset.SKDATA("Select * from " & TRANDB & ".Dbo.BranchBControl where BranchCodes=" & Val(Trim(Mid(CboBranch.Text, InStr(Trim(CboBranch.Text), "`") + 1))), MainCon)
            If RSBA.Read Then
                ' New entries (EntMode 1) take the branch's SuperMarketPurNo plus 1. Any other
                ' mode keeps the stored value. RRef stays 1 when there is no row or the column is
                ' null.
                If EntMode = 1 Then
                    If RSBA("SuperMarketPurNo") Is DBNull.Value Then
                    Else
                        RRef = RSBA("SuperMarketPurNo") + 1
                    End If
                Else
                    If RSBA("SuperMarketPurNo") Is DBNull.Value Then
                    Else
                        RRef = RSBA("SuperMarketPurNo")
                    End If
                End If
            End If
            If Not RSBA.IsClosed Then RSBA.Close()
            ' This command is bound to TRANS and reused for every write below, with only
            ' CommandText changing. A failure in any one write therefore rolls back all of them.
            MainForm.StrSqlT = New SqlClient.SqlCommand("select * from CardTrans where 1=2", TranCon)
            MainForm.StrSqlT.Transaction = TRANS
            ' There is no WHERE clause, so the new RefNo is written to every Bcontrol row visible
            ' on TranCon, inside the transaction.
            MainForm.StrSqlT.CommandText = "Update Bcontrol set RefNo=" & Ref
            MainForm.StrSqlT.ExecuteNonQuery()

            ' Edit mode reuses the entry's existing ERecIssNo as RRef. The new rows therefore keep
            ' the old receipt number, while Ref is still a fresh number.
            If EntMode = 2 Then
                RRef = ERecIssNo
                MainForm.StrSqlT.CommandText = "Update BranchBControl set SuperMarketPurNo=SuperMarketPurNo  where branchcodes=" & Val(Trim(Mid(CboBranch.Text, InStr(Trim(CboBranch.Text), "`") + 1))) & ""
                MainForm.StrSqlT.ExecuteNonQuery()


                ' The old purchase rows of the edited entry are soft-deleted (de='Y', with staff,
                ' date and time) before the replacement rows are inserted. They are matched on
                ' receipt number, reference, year, date, bill number and entry point.
                MainForm.StrSqlT.CommandText = "Update Dpurchase set Transfered='',de='Y',DESTAFF=" & Val(conset.UserCode) & ",dedated='" & Now.ToString("dd/MMM/yyyy") & "',DEtime='" & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "' where RecIssNo=" & Val(ERecIssNo) _
                    & " and RefNo=" & Val(ERefNo) & " and YearControl =" & Trim(EYearControl) _
                    & " and Rdate='" & ERDate & "' and isnull(BillNo,'')='" & Trim(EBillNo) & "' and EntryPoint='METERIAL PURCHASE' "
                MainForm.StrSqlT.ExecuteNonQuery()

                ' Stock rows are matched on Trandate instead of Rdate, and carry no EntryPoint
                ' filter.
                MainForm.StrSqlT.CommandText = "Update InventoryTrans set Transfered='',de='Y',DESTAFF=" & Val(conset.UserCode) & ",dedated='" & Now.ToString("dd/MMM/yyyy") & "',DEtime='" & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "' where RecIssNo=" & Val(ERecIssNo) _
                  & " and RefNo=" & Val(ERefNo) & " and YearControl =" & Trim(EYearControl) _
                  & " and Trandate='" & ERDate & "' and isnull(BillNo,'')='" & Trim(EBillNo) & "' "
                MainForm.StrSqlT.ExecuteNonQuery()

                ' Outstanding rows are matched without a bill number, so every row of that
                ' receipt, reference, year and date is marked.
                MainForm.StrSqlT.CommandText = "Update OutStanding set Transfered='',de='Y',DESTAFF=" & Val(conset.UserCode) & ",dedated='" & Now.ToString("dd/MMM/yyyy") & "',DEtime='" & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "' where RecIssNo=" & Val(ERecIssNo) _
                    & " and RefNo=" & Val(ERefNo) & " and YearControl =" & Trim(EYearControl) _
                    & " and Rdate='" & ERDate & "' and EntryPoint='METERIAL PURCHASE' "
                MainForm.StrSqlT.ExecuteNonQuery()

            Else
                ' Other modes store the new RRef as the branch's last purchase number, so the next
                ' new entry gets RRef + 1.
                MainForm.StrSqlT.CommandText = "Update BranchBControl set SuperMarketPurNo=" & RRef & "  where branchcodes=" & Val(Trim(Mid(CboBranch.Text, InStr(Trim(CboBranch.Text), "`") + 1))) & ""
                MainForm.StrSqlT.ExecuteNonQuery()

            End If

            ' These sums run over all 'D' rows. discTotalAmt collects the net amounts, discTaxAmt
            ' the tax, and TotalAmt_without_TaxAmt the tax-inclusive gross. The 'P' row uses all
            ' three.
            Dim discTotalAmt As Double = 0
            Dim discTaxAmt As Double = 0
            Dim i As Integer
            Dim TotalAmt_without_TaxAmt As Double = 0
            Dim SQL As String
            ' This is the same rate master query as the check above, now filled into a DataTable
            ' so each row can be walked by index.
            SQL = "select * from PurRateMaster with (nolock) where SubCode=" & Val(SubCode) & " and isnull(Active,'')<>'N'"

            Rat = 0
            CONN = New SqlConnection()
            CONN.ConnectionString = MainStr
            CONN.Open()
            CMDB = New SqlCommandBuilder
            RDA = New SqlDataAdapter
            Dim DTS As New DataTable
            DTS = New DataTable
            RDA = New SqlDataAdapter(SQL, CONN)
            CMDB = New SqlCommandBuilder(RDA)
            RDA.Fill(DTS)
            CONN.Close()
            i = 0
            ' One 'D' row is inserted per active rate master row, each with the full TxtPieces
            ' quantity at that row's rate. After the loop, i equals the row count, and later code
            ' reads that value.
            For i = 0 To DTS.Rows.Count - 1
                CusCode = Val(Trim(DTS.Rows(i).Item("CusCode") & ""))
                Rat = Val(Trim(DTS.Rows(i).Item("Rate") & ""))
                ' Column names and values are built in step, one pair per field. Adding or
                ' removing a column needs the matching change in both strings, or the INSERT
                ' breaks.
                StrColumn = "CusCode,"
                StrInsert = CusCode & ","
                StrColumn = StrColumn & "RDate,"
                StrInsert = StrInsert & "'" & Format(DtpDate.Value, "dd/MMM/yyyy") & "',"
                StrColumn = StrColumn & "BillDate,"
                StrInsert = StrInsert & "'" & Format(DtpDate.Value, "dd/MMM/yyyy") & "',"
                StrColumn = StrColumn & "InvDate,"
                StrInsert = StrInsert & "'" & Format(DtpDate.Value, "dd/MMM/yyyy") & "',"
                StrColumn = StrColumn & "BillNo,"
                ' With no stored bill number, one is built as "PUM" + cash counter code + RRef +
                ' "-" + YearControl + branch code. For example, counter 2, RRef 15, YearControl
                ' "A" and branch 3 give "PUM215-A3".
                If Trim(EBillNo) = "" Then
                    StrInsert = StrInsert & "'" & "PUM" & Trim(Mid(CboCashCounter.Text, InStr(Trim(CboCashCounter.Text), "`") + 1)) & Val(RRef) & "-" & YearControl & Val(Trim(Mid(CboBranch.Text, InStr(Trim(CboBranch.Text), "`") + 1))) & "',"
                Else
                    StrInsert = StrInsert & "'" & Trim(EBillNo) & "',"
                End If

                StrColumn = StrColumn & "InvoiceNo,"
                StrInsert = StrInsert & "'" & Trim(RRef) & "',"
                StrColumn = StrColumn & "ProCode,"
                StrInsert = StrInsert & "0,"
                StrColumn = StrColumn & "SubCode,"
                StrInsert = StrInsert & Val(SubCode) & ","
                StrColumn = StrColumn & "TaxType,"
                StrInsert = StrInsert & "'LOCAL GST',"
                StrColumn = StrColumn & "Purity,"
                StrInsert = StrInsert & "0,"
                StrColumn = StrColumn & "Pieces,"
                StrInsert = StrInsert & Val(TxtPieces.Text) & ","
                StrColumn = StrColumn & "FreePieces,"
                StrInsert = StrInsert & "0,"
                StrColumn = StrColumn & "WOFreePieces,"
                StrInsert = StrInsert & Val(TxtPieces.Text) & ","
                StrColumn = StrColumn & "Weight,"
                StrInsert = StrInsert & "0,"
                StrColumn = StrColumn & "LessWeight,"
                StrInsert = StrInsert & "0,"
                StrColumn = StrColumn & "NetWeight,"
                StrInsert = StrInsert & "0,"
                StrColumn = StrColumn & "PureWeight,"
                StrInsert = StrInsert & "0,"
                StrColumn = StrColumn & "Rate,"
                StrInsert = StrInsert & Val(Rat) & ","
                StrColumn = StrColumn & "MakCharge,"
                StrInsert = StrInsert & "0,"

                'amount --->without tax
                StrColumn = StrColumn & "Amount,"
                ' With no tax, the whole pieces × rate is the net amount. Otherwise the rate is
                ' taken as tax-inclusive and split into net and tax.
                If Val(TaxPer) = 0 Then
                    AssAmt = Val(TxtPieces.Text) * Val(Rat)
                    TaxTotal = 0
                Else
                    ' The net is rounded to one decimal first. For example, 3 pieces at 100 with
                    ' 5% gives 300 / 1.05 = 285.714, stored as 285.7.
                    AssAmt = Format((Val(TxtPieces.Text) * Val(Rat)) / (1 + (Val(TaxPer) / 100)), "0.0")

                    ' The tax is the remainder, here 300 − 285.7 = 14.3. The net is then
                    ' recomputed from it, so net plus tax always equals the gross exactly.
                    TaxTotal = Format(Val(TxtPieces.Text) * Val(Rat) - AssAmt, "0.0")
                    AssAmt = (Val(TxtPieces.Text) * Val(Rat)) - TaxTotal

                End If
                ' Amount, WDiscAmt and TotalAmt all store net plus tax, which is the tax-inclusive
                ' gross (300 in the example).
                StrInsert = StrInsert & Val(AssAmt) + Val(TaxTotal) & ","

                TotalAmt_without_TaxAmt = TotalAmt_without_TaxAmt + Val(AssAmt) + Val(TaxTotal)
                discTotalAmt = discTotalAmt + Val(AssAmt)
                discTaxAmt = discTaxAmt + Val(TaxTotal)


                StrColumn = StrColumn & "DiscPer,"
                StrInsert = StrInsert & "0,"
                StrColumn = StrColumn & "Discount,"
                StrInsert = StrInsert & "0,"

                'total--->with tax
                StrColumn = StrColumn & "WDiscAmt,"
                StrInsert = StrInsert & Val(AssAmt) + Val(TaxTotal) & ","
                StrColumn = StrColumn & "TotalAmt,"
                StrInsert = StrInsert & Val(AssAmt) + Val(TaxTotal) & ","
                StrColumn = StrColumn & "PurRate,"
                StrInsert = StrInsert & Val(Rat) & ","
                StrColumn = StrColumn & "MRP,"
                StrInsert = StrInsert & Val(Rat) & ","
                StrColumn = StrColumn & "SalRate,"
                StrInsert = StrInsert & Val(Rat) & ","
                StrColumn = StrColumn & "EanCode,"
                StrInsert = StrInsert & "'" & Val(SubCode) & "',"
                StrColumn = StrColumn & "IntLineSet,"
                ' IntLineSet numbers the 'D' rows from 1, in rate master order.
                StrInsert = StrInsert & i + 1 & ","
                StrColumn = StrColumn & "Wastage,"
                StrInsert = StrInsert & "0,"
                StrColumn = StrColumn & "Categorycode,"
                StrInsert = StrInsert & "'" & Trim(PCategory) & "',"
                StrColumn = StrColumn & "Tax,"
                ' Each 'D' row carries its own tax portion. The 'P' row below stores 0 in Tax.
                StrInsert = StrInsert & Val(TaxTotal) & ","
                StrColumn = StrColumn & "TaxPer,"
                StrInsert = StrInsert & Val(TaxPer) & ","
                StrColumn = StrColumn & "Flag,"
                StrInsert = StrInsert & "'D',"
                StrColumn = StrColumn & "ConvertString,"
                StrInsert = StrInsert & "'',"
                StrColumn = StrColumn & "RefNo,"
                ' RefNo, RecIssNo, YearControl and BillNo tie every row of this entry together.
                ' The soft delete in edit mode and the printed voucher both match on these.
                StrInsert = StrInsert & Val(Ref) & ","
                StrColumn = StrColumn & "RecIssNo,"
                StrInsert = StrInsert & RRef & ","
                StrColumn = StrColumn & "YearControl,"
                StrInsert = StrInsert & "'" & YearControl & "',"
                StrColumn = StrColumn & "Branch,"
                StrInsert = StrInsert & Val(Trim(Mid(CboBranch.Text, InStr(Trim(CboBranch.Text), "`") + 1))) & ","
                StrColumn = StrColumn & "CashCounterCode,"
                StrInsert = StrInsert & "'" & Trim(Mid(CboCashCounter.Text, InStr(Trim(CboCashCounter.Text), "`") + 1)) & "',"
                StrColumn = StrColumn & "Node_Id,"
                StrInsert = StrInsert & "'" & Node_Id & "',"
                StrColumn = StrColumn & "upstaff,"
                StrInsert = StrInsert & Val(Trim(frmSKSUNMAIN.lblusercode.Text)) & ","
                StrColumn = StrColumn & "updated,"
                StrInsert = StrInsert & "'" & Now.ToString("dd/MMM/yyyy") & "',"
                StrColumn = StrColumn & "uptime,"
                ' The time is written without zero padding, so 9:05:03 is stored as 9:5:3.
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


                MainForm.StrSqlT.CommandText = "insert into DPurchase(" & StrColumn _
                   & ") values (" & StrInsert & ")"
                MainForm.StrSqlT.ExecuteNonQuery()

            Next i
            ' A For loop over zero rows leaves i at 0, so i <= 0 means no rate master row was
            ' read. The entry is then rolled back through L3.
            If i <= 0 Then
                MsgBox("Purchase RateMaster Not Exist, Kindly Create Purchase Rate Master")
                GoTo L3
            End If
            PurchaseTaxCodeCgst = 0
            PurchaseTaxCodeIgst = 0
            PurchaseTaxCodeSgst = 0
            ' The category is read over BackCon, outside the transaction. It supplies the CGST,
            ' SGST and IGST ledger codes and the purchase account.
            RSBA = conset.SKDATA("select * from " & MAINDB & ".Dbo.Category with (nolock) where CategoryCode='" & Trim(PCategory) & "' ", BackCon)
            If RSBA.Read Then
                PurchaseTaxCodeCgst = Val(RSBA("PurTaxCGSTCode") & "")
                PurchaseTaxCodeSgst = Val(RSBA("PurTaxSGSTCode") & "")
                PurchaseTaxCodeIgst = Val(RSBA("PurTaxIGSTCode") & "")
                ' CusCode now becomes the category's purchase account. The 'P' row uses it as both
                ' CusCode and AgainstCusCode.
                CusCode = Val(RSBA("PurchaseCode") & "")
            Else
                ' An unknown category aborts and rolls back everything written so far.
                MsgBox("TaxCategory Not Valid")
                GoTo L3
            End If

            RSBA.Close()


            ' The 'P' row takes the totals of all 'D' rows, not the last row's figures.
            AssAmt = discTotalAmt
            TaxTotal = discTaxAmt
            ' Rat becomes the average gross per piece. For example, a gross of 1180 over 10 pieces
            ' gives 118.00. The quantity was checked nonzero, so the division is defined.
            Rat = Format(Val(TotalAmt_without_TaxAmt) / Val(TxtPieces.Text), "0.00")

            StrColumn = "CusCode,"
            StrInsert = Val(CusCode) & ","
            StrColumn = StrColumn & "RDate,"
            StrInsert = StrInsert & "'" & Format(DtpDate.Value, "dd/MMM/yyyy") & "',"
            StrColumn = StrColumn & "BillDate,"
            StrInsert = StrInsert & "'" & Format(DtpDate.Value, "dd/MMM/yyyy") & "',"
            StrColumn = StrColumn & "InvDate,"
            StrInsert = StrInsert & "'" & Format(DtpDate.Value, "dd/MMM/yyyy") & "',"


            StrColumn = StrColumn & "AgainstCusCode,"
            StrInsert = StrInsert & Val(CusCode) & ","
            StrColumn = StrColumn & "BillNo,"
            If Trim(EBillNo) = "" Then
                StrInsert = StrInsert & "'" & "PUM" & Trim(Mid(CboCashCounter.Text, InStr(Trim(CboCashCounter.Text), "`") + 1)) & Val(RRef) & "-" & YearControl & Val(Trim(Mid(CboBranch.Text, InStr(Trim(CboBranch.Text), "`") + 1))) & "',"
            Else
                StrInsert = StrInsert & "'" & Trim(EBillNo) & "',"
            End If

            StrColumn = StrColumn & "InvoiceNo,"
            StrInsert = StrInsert & "'" & Val(RRef) & "',"

            StrColumn = StrColumn & "ProCode,"
            StrInsert = StrInsert & "0,"
            StrColumn = StrColumn & "SubCode,"
            StrInsert = StrInsert & Val(SubCode) & ","
            StrColumn = StrColumn & "TaxType,"
            StrInsert = StrInsert & "'LOCAL GST',"
            StrColumn = StrColumn & "Purity,"
            StrInsert = StrInsert & "0,"
            StrColumn = StrColumn & "Pieces,"
            StrInsert = StrInsert & Val(TxtPieces.Text) & ","
            StrColumn = StrColumn & "FreePieces,"
            StrInsert = StrInsert & "0,"
            StrColumn = StrColumn & "WOFreePieces,"
            StrInsert = StrInsert & Val(TxtPieces.Text) & ","
            StrColumn = StrColumn & "Weight,"
            StrInsert = StrInsert & "0,"
            StrColumn = StrColumn & "LessWeight,"
            StrInsert = StrInsert & "0,"
            StrColumn = StrColumn & "NetWeight,"
            StrInsert = StrInsert & "0,"
            StrColumn = StrColumn & "PureWeight,"
            StrInsert = StrInsert & "0,"
            StrColumn = StrColumn & "Rate,"
            StrInsert = StrInsert & Val(Rat) & ","
            StrColumn = StrColumn & "MakCharge,"
            StrInsert = StrInsert & "0,"

            StrColumn = StrColumn & "Amount,"
            ' The summary amount is the net rounded to whole units, so 285.7 is stored as 286.
            ' WDiscAmt and TotalAmt use the same figure.
            StrInsert = StrInsert & Format(Val(AssAmt), "0") & ","

            StrColumn = StrColumn & "DiscPer,"
            StrInsert = StrInsert & "0,"
            StrColumn = StrColumn & "Discount,"
            StrInsert = StrInsert & "0,"
            StrColumn = StrColumn & "WDiscAmt,"
            StrInsert = StrInsert & Format(Val(AssAmt), "0") & ","
            StrColumn = StrColumn & "TotalAmt,"
            StrInsert = StrInsert & Format(Val(AssAmt), "0") & ","

            StrColumn = StrColumn & "PurRate,"
            StrInsert = StrInsert & Val(Rat) & ","


            StrColumn = StrColumn & "MRP,"
            StrInsert = StrInsert & Val(Rat) & ","
            StrColumn = StrColumn & "SalRate,"
            StrInsert = StrInsert & Val(Rat) & ","
            StrColumn = StrColumn & "EanCode,"
            StrInsert = StrInsert & "'" & Val(SubCode) & "',"
            StrColumn = StrColumn & "IntLineSet,"
            ' The 'P' row's IntLineSet is i, the 'D' row count. With two rate rows it carries 2,
            ' and the tax rows below carry 3.
            StrInsert = StrInsert & "" & i & ","
            StrColumn = StrColumn & "Wastage,"
            StrInsert = StrInsert & "0,"
            StrColumn = StrColumn & "Categorycode,"
            StrInsert = StrInsert & "'" & Trim(PCategory) & "',"
            StrColumn = StrColumn & "Tax,"
            StrInsert = StrInsert & "0,"
            StrColumn = StrColumn & "TaxPer,"
            StrInsert = StrInsert & Val(TaxPer) & ","
            StrColumn = StrColumn & "Flag,"
            ' The 'P' row is marked RecIss 'I', while the 'D' rows are marked 'R'.
            StrInsert = StrInsert & "'P',"
            StrColumn = StrColumn & "ConvertString,"
            StrInsert = StrInsert & "'',"
            StrColumn = StrColumn & "RefNo,"
            StrInsert = StrInsert & Val(Ref) & ","
            StrColumn = StrColumn & "RecIssNo,"
            StrInsert = StrInsert & RRef & ","
            StrColumn = StrColumn & "YearControl,"
            StrInsert = StrInsert & "'" & YearControl & "',"
            StrColumn = StrColumn & "Branch,"
            StrInsert = StrInsert & Val(Trim(Mid(CboBranch.Text, InStr(Trim(CboBranch.Text), "`") + 1))) & ","
            StrColumn = StrColumn & "CashCounterCode,"
            StrInsert = StrInsert & "'" & Trim(Mid(CboCashCounter.Text, InStr(Trim(CboCashCounter.Text), "`") + 1)) & "',"
            StrColumn = StrColumn & "Node_Id,"
            StrInsert = StrInsert & "'" & Node_Id & "',"
            StrColumn = StrColumn & "upstaff,"
            StrInsert = StrInsert & Val(Trim(frmSKSUNMAIN.lblusercode.Text)) & ","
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
            StrInsert = StrInsert & "'I'"

            MainForm.StrSqlT.CommandText = "insert into DPurchase(" & StrColumn _
               & ") values (" & StrInsert & ")"
            MainForm.StrSqlT.ExecuteNonQuery()


            ' Tax rows are written only when the summed tax is nonzero. Each needs its ledger code
            ' from the category, and a missing code rolls back the whole save.
            If Val(TaxTotal) <> 0 Then

                If Val(PurchaseTaxCodeCgst) = 0 Then
                    MsgBox("CGSTCODE NOT UPDATE IN CATEGORY MASTER")
                    GoTo L3
                End If

                If Val(PurchaseTaxCodeSgst) = 0 Then
                    MsgBox("SGSTCODE NOT UPDATE IN CATEGORY MASTER")
                    GoTo L3
                End If

                ' In the CGST row, CusCode is the CGST ledger code, TAXID is 'CGST', and Pieces
                ' and Rate are 0.
                StrColumn = "CusCode,"
                StrInsert = Val(PurchaseTaxCodeCgst) & ","
                StrColumn = StrColumn & "RDate,"
                StrInsert = StrInsert & "'" & Format(DtpDate.Value, "dd/MMM/yyyy") & "',"
                StrColumn = StrColumn & "TAXID,"
                StrInsert = StrInsert & "'CGST',"
                StrColumn = StrColumn & "BillDate,"
                StrInsert = StrInsert & "'" & Format(DtpDate.Value, "dd/MMM/yyyy") & "',"
                StrColumn = StrColumn & "InvDate,"
                StrInsert = StrInsert & "'" & Format(DtpDate.Value, "dd/MMM/yyyy") & "',"
                StrColumn = StrColumn & "BillNo,"
                If Trim(EBillNo) = "" Then
                    StrInsert = StrInsert & "'" & "PUM" & Trim(Mid(CboCashCounter.Text, InStr(Trim(CboCashCounter.Text), "`") + 1)) & Val(RRef) & "-" & YearControl & Val(Trim(Mid(CboBranch.Text, InStr(Trim(CboBranch.Text), "`") + 1))) & "',"
                Else
                    StrInsert = StrInsert & "'" & Trim(EBillNo) & "',"
                End If
                StrColumn = StrColumn & "InvoiceNo,"
                StrInsert = StrInsert & "'" & Val(RRef) & "',"
                StrColumn = StrColumn & "ProCode,"
                StrInsert = StrInsert & "0,"
                StrColumn = StrColumn & "SubCode,"
                StrInsert = StrInsert & Val(SubCode) & ","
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

                ' Each half is the whole-rounded tax divided by 2. So 14.3 gives 14, then 7.00 per
                ' row, and an odd total such as 15 gives 7.50 each.
                StrInsert = StrInsert & Format(Val(Format(Val(TaxTotal), "0")) / 2, "0.00") & ","


                StrColumn = StrColumn & "Categorycode,"
                StrInsert = StrInsert & "'" & Trim(PCategory) & "',"

                StrColumn = StrColumn & "Tax,"
                StrInsert = StrInsert & "0,"
                StrColumn = StrColumn & "TaxPer,"
                ' The rate is halved the same way, so 18 is stored as 9.00 on each of the two
                ' rows.
                StrInsert = StrInsert & Format(Val(TaxPer) / 2, "0.00") & ","
                StrColumn = StrColumn & "Flag,"
                StrInsert = StrInsert & "'T',"
                StrColumn = StrColumn & "ConvertString,"
                StrInsert = StrInsert & "'',"
                StrColumn = StrColumn & "RefNo,"
                StrInsert = StrInsert & Val(Ref) & ","
                StrColumn = StrColumn & "RecIssNo,"
                StrInsert = StrInsert & RRef & ","
                StrColumn = StrColumn & "YearControl,"
                StrInsert = StrInsert & "'" & YearControl & "',"
                StrColumn = StrColumn & "Branch,"
                StrInsert = StrInsert & Val(Trim(Mid(CboBranch.Text, InStr(Trim(CboBranch.Text), "`") + 1))) & ","
                StrColumn = StrColumn & "CashCounterCode,"
                StrInsert = StrInsert & "'" & Trim(Mid(CboCashCounter.Text, InStr(Trim(CboCashCounter.Text), "`") + 1)) & "',"
                StrColumn = StrColumn & "Node_Id,"
                StrInsert = StrInsert & "'" & Node_Id & "',"
                StrColumn = StrColumn & "upstaff,"
                StrInsert = StrInsert & Val(Trim(frmSKSUNMAIN.lblusercode.Text)) & ","
                StrColumn = StrColumn & "updated,"
                StrInsert = StrInsert & "'" & Now.ToString("dd/MMM/yyyy") & "',"
                StrColumn = StrColumn & "uptime,"
                StrInsert = StrInsert & "'" & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "',"
                StrColumn = StrColumn & "IntLineSet,"
                StrInsert = StrInsert & "" & i + 1 & ","

                StrColumn = StrColumn & "edi,"
                StrInsert = StrInsert & "'N',"

                StrColumn = StrColumn & "de,"
                StrInsert = StrInsert & "'N',"
                StrColumn = StrColumn & "Projectcode,"
                StrInsert = StrInsert & "26,"
                StrColumn = StrColumn & "AdjFlag,"
                ' AdjFlag 'R' is set only on the tax rows.
                StrInsert = StrInsert & "'R',"
                StrColumn = StrColumn & "BillType,"
                StrInsert = StrInsert & "'CR',"
                StrColumn = StrColumn & "CreditDays,"
                StrInsert = StrInsert & "15,"
                StrColumn = StrColumn & "EntryPoint,"
                StrInsert = StrInsert & "'METERIAL PURCHASE',"


                StrColumn = StrColumn & "RecIss"
                StrInsert = StrInsert & "'I'"

                MainForm.StrSqlT.CommandText = "insert into DPurchase(" & StrColumn _
                    & ") values (" & StrInsert & ")"
                MainForm.StrSqlT.ExecuteNonQuery()

                ' The SGST row mirrors the CGST row. It differs only in its ledger code and TAXID.
                StrColumn = "CusCode,"
                StrInsert = Val(PurchaseTaxCodeSgst) & ","
                StrColumn = StrColumn & "RDate,"
                StrInsert = StrInsert & "'" & Format(DtpDate.Value, "dd/MMM/yyyy") & "',"
                StrColumn = StrColumn & "TAXID,"
                StrInsert = StrInsert & "'SGST',"
                StrColumn = StrColumn & "BillDate,"
                StrInsert = StrInsert & "'" & Format(DtpDate.Value, "dd/MMM/yyyy") & "',"
                StrColumn = StrColumn & "InvDate,"
                StrInsert = StrInsert & "'" & Format(DtpDate.Value, "dd/MMM/yyyy") & "',"
                StrColumn = StrColumn & "BillNo,"
                If Trim(EBillNo) = "" Then
                    StrInsert = StrInsert & "'" & "PUM" & Trim(Mid(CboCashCounter.Text, InStr(Trim(CboCashCounter.Text), "`") + 1)) & Val(RRef) & "-" & YearControl & Val(Trim(Mid(CboBranch.Text, InStr(Trim(CboBranch.Text), "`") + 1))) & "',"
                Else
                    StrInsert = StrInsert & "'" & Trim(EBillNo) & "',"
                End If
                StrColumn = StrColumn & "InvoiceNo,"

                StrInsert = StrInsert & "'" & Val(RRef) & "',"
                StrColumn = StrColumn & "ProCode,"
                StrInsert = StrInsert & "0,"
                StrColumn = StrColumn & "SubCode,"
                StrInsert = StrInsert & Val(SubCode) & ","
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
                StrInsert = StrInsert & Format(Val(Format(Val(TaxTotal), "0")) / 2, "0.00") & ","

                StrColumn = StrColumn & "Categorycode,"
                StrInsert = StrInsert & "'" & Trim(PCategory) & "',"
                StrColumn = StrColumn & "Tax,"
                StrInsert = StrInsert & "0,"
                StrColumn = StrColumn & "TaxPer,"
                StrInsert = StrInsert & Format(Val(TaxPer) / 2, "0.00") & ","
                StrColumn = StrColumn & "Flag,"
                StrInsert = StrInsert & "'T',"
                StrColumn = StrColumn & "ConvertString,"
                StrInsert = StrInsert & "'',"
                StrColumn = StrColumn & "RefNo,"
                StrInsert = StrInsert & Val(Ref) & ","
                StrColumn = StrColumn & "RecIssNo,"
                StrInsert = StrInsert & RRef & ","
                StrColumn = StrColumn & "YearControl,"
                StrInsert = StrInsert & "'" & YearControl & "',"
                StrColumn = StrColumn & "Branch,"
                StrInsert = StrInsert & Val(Trim(Mid(CboBranch.Text, InStr(Trim(CboBranch.Text), "`") + 1))) & ","
                StrColumn = StrColumn & "CashCounterCode,"
                StrInsert = StrInsert & "'" & Trim(Mid(CboCashCounter.Text, InStr(Trim(CboCashCounter.Text), "`") + 1)) & "',"
                StrColumn = StrColumn & "Node_Id,"
                StrInsert = StrInsert & "'" & Node_Id & "',"
                StrColumn = StrColumn & "upstaff,"
                StrInsert = StrInsert & Val(Trim(frmSKSUNMAIN.lblusercode.Text)) & ","
                StrColumn = StrColumn & "updated,"
                StrInsert = StrInsert & "'" & Now.ToString("dd/MMM/yyyy") & "',"
                StrColumn = StrColumn & "uptime,"
                StrInsert = StrInsert & "'" & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "',"
                StrColumn = StrColumn & "IntLineSet,"
                StrInsert = StrInsert & "" & i + 1 & ","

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

                MainForm.StrSqlT.CommandText = "insert into DPurchase(" & StrColumn _
                  & ") values (" & StrInsert & ")"

                MainForm.StrSqlT.ExecuteNonQuery()
            End If



            ' A single stock receipt row is written for the whole entry, with CusCode and Procode
            ' 0. The quantity has three decimals and the averaged Rat is used for all three rates.
            StrColumn = "CusCode,"
            StrInsert = "0,"
            StrColumn = StrColumn & "Procode,"
            StrInsert = StrInsert & "0,"

            StrColumn = StrColumn & "TranDate,"
            StrInsert = StrInsert & "'" & Format(DtpDate.Value, "dd/MMM/yyyy") & "',"

            StrColumn = StrColumn & "BillDate,"
            StrInsert = StrInsert & "'" & Format(DtpDate.Value, "dd/MMM/yyyy") & "',"
            StrColumn = StrColumn & "InvDate,"
            StrInsert = StrInsert & "'" & Format(DtpDate.Value, "dd/MMM/yyyy") & "',"

            StrColumn = StrColumn & "BillNo,"
            ' Edit mode reuses EBillNo here. Other modes build the same PUM number as the
            ' DPurchase rows.
            If EntMode = 2 Then
                StrInsert = StrInsert & "'" & Trim(EBillNo) & "',"
            Else
                StrInsert = StrInsert & "'" & "PUM" & Trim(Mid(CboCashCounter.Text, InStr(Trim(CboCashCounter.Text), "`") + 1)) & Val(RRef) & "-" & YearControl & Val(Trim(Mid(CboBranch.Text, InStr(Trim(CboBranch.Text), "`") + 1))) & "',"
            End If
            StrColumn = StrColumn & "InvoiceNo,"
            StrInsert = StrInsert & "'" & Val(RRef) & "',"
            StrColumn = StrColumn & "SubCode,"
            StrInsert = StrInsert & Val(SubCode) & ","
            StrColumn = StrColumn & "Pieces,"
            StrInsert = StrInsert & Format(Val(TxtPieces.Text), "0.000") & ","
            StrColumn = StrColumn & "Active,"
            StrInsert = StrInsert & "'Y',"
            StrColumn = StrColumn & "EanCode,"
            StrInsert = StrInsert & "'" & SubCode & "',"
            StrColumn = StrColumn & "MRP,"
            StrInsert = StrInsert & Format(Val(Rat), "0.00") & ","
            StrColumn = StrColumn & "SalRate,"
            StrInsert = StrInsert & Format(Val(Rat), "0.00") & ","
            StrColumn = StrColumn & "PurRate,"
            StrInsert = StrInsert & Format(Val(Rat), "0.00") & ","
            StrColumn = StrColumn & "RefNo,"
            StrInsert = StrInsert & Val(Ref) & ","
            StrColumn = StrColumn & "RecIssNo,"
            StrInsert = StrInsert & RRef & ","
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
            StrInsert = StrInsert & Val(Trim(frmSKSUNMAIN.lblusercode.Text)) & ","
            StrColumn = StrColumn & "Node_Id,"
            StrInsert = StrInsert & "'" & Node_Id & "',"

            StrColumn = StrColumn & "BType,"
            ' BType 'PU' marks a purchase. Branch and IssBranch both take the selected branch.
            StrInsert = StrInsert & "'PU',"
            StrColumn = StrColumn & "Branch,"
            StrInsert = StrInsert & Val(Trim(Mid(CboBranch.Text, InStr(Trim(CboBranch.Text), "`") + 1))) & ","
            StrColumn = StrColumn & "IssBranch,"
            StrInsert = StrInsert & Val(Trim(Mid(CboBranch.Text, InStr(Trim(CboBranch.Text), "`") + 1))) & ","

            StrColumn = StrColumn & "de"
            StrInsert = StrInsert & "'N'"

            MainForm.StrSqlT.CommandText = "insert into InventoryTrans(" & StrColumn _
                & ") values (" & StrInsert & ")"
            MainForm.StrSqlT.ExecuteNonQuery()


' Control reaches L1 after the last insert with no error, or from any runtime error. An empty
' Err.Description means success and goes to the commit.
L1:
            If Trim(Err.Description) = "" Then
                GoTo L4
            End If
            ' On Yes the error is cleared, the transaction is rolled back and the whole save
            ' restarts at L0, fetching new numbers. On No it falls through to L3.
            If MsgBox(Err.Description & "Are You Continue", vbYesNo) = vbYes Then
                Err.Description = ""
                If REstaff = 1 Then
                    TRANS.Rollback()
                End If
                Resume L0
            End If
L3:
            ' This is the shared abort path for validation failures and declined retries. It rolls
            ' back only if the transaction was begun.
            If REstaff = 1 Then TRANS.Rollback()
            GoTo L5
L4:
            TRANS.Commit()
            ' Error trapping is turned off after the commit, so a failure while writing Print.txt
            ' raises normally instead of jumping back to L1 and rolling back.
            On Error GoTo 0

            ' Print.txt is rewritten with five "label:value" lines. The labels are padded to
            ' twelve characters so the colons line up. SKPrint_PrintPage reads them by position
            ' and takes the text after the first colon.
            FileOpen(1, SKCurDir & "\Print.txt", OpenMode.Output, OpenAccess.Write, , Len(1))
            PrintLine(1, "RefNo" & Space(7) & ":" & Val(Ref))
            ' The receipt number gets the prefix RE when the transaction type is RECEIPT and PA
            ' otherwise, so RRef 15 is written as "RE15" or "PA15".
            If Trim(CboTranType.Text) = "RECEIPT" Then
                PrintLine(1, "RecIssNo" & Space(4) & ":RE" & Val(RRef))
            Else
                PrintLine(1, "RecIssNo" & Space(4) & ":PA" & Val(RRef))
            End If
            PrintLine(1, "BillType" & Space(4) & ":" & "J")

            PrintLine(1, "YearControl" & Space(1) & ":" & Trim(YearControl))
            PrintLine(1, "BillDate" & Space(4) & ":" & Format(DtpDate.Value, "dd/MMM/yyyy"))
            FileClose(1)
            MsgBox("Success")
            ' Once the file is closed and success is shown, the Add button's click handler runs.
            CmdAdd_Click(CmdAdd, SKClick)
' L5 is the common exit after a rollback.
L5:
        Else
            MsgBox("No Record Save")
        End If
    End Sub

End Class
