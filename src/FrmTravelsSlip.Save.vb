' Validates a travel booking order on this form and saves it, either as a new order (EntMode 1) or
' as a replacement for an order already loaded. Codes are taken from combo texts after a backtick
' and checked, and the user must confirm before anything is written. The writes run inside
' transactions on two connections: BControl is locked to hand out the RefNo and booking numbers,
' the TravelsOrder row is inserted (in edit mode the old row is first marked deleted), and SMS
' rows are queued for the driver and the customer. Any runtime error jumps to a shared exit that
' rolls back. On success both transactions commit, a print-control text file is written and the
' form is set up for a new entry.
Imports System.Data.SqlClient
Partial Public Class FrmTravelsSlip
    Inherits System.Windows.Forms.Form
    ''' <summary>
    ''' Each failed check shows a message and returns at once. Nothing is written until the user
    ''' answers Yes. The method reads form-level state (EntMode, the E* fields of the loaded order,
    ''' RateCode, Node_Id) and sets CustomerMobile.
    ''' </summary>
    Private Sub Save()
        Dim VBookingNo As Long, VCashCode As Double, VCredit As Double, VCode As Double
        Dim VRefNo As Double
        Dim VOrderUpdated As String

        ' Dates are compared against the server date held on MainForm, not the local clock.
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

        ' Combo entries have the form "Name`Code". InStr finds the backtick, Mid takes the text
        ' after it and Val converts it. For "MAIN`5", InStr gives 5, Mid from 6 gives "5" and the
        ' code is 5. With no backtick, InStr gives 0, so Mid returns the whole text, Val of a name
        ' gives 0 and the branch is rejected.
        If Val(Trim(Mid(CboBranch.Text, InStr(Trim(CboBranch.Text), "`") + 1))) = 0 Then MsgBox("Invalid Branch") : Exit Sub
        If Val(Mid(CboScheme.Text, InStr(Trim(CboScheme.Text), "`") + 1)) = 0 Then MsgBox("Invalid Scheme") : Exit Sub
        If Trim(CboStartPlace.Text) = "" Then MsgBox("Invalid Start Place") : Exit Sub
        If Trim(CboEndPlace.Text) = "" Then MsgBox("Invalid End Place") : Exit Sub
        If Val(RateCode) = 0 Then MsgBox("Invalid Rate Master Selection") : Exit Sub
        ' The driver must contain a backtick, because the driver name is later cut at it for the
        ' customer SMS.
        If InStr(Trim(CboDriver.Text), "`") <= 0 Then MsgBox("Invalid Driver") : Exit Sub
        Dim VDriverMobile As String = ""
        Dim RDA As SqlDataReader
        ' The driver's Cell value becomes the SMS number. Appending "" turns a DBNull into an
        ' empty string, and an empty number simply means no driver SMS is queued.
        RDA = SKDATA("Select * from Operator where Oper_Code=" & Val(Mid(CboDriver.Text, InStr(Trim(CboDriver.Text), "`") + 1)), MainCon)
        If RDA.Read = True Then VDriverMobile = Trim(RDA("Cell") & "")
        CustomerMobile = ""
        ' CustomerMobile is a form-level field. It is cleared first so that a missing customer row
        ' leaves it empty rather than holding the previous customer's number.
        RDA = SKDATA("Select * from Customer where CusCode=" & Val(Mid(CmbParty.Text, InStr(Trim(CmbParty.Text), "`") + 1)), MainCon)
        If RDA.Read = True Then CustomerMobile = Trim(RDA("Cell") & "")

        ' This check and the parameter checks use the form's own dialog, driven by the global
        ' MsgTitle, MsgMessage and MsgShow values, instead of MsgBox.
        If Val(TxtTotal.Text) = 0 Then
            MsgTitle = "M.Arivu"
            MsgMessage = "Invalid Amount"
            MsgShow = "1"
            FrmMsgBox.ShowDialog()
            Exit Sub
        End If

        Dim ParamValue As String = ""
        ' Each ParamControl value must be non-zero; a missing or zero parameter stops the save
        ' before the confirmation prompt.
        ParamValue = SKPARAMCONTROL("TRAVELSORDERCODE", "ParamLong")
        If Val(ParamValue) = 0 Then MsgTitle = "M.Arivu" : MsgMessage = "Please Set TRAVELSORDERCODE in ParamControl" : MsgShow = "1" : FrmMsgBox.ShowDialog() : Exit Sub
        VCode = Val(ParamValue)

        ParamValue = ""
        ParamValue = SKPARAMCONTROL("CASHCODE", "ParamLong")
        If Val(ParamValue) = 0 Then MsgTitle = "M.Arivu" : MsgMessage = "Please Set CASHCODE in ParamControl" : MsgShow = "1" : FrmMsgBox.ShowDialog() : Exit Sub
        VCashCode = Val(ParamValue)

        ParamValue = ""
        ParamValue = SKPARAMCONTROL("CREDITCODE", "ParamLong")
        If Val(ParamValue) = 0 Then MsgTitle = "M.Arivu" : MsgMessage = "Please Set CREDITCODE in ParamControl" : MsgShow = "1" : FrmMsgBox.ShowDialog() : Exit Sub
        VCredit = Val(ParamValue)
        ParamValue = ""

        ' Any EntMode other than 1 is an edit of a loaded order. All seven identifying values of
        ' that order must be present.
        If EntMode <> 1 Then
            If Val(ERefNo) = 0 Then MsgBox("Invalid Ordre Ref No") : Exit Sub
            If Trim(EYearNo) = "" Then MsgBox("Invalid Order YearNo") : Exit Sub
            If Val(EBranch) = 0 Then MsgBox("Invalid Order Branch") : Exit Sub
            If Trim(ENode_Id) = "" Then MsgBox("Invalid Order Node_Id") : Exit Sub
            If Trim(ECashCounterCode) = "" Then MsgBox("Invalid Order Cashcounter") : Exit Sub
            If Val(ERecIssNo) = 0 Then MsgBox("Invalid Order BillNo") : Exit Sub
            If Trim(CboOrderNo.Text) = "" Then MsgBox("Invalid Order No") : Exit Sub

            ' Confirms that the loaded order still exists as a live row (de not 'Y') on the
            ' transaction connection, matched on every identifying column. Quotes in text values
            ' are doubled for the SQL literal.
            RDA = SKDATA("select * from TravelsOrder where isnull(de,'')<>'Y' and RefNo=" & Val(ERefNo) & " and RecIssNo=" & Val(ERecIssNo) & " and YearControl='" & Replace(Trim(EYearNo), "'", "''") & "' and OrderNo='" & Replace(Trim(CboOrderNo.Text), "'", "''") & "' and branch=" & Val(EBranch) & " and cashcountercode='" & Replace(Trim(ECashCounterCode), "'", "''") & "' and node_id='" & Replace(Trim(ENode_Id), "'", "''") & "'", TranCon)
            If RDA.Read = False Then RDA.Close() : MsgBox("Invalid Order No") : Exit Sub
            RDA.Close()

        End If
        ' The customer code is parsed the same way as the other combos; a text without a backtick
        ' or with a non-numeric code gives 0.
        Dim VCusCode As Double = Val(Trim(Mid(CmbParty.Text, InStr(Trim(CmbParty.Text), "`") + 1)))
        If VCusCode = 0 Then
            MsgTitle = "M.Arivu"
            MsgMessage = "Invalid Customer"
            MsgShow = "1"
            FrmMsgBox.ShowDialog()
            Exit Sub
        End If
        ' MsgReturn is set by FrmMsgBox; only the exact value "Yes" leads to a save.
        SKMsgBox("Do You Want Save?", "", "1", "2", "No", "M.Arivu")
        FrmMsgBox.ShowDialog()
        If MsgReturn = "Yes" Then
            ' The button is disabled once the user confirms, and nothing in this method enables it
            ' again.
            CmdSave.Enabled = False
            Dim ConS As SqlConnection
            Dim ConT As SqlConnection
            Dim Vtran As SqlTransaction
            Dim VMtran As SqlTransaction
            Dim RDA3 As SqlDataReader
            Dim RDT As SqlDataReader
            Dim cmd As SqlCommand
            Dim Mcmd As SqlCommand
            Dim StrSms As String

            Dim ProcessContinueing As Integer
            ProcessContinueing = 0
            ' The first statement clears any earlier handler. From here on, any runtime error
            ' jumps to EndPart, including failures to open the connections.
            On Error GoTo 0
            On Error GoTo EndPart
            ' With an empty BControl table both numbers stay 1.
            VBookingNo = 1
            VRefNo = 1

            VOrderUpdated = ""
            ' The next numbers are read here, and read again for a new order once the BControl row
            ' is locked. A null column leaves the default of 1; for example, a stored RefNo of 41
            ' gives 42.
            RDA3 = SKDATA("Select * from BControl", TranCon)
            If RDA3.Read = True Then
                If RDA3("RefNo") Is DBNull.Value = False Then VRefNo = RDA3("RefNo") + 1
                If RDA3("TravelsOrderNo") Is DBNull.Value = False Then VBookingNo = RDA3("TravelsOrderNo") + 1
                VOrderUpdated = IIf(RDA3("YearControl") & "" = "", "", RDA3("YearControl"))
            End If
            If RDA3.IsClosed = False Then RDA3.Close()
            ' Two connections are used. Vtran belongs to the main database and VMtran to the
            ' transaction database. Every write in this method goes through Mcmd on ConT, so it
            ' falls under VMtran.
            ConS = New SqlConnection(MainStr)
            ConT = New SqlConnection(TranStr)
            ConS.Open()
            ConT.Open()
            cmd = New SqlCommand("Select * from sysobjects", ConS)
            RDA3 = cmd.ExecuteReader

            If RDA3.IsClosed = False Then RDA3.Close()
            Mcmd = New SqlCommand("select * from sysobjects", ConT)
            RDT = Mcmd.ExecuteReader

            If RDT.IsClosed = False Then RDT.Close()
            ' ProcessContinueing becomes 1 only after both transactions exist. An error before
            ' this point reaches the exit with 0 and skips the rollbacks.
            Vtran = ConS.BeginTransaction
            VMtran = ConT.BeginTransaction
            ProcessContinueing = 1
            cmd.Transaction = Vtran
            Mcmd.Transaction = VMtran
            If EntMode = 1 Then
                ' Updating Lok to itself inside VMtran writes to the BControl row, so it stays
                ' locked until commit or rollback. A concurrent save therefore waits here and then
                ' reads the numbers this save stored.
                Mcmd.CommandText = "Update Bcontrol set Lok=Lok"
                Mcmd.ExecuteNonQuery()
                Mcmd.CommandText = "Select * from BControl"
                RDT = Mcmd.ExecuteReader
                If RDT.Read = True Then
                    If RDT("RefNo") Is DBNull.Value = False Then VRefNo = RDT("RefNo") + 1
                    If RDT("TravelsOrderNo") Is DBNull.Value = False Then VBookingNo = RDT("TravelsOrderNo") + 1
                End If
                RDT.Close()
                ' Stores the new numbers in the same locked transaction. For example, a stored
                ' TravelsOrderNo of 41 gives booking 42, which becomes both RecIssNo and the
                ' number in OrderNo.
                Mcmd.CommandText = "Update Bcontrol set RefNo=" & VRefNo & ",TravelsOrderNo=" & VBookingNo
                Mcmd.ExecuteNonQuery()
            Else
                ' Edits take the same lock but keep the original RefNo, RecIssNo and YearControl
                ' of the loaded order, so BControl is not advanced.
                Mcmd.CommandText = "Update Bcontrol set Lok=Lok"
                Mcmd.ExecuteNonQuery()
                VRefNo = ERefNo
                VBookingNo = ERecIssNo
                VOrderUpdated = EYearNo
            End If
            If VCusCode = 0 Then
                MsgTitle = "M.Arivu"
                MsgMessage = "Invalid Customer"
                MsgShow = "1"
                FrmMsgBox.ShowDialog()
                ' This path does not set an error, so it rolls back and closes the connections
                ' without showing an error text.
                GoTo EndofProcess2
            End If
            ' StrColumn and StrInsert are built in parallel, so every column name must be appended
            ' in the same position as its value. Every pair ends with a comma except the final de
            ' pair, so a new column must be added to both strings, before that pair.
            StrColumn = "CusCode,"
            StrInsert = VCusCode & ","
            StrColumn = StrColumn & "RDate,"
            ' Dates go into SQL as text literals in dd/MMM/yyyy form, so the server parses the
            ' month name.
            StrInsert = StrInsert & "'" & Format(DtpTranDate.Value, "dd/MMM/yyyy") & "',"
            StrColumn = StrColumn & "OrderDate,"
            StrInsert = StrInsert & "'" & Format(DtpOrderDate.Value, "dd/MMM/yyyy") & "',"
            StrColumn = StrColumn & "OrderNo,"
            If EntMode = 1 Then
                ' A new order number is "OR", the booking number, "-", the year control and then
                ' the branch code. For booking 42, year control "Y1" and branch 3, it is
                ' "OR42-Y13". Edits keep the number shown in CboOrderNo.
                StrInsert = StrInsert & "'OR" & Val(VBookingNo) & "-" & Replace(VOrderUpdated, "'", "''") & Val(Trim(Mid(CboBranch.Text, InStr(Trim(CboBranch.Text), "`") + 1))) & "',"
            Else
                StrInsert = StrInsert & "'" & Replace(Trim(CboOrderNo.Text), "'", "''") & "',"
            End If

            StrColumn = StrColumn & "Procode,"
            StrInsert = StrInsert & Val(Mid(CboProduct.Text, InStr(Trim(CboProduct.Text), "`") + 1)) & ","
            StrColumn = StrColumn & "Subcode,"
            StrInsert = StrInsert & Val(Mid(CboSubProduct.Text, InStr(Trim(CboSubProduct.Text), "`") + 1)) & ","
            StrColumn = StrColumn & "Drivercode,"
            StrInsert = StrInsert & Val(Mid(CboDriver.Text, InStr(Trim(CboDriver.Text), "`") + 1)) & ","
            StrColumn = StrColumn & "DriverMsg1,"
            StrInsert = StrInsert & "'" & Replace(UCase(Trim(TxtDriverMsg1.Text)), "'", "''") & "',"
            StrColumn = StrColumn & "DriverMsg2,"
            StrInsert = StrInsert & "'" & Replace(UCase(Trim(TxtDriverMsg2.Text)), "'", "''") & "',"
            StrColumn = StrColumn & "DriverMsg3,"
            StrInsert = StrInsert & "'" & Replace(UCase(Trim(TxtDriverMsg3.Text)), "'", "''") & "',"
            StrColumn = StrColumn & "StartPlace,"
            StrInsert = StrInsert & "'" & Replace(UCase(Trim(CboStartPlace.Text)), "'", "''") & "',"
            StrColumn = StrColumn & "EndPlace,"
            StrInsert = StrInsert & "'" & Replace(UCase(Trim(CboEndPlace.Text)), "'", "''") & "',"
            StrColumn = StrColumn & "Startdate,"
            StrInsert = StrInsert & "'" & Format(DtpStartDate.Value, "dd/MMM/yyyy") & "',"
            StrColumn = StrColumn & "Enddate,"
            StrInsert = StrInsert & "'" & Format(DtpEndDate.Value, "dd/MMM/yyyy") & "',"
            StrColumn = StrColumn & "StartTime,"
            ' StartTime and EndTime reuse the start and end pickers, written with the date plus a
            ' 12-hour time and AM/PM.
            StrInsert = StrInsert & "'" & Format(DtpStartDate.Value, "dd/MMM/yyyy hh:mm tt") & "',"
            StrColumn = StrColumn & "EndTime,"
            StrInsert = StrInsert & "'" & Format(DtpEndDate.Value, "dd/MMM/yyyy hh:mm tt") & "',"
            StrColumn = StrColumn & "RefNo,"
            StrInsert = StrInsert & VRefNo & ","
            StrColumn = StrColumn & "YearControl,"
            StrInsert = StrInsert & "'" & Replace(VOrderUpdated, "'", "''") & "',"
            StrColumn = StrColumn & "Branch,"
            ' New orders take the branch, node and cash counter from the current form and session.
            ' Edits write back the values the order was loaded with.
            If EntMode = 1 Then
                StrInsert = StrInsert & Val(Trim(Mid(CboBranch.Text, InStr(Trim(CboBranch.Text), "`") + 1))) & ","
            Else
                StrInsert = StrInsert & Val(EBranch) & ","
            End If

            StrColumn = StrColumn & "Node_Id,"
            If EntMode = 1 Then
                StrInsert = StrInsert & "'" & Replace(Node_Id, "'", "''") & "',"
            Else
                StrInsert = StrInsert & "'" & Replace(ENode_Id, "'", "''") & "',"
            End If

            StrColumn = StrColumn & "CashCounterCode,"
            If EntMode = 1 Then
                StrInsert = StrInsert & "'" & Replace(Trim(Mid(CboCashCounter.Text, InStr(Trim(CboCashCounter.Text), "`") + 1)), "'", "''") & "',"
            Else
                StrInsert = StrInsert & "'" & Replace(Trim(ECashCounterCode), "'", "''") & "',"
            End If

            StrColumn = StrColumn & "Passengers,"
            StrInsert = StrInsert & Val(Trim(TxtPassengers.Text)) & ","
            StrColumn = StrColumn & "OilKM,"
            StrInsert = StrInsert & Val(Trim(TxtOilKM.Text)) & ","
            StrColumn = StrColumn & "WaitingAmtPerHrs,"
            StrInsert = StrInsert & Val(Trim(TxtWaitAmtHrs.Text)) & ","
            StrColumn = StrColumn & "DriverBata,"
            StrInsert = StrInsert & Val(Trim(TxtDriverBata.Text)) & ","

            StrColumn = StrColumn & "ProjectCode,"
            StrInsert = StrInsert & "9,"

            StrColumn = StrColumn & "SchemeCode,"
            StrInsert = StrInsert & Val(Mid(CboScheme.Text, InStr(Trim(CboScheme.Text), "`") + 1)) & ","
            StrColumn = StrColumn & "KM,"
            StrInsert = StrInsert & Val(Trim(TxtKM.Text)) & ","
            StrColumn = StrColumn & "RatePerKM,"
            StrInsert = StrInsert & Val(Trim(TxtRateKM.Text)) & ","
            StrColumn = StrColumn & "Amount,"
            StrInsert = StrInsert & Val(Trim(TxtAmount.Text)) & ","
            StrColumn = StrColumn & "StartAmt,"
            StrInsert = StrInsert & Val(Trim(TxtStartAmt.Text)) & ","
            StrColumn = StrColumn & "FreeHours,"
            StrInsert = StrInsert & Val(Trim(TxtFreeHrs.Text)) & ","
            StrColumn = StrColumn & "ExAmtPerKM,"
            StrInsert = StrInsert & Val(Trim(TxtExAmtKM.Text)) & ","
            StrColumn = StrColumn & "ExAmtPerHrs,"
            StrInsert = StrInsert & Val(Trim(TxtExAmtHrs.Text)) & ","
            StrColumn = StrColumn & "Total,"
            StrInsert = StrInsert & Val(Trim(TxtTotal.Text)) & ","
            StrColumn = StrColumn & "Halt,"
            StrInsert = StrInsert & Val(Trim(TxtHaltAmt.Text)) & ","
            StrColumn = StrColumn & "RateCode,"
            StrInsert = StrInsert & Val(RateCode) & ","
            StrColumn = StrColumn & "AcNonAc,"
            ' Only the first character of the AC/non-AC choice is stored.
            StrInsert = StrInsert & "'" & Replace(Trim(Mid(Trim(CboAcNonAc.Text), 1, 1)), "'", "''") & "',"
            StrColumn = StrColumn & "TotalAmt,"
            ' TotalAmt receives the same value as Total, both taken from TxtTotal.
            StrInsert = StrInsert & Val(Trim(TxtTotal.Text)) & ","
            StrColumn = StrColumn & "RecIssNo,"
            StrInsert = StrInsert & Val(VBookingNo) & ","
            StrColumn = StrColumn & "updated,"
            StrInsert = StrInsert & "'" & Now.ToString("dd/MMM/yyyy") & "',"
            StrColumn = StrColumn & "upstaff,"
            ' The staff code is read from the user-code label on the main form.
            StrInsert = StrInsert & Val(Trim(frmSKSUNMAIN.lblusercode.Text)) & ","
            StrColumn = StrColumn & "uptime,"
            ' The time parts are not zero-padded, so 9:05:07 is written as "9:5:7".
            StrInsert = StrInsert & "'" & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "',"
            StrColumn = StrColumn & "edi,"
            StrInsert = StrInsert & "'N',"
            StrColumn = StrColumn & "de"
            StrInsert = StrInsert & "'N'"
            If EntMode = 1 Then
                Mcmd.CommandText = "insert into TravelsOrder(" & StrColumn & ") values (" & StrInsert & ")"
                Mcmd.ExecuteNonQuery()
            Else
                ' An edit never updates the old row in place: it marks the live row deleted
                ' (de='Y' with date, time and staff) and then inserts a new row that carries the
                ' original numbers. This update runs through Mcmd inside VMtran, so an error in it
                ' or in the insert rolls back both transactions.
                Mcmd.CommandText = "Update TravelsOrder set de='Y',DeDated='" & Now.ToString("dd/MMM/yyyy") & "',DeTime='" & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "',DeStaff=" & Val(Trim(frmSKSUNMAIN.lblusercode.Text)) & " where RefNo=" & Val(ERefNo) & " and RecIssNo=" & Val(ERecIssNo) & " and YearControl='" & Replace(Trim(EYearNo), "'", "''") & "' and OrderNo='" & Replace(Trim(CboOrderNo.Text), "'", "''") & "' and branch=" & Val(EBranch) & " and cashcountercode='" & Replace(Trim(ECashCounterCode), "'", "''") & "' and node_id='" & Replace(Trim(ENode_Id), "'", "''") & "'"
                Mcmd.ExecuteNonQuery()
                Mcmd.CommandText = "insert into TravelsOrder(" & StrColumn & ") values (" & StrInsert & ")"
                Mcmd.ExecuteNonQuery()
            End If
            ' A driver SMS is queued only when the trimmed mobile has 10 to 12 characters; a
            ' 9-character or empty value sends nothing.
            If Len(Trim(VDriverMobile)) >= 10 And Len(Trim(VDriverMobile)) <= 12 Then
                StrColumn = "Message"
                StrSms = "'Book No "
                If EntMode = 1 Then
                    StrSms = StrSms & "OR" & Val(VBookingNo) & "-" & Replace(VOrderUpdated, "'", "''") & Val(Trim(Mid(CboBranch.Text, InStr(Trim(CboBranch.Text), "`") + 1)))
                Else
                    StrSms = StrSms & Replace(Trim(CboOrderNo.Text), "'", "''")
                End If
                ' The customer name is the text before the backtick, trimmed and cut to 30
                ' characters, followed by the customer's mobile and the trip period.
                StrSms = StrSms & " Mr/Mrs." & Replace(Trim(Mid(Trim(Mid(CmbParty.Text, 1, InStr(Trim(CmbParty.Text), "`") - 1)), 1, 30)), "'", "''") & " " & Replace(CustomerMobile, "'", "''") & " " & Format(DtpStartDate.Value, "dd/MMM/yyyy hh:mm tt") & " - " & Format(DtpEndDate.Value, "dd/MMM/yyyy hh:mm tt")
                ' A backtick is appended before searching, so a product text without one is taken
                ' whole. For "SEDAN", InStr finds position 6 and Mid keeps 5 characters.
                StrSms = StrSms & " " & Replace(Trim(Mid(CboProduct.Text, 1, InStr(Trim(CboProduct.Text) & "`", "`") - 1)), "'", "''") & "'"
                ' INSERTDATE and INSERTTIME record when the row was queued. SEND 'N' leaves it
                ' pending, and PORTNO is written as an empty string.
                StrColumn = StrColumn & ",INSERTDATE"
                StrSms = StrSms & ",'" & Now.ToString("dd/MMM/yyyy") & "'"
                StrColumn = StrColumn & ",INSERTTIME"
                StrSms = StrSms & ",'" & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "'"
                StrColumn = StrColumn & ",SEND"
                StrSms = StrSms & ",'N'"
                StrColumn = StrColumn & ",PORTNO"
                StrSms = StrSms & ",''"
                StrColumn = StrColumn & ",Node_Id"
                StrSms = StrSms & ",'" & Replace(Trim(Node_Id), "'", "''") & "'"
                StrColumn = StrColumn & ",CUSCODE"
                StrColumn = StrColumn & ",Mobile"
                ' For the driver message, the CUSCODE column receives the driver code. It is
                ' followed by the driver's mobile, matching the CUSCODE then Mobile column order.
                StrSms = StrSms & "," & Val(Mid(CboDriver.Text, InStr(Trim(CboDriver.Text), "`") + 1))
                StrSms = StrSms & ",'" & Replace(Trim(VDriverMobile), "'", "''") & "'"
                ' The SMS table is named with the main database prefix but runs through Mcmd, so
                ' the queued message commits or rolls back with the order under VMtran.
                Mcmd.CommandText = "insert into " & MAINDB & ".Dbo.SMSTable(" & StrColumn & ") values (" & StrSms & ")"
                Mcmd.ExecuteNonQuery()
            End If
            ' The customer message uses the same 10-to-12-character rule. Product and sub-product
            ' names are cut at the backtick, and the driver name is limited to 30 characters.
            If Len(Trim(CustomerMobile)) >= 10 And Len(Trim(CustomerMobile)) <= 12 Then
                StrColumn = "Message"
                StrSms = "'Have a Nice Journey, " & Replace(Trim(Mid(CboProduct.Text, 1, InStr(Trim(CboProduct.Text) & "`", "`") - 1)), "'", "''") & "-" & Replace(Trim(Mid(CboSubProduct.Text, 1, InStr(Trim(CboSubProduct.Text) & "`", "`") - 1)), "'", "''") & " " & Format(DtpStartDate.Value, "dd/MMM/yyyy hh:mm tt") & " - " & Format(DtpEndDate.Value, "dd/MMM/yyyy hh:mm tt")
                StrSms = StrSms & " Driver: " & Replace(Trim(Mid(Trim(Mid(CboDriver.Text, 1, InStr(Trim(CboDriver.Text), "`") - 1)), 1, 30)), "'", "''") & "-" & Replace(VDriverMobile, "'", "''") & " By SKYLINE TOURS, Contact : 5550100, 5550101234'"
                StrColumn = StrColumn & ",INSERTDATE"
                StrSms = StrSms & ",'" & Now.ToString("dd/MMM/yyyy") & "'"
                StrColumn = StrColumn & ",INSERTTIME"
                StrSms = StrSms & ",'" & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "'"
                StrColumn = StrColumn & ",SEND"
                StrSms = StrSms & ",'N'"
                StrColumn = StrColumn & ",PORTNO"
                StrSms = StrSms & ",''"
                StrColumn = StrColumn & ",Node_Id"
                StrSms = StrSms & ",'" & Replace(Trim(Node_Id), "'", "''") & "'"
                StrColumn = StrColumn & ",CUSCODE"
                StrColumn = StrColumn & ",Mobile"
                ' Here CUSCODE receives the customer code from CmbParty.
                StrSms = StrSms & "," & Val(Mid(CmbParty.Text, InStr(Trim(CmbParty.Text), "`") + 1))
                StrSms = StrSms & ",'" & Replace(Trim(CustomerMobile), "'", "''") & "'"
                Mcmd.CommandText = "insert into " & MAINDB & ".Dbo.SMSTable(" & StrColumn & ") values (" & StrSms & ")"
                Mcmd.ExecuteNonQuery()
            End If

' EndPart is reached both by the error jump and by normal fall-through after the last write. An
' empty Err.Description marks the success case and sends control to the commit.
EndPart:
            If Trim(Err.Description) = "" Then GoTo EndPart1
GoOnError:
EndofProcess2:
            ' The rollback order mirrors the commit order, transaction database first.
            If ProcessContinueing = 1 Then
                VMtran.Rollback()
                Vtran.Rollback()
            End If
            ' The Nothing checks cover errors raised before the connections were created.
            If ConT IsNot Nothing Then ConT.Close()
            If ConS IsNot Nothing Then ConS.Close()
            ' Err.Description is shown and then cleared, so a later save does not mistake the
            ' stale text for a new error.
            If Trim(Err.Description) <> "" Then MsgBox(Err.Description)
            Err.Description = ""
            Exit Sub
EndPart1:
            ' A failure in either commit still runs under the EndPart handler and goes to the
            ' rollback path. The handler is cleared only after both commits succeed.
            VMtran.Commit()
            Vtran.Commit()
            On Error GoTo 0
            ConT.Close()
            ConS.Close()
            VCusCode = 0
            ' Writes the keys of the saved order to SupSalPrint.txt in SKCurDir, replacing the
            ' file each time. Each label is padded to 12 characters before the colon: "RefNo" plus
            ' 7 spaces, "RecIssNo" plus 4 and "YearControl" plus 1.
            FileOpen(1, SKCurDir & "\SupSalPrint.txt", OpenMode.Output, OpenAccess.Write, , Len(1))
            PrintLine(1, "RefNo" & Space(7) & ":" & Val(VRefNo))
            PrintLine(1, "RecIssNo" & Space(4) & ":" & Val(VBookingNo))
            PrintLine(1, "BillType" & Space(4) & ":I")
            PrintLine(1, "YearControl" & Space(1) & ":" & Trim(VOrderUpdated))
            PrintLine(1, "BillDate" & Space(4) & ":" & Format(DtpTranDate.Value, "dd/MMM/yyyy"))
            FileClose(1)
            ' MsgReturn is reset to "No" before the print prompt, so closing the dialog without
            ' choosing leaves "No".
            MsgReturn = "No"
            MsgMessage = "Do You Want Print ?"
            MsgTitle = "M.Arivu"
            MsgShow = "2"
            MsgFocus = "1"
            FrmMsgBox.ShowDialog()
            cls()
            ' The Add handler is invoked directly, with SKClick as its event arguments, to start
            ' the next entry.
            CmdAdd_Click(CmdAdd, SKClick)

        Else
            ' The user declined the confirmation, so no transaction or connection was opened.
            SKMsgBox("No Record Save", "", "", "1", "", "M.Arivu")
            FrmMsgBox.ShowDialog()
        End If
    End Sub

End Class
