Imports System.Data.SqlClient
Partial Public Class FrmFinanceLoanMaster
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Writes one FinanceOutStanding row per installment inside a transaction on TranCon, and
    ''' returns True only after the commit. Any runtime error jumps to L1, where the user can roll
    ''' back and retry from L0 or give up and get False.
    ''' </summary>
    Private Function SAVEFinance(ByVal SubCode As Integer, ByVal Acctcode As Double) As Boolean
        SAVEFinance = False
        Dim RS As New ADODB.Recordset
        ' A zero total or a due count of zero or less returns False before anything is read or
        ' written.
        If Val(TxtTotalFinance.Text) = 0 Then Exit Function
        If Val(TxtDue.Text) <= 0 Then Exit Function
        Dim R, I, J As Integer
        Dim M As String = ""
        ' From here on every error lands at L1. R stays 0 until the transaction begins, so L1
        ' rolls back only a transaction that exists.
        On Error GoTo L1
        Dim Cmd As SqlClient.SqlCommand = New SqlClient.SqlCommand("Select * from " & TRANDB & ".Dbo.BControl", MainCon)
L0:
        R = 0
        Dim CNT As Integer
        CNT = 0
        Dim RRefNo As Double
        Dim RYearNo As String
        Dim Rmonth As Integer
        Dim TranNo As Long
        ' A zero account code stops the save with a message, since every installment row stores
        ' this code in AgainstCusCode.
        If Val(Acctcode) = 0 Then
            MsgBox("Please Fill ParamControl Set FINANCE Account Code")
            Exit Function
        End If
        Dim RS1 As SqlDataReader
        ' Polls BControl for a row whose Lok is not 'Y'. The new-entry branch below sets Lok to
        ' 'Y' and the end of the save sets it back to 'N', both inside the transaction. After 1000
        ' misses the user is asked, and because CNT is not reset, each further miss after a Yes
        ' asks again.
        Do While (1)
            RS1 = SKDATA("Select * from BControl where isnull(Lok,'')<>'Y'", TranCon)
            If RS1.Read Then
                If Not (RS1.Item("RefNo") Is System.DBNull.Value) Then
                    RRefNo = RS1.Item("RefNo")
                End If
                ' Joining with "" turns a DBNull YearControl into an empty string, so RYearNo
                ' never receives DBNull.
                RYearNo = IIf(RS1.Item("YearControl") & "" = "", "", RS1.Item("YearControl"))
                If RS1.IsClosed = False Then RS1.Close()
                Exit Do
            End If
            If RS1.IsClosed = False Then RS1.Close()
            CNT = CNT + 1
            If CNT >= 1000 Then
                M = MsgBox("Another Processing Going Do You Want Retry", MsgBoxStyle.Question + MsgBoxStyle.YesNo, "Lantalor Question?")
                If M = vbYes Then
                    Continue Do
                Else
                    MsgBox("Sorry this Record Not Save")
                    Exit Function
                End If
            End If
        Loop
        ' R = 1 tells L1 that TRANS exists and must be rolled back on error.
        TRANS = TranCon.BeginTransaction
        R = 1
        ' State is nonzero when the connection is open, so the shared connection is closed before
        ' the new command opens it again.
        If Cmd.Connection.State Then Cmd.Connection.Close()
        Cmd = New SqlClient.SqlCommand("Select * from " & TRANDB & ".Dbo.BControl", MainCon)
        Cmd.Connection.Open()
        Cmd.ExecuteNonQuery()
        MainForm.RSS = Cmd.ExecuteReader
        ' The counters are cleared so the values read during the poll are replaced by the ones
        ' read now. A missing RefNo or FinanceTranNo starts numbering from 0.
        TranNo = 0
        RRefNo = 0
        RYearNo = ""
        If MainForm.RSS.Read Then
            If Not (MainForm.RSS.Item("RefNo") Is System.DBNull.Value) Then
                RRefNo = MainForm.RSS.Item("RefNo")
            End If
            RYearNo = IIf(MainForm.RSS.Item("YearControl") & "" = "", "", MainForm.RSS.Item("YearControl"))
        End If
        If MainForm.RSS.IsClosed = False Then MainForm.RSS.Close()
        If Cmd.Connection.State Then Cmd.Connection.Close()
        Cmd = New SqlClient.SqlCommand("Select * from CashCounter  where cashcountercode=@CashCounterCode", MainCon)
        ' The combo text is read as "Name`Code", and the code is the text after the first
        ' backtick.
        Cmd.Parameters.AddWithValue("@CashCounterCode", Trim(Mid(CboCashCounter.Text, InStr(Trim(CboCashCounter.Text), "`") + 1)))
        Cmd.Connection.Open()
        Cmd.ExecuteNonQuery()
        MainForm.RSS = Cmd.ExecuteReader()
        If MainForm.RSS.Read Then
            If Not (MainForm.RSS.Item("FinanceTranNo") Is System.DBNull.Value) Then
                TranNo = MainForm.RSS.Item("FinanceTranNo")
            End If
        End If
        If MainForm.RSS.IsClosed = False Then MainForm.RSS.Close()
        ' All later writes run through this one command on TranCon inside TRANS, and every
        ' statement reuses the @CashCounterCode parameter added here. Its initial select text is
        ' replaced before the command is ever run.
        MainForm.StrSqlT = New SqlClient.SqlCommand("select * from FinanceOutStanding", TranCon)
        MainForm.StrSqlT.Transaction = TRANS
        MainForm.StrSqlT.Parameters.AddWithValue("@CashCounterCode", Trim(Mid(CboCashCounter.Text, InStr(Trim(CboCashCounter.Text), "`") + 1)))

        ' EntMode 2 reissues an existing receipt. The old rows for that receipt, RefNo, year and
        ' loan start date are marked de='Y' with staff, date and time. Numbering then restarts
        ' from EReceiptNo, so the first new row gets EReceiptNo + 1.
        If EntMode = 2 Then
            TranNo = EReceiptNo
            MainForm.StrSqlT.CommandText = "Update Bcontrol set RefNo=" & RRefNo
            MainForm.StrSqlT.ExecuteNonQuery()
            MainForm.StrSqlT.CommandText = "Update FinanceOutStanding set de='Y',DESTAFF=" & Val(UserCode) & _
                         ",dedated='" & Now.ToString("dd/MMM/yyyy") & _
                         "',DEtime='" & Now.Hour & ":" & Now.Minute & _
                         ":" & Now.Second & _
                         "' where RecIssNo=" & Val(EReceiptNo) & _
                         " and RefNo=" & Val(ERefNo) & " and YearControl ='" & Replace(Trim(EYearNo), "'", "''") & "'" & _
                         " and Rdate='" & Format(DtpLoanStartDate.Value, "dd/MMM/yyyy") & "'"
            MainForm.StrSqlT.ExecuteNonQuery()
        Else
            ' Any other mode sets Lok='Y' and writes the current FinanceTranNo back unchanged.
            ' Only mode 1 stores the advanced number after the loop.
            MainForm.StrSqlT.CommandText = "Update Bcontrol set Lok='Y',RefNo=" & RRefNo
            MainForm.StrSqlT.ExecuteNonQuery()
            MainForm.StrSqlT.CommandText = "Update " & MAINDB & ".Dbo.Cashcounter set FinanceTranNo=" & TranNo & "  where cashcountercode=@CashCounterCode"
            MainForm.StrSqlT.ExecuteNonQuery()
        End If

        ' J is one less than the due count, so the loop writes exactly TxtDue rows. For example,
        ' 12 dues give I = 0 to 11.
        J = Val(TxtDue.Text) - 1
        For I = 0 To J
            ' Each installment takes the next receipt number and the next reference number.
            ' Example: a stored FinanceTranNo of 100 and RefNo of 500 give row 1 RecIssNo 101 and
            ' RefNo 501, and row 12 RecIssNo 112 and RefNo 512.
            TranNo = TranNo + 1
            RRefNo = RRefNo + 1
            StrColumn = "CusCode,"
            StrInsert = Val(Trim(Mid(CmbFinancier.Text, InStr(Trim(CmbFinancier.Text), "`") + 1))) & ","
            StrColumn = StrColumn & "AgainstCusCode,"
            StrInsert = StrInsert & Acctcode & ","
            StrColumn = StrColumn & "RDate,"
            StrInsert = StrInsert & "'" & Format(DateAdd(DateInterval.Month, I, DtpEMIDate.Value), "dd/MMM/yyyy") & "',"
            StrColumn = StrColumn & "AgreementNo,"
            StrInsert = StrInsert & "'" & Replace(Trim(TxtRegisterNo.Text), "'", "''") & "',"
            StrColumn = StrColumn & "Inst_No,"
            StrInsert = StrInsert & Val(I) + 1 & ","
            StrColumn = StrColumn & "BillDate,"
            StrInsert = StrInsert & "'" & Format(DateAdd(DateInterval.Month, I, DtpEMIDate.Value), "dd/MMM/yyyy") & "',"
            StrColumn = StrColumn & "DueDate,"
            StrInsert = StrInsert & "'" & Format(DateAdd(DateInterval.Month, I, DtpEMIDate.Value), "dd/MMM/yyyy") & "',"
            StrColumn = StrColumn & "BillNo,"
            ' SQL builds BillNo from 'FI', the counter code, the receipt number, a dash,
            ' YearControl and the branch code. Example: counter C1, receipt 101, YearControl Y1
            ' and branch 3 give "FIC1101-Y13".
            StrInsert = StrInsert & "'FI' + @CashCounterCode + '" & Val(TranNo) & "-" & Replace(RYearNo, "'", "''") & Val(Trim(Mid(CboBranch.Text, InStr(Trim(CboBranch.Text), "`") + 1))) & "',"
            StrColumn = StrColumn & "Amount,"
            ' Every installment carries the same amount, TxtDueAmount with two decimals, so 2500
            ' is written as 2500.00.
            StrInsert = StrInsert & Format(Val(TxtDueAmount.Text), "0.00") & ","
            StrColumn = StrColumn & "RefNo,"
            StrInsert = StrInsert & RRefNo & ","
            StrColumn = StrColumn & "RecIssNo,"
            StrInsert = StrInsert & Val(TranNo) & ","
            StrColumn = StrColumn & "YearControl,"
            StrInsert = StrInsert & "'" & Replace(RYearNo, "'", "''") & "',"
            StrColumn = StrColumn & "Remarks,"
            StrInsert = StrInsert & "'AUTO',"
            StrColumn = StrColumn & "Node_Id,"
            StrInsert = StrInsert & "'" & Node_Id & "',"
            StrColumn = StrColumn & "CashCounterCode,"
            StrInsert = StrInsert & "@CashCounterCode,"
            StrColumn = StrColumn & "Branch,"
            StrInsert = StrInsert & Val(Trim(Mid(CboBranch.Text, InStr(Trim(CboBranch.Text), "`") + 1))) & ","
            StrColumn = StrColumn & "ProjectCode,"
            StrInsert = StrInsert & Val(Mid(cboProject.Text, InStr(cboProject.Text, "`") + 1)) & ","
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
            StrInsert = StrInsert & "'M',"
            StrColumn = StrColumn & "EntryPoint,"
            StrInsert = StrInsert & "'FINANCEMASTER',"
            StrColumn = StrColumn & "SubCode,"
            StrInsert = StrInsert & Val(SubCode) & ","
            StrColumn = StrColumn & "RecIss"
            StrInsert = StrInsert & "'R'"
            MainForm.StrSqlT.CommandText = "insert into FinanceOutStanding(" & StrColumn & ") values (" & StrInsert & ")"
            MainForm.StrSqlT.ExecuteNonQuery()
        Next
        ' Lok returns to 'N' and RefNo ends at the last number used, so the next save continues
        ' numbering from there.
        MainForm.StrSqlT.CommandText = "Update Bcontrol set Lok='N',RefNo=" & RRefNo
        MainForm.StrSqlT.ExecuteNonQuery()
        If EntMode = 1 Then
            MainForm.StrSqlT.CommandText = "Update " & MAINDB & ".Dbo.Cashcounter set FinanceTranNo=" & TranNo & "  where cashcountercode=@CashCounterCode"
            MainForm.StrSqlT.ExecuteNonQuery()
        End If
' Both a normal finish and an error reach L1. An empty Err.Description is read as success and
' leads to the commit.
L1:
        If Trim(Err.Description) <> "" Then
            If MsgBox(Err.Description & "Are You Continue", vbYesNo) = vbYes Then
                Err.Description = ""
                If R = 1 Then TRANS.Rollback()
                Err.Description = ""
                ' Resume L0 restarts from the poll with CNT and R reset to 0, so a new transaction
                ' is begun.
                Resume L0
            Else
                Err.Description = ""
                ' Declining rolls back and leaves the function returning False.
                If R = 1 Then TRANS.Rollback()
            End If
        Else
            TRANS.Commit()
            SAVEFinance = True
            ' TranNo here is the receipt number of the last installment.
            MsgBox("Loan Receipt No : " & TranNo, vbOKOnly + MsgBoxStyle.Information + MsgBoxStyle.MsgBoxSetForeground, "LantaLor Message")
        End If

    End Function

    Private Sub CboBranch_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CboBranch.SelectedIndexChanged

    End Sub

    Private Sub TxtVehicleNo_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtVehicleNo.KeyDown
        If e.KeyCode = Keys.Enter Then
            Dim RS As SqlDataReader
            ' Enter looks up the typed name among SubProduct rows whose Active is not 'N'. It then
            ' fills category, product and division from that row's codes and selects the first
            ' item of each.
            RS = SKDATA("Select * from SubProduct where SubProName='" & Replace(Trim(TxtVehicleNo.Text), "'", "''") & "' and isnull(Active,'')<>'N'", MainCon)
            If RS.Read Then
                Dim ProCode, DivCode As Integer
                ProCode = Val(RS.Item("Procode") & "")
                DivCode = Val(RS.Item("DivisionCode") & "")
                CboCategory = FillComboBox1(CboCategory, "select CategoryName Name,CategoryCode Code from Category where CategoryCode='" & Replace(Trim(RS.Item("Category") & ""), "'", "''") & "'", MainCon, "", 0)
                If CboCategory.Items.Count > 0 Then CboCategory.Text = CboCategory.Items(0)
                CboProduct = FillComboBox1(CboProduct, "select ProName Name,ProCode Code from Product where Procode=" & Val(ProCode) & " order by Name", MainCon, "", 1)
                If CboProduct.Items.Count > 0 Then CboProduct.Text = CboProduct.Items(0)
                CboDivision = FillComboBox1(CboDivision, "select Division Name,DivisionCode Code from Division where Divisioncode=" & Val(DivCode) & " order by Name", MainCon, "", 1)
                If CboDivision.Items.Count > 0 Then CboDivision.Text = CboDivision.Items(0)
                TxtKeyNo.Focus()
            Else
                ' A name with no matching active row shows a message, and focus stays on the
                ' field.
                MsgBox("Invalid Name")
            End If
        ElseIf e.KeyCode = Keys.F1 Then
            ' F1 fills the list with distinct names of rows whose Active is not 'N' and whose
            ' Sales is not 'Y'. The F4 sent by SendKeys then opens the drop-down.
            TxtVehicleNo = FillComboBoxNormal(TxtVehicleNo, "Select Distinct SubProName Name  from SubProduct where isnull(Active,'')<>'N'  and isnull(Sales,'')<>'Y' ", MainCon, "")
            SendKeys.Send("{F4}")

        End If
    End Sub

    Private Sub TxtVehicleNo_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtVehicleNo.Leave
        ' BackColorSk is called with 0 on leave and 1 on enter, marking which field has focus.
        BackColorSk(sender, 0)
    End Sub

    Private Sub TxtVehicleNo_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtVehicleNo.Enter
        BackColorSk(sender, 1)
    End Sub

    Private Sub DtpLoanEndDate_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DtpLoanEndDate.ValueChanged

    End Sub

    Private Sub TxtVehicleNo_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtVehicleNo.SelectedIndexChanged

    End Sub

    Private Sub DtpLoanEndDate_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles DtpLoanEndDate.KeyDown
        If e.KeyCode = Keys.Return Then
            ' Enter moves focus from the loan end date to the EMI date, and from there to the
            ' interest amount.
            DtpEMIDate.Focus()
        End If
    End Sub

    Private Sub DtpEMIDate_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DtpEMIDate.ValueChanged

    End Sub

    Private Sub DtpEMIDate_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles DtpEMIDate.KeyDown
        If e.KeyCode = Keys.Return Then
            TxtIntAmt.Focus()
        End If
    End Sub
End Class
