Imports System.Data.SqlClient
Imports Microsoft.VisualBasic.PowerPacks
Imports ALNOZA.conset
Imports Microsoft.VisualBasic.Compatibility.VB6
Partial Public Class FrmFinanceLoanMaster
    Inherits System.Windows.Forms.Form
    ''' <summary>
    ''' Validates the cash counter, branch, project, vehicle number, type and name, asks the user to
    ''' confirm, and then either adds (EntMode 1) or edits (EntMode 2) a vehicle's loan record keyed
    ''' by its SubProduct code. Both modes need a nonzero ParamLong in the FINANCECODE row of
    ''' paramcontrol, which the add path passes to SAVEFinance after committing. The add path looks
    ''' up the vehicle's existing SubProduct code and, in one transaction, inserts the
    ''' FinanceLoanMaster row, one TyrePosition row per LstAdd item and a vehiclemaintain row for
    ''' each ticked reminder date and for a set finance term. The edit path inserts a
    ''' FinanceLoanMaster row if none exists, then in one transaction updates it, retires the
    ''' vehicle's old TyrePosition rows and inserts the current list. Each transaction is committed
    ''' or rolled back at an On Error label, depending on whether Err.Description is empty. The
    ''' inserts and updates are SQL text built from control values in StrColumn and StrInsert, which
    ''' are not local to this method.
    ''' </summary>
    Private Sub save()
        Dim cmd As SqlCommand
        Dim iops As Integer
        Dim res As String
        ' parent receives ParamLong from the FINANCECODE row of paramcontrol and is handed to
        ' SAVEFinance once the add transaction has committed.
        Dim parent As Double
        ' subcode is the vehicle's SubProduct code. It is looked up by name when adding and read
        ' from lblSubcode when editing, and it is written as the subcode of the loan, tyre and
        ' reminder rows.
        Dim subcode As Integer
        ' trans stays Nothing until BeginTransaction runs, and the error handlers test this to
        ' decide whether there is anything to roll back.
        Dim trans As SqlTransaction
        ' The counter is read as the text after the backtick. With no backtick, InStr gives 0 and
        ' Mid starts at 1, so the whole text is tested. Only a blank result is refused, so any
        ' nonblank text passes.
        If Trim(Microsoft.VisualBasic.Mid(CboCashCounter.Text, InStr(Trim(CboCashCounter.Text), "`") + 1)) = "" Then
            MsgBox("Invalid CashCounter")
            Exit Sub
        End If
        ' The branch must parse to a positive number: "MAIN `3" gives 3 and passes. Text with no
        ' backtick is read whole, and Val of a name that starts with letters gives 0, which is
        ' refused.
        If Val(Microsoft.VisualBasic.Mid(Trim(CboBranch.Text), InStr(Trim(CboBranch.Text), "`") + 1)) <= 0 Then
            MsgBox("Invalid Branch")
            Exit Sub
        End If
        ' The same rule applies to the project, but the backtick is searched in the untrimmed
        ' text. A code of 0 or below, or no numeric code at all, stops the save before anything is
        ' asked or written.
        If Val(Microsoft.VisualBasic.Mid(cboProject.Text, InStr(cboProject.Text, "`") + 1)) <= 0 Then
            MsgBox("Invalid Project")
            Exit Sub
        End If
        ' Vehicle number, type and name only have to be nonblank after trimming. Each failure
        ' shows a message and puts focus on that control so the user can correct it.
        If Trim(TxtVehicleNo.Text) = "" Then
            MsgBox("Invalid Vehicle No")
            TxtVehicleNo.Focus()
            Exit Sub
        End If
        If Trim(CboCategory.Text) = "" Then
            MsgBox("Invalid Vehicle Type")
            CboCategory.Focus()
            Exit Sub
        End If
        ' The vehicle name combo also supplies Procode, taken from the text after its backtick.
        ' Only a blank combo is refused here, so text with no backtick and no leading digits saves
        ' Procode 0.
        If Trim(CboProduct.Text) = "" Then
            MsgBox("Invalid Vehicle Name")
            CboProduct.Focus()
            Exit Sub
        End If
        ' Reset before the lookup, so that a missing FINANCECODE row or a null ParamLong leaves 0
        ' and the save stops at the check below.
        parent = 0
        ' The prompt matches the mode: 1 leads to the insert path and 2 to the update path. With
        ' any other EntMode neither prompt runs.
        If EntMode = 1 Then
            res = MsgBox("Do You Want Add Record", MsgBoxStyle.YesNo + MsgBoxStyle.Question, "Lantalor Question?")
        End If
        If EntMode = 2 Then
            res = MsgBox("Do You Want Edit Record", MsgBoxStyle.YesNo + MsgBoxStyle.Question, "Lantalor Question?")
        End If
        ' Any answer other than Yes skips the whole save, so nothing is written.
        If res = vbYes Then
            Dim objdr As SqlDataReader
            ' The FINANCECODE account is required in both modes, though only the add path passes
            ' it on. A missing row or a null ParamLong leaves parent at 0.
            objdr = SKDATA("select * from paramcontrol where paramcode='FINANCECODE'", MainCon)
            If objdr.Read Then
                If Not objdr("paramlong") Is DBNull.Value Then
                    parent = objdr("ParamLong")
                End If
            End If
            ' A zero account code ends the save before any row is written in either mode.
            If Val(parent) = 0 Then
                MsgBox("Please Fill ParamControl Set FINANCE Account Code")
                Exit Sub
            End If
            ' The vehicle must already exist in SubProduct under the typed vehicle number. Its
            ' loan rows are written in one transaction, and the finance account is set up only
            ' after the commit.
            If EntMode = 1 Then
                StrColumn = "SubProName,"
                StrInsert = "'" & UCase(Trim(TxtVehicleNo.Text)) & "',"
                StrColumn += "Procode,"
                StrInsert += "" & Val(Mid(Trim(CboProduct.Text), InStr(Trim(CboProduct.Text), "`") + 1)) & ","
                StrColumn += "subshname,"
                StrInsert += "'" & UCase(Microsoft.VisualBasic.Mid(Trim(TxtVehicleNo.Text), 1, 10)) & "',"
                StrColumn += "RegisterNo,"
                StrInsert += "'" & Trim(TxtRegisterNo.Text) & "',"
                StrColumn += "Category,"
                StrInsert += "'" & UCase(Trim(Microsoft.VisualBasic.Mid(CboCategory.Text, InStr(Trim(CboCategory.Text), "`") + 1)) & "',")
                StrColumn += "metal,"
                StrInsert += "'" & "O" & "',"
                StrColumn += "Taged,"
                If ChkOwn.Checked = False Then
                    StrInsert += "'" & "N" & "',"
                Else
                    StrInsert += "'" & "Y" & "',"
                End If
                StrColumn = StrColumn + "Active,"
                StrInsert = StrInsert + "'" & UCase(Microsoft.VisualBasic.Mid(Trim(CboActive.Text), 1, 1)) & "',"
                StrColumn = StrColumn + "SaleBillGenerate,"
                StrInsert = StrInsert + "'" & "GENERAL" & "',"
                StrColumn = StrColumn + "purchaseBillGenerate,"
                StrInsert = StrInsert + "'" & "GENERAL" & "',"
                StrColumn = StrColumn + "SaleReturnBillGenerate,"
                StrInsert = StrInsert + "'" & "GENERAL" & "',"
                StrColumn = StrColumn + "purchaseReturnBillGenerate,"
                StrInsert = StrInsert + "'" & "GENERAL" & "',"
                StrColumn = StrColumn + "ReceiptBillGenerate,"
                StrInsert = StrInsert + "'" & "GENERAL" & "',"
                StrColumn = StrColumn + "IssueBillGenerate,"
                StrInsert = StrInsert + "'" & "GENERAL" & "',"
                ' From here a run-time error jumps to L1, where it is shown and the transaction,
                ' if one was started, is rolled back; errors raised above this point are not sent
                ' to L1. The On Error statement also clears Err, and L1 relies on that.
                On Error GoTo L1
                ' The vehicle number is matched exactly after trimming. Single quotes are doubled,
                ' so a quote typed in the number stays inside the SQL literal.
                objdr = SKDATA("Select * from SubProduct where SubProName='" & Replace(Trim(TxtVehicleNo.Text), "'", "''") & "'", MainCon)
                If objdr.Read Then
                    ' Appending "" turns a null SubCode into "", which Val reads as 0.
                    subcode = Val(objdr.Item("SubCode") & "")
                Else
                    ' When no row matches, the reader is closed before exiting so it does not stay
                    ' open on MainCon.
                    If objdr.IsClosed = False Then
                        objdr.Close()
                    End If
                    MsgBox("This Name Not Exist")
                    Exit Sub
                End If
                If objdr.IsClosed = False Then
                    objdr.Close()
                End If
                ' The highest existing vehiclemaintain code seeds the codes of the reminder rows
                ' added below. The alias subcode is only the name under which the value is read
                ' back.
                objdr = SKDATA("Select max(code) subcode from vehiclemaintain", MainCon)
                Dim vehmeintcode As Long
                ' Defaults to 1 when max returns null, as it does on an empty table. Each reminder
                ' row increments the value before using it: with a max of 57 the first row gets 58
                ' and the second 59, and with an empty table the first row gets 2.
                vehmeintcode = 1
                If objdr.Read Then
                    If Not objdr.Item("subcode") Is DBNull.Value Then
                        vehmeintcode = objdr.Item("subcode")
                    End If
                End If
                If objdr.IsClosed = False Then
                    objdr.Close()
                End If
                StrColumn = StrColumn + "subcode"
                StrInsert = StrInsert + "" & Val(subcode) & ""
                ' MainCon, which the lookups above were given, is closed and replaced by a new
                ' connection built from MainStr. The transaction and all inserts below run on this
                ' new connection.
                If Not MainCon Is Nothing Then MainCon.Close()
                MainCon = New SqlClient.SqlConnection(MainStr)
                MainCon.Open()
                ' cmd is created on the new connection and reused for every insert below by
                ' replacing its CommandText. Its first reader is closed at once, so no reader is
                ' left open when the transaction starts and the inserts run.
                cmd = New SqlClient.SqlCommand("Select * from sysobjects", MainCon)
                objdr = cmd.ExecuteReader
                If objdr.IsClosed = False Then
                    objdr.Close()
                End If
                ' Everything from here to L1 forms one unit: the loan row, the tyre rows and the
                ' reminder rows all commit together or all roll back.
                trans = MainCon.BeginTransaction
                ' A command on a connection with a pending local transaction must name that
                ' transaction, or ADO.NET refuses to run it. Setting it here ties each later
                ' statement on cmd to trans.
                cmd.Transaction = trans
                ' The FinanceLoanMaster list starts afresh here. Each step appends a column name
                ' to StrColumn and its value to StrInsert in the same order, with a trailing comma
                ' on every pair except the last.
                StrColumn = "Procode,"
                StrInsert = "" & Val(Microsoft.VisualBasic.Mid(Trim(CboProduct.Text), InStr(Trim(CboProduct.Text), "`") + 1)) & ","
                StrColumn = StrColumn + "PurchaseDate,"
                ' Dates are written as quoted text: a two-digit day, the current culture's
                ' abbreviated month name and a four-digit year, separated by slashes.
                StrInsert = StrInsert + "'" & Format(DtpPurchaseDate.Value, "dd/MMM/yyyy") & "',"
                StrColumn = StrColumn + "InvoiceNo,"
                StrInsert = StrInsert + "'" & Replace(UCase(Trim(TxtInvoiceNo.Text)), "'", "''") & "',"
                StrColumn = StrColumn + "DepreciationAmt,"
                ' Amounts are Val of the text, formatted to two decimals and written unquoted.
                ' "1250.5" becomes 1250.50, "12abc" becomes 12.00 and a blank box becomes 0.00.
                StrInsert = StrInsert + "" & Format(Val(TxtDepAmt.Text), "0.00") & ","
                StrColumn = StrColumn + "InvoiceAmt,"
                StrInsert = StrInsert + "" & Format(Val(TxtInvoiceAmount.Text), "0.00") & ","
                StrColumn = StrColumn + "RatePerHrs,"
                StrInsert = StrInsert + "" & Format(Val(TxtRatePerHrs.Text), "0.00") & ","
                StrColumn = StrColumn + "BillRatePerHrs,"
                StrInsert = StrInsert + "" & Format(Val(TxtBillRatePerHrs.Text), "0.00") & ","
                StrColumn = StrColumn + "VendorCode,"
                ' VendorCode is the party code after the backtick in CmbParty, the same code the
                ' party selection handler uses to show the address.
                StrInsert = StrInsert + "" & Val(Microsoft.VisualBasic.Mid(Trim(CmbParty.Text), InStr(Trim(CmbParty.Text), "`") + 1)) & ","
                StrColumn = StrColumn + "FinancierCode,"
                ' Codes taken from combos are written unquoted, so a combo without a numeric code
                ' after its backtick stores 0.
                StrInsert = StrInsert + "" & Val(Microsoft.VisualBasic.Mid(Trim(CmbFinancier.Text), InStr(Trim(CmbFinancier.Text), "`") + 1)) & ","
                StrColumn = StrColumn + "FinanceAmt,"
                StrInsert = StrInsert + "" & Format(Val(TxtFinAmount.Text), "0.00") & ","
                StrColumn = StrColumn + "FinanceInterest,"
                StrInsert = StrInsert + "" & Format(Val(TxtFinInterest.Text), "0.00") & ","
                StrColumn = StrColumn + "FinanceIntAmt,"
                StrInsert = StrInsert + "" & Format(Val(TxtIntAmt.Text), "0.00") & ","
                StrColumn = StrColumn + "DueMonth,"
                ' DueMonth is the month count from TxtDue, stored with two decimals like the
                ' amounts. The finance reminder below uses the same value as its interval.
                StrInsert = StrInsert + "" & Format(Val(TxtDue.Text), "0.00") & ","
                StrColumn = StrColumn + "FirstDueAmt,"
                StrInsert = StrInsert + "" & Format(Val(TxtFirstDue.Text), "0.00") & ","
                StrColumn = StrColumn + "DueAmount,"
                StrInsert = StrInsert + "" & Format(Val(TxtDueAmount.Text), "0.00") & ","
                StrColumn = StrColumn + "EngineNo,"
                ' Free text is trimmed and has its single quotes doubled before being quoted, so a
                ' value that contains a quote stays one SQL string literal.
                StrInsert = StrInsert + "'" & Replace(Trim(TxtEngineNo.Text), "'", "''") & "',"
                StrColumn = StrColumn + "ChasisNo,"
                StrInsert = StrInsert + "'" & Replace(Trim(TxtChasisNo.Text), "'", "''") & "',"
                StrColumn = StrColumn + "KeyNo,"
                StrInsert = StrInsert + "'" & Replace(Trim(TxtKeyNo.Text), "'", "''") & "',"
                StrColumn = StrColumn + "Model,"
                StrInsert = StrInsert + "'" & Replace(Trim(TxtModel.Text), "'", "''") & "',"
                StrColumn = StrColumn + "InsuranceCode,"
                StrInsert = StrInsert + "" & Val(Microsoft.VisualBasic.Mid(Trim(CboInsuranceCompany.Text), InStr(Trim(CboInsuranceCompany.Text), "`") + 1)) & ","
                StrColumn = StrColumn + "InsurenceAmt,"
                StrInsert = StrInsert + "" & Format(Val(TxtInsAmount.Text), "0.00") & ","
                ' Each optional date picker adds its column only when ticked. When it is unticked,
                ' the column is left out of the insert and the table supplies its value. The
                ' amount columns next to these dates are written either way.
                If DtpInsDate.Checked = True Then
                    StrColumn = StrColumn + "InsurenceDate,"
                    StrInsert = StrInsert + "'" & Format(DtpInsDate.Value, "dd/MMM/yyyy") & "',"
                End If
                If DtpInsRemainder.Checked = True Then
                    StrColumn = StrColumn + "InsurenceRemainder,"
                    StrInsert = StrInsert + "'" & Format(DtpInsRemainder.Value, "dd/MMM/yyyy") & "',"
                End If
                StrColumn = StrColumn + "RoadTaxAmt,"
                StrInsert = StrInsert + "" & Format(Val(TxtRoadTaxAmt.Text), "0.00") & ","
                If DtpRoadTax.Checked = True Then
                    StrColumn = StrColumn + "RoadTaxDate,"
                    StrInsert = StrInsert + "'" & Format(DtpRoadTax.Value, "dd/MMM/yyyy") & "',"
                End If
                If DtpRoadTaxRemainder.Checked = True Then
                    StrColumn = StrColumn + "RoadTaxRemainder,"
                    StrInsert = StrInsert + "'" & Format(DtpRoadTaxRemainder.Value, "dd/MMM/yyyy") & "',"
                End If
                StrColumn = StrColumn + "FCAmt,"
                StrInsert = StrInsert + "" & Format(Val(TxtFcAmt.Text), "0.00") & ","
                If DtpFCDate.Checked = True Then
                    StrColumn = StrColumn + "FCDate,"
                    StrInsert = StrInsert + "'" & Format(DtpFCDate.Value, "dd/MMM/yyyy") & "',"
                End If
                If DtpFCRemainder.Checked = True Then
                    StrColumn = StrColumn + "FCRemainder,"
                    StrInsert = StrInsert + "'" & Format(DtpFCRemainder.Value, "dd/MMM/yyyy") & "',"
                End If
                StrColumn = StrColumn + "PermitAmt,"
                StrInsert = StrInsert + "" & Format(Val(TxtPermitAmt.Text), "0.00") & ","
                If DtpPermitDate.Checked = True Then
                    StrColumn = StrColumn + "PermitDate,"
                    StrInsert = StrInsert + "'" & Format(DtpPermitDate.Value, "dd/MMM/yyyy") & "',"
                End If
                If DtpPermitRemainder.Checked = True Then
                    StrColumn = StrColumn + "PermitRemainder,"
                    StrInsert = StrInsert + "'" & Format(DtpPermitRemainder.Value, "dd/MMM/yyyy") & "',"
                End If
                If DtpAgreementDate.Checked = True Then
                    StrColumn = StrColumn + "AgreementDate,"
                    StrInsert = StrInsert + "'" & Format(DtpAgreementDate.Value, "dd/MMM/yyyy") & "',"
                End If
                StrColumn = StrColumn + "FirstDueDate,"
                ' FirstDueDate comes from DtpEMIDate. Like the loan start and end dates, it is
                ' written whatever the picker shows, since these pickers are not checked for a
                ' tick.
                StrInsert = StrInsert + "'" & Format(DtpEMIDate.Value, "dd/MMM/yyyy") & "',"
                StrColumn = StrColumn + "LoanStartDate,"
                StrInsert = StrInsert + "'" & Format(DtpLoanStartDate.Value, "dd/MMM/yyyy") & "',"
                StrColumn = StrColumn + "LoanEndDate,"
                StrInsert = StrInsert + "'" & Format(DtpLoanEndDate.Value, "dd/MMM/yyyy") & "',"
                StrColumn = StrColumn + "InitialPer,"
                ' Unlike the amounts above, the initial percentage and amount are written as Val
                ' without rounding, so "12.345" goes in as 12.345.
                StrInsert = StrInsert + "" & Val(TxtInitialPer.Text) & ","
                StrColumn = StrColumn + "InitialAmt,"
                StrInsert = StrInsert + "" & Val(TxtInitialAmount.Text) & ","
                StrColumn = StrColumn + "RegisterNo,"
                StrInsert = StrInsert + "'" & Replace(Trim(TxtRegisterNo.Text), "'", "''") & "',"
                StrColumn = StrColumn + "OwnerCode,"
                StrInsert = StrInsert + "" & Val(Microsoft.VisualBasic.Mid(Trim(cmbOwner.Text), InStr(Trim(cmbOwner.Text), "`") + 1)) & ","
                StrColumn = StrColumn + "Active,"
                ' Active keeps only the first letter of the trimmed combo text, upper-cased, so
                ' "yes" is stored as Y.
                StrInsert = StrInsert + "'" & UCase(Microsoft.VisualBasic.Mid(Trim(CboActive.Text), 1, 1)) & "',"
                StrColumn = StrColumn + "ProjectCode,"
                StrInsert = StrInsert + "" & Val(Microsoft.VisualBasic.Mid(cboProject.Text, InStr(cboProject.Text, "`") + 1)) & ","
                StrColumn = StrColumn + "UpStaff,"
                ' UpStaff takes upstaff. The TyrePosition and vehiclemaintain rows below take the
                ' user code from the main form's lblusercode label instead.
                StrInsert = StrInsert + "" & Val(upstaff) & ","
                StrColumn = StrColumn + "updated,"
                ' updated holds today's date in the same text layout as the other dates.
                StrInsert = StrInsert + "'" & Now.ToString("dd/MMM/yyyy") & "',"
                StrColumn = StrColumn + "uptime,"
                ' The time is built from unpadded parts, so 09:05:03 is stored as "9:5:3".
                StrInsert = StrInsert + "'" & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "',"
                StrColumn = StrColumn + "edi,"
                StrInsert = StrInsert + "'" & "N" & "',"
                StrColumn = StrColumn + "de,"
                StrInsert = StrInsert + "'" & "N" & "',"
                StrColumn = StrColumn + "Vehiclepictpath,"
                ' The picture path is the subcode followed by .jpg, so vehicle 42 gets "42.jpg".
                StrInsert = StrInsert + "'" & subcode & ".jpg',"
                ' subcode is the final pair, so neither list ends in a comma when the statement is
                ' assembled.
                StrColumn = StrColumn + "subcode"
                StrInsert = StrInsert + "" & Val(subcode) & ""
                ' Both lists go into one INSERT. Their orders must match, or values land in the
                ' wrong columns.
                cmd.CommandText = "insert into FinanceLoanMaster(" & StrColumn & ") values (" & StrInsert & ")"
                cmd.ExecuteNonQuery()
                With LstAdd
                    ' One TyrePosition row is written per LstAdd item; an empty list writes none.
                    For iops = 0 To .Items.Count - 1
                        StrColumn = "TyrePosition,"
                        ' Each position is the item's text, trimmed, upper-cased and with quotes
                        ' doubled.
                        StrInsert = "'" & Replace(UCase(Trim(.Items(iops).Text)), "'", "''") & "',"
                        StrColumn = StrColumn + "Procode,"
                        StrInsert = StrInsert + "" & Val(Microsoft.VisualBasic.Mid(Trim(CboProduct.Text), InStr(Trim(CboProduct.Text), "`") + 1)) & ","
                        StrColumn = StrColumn + "SubCode,"
                        StrInsert = StrInsert + "" & Val(subcode) & ","
                        StrColumn = StrColumn + "TranDate,"
                        ' TranDate and updated both take today's date, because the positions are
                        ' recorded as of the save.
                        StrInsert = StrInsert + "'" & Now.ToString("dd/MMM/yyyy") & "',"
                        StrColumn = StrColumn + "Active,"
                        StrInsert = StrInsert + "'" & "Y" & "',"
                        StrColumn = StrColumn + "updated,"
                        StrInsert = StrInsert + "'" & Now.ToString("dd/MMM/yyyy") & "',"
                        StrColumn = StrColumn + "upstaff,"
                        StrInsert = StrInsert + "" & Val(Trim(frmSKSUNMAIN.lblusercode.Text)) & ","
                        StrColumn = StrColumn + "uptime,"
                        StrInsert = StrInsert + "'" & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "',"
                        StrColumn = StrColumn + "edi,"
                        StrInsert = StrInsert + "'" & "N" & "',"
                        StrColumn = StrColumn + "de"
                        StrInsert = StrInsert + "'" & "N" & "'"
                        ' Each tyre insert reuses cmd, so it runs inside trans and is rolled back
                        ' with the loan row if a later step fails.
                        cmd.CommandText = "insert into TyrePosition(" & StrColumn & ") values (" & StrInsert & ")"
                        cmd.ExecuteNonQuery()
                    Next
                End With
                ' A ticked insurance reminder adds a DATE-type vehiclemaintain row named INSURANCE
                ' for this vehicle. The road tax, FC, permit and finance blocks below follow the
                ' same layout.
                If DtpInsRemainder.Checked = True Then
                    ' The code is bumped before use, so it lies above both the earlier max and any
                    ' reminder row already added in this save.
                    vehmeintcode = vehmeintcode + 1
                    StrColumn = "Remarks,"
                    StrInsert = "'" & "VEHICLE PURCHASE" & "',"
                    StrColumn = StrColumn + "Procode,"
                    StrInsert = StrInsert + "" & Val(Microsoft.VisualBasic.Mid(Trim(CboProduct.Text), InStr(Trim(CboProduct.Text), "`") + 1)) & ","
                    StrColumn = StrColumn + "SubCode,"
                    StrInsert = StrInsert + "" & Val(subcode) & ","
                    StrColumn = StrColumn + "TranDate,"
                    StrInsert = StrInsert + "'" & Now.ToString("dd/MMM/yyyy") & "',"
                    StrColumn = StrColumn + "PartsName,"
                    StrInsert = StrInsert + "'" & "INSURANCE" & "',"
                    StrColumn = StrColumn + "MaintainName,"
                    StrInsert = StrInsert + "'" & "INSURANCE" & "',"
                    StrColumn = StrColumn + "MaintainType,"
                    StrInsert = StrInsert + "'" & "DATE" & "',"
                    StrColumn = StrColumn + "Current1,"
                    StrInsert = StrInsert + "" & 0 & ","
                    StrColumn = StrColumn + "Intervel,"
                    ' The interval counts month boundaries between the insurance date and its
                    ' reminder: a start in March and a reminder in the following March gives 12,
                    ' whatever the days of the month. DtpInsDate's Value is used even if that
                    ' picker is unticked, since an unticked picker still holds a date.
                    StrInsert = StrInsert + "" & DateDiff(DateInterval.Month, DtpInsDate.Value, DtpInsRemainder.Value) & ","
                    StrColumn = StrColumn + "NextDue,"
                    StrInsert = StrInsert + "" & 0 & ","
                    StrColumn = StrColumn + "StartDate,"
                    ' StartDate and CurrentDate both take the insurance date, and NextDueDate
                    ' takes the reminder date.
                    StrInsert = StrInsert + "'" & Format(DtpInsDate.Value, "dd/MMM/yyyy") & "',"
                    StrColumn = StrColumn + "CurrentDate,"
                    StrInsert = StrInsert + "'" & Format(DtpInsDate.Value, "dd/MMM/yyyy") & "',"
                    StrColumn = StrColumn + "NextDueDate,"
                    StrInsert = StrInsert + "'" & Format(DtpInsRemainder.Value, "dd/MMM/yyyy") & "',"
                    StrColumn = StrColumn + "Charges,"
                    ' Charges is the insurance amount as plain Val, not formatted to two decimals.
                    StrInsert = StrInsert + "" & Val(TxtInsAmount.Text) & ","
                    StrColumn = StrColumn + "Active,"
                    StrInsert = StrInsert + "'" & "Y" & "',"
                    StrColumn = StrColumn + "updated,"
                    StrInsert = StrInsert + "'" & Now.ToString("dd/MMM/yyyy") & "',"
                    StrColumn = StrColumn + "upstaff,"
                    StrInsert = StrInsert + "" & Val(Trim(frmSKSUNMAIN.lblusercode.Text)) & ","
                    StrColumn = StrColumn + "uptime,"
                    StrInsert = StrInsert + "'" & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "',"
                    StrColumn = StrColumn + "edi,"
                    StrInsert = StrInsert + "'" & "N" & "',"
                    StrColumn = StrColumn + "de,"
                    StrInsert = StrInsert + "'" & "N" & "',"
                    StrColumn = StrColumn + "code"
                    StrInsert = StrInsert + "" & Val(vehmeintcode) & ""
                    cmd.CommandText = "insert into vehiclemaintain(" & StrColumn & ") values (" & StrInsert & ")"
                    cmd.ExecuteNonQuery()
                End If
                ' The road tax row uses the same layout, with the road tax date and its reminder
                ' giving the start, the due date and the month interval, and the road tax amount
                ' as the charge.
                If DtpRoadTaxRemainder.Checked = True Then
                    vehmeintcode = vehmeintcode + 1
                    StrColumn = "Remarks,"
                    StrInsert = "'" & "VEHICLE PURCHASE" & "',"
                    StrColumn = StrColumn + "Procode,"
                    StrInsert = StrInsert + "" & Val(Microsoft.VisualBasic.Mid(Trim(CboProduct.Text), InStr(Trim(CboProduct.Text), "`") + 1)) & ","
                    StrColumn = StrColumn + "SubCode,"
                    StrInsert = StrInsert + "" & Val(subcode) & ","
                    StrColumn = StrColumn + "TranDate,"
                    StrInsert = StrInsert + "'" & Now.ToString("dd/MMM/yyyy") & "',"
                    StrColumn = StrColumn + "PartsName,"
                    StrInsert = StrInsert + "'" & "ROAD TAX" & "',"
                    StrColumn = StrColumn + "MaintainName,"
                    StrInsert = StrInsert + "'" & "ROAD TAX" & "',"
                    StrColumn = StrColumn + "MaintainType,"
                    StrInsert = StrInsert + "'" & "DATE" & "',"
                    StrColumn = StrColumn + "Current1,"
                    StrInsert = StrInsert + "" & 0 & ","
                    StrColumn = StrColumn + "Intervel,"
                    ' Month boundaries between the road tax date and its reminder, counted as for
                    ' insurance.
                    StrInsert = StrInsert + "" & DateDiff(DateInterval.Month, DtpRoadTax.Value, DtpRoadTaxRemainder.Value) & ","
                    StrColumn = StrColumn + "NextDue,"
                    StrInsert = StrInsert + "" & 0 & ","
                    StrColumn = StrColumn + "StartDate,"
                    StrInsert = StrInsert + "'" & Format(DtpRoadTax.Value, "dd/MMM/yyyy") & "',"
                    StrColumn = StrColumn + "CurrentDate,"
                    StrInsert = StrInsert + "'" & Format(DtpRoadTax.Value, "dd/MMM/yyyy") & "',"
                    StrColumn = StrColumn + "NextDueDate,"
                    StrInsert = StrInsert + "'" & Format(DtpRoadTaxRemainder.Value, "dd/MMM/yyyy") & "',"
                    StrColumn = StrColumn + "Charges,"
                    StrInsert = StrInsert + "" & Val(TxtRoadTaxAmt.Text) & ","
                    StrColumn = StrColumn + "Active,"
                    StrInsert = StrInsert + "'" & "Y" & "',"
                    StrColumn = StrColumn + "updated,"
                    StrInsert = StrInsert + "'" & Now.ToString("dd/MMM/yyyy") & "',"
                    StrColumn = StrColumn + "upstaff,"
                    StrInsert = StrInsert + "" & Val(Trim(frmSKSUNMAIN.lblusercode.Text)) & ","
                    StrColumn = StrColumn + "uptime,"
                    StrInsert = StrInsert + "'" & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "',"
                    StrColumn = StrColumn + "edi,"
                    StrInsert = StrInsert + "'" & "N" & "',"
                    StrColumn = StrColumn + "de,"
                    StrInsert = StrInsert + "'" & "N" & "',"
                    StrColumn = StrColumn + "code"
                    StrInsert = StrInsert + "" & Val(vehmeintcode) & ""
                    cmd.CommandText = "insert into vehiclemaintain(" & StrColumn & ") values (" & StrInsert & ")"
                    cmd.ExecuteNonQuery()
                End If
                ' The FC row is built from the FC date, the FC reminder and the FC amount, in the
                ' same layout as the insurance row.
                If DtpFCRemainder.Checked = True Then
                    vehmeintcode = vehmeintcode + 1
                    StrColumn = "Remarks,"
                    StrInsert = "'" & "VEHICLE PURCHASE" & "',"
                    StrColumn = StrColumn + "Procode,"
                    StrInsert = StrInsert + "" & Val(Microsoft.VisualBasic.Mid(Trim(CboProduct.Text), InStr(Trim(CboProduct.Text), "`") + 1)) & ","
                    StrColumn = StrColumn + "SubCode,"
                    StrInsert = StrInsert + "" & Val(subcode) & ","
                    StrColumn = StrColumn + "TranDate,"
                    StrInsert = StrInsert + "'" & Now.ToString("dd/MMM/yyyy") & "',"
                    StrColumn = StrColumn + "PartsName,"
                    StrInsert = StrInsert + "'" & "FC" & "',"
                    StrColumn = StrColumn + "MaintainName,"
                    StrInsert = StrInsert + "'" & "FC" & "',"
                    StrColumn = StrColumn + "MaintainType,"
                    StrInsert = StrInsert + "'" & "DATE" & "',"
                    StrColumn = StrColumn + "Current1,"
                    StrInsert = StrInsert + "" & 0 & ","
                    StrColumn = StrColumn + "Intervel,"
                    ' Month boundaries between the FC date and its reminder.
                    StrInsert = StrInsert + "" & DateDiff(DateInterval.Month, DtpFCDate.Value, DtpFCRemainder.Value) & ","
                    StrColumn = StrColumn + "NextDue,"
                    StrInsert = StrInsert + "" & 0 & ","
                    StrColumn = StrColumn + "StartDate,"
                    StrInsert = StrInsert + "'" & Format(DtpFCDate.Value, "dd/MMM/yyyy") & "',"
                    StrColumn = StrColumn + "CurrentDate,"
                    StrInsert = StrInsert + "'" & Format(DtpFCDate.Value, "dd/MMM/yyyy") & "',"
                    StrColumn = StrColumn + "NextDueDate,"
                    StrInsert = StrInsert + "'" & Format(DtpFCRemainder.Value, "dd/MMM/yyyy") & "',"
                    StrColumn = StrColumn + "Charges,"
                    StrInsert = StrInsert + "" & Val(TxtFcAmt.Text) & ","
                    StrColumn = StrColumn + "Active,"
                    StrInsert = StrInsert + "'" & "Y" & "',"
                    StrColumn = StrColumn + "updated,"
                    StrInsert = StrInsert + "'" & Now.ToString("dd/MMM/yyyy") & "',"
                    StrColumn = StrColumn + "upstaff,"
                    StrInsert = StrInsert + "" & Val(Trim(frmSKSUNMAIN.lblusercode.Text)) & ","
                    StrColumn = StrColumn + "uptime,"
                    StrInsert = StrInsert + "'" & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "',"
                    StrColumn = StrColumn + "edi,"
                    StrInsert = StrInsert + "'" & "N" & "',"
                    StrColumn = StrColumn + "de,"
                    StrInsert = StrInsert + "'" & "N" & "',"
                    StrColumn = StrColumn + "code"
                    StrInsert = StrInsert + "" & Val(vehmeintcode) & ""
                    cmd.CommandText = "insert into vehiclemaintain(" & StrColumn & ") values (" & StrInsert & ")"
                    cmd.ExecuteNonQuery()
                End If
                ' The permit row is built from the permit date, the permit reminder and the permit
                ' amount, in the same layout as the insurance row.
                If DtpPermitRemainder.Checked = True Then
                    vehmeintcode = vehmeintcode + 1
                    StrColumn = "Remarks,"
                    StrInsert = "'" & "VEHICLE PURCHASE" & "',"
                    StrColumn = StrColumn + "Procode,"
                    StrInsert = StrInsert + "" & Val(Microsoft.VisualBasic.Mid(Trim(CboProduct.Text), InStr(Trim(CboProduct.Text), "`") + 1)) & ","
                    StrColumn = StrColumn + "SubCode,"
                    StrInsert = StrInsert + "" & Val(subcode) & ","
                    StrColumn = StrColumn + "TranDate,"
                    StrInsert = StrInsert + "'" & Now.ToString("dd/MMM/yyyy") & "',"
                    StrColumn = StrColumn + "PartsName,"
                    StrInsert = StrInsert + "'" & "PERMIT" & "',"
                    StrColumn = StrColumn + "MaintainName,"
                    StrInsert = StrInsert + "'" & "PERMIT" & "',"
                    StrColumn = StrColumn + "MaintainType,"
                    StrInsert = StrInsert + "'" & "DATE" & "',"
                    StrColumn = StrColumn + "Current1,"
                    StrInsert = StrInsert + "" & 0 & ","
                    StrColumn = StrColumn + "Intervel,"
                    ' Month boundaries between the permit date and its reminder.
                    StrInsert = StrInsert + "" & DateDiff(DateInterval.Month, DtpPermitDate.Value, DtpPermitRemainder.Value) & ","
                    StrColumn = StrColumn + "NextDue,"
                    StrInsert = StrInsert + "" & 0 & ","
                    StrColumn = StrColumn + "StartDate,"
                    StrInsert = StrInsert + "'" & Format(DtpPermitDate.Value, "dd/MMM/yyyy") & "',"
                    StrColumn = StrColumn + "CurrentDate,"
                    StrInsert = StrInsert + "'" & Format(DtpPermitDate.Value, "dd/MMM/yyyy") & "',"
                    StrColumn = StrColumn + "NextDueDate,"
                    StrInsert = StrInsert + "'" & Format(DtpPermitRemainder.Value, "dd/MMM/yyyy") & "',"
                    StrColumn = StrColumn + "Charges,"
                    StrInsert = StrInsert + "" & Val(TxtPermitAmt.Text) & ","
                    StrColumn = StrColumn + "Active,"
                    StrInsert = StrInsert + "'" & "Y" & "',"
                    StrColumn = StrColumn + "updated,"
                    StrInsert = StrInsert + "'" & Now.ToString("dd/MMM/yyyy") & "',"
                    StrColumn = StrColumn + "upstaff,"
                    StrInsert = StrInsert + "" & Val(Trim(frmSKSUNMAIN.lblusercode.Text)) & ","
                    StrColumn = StrColumn + "uptime,"
                    StrInsert = StrInsert + "'" & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "',"
                    StrColumn = StrColumn + "edi,"
                    StrInsert = StrInsert + "'" & "N" & "',"
                    StrColumn = StrColumn + "de,"
                    StrInsert = StrInsert + "'" & "N" & "',"
                    StrColumn = StrColumn + "code"
                    StrInsert = StrInsert + "" & Val(vehmeintcode) & ""
                    cmd.CommandText = "insert into vehiclemaintain(" & StrColumn & ") values (" & StrInsert & ")"
                    cmd.ExecuteNonQuery()
                End If
                ' The finance row needs both a ticked agreement date and a positive month count in
                ' TxtDue. And evaluates both sides, which makes no difference here because neither
                ' side has side effects.
                If DtpAgreementDate.Checked = True And Val(TxtDue.Text) > 0 Then
                    vehmeintcode = vehmeintcode + 1
                    StrColumn = "Remarks,"
                    StrInsert = "'" & "VEHICLE PURCHASE" & "',"
                    StrColumn = StrColumn + "Procode,"
                    StrInsert = StrInsert + "" & Val(Microsoft.VisualBasic.Mid(Trim(CboProduct.Text), InStr(Trim(CboProduct.Text), "`") + 1)) & ","
                    StrColumn = StrColumn + "SubCode,"
                    StrInsert = StrInsert + "" & Val(subcode) & ","
                    StrColumn = StrColumn + "TranDate,"
                    StrInsert = StrInsert + "'" & Now.ToString("dd/MMM/yyyy") & "',"
                    StrColumn = StrColumn + "PartsName,"
                    StrInsert = StrInsert + "'" & "FINANCE" & "',"
                    StrColumn = StrColumn + "MaintainName,"
                    StrInsert = StrInsert + "'" & "FINANCE" & "',"
                    StrColumn = StrColumn + "MaintainType,"
                    StrInsert = StrInsert + "'" & "DATE" & "',"
                    StrColumn = StrColumn + "Current1,"
                    StrInsert = StrInsert + "" & 0 & ","
                    StrColumn = StrColumn + "Intervel,"
                    ' Here the interval is the month count itself, not a difference between two
                    ' pickers.
                    StrInsert = StrInsert + "" & Val(TxtDue.Text) & ","
                    StrColumn = StrColumn + "NextDue,"
                    StrInsert = StrInsert + "" & 0 & ","
                    StrColumn = StrColumn + "StartDate,"
                    StrInsert = StrInsert + "'" & Format(DtpAgreementDate.Value, "dd/MMM/yyyy") & "',"
                    StrColumn = StrColumn + "CurrentDate,"
                    StrInsert = StrInsert + "'" & Format(DtpAgreementDate.Value, "dd/MMM/yyyy") & "',"
                    StrColumn = StrColumn + "NextDueDate,"
                    ' The next due date is the agreement date moved forward by the month count, so
                    ' 36 months gives a date three years later. When the target month is shorter,
                    ' the day is reduced, so day 31 moved into a 30-day month becomes 30.
                    StrInsert = StrInsert + "'" & Format(DateAdd(DateInterval.Month, Val(TxtDue.Text), DtpAgreementDate.Value), "dd/MMM/yyyy") & "',"
                    StrColumn = StrColumn + "Charges,"
                    ' Charges is the per-due amount from TxtDueAmount.
                    StrInsert = StrInsert + "" & Val(TxtDueAmount.Text) & ","
                    StrColumn = StrColumn + "Active,"
                    StrInsert = StrInsert + "'" & "Y" & "',"
                    StrColumn = StrColumn + "updated,"
                    StrInsert = StrInsert + "'" & Now.ToString("dd/MMM/yyyy") & "',"
                    StrColumn = StrColumn + "upstaff,"
                    StrInsert = StrInsert + "" & Val(Trim(frmSKSUNMAIN.lblusercode.Text)) & ","
                    StrColumn = StrColumn + "uptime,"
                    StrInsert = StrInsert + "'" & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "',"
                    StrColumn = StrColumn + "edi,"
                    StrInsert = StrInsert + "'" & "N" & "',"
                    StrColumn = StrColumn + "de,"
                    StrInsert = StrInsert + "'" & "N" & "',"
                    StrColumn = StrColumn + "code"
                    StrInsert = StrInsert + "" & Val(vehmeintcode) & ""
                    cmd.CommandText = "insert into vehiclemaintain(" & StrColumn & ") values (" & StrInsert & ")"
                    cmd.ExecuteNonQuery()
                End If
0:
' L1 is reached in two ways: by falling through after the last insert when nothing failed, and by
' a jump from any run-time error after On Error GoTo L1. The handler has no Resume, so after an
' error the code simply continues from here.
L1:
                ' Err was cleared by On Error GoTo L1, so an empty Description means every
                ' statement after it succeeded.
                If Not Trim(Err.Description) = "" Then
                    MsgBox(Err.Description)
                    ' trans is Nothing if the failure came before BeginTransaction, for example in
                    ' the SubProduct lookup, and then there is nothing to roll back.
                    If Not trans Is Nothing Then trans.Rollback()
                Else
                    ' The commit happens before the finance account is created, so the loan, tyre
                    ' and reminder rows are already stored when SAVEFinance runs.
                    trans.Commit()
                    ' The vehicle code is shown on the form before the account step, so it is
                    ' visible even if that step fails.
                    TxtVehCode.Text = subcode
                    ' SAVEFinance gets the vehicle code and the FINANCECODE account read earlier,
                    ' and its Boolean result decides which message follows.
                    If SAVEFinance(subcode, parent) = False Then
                        ' A False result leaves the committed rows in place and only asks the user
                        ' to retry. The form is not reset in that case.
                        MsgBox("Loan Account Not Set Kindly ReTry")
                        Exit Sub
                    Else
                        MsgBox("LOAN ACCOUNT SAVED ", MsgBoxStyle.Information + MsgBoxStyle.MsgBoxSetForeground, "LantaLor Message")
                        ' After full success, the add button's handler runs as if it had been
                        ' clicked, with SKClick as its event argument.
                        CmdAdd_Click(CmdAdd, SKClick)
                    End If
                End If
            End If
            ' The edit path works on the vehicle whose code lblSubcode holds, and writes its
            ' changes in one transaction after a possible fallback insert.
            If EntMode = 2 Then
                Dim objrd As SqlDataReader
                ' The label must hold the code of the record being edited, because every statement
                ' in this path is keyed on it.
                subcode = Val(lblSubcode.Text)
                ' The reader is only used to test whether a loan row exists for this code.
                objrd = SKDATA("select * from FinanceLoanMaster where subcode=" & subcode, MainCon)
                ' A loan row is inserted only when none exists for this code, using the same
                ' fields the update writes, so the update below then finds a row to change.
                If objrd.Read = False Then
                    StrColumn = "Procode,"
                    StrInsert = "" & Val(Microsoft.VisualBasic.Mid(Trim(CboProduct.Text), InStr(Trim(CboProduct.Text), "`") + 1)) & ","
                    StrColumn = StrColumn + "PurchaseDate,"
                    StrInsert = StrInsert + "'" & Format(DtpPurchaseDate.Value, "dd/MMM/yyyy") & "',"
                    StrColumn = StrColumn + "InvoiceNo,"
                    StrInsert = StrInsert + "'" & Replace(UCase(Trim(TxtInvoiceNo.Text)), "'", "''") & "',"
                    StrColumn = StrColumn + "InvoiceAmt,"
                    StrInsert = StrInsert + "" & Format(Val(TxtInvoiceAmount.Text), "0.00") & ","
                    StrColumn = StrColumn + "DepreciationAmt,"
                    StrInsert = StrInsert + "" & Format(Val(TxtDepAmt.Text), "0.00") & ","
                    StrColumn = StrColumn + "RatePerHrs,"
                    StrInsert = StrInsert + "" & Format(Val(TxtRatePerHrs.Text), "0.00") & ","
                    StrColumn = StrColumn + "BillRatePerHrs,"
                    StrInsert = StrInsert + "" & Format(Val(TxtBillRatePerHrs.Text), "0.00") & ","
                    StrColumn = StrColumn + "VendorCode,"
                    StrInsert = StrInsert + "" & Val(Microsoft.VisualBasic.Mid(Trim(CmbParty.Text), InStr(Trim(CmbParty.Text), "`") + 1)) & ","
                    StrColumn = StrColumn + "FinancierCode,"
                    StrInsert = StrInsert + "" & Val(Microsoft.VisualBasic.Mid(Trim(CmbFinancier.Text), InStr(Trim(CmbFinancier.Text), "`") + 1)) & ","
                    StrColumn = StrColumn + "FinanceAmt,"
                    StrInsert = StrInsert + "" & Format(Val(TxtFinAmount.Text), "0.00") & ","
                    StrColumn = StrColumn + "FinanceInterest,"
                    StrInsert = StrInsert + "" & Format(Val(TxtFinInterest.Text), "0.00") & ","
                    StrColumn = StrColumn + "FinanceIntAmt,"
                    StrInsert = StrInsert + "" & Format(Val(TxtIntAmt.Text), "0.00") & ","
                    StrColumn = StrColumn + "DueMonth,"
                    StrInsert = StrInsert + "" & Format(Val(TxtDue.Text), "0.00") & ","
                    StrColumn = StrColumn + "FirstDueAmt,"
                    StrInsert = StrInsert + "" & Format(Val(TxtFirstDue.Text), "0.00") & ","
                    StrColumn = StrColumn + "DueAmount,"
                    StrInsert = StrInsert + "" & Format(Val(TxtDueAmount.Text), "0.00") & ","
                    StrColumn = StrColumn + "EngineNo,"
                    StrInsert = StrInsert + "'" & Replace(Trim(TxtEngineNo.Text), "'", "''") & "',"
                    StrColumn = StrColumn + "ChasisNo,"
                    StrInsert = StrInsert + "'" & Replace(Trim(TxtChasisNo.Text), "'", "''") & "',"
                    StrColumn = StrColumn + "KeyNo,"
                    StrInsert = StrInsert + "'" & Replace(Trim(TxtKeyNo.Text), "'", "''") & "',"
                    StrColumn = StrColumn + "Model,"
                    StrInsert = StrInsert + "'" & Replace(Trim(TxtModel.Text), "'", "''") & "',"
                    StrColumn = StrColumn + "InsuranceCode,"
                    StrInsert = StrInsert + "" & Val(Microsoft.VisualBasic.Mid(Trim(CboInsuranceCompany.Text), InStr(Trim(CboInsuranceCompany.Text), "`") + 1)) & ","
                    StrColumn = StrColumn + "InsurenceAmt,"
                    StrInsert = StrInsert + "" & Format(Val(TxtInsAmount.Text), "0.00") & ","
                    If DtpInsDate.Checked = True Then
                        StrColumn = StrColumn + "InsurenceDate,"
                        StrInsert = StrInsert + "'" & Format(DtpInsDate.Value, "dd/MMM/yyyy") & "',"
                    End If
                    If DtpInsRemainder.Checked = True Then
                        StrColumn = StrColumn + "InsurenceRemainder,"
                        StrInsert = StrInsert + "'" & Format(DtpInsRemainder.Value, "dd/MMM/yyyy") & "',"
                    End If
                    StrColumn = StrColumn + "RoadTaxAmt,"
                    StrInsert = StrInsert + "" & Format(Val(TxtRoadTaxAmt.Text), "0.00") & ","
                    If DtpRoadTax.Checked = True Then
                        StrColumn = StrColumn + "RoadTaxDate,"
                        StrInsert = StrInsert + "'" & Format(DtpRoadTax.Value, "dd/MMM/yyyy") & "',"
                    End If
                    If DtpRoadTaxRemainder.Checked = True Then
                        StrColumn = StrColumn + "RoadTaxRemainder,"
                        StrInsert = StrInsert + "'" & Format(DtpRoadTaxRemainder.Value, "dd/MMM/yyyy") & "',"
                    End If
                    StrColumn = StrColumn + "FCAmt,"
                    StrInsert = StrInsert + "" & Format(Val(TxtFcAmt.Text), "0.00") & ","
                    If DtpFCDate.Checked = True Then
                        StrColumn = StrColumn + "FCDate,"
                        StrInsert = StrInsert + "'" & Format(DtpFCDate.Value, "dd/MMM/yyyy") & "',"
                    End If
                    If DtpFCRemainder.Checked = True Then
                        StrColumn = StrColumn + "FCRemainder,"
                        StrInsert = StrInsert + "'" & Format(DtpFCRemainder.Value, "dd/MMM/yyyy") & "',"
                    End If
                    StrColumn = StrColumn + "PermitAmt,"
                    StrInsert = StrInsert + "" & Format(Val(TxtPermitAmt.Text), "0.00") & ","
                    If DtpPermitDate.Checked = True Then
                        StrColumn = StrColumn + "PermitDate,"
                        StrInsert = StrInsert + "'" & Format(DtpPermitDate.Value, "dd/MMM/yyyy") & "',"
                    End If
                    If DtpPermitRemainder.Checked = True Then
                        StrColumn = StrColumn + "PermitRemainder,"
                        StrInsert = StrInsert + "'" & Format(DtpPermitRemainder.Value, "dd/MMM/yyyy") & "',"
                    End If
                    If DtpAgreementDate.Checked = True Then
                        StrColumn = StrColumn + "AgreementDate,"
                        StrInsert = StrInsert + "'" & Format(DtpAgreementDate.Value, "dd/MMM/yyyy") & "',"
                    End If
                    StrColumn = StrColumn + "FirstDueDate,"
                    StrInsert = StrInsert + "'" & Format(DtpEMIDate.Value, "dd/MMM/yyyy") & "',"
                    StrColumn = StrColumn + "LoanStartDate,"
                    StrInsert = StrInsert + "'" & Format(DtpLoanStartDate.Value, "dd/MMM/yyyy") & "',"
                    StrColumn = StrColumn + "LoanEndDate,"
                    StrInsert = StrInsert + "'" & Format(DtpLoanEndDate.Value, "dd/MMM/yyyy") & "',"
                    StrColumn = StrColumn + "InitialPer,"
                    StrInsert = StrInsert + "" & Val(TxtInitialPer.Text) & ","
                    StrColumn = StrColumn + "InitialAmt,"
                    StrInsert = StrInsert + "" & Val(TxtInitialAmount.Text) & ","
                    StrColumn = StrColumn + "RegisterNo,"
                    StrInsert = StrInsert + "'" & Replace(Trim(TxtRegisterNo.Text), "'", "''") & "',"
                    StrColumn = StrColumn + "OwnerCode,"
                    StrInsert = StrInsert + "" & Val(Microsoft.VisualBasic.Mid(Trim(cmbOwner.Text), InStr(Trim(cmbOwner.Text), "`") + 1)) & ","
                    StrColumn = StrColumn + "Active,"
                    StrInsert = StrInsert + "'" & UCase(Microsoft.VisualBasic.Mid(Trim(CboActive.Text), 1, 1)) & "',"
                    StrColumn = StrColumn + "ProjectCode,"
                    StrInsert = StrInsert + "" & Val(Microsoft.VisualBasic.Mid(cboProject.Text, InStr(cboProject.Text, "`") + 1)) & ","
                    StrColumn = StrColumn + "UpStaff,"
                    StrInsert = StrInsert + "" & Val(upstaff) & ","
                    StrColumn = StrColumn + "updated,"
                    StrInsert = StrInsert + "'" & Now.ToString("dd/MMM/yyyy") & "',"
                    StrColumn = StrColumn + "uptime,"
                    StrInsert = StrInsert + "'" & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "',"
                    StrColumn = StrColumn + "edi,"
                    StrInsert = StrInsert + "'" & "N" & "',"
                    StrColumn = StrColumn + "de,"
                    StrInsert = StrInsert + "'" & "N" & "',"
                    StrColumn = StrColumn + "Vehiclepictpath,"
                    StrInsert = StrInsert + "'" & Val(subcode) & ".jpg',"
                    StrColumn = StrColumn + "subcode"
                    StrInsert = StrInsert + "" & Val(subcode) & ""
                    ' The fallback insert runs by itself, outside the transaction opened below. A
                    ' False result shows Fail and ends the edit before anything else is written.
                    If SKCREATE("insert into FinanceLoanMaster(" & StrColumn & ") values (" & StrInsert & ")", MainCon) = False Then
                        MsgBox("Fail")
                        Exit Sub
                    End If
                End If
                StrColumn = "update SubProduct set SubProName="
                StrColumn = StrColumn + "'" & UCase(Trim(TxtVehicleNo.Text)) & "',"
                StrColumn = StrColumn + "Procode="
                StrColumn = StrColumn + "" & Val(Microsoft.VisualBasic.Mid(Trim(CboProduct.Text), InStr(Trim(CboProduct.Text), "`") + 1)) & ","
                StrColumn = StrColumn + "subshname="
                StrColumn = StrColumn + "'" & UCase(Microsoft.VisualBasic.Mid(Trim(TxtVehicleNo.Text), 1, 10)) & "',"
                StrColumn = StrColumn + "RegisterNo="
                StrColumn = StrColumn + "'" & Trim(TxtRegisterNo.Text) & "',"
                StrColumn = StrColumn + "Category="
                StrColumn = StrColumn + "'" & UCase(Trim(Microsoft.VisualBasic.Mid(CboCategory.Text, InStr(Trim(CboCategory.Text), "`") + 1)) & "',")
                StrColumn = StrColumn + "metal="
                StrColumn = StrColumn + "'" & "O" & "',"
                StrColumn = StrColumn + "Taged="
                If ChkOwn.Checked = False Then
                    StrColumn += "'" & "N" & "',"
                Else
                    StrColumn += "'" & "Y" & "',"
                End If
                StrColumn = StrColumn + "Active="
                StrColumn = StrColumn + "'" & UCase(Microsoft.VisualBasic.Mid(Trim(CboActive.Text), 1, 1)) & "',"
                StrColumn = StrColumn + "Transfered="
                StrColumn = StrColumn + "'',"
                Dim objcmds As New SqlClient.SqlCommandBuilder
                Dim objadp As New SqlClient.SqlDataAdapter
                Dim objdts As New DataTable
                Dim objb As SqlConnection
                objb = New SqlConnection
                objb.ConnectionString = MainStr
                objb.Open()
                Dim StrBr As String
                StrBr = ""
                Dim i As Integer
                objdts = New DataTable
                objadp = New SqlClient.SqlDataAdapter("Select * from branch Order by BranchCode", objb)
                objcmds = New SqlClient.SqlCommandBuilder(objadp)
                objadp.Fill(objdts)
                objb.Close()
                i = 0
                Do While i < objdts.Rows.Count
                    If Not Val(objdts.Rows(i).Item("BranchCode") & "") = 0 Then
                        StrBr = StrBr & "" & "BR" & Val(objdts.Rows(i).Item("BranchCode") & "") & "='',"
                    End If
                    i = i + 1
                Loop
                StrColumn = StrColumn + "" & StrBr
                StrColumn = StrColumn + "SaleBillGenerate="
                StrColumn = StrColumn + "'" & "GENERAL" & "',"
                StrColumn = StrColumn + "purchaseBillGenerate="
                StrColumn = StrColumn + "'" & "GENERAL" & "',"
                StrColumn = StrColumn + "SaleReturnBillGenerate="
                StrColumn = StrColumn + "'" & "GENERAL" & "',"
                StrColumn = StrColumn + "purchaseReturnBillGenerate="
                StrColumn = StrColumn + "'" & "GENERAL" & "',"
                StrColumn = StrColumn + "ReceiptBillGenerate="
                StrColumn = StrColumn + "'" & "GENERAL" & "',"
                StrColumn = StrColumn + "IssueBillGenerate="
                StrColumn = StrColumn + "'" & "GENERAL" & "'"
                ' From here errors jump to L0, where they are shown and rolled back. Errors raised
                ' above, in the lookup, the fallback insert or the branch read, are not sent to L0
                ' by this statement.
                On Error GoTo L0
                ' The existence reader is closed only now, after the fallback insert and before
                ' the new command runs on MainCon.
                If objrd.IsClosed = False Then
                    objrd.Close()
                End If
                ' cmd is re-created on MainCon, which this path does not replace, and its first
                ' reader is closed at once so no reader is left open when the transaction starts.
                cmd = New SqlClient.SqlCommand("Select * from Operator", MainCon)
                objdr = cmd.ExecuteReader
                If objdr.IsClosed = False Then
                    objdr.Close()
                End If
                ' trans covers the loan update, the retiring of old tyre rows and the insertion of
                ' new ones, and all of them reuse cmd.
                trans = MainCon.BeginTransaction
                cmd.Transaction = trans
                StrColumn = StrColumn + " where subcode=" & Val(lblSubcode.Text) & ""
                ' The update is built in StrColumn as name=value pairs, each ending in a comma
                ' except the last pair before the where clause.
                StrColumn = "update FinanceLoanMaster set Procode="
                StrColumn = StrColumn + "" & Val(Microsoft.VisualBasic.Mid(Trim(CboProduct.Text), InStr(Trim(CboProduct.Text), "`") + 1)) & ","
                StrColumn = StrColumn + "PurchaseDate="
                StrColumn = StrColumn + "'" & Format(DtpPurchaseDate.Value, "dd/MMM/yyyy") & "',"
                StrColumn = StrColumn + "InvoiceNo="
                StrColumn = StrColumn + "'" & Replace(UCase(Trim(TxtInvoiceNo.Text)), "'", "''") & "',"
                StrColumn = StrColumn + "InvoiceAmt="
                StrColumn = StrColumn + "" & Format(Val(TxtInvoiceAmount.Text), "0.00") & ","
                StrColumn = StrColumn + "DepreciationAmt="
                StrColumn = StrColumn + "" & Format(Val(TxtDepAmt.Text), "0.00") & ","
                StrColumn = StrColumn + "RatePerHrs="
                StrColumn = StrColumn + "" & Format(Val(TxtRatePerHrs.Text), "0.00") & ","
                StrColumn = StrColumn + "BillRatePerHrs="
                StrColumn = StrColumn + "" & Format(Val(TxtBillRatePerHrs.Text), "0.00") & ","
                StrColumn = StrColumn + "VendorCode="
                StrColumn = StrColumn + "" & Val(Microsoft.VisualBasic.Mid(Trim(CmbParty.Text), InStr(Trim(CmbParty.Text), "`") + 1)) & ","
                StrColumn = StrColumn + "FinancierCode="
                StrColumn = StrColumn + "" & Val(Microsoft.VisualBasic.Mid(Trim(CmbFinancier.Text), InStr(Trim(CmbFinancier.Text), "`") + 1)) & ","
                StrColumn = StrColumn + "FinanceAmt="
                StrColumn = StrColumn + "" & Format(Val(TxtFinAmount.Text), "0.00") & ","
                StrColumn = StrColumn + "FinanceInterest="
                StrColumn = StrColumn + "" & Format(Val(TxtFinInterest.Text), "0.00") & ","
                StrColumn = StrColumn + "FinanceIntAmt="
                StrColumn = StrColumn + "" & Format(Val(TxtIntAmt.Text), "0.00") & ","
                ' DueMonth, FirstDueAmt and DueAmount are formatted to two decimals, as in the
                ' insert.
                StrColumn = StrColumn + "DueMonth=" & Format(Val(TxtDue.Text), "0.00") & ","
                StrColumn = StrColumn + "FirstDueAmt=" & Format(Val(TxtFirstDue.Text), "0.00") & ","
                StrColumn = StrColumn + "DueAmount=" & Format(Val(TxtDueAmount.Text), "0.00") & ","
                StrColumn = StrColumn + "EngineNo="
                StrColumn = StrColumn + "'" & Replace(Trim(TxtEngineNo.Text), "'", "''") & "',"
                StrColumn = StrColumn + "ChasisNo="
                StrColumn = StrColumn + "'" & Replace(Trim(TxtChasisNo.Text), "'", "''") & "',"
                StrColumn = StrColumn + "KeyNo="
                StrColumn = StrColumn + "'" & Replace(Trim(TxtKeyNo.Text), "'", "''") & "',"
                ' Every edit clears Transfered, and also blanks each branch column added next.
                StrColumn = StrColumn + "Transfered="
                StrColumn = StrColumn + "'',"
                objcmds = New SqlClient.SqlCommandBuilder
                objadp = New SqlClient.SqlDataAdapter
                objdts = New DataTable
                ' The branch list is read on a separate short-lived connection from MainStr, so
                ' the read stays outside trans and does not run on MainCon.
                objb = New SqlConnection
                objb.ConnectionString = MainStr
                objb.Open()
                StrBr = ""
                objdts = New DataTable
                objadp = New SqlClient.SqlDataAdapter("Select * from branch Order by BranchCode", objb)
                objcmds = New SqlClient.SqlCommandBuilder(objadp)
                objadp.Fill(objdts)
                objb.Close()
                i = 0
                Do While i < objdts.Rows.Count
                    ' Each nonzero BranchCode gives a pair such as BR3=''. Codes 0, 1 and 3 give
                    ' "BR1='',BR3='',", because 0 is skipped. Each pair keeps its trailing comma
                    ' because more columns follow.
                    If Not Val(objdts.Rows(i).Item("BranchCode") & "") = 0 Then
                        StrBr = StrBr & "" & "BR" & Val(objdts.Rows(i).Item("BranchCode") & "") & "='',"
                    End If
                    i = i + 1
                Loop
                StrColumn = StrColumn + "" & StrBr
                StrColumn = StrColumn + "Model="
                StrColumn = StrColumn + "'" & Replace(Trim(TxtModel.Text), "'", "''") & "',"
                StrColumn = StrColumn + "InsuranceCode="
                StrColumn = StrColumn + "" & Val(Microsoft.VisualBasic.Mid(Trim(CboInsuranceCompany.Text), InStr(Trim(CboInsuranceCompany.Text), "`") + 1)) & ","
                StrColumn = StrColumn + "InsurenceAmt="
                StrColumn = StrColumn + "" & Format(Val(TxtInsAmount.Text), "0.00") & ","
                ' Unlike the insert, which leaves unticked dates out, the update writes Null for
                ' each unticked optional date, so unticking a picker clears the stored date.
                StrColumn = StrColumn + "InsurenceDate="
                If DtpInsDate.Checked = True Then
                    StrColumn = StrColumn + "'" & Format(DtpInsDate.Value, "dd/MMM/yyyy") & "',"
                Else
                    StrColumn = StrColumn + "" & "Null" & ","
                End If
                StrColumn = StrColumn + "InsurenceRemainder="
                If DtpInsRemainder.Checked = True Then
                    StrColumn = StrColumn + "'" & Format(DtpInsRemainder.Value, "dd/MMM/yyyy") & "',"
                Else
                    StrColumn = StrColumn + "" & "Null" & ","
                End If
                StrColumn = StrColumn + "FCAmt="
                ' FCAmt, PermitAmt and RoadTaxAmt are written here as plain Val, without the
                ' two-decimal format the insert uses.
                StrColumn = StrColumn + "" & Val(TxtFcAmt.Text) & ","
                StrColumn = StrColumn + "FCDate="
                If DtpFCDate.Checked = True Then
                    StrColumn = StrColumn + "'" & Format(DtpFCDate.Value, "dd/MMM/yyyy") & "',"
                Else
                    StrColumn = StrColumn + "" & "Null" & ","
                End If
                StrColumn = StrColumn + "FCRemainder="
                If DtpFCRemainder.Checked = True Then
                    StrColumn = StrColumn + "'" & Format(DtpFCRemainder.Value, "dd/MMM/yyyy") & "',"
                Else
                    StrColumn = StrColumn + "" & "Null" & ","
                End If
                StrColumn = StrColumn + "PermitAmt="
                StrColumn = StrColumn + "" & Val(TxtPermitAmt.Text) & ","
                StrColumn = StrColumn + "PermitDate="
                If DtpPermitDate.Checked = True Then
                    StrColumn = StrColumn + "'" & Format(DtpPermitDate.Value, "dd/MMM/yyyy") & "',"
                Else
                    StrColumn = StrColumn + "" & "Null" & ","
                End If
                StrColumn = StrColumn + "PermitRemainder="
                If DtpPermitRemainder.Checked = True Then
                    StrColumn = StrColumn + "'" & Format(DtpPermitRemainder.Value, "dd/MMM/yyyy") & "',"
                Else
                    StrColumn = StrColumn + "" & "Null" & ","
                End If
                StrColumn = StrColumn + "RoadTaxAmt="
                StrColumn = StrColumn + "" & Val(TxtRoadTaxAmt.Text) & ","
                StrColumn = StrColumn + "RoadTaxDate="
                If DtpRoadTax.Checked = True Then
                    StrColumn = StrColumn + "'" & Format(DtpRoadTax.Value, "dd/MMM/yyyy") & "',"
                Else
                    StrColumn = StrColumn + "" & "Null" & ","
                End If
                StrColumn = StrColumn + "RoadTaxRemainder="
                If DtpRoadTaxRemainder.Checked = True Then
                    StrColumn = StrColumn + "'" & Format(DtpRoadTaxRemainder.Value, "dd/MMM/yyyy") & "',"
                Else
                    StrColumn = StrColumn + "" & "Null" & ","
                End If
                StrColumn = StrColumn + "AgreementDate="
                If DtpAgreementDate.Checked = True Then
                    StrColumn = StrColumn + "'" & Format(DtpAgreementDate.Value, "dd/MMM/yyyy") & "',"
                Else
                    StrColumn = StrColumn + "" & "Null" & ","
                End If
                ' FirstDueDate is set from DtpEMIDate on every edit, whether or not that picker is
                ' ticked.
                StrColumn = StrColumn + "FirstDueDate='" & Format(DtpEMIDate.Value, "dd/MMM/yyyy") & "',"
                StrColumn = StrColumn + "InitialPer=" & Val(TxtInitialPer.Text) & ","
                StrColumn = StrColumn + "InitialAmt=" & Val(TxtInitialAmount.Text) & ","
                StrColumn = StrColumn + "OwnerCode=" & Val(Microsoft.VisualBasic.Mid(Trim(cmbOwner.Text), InStr(Trim(cmbOwner.Text), "`") + 1)) & ","
                StrColumn = StrColumn + "RegisterNo="
                StrColumn = StrColumn + "'" & Replace(Trim(TxtRegisterNo.Text), "'", "''") & "',"
                StrColumn = StrColumn + "ProjectCode="
                StrColumn = StrColumn + "" & Val(Microsoft.VisualBasic.Mid(cboProject.Text, InStr(cboProject.Text, "`") + 1)) & ","
                StrColumn = StrColumn + "Vehiclepictpath="
                ' The picture path is rebuilt from lblSubcode, so it stays "42.jpg" for vehicle
                ' 42.
                StrColumn = StrColumn + "'" & Val(lblSubcode.Text) & ".jpg',"
                StrColumn = StrColumn + "Active="
                StrColumn = StrColumn + "'" & UCase(Microsoft.VisualBasic.Mid(Trim(CboActive.Text), 1, 1)) & "',"
                StrColumn = StrColumn + "EdiStaff="
                ' The edit stamps go into EdiStaff, Edidated and Editime, which leaves the updated
                ' and uptime stamps from the insert unchanged. edi is set to Y here.
                StrColumn = StrColumn + "" & Val(upstaff) & ","
                StrColumn = StrColumn + "Edidated="
                StrColumn = StrColumn + "'" & Now.ToString("dd/MMM/yyyy") & "',"
                StrColumn = StrColumn + "Editime="
                StrColumn = StrColumn + "'" & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "',"
                StrColumn = StrColumn + "edi="
                StrColumn = StrColumn + "'" & "Y" & "',"
                StrColumn = StrColumn + "de="
                StrColumn = StrColumn + "'" & "N" & "'"
                ' The where clause limits the update to the row whose subcode matches lblSubcode's
                ' code.
                StrColumn = StrColumn + " where subcode=" & Val(lblSubcode.Text) & ""
                cmd.CommandText = StrColumn
                ' The update runs on cmd inside trans, so it is rolled back if the tyre statements
                ' below fail.
                cmd.ExecuteNonQuery()

                '------------upate TyrePosition
                Dim objcmds1 As New SqlClient.SqlCommandBuilder
                ' The branch list is read again, on another separate connection, to build the
                ' TyrePosition update.
                Dim objadp1 As New SqlClient.SqlDataAdapter
                Dim objdts1 As New DataTable
                Dim objb1 As SqlConnection
                objb1 = New SqlConnection
                objb1.ConnectionString = MainStr
                objb1.Open()
                Dim StrBr1 As String
                StrBr1 = ""
                objdts1 = New DataTable
                objadp1 = New SqlClient.SqlDataAdapter("Select * from branch Order by BranchCode", objb1)
                objcmds1 = New SqlClient.SqlCommandBuilder(objadp1)
                objadp1.Fill(objdts1)
                objb1.Close()
                i = 0
                Do While i < objdts1.Rows.Count
                    If Not Val(objdts1.Rows(i).Item("BranchCode") & "") = 0 Then
                        StrBr1 = StrBr1 & "" & "BR" & Val(objdts1.Rows(i).Item("BranchCode") & "") & "='',"
                    End If
                    i = i + 1
                Loop
                ' The old tyre rows are marked Transfered='Y', have their branch columns blanked,
                ' and become Active='N' with De='Y'. They are kept rather than deleted.
                StrBr1 = StrBr1 & "Transfered='Y',"
                ' For branch codes 1 and 3 and vehicle 42, the statement is: Update TyrePosition
                ' Set BR1='',BR3='',Transfered='Y',Active='N',De='Y' where subcode=42.
                cmd.CommandText = "Update TyrePosition Set " & StrBr1 & "Active='N',De='Y' where subcode=" & Val(lblSubcode.Text) & ""
                cmd.ExecuteNonQuery()
                With LstAdd
                    ' The current LstAdd items are then inserted as new rows with Active='Y', so
                    ' after the edit only the listed positions are active for this vehicle.
                    For iops = 0 To .Items.Count - 1
                        StrColumn = "TyrePosition,"
                        StrInsert = "'" & Replace(UCase(Trim(.Items(iops).Text)), "'", "''") & "',"
                        StrColumn = StrColumn + "Procode,"
                        StrInsert = StrInsert + "" & Val(Microsoft.VisualBasic.Mid(Trim(CboProduct.Text), InStr(Trim(CboProduct.Text), "`") + 1)) & ","
                        StrColumn = StrColumn + "SubCode,"
                        ' SubCode comes from lblSubcode, the same code the retiring update used.
                        StrInsert = StrInsert + "" & Val(lblSubcode.Text) & ","
                        StrColumn = StrColumn + "TranDate,"
                        StrInsert = StrInsert + "'" & Now.ToString("dd/MMM/yyyy") & "',"
                        StrColumn = StrColumn + "Active,"
                        StrInsert = StrInsert + "'" & "Y" & "',"
                        StrColumn = StrColumn + "updated,"
                        StrInsert = StrInsert + "'" & Now.ToString("dd/MMM/yyyy") & "',"
                        StrColumn = StrColumn + "upstaff,"
                        StrInsert = StrInsert + "" & Val(Trim(frmSKSUNMAIN.lblusercode.Text)) & ","
                        StrColumn = StrColumn + "uptime,"
                        StrInsert = StrInsert + "'" & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "',"
                        StrColumn = StrColumn + "edi,"
                        StrInsert = StrInsert + "'" & "N" & "',"
                        StrColumn = StrColumn + "de"
                        StrInsert = StrInsert + "'" & "N" & "'"
                        ' Each tyre insert runs inside trans, so a failure here also undoes the
                        ' loan update and the retiring of the old rows.
                        cmd.CommandText = "insert into TyrePosition(" & StrColumn & ") values (" & StrInsert & ")"
                        cmd.ExecuteNonQuery()
                    Next
                End With
' L0 is reached by falling through after the last tyre insert, or by a jump from any error after
' On Error GoTo L0.
L0:
1:
                ' On Error GoTo L0 cleared Err, so an empty Description means every statement
                ' after it succeeded.
                If Not Trim(Err.Description) = "" Then
                    ' trans is Nothing if the failure came before BeginTransaction, and then
                    ' nothing is rolled back.
                    If Not trans Is Nothing Then trans.Rollback()
                    MsgBox(Err.Description)
                    ' After a failed edit, focus goes to TxtTotalFinance so the user stays on the
                    ' form with their values intact.
                    Me.TxtTotalFinance.Focus()
                Else
                    ' The commit makes the loan update and the tyre changes permanent together.
                    trans.Commit()
                    MsgBox("Edit Sucessfully", MsgBoxStyle.Information + MsgBoxStyle.MsgBoxSetForeground, "LantaLor Message")
                    ' After a successful edit, the add button's handler runs as if clicked, with
                    ' SKClick as its event argument.
                    CmdAdd_Click(CmdAdd, SKClick)
                End If
            End If
        End If
    End Sub
End Class
