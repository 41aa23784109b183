' Records a diesel issue inside one database transaction and handles keyboard navigation on the
' project and date fields. Save checks the date, asks for confirmation and opens its own
' connection on TranStr. It then reads and bumps the TyreTransNo and RefNo counters in BControl.
' For each grid row it inserts a VehicleExpenses issue row and an InventoryTrans row, then marks
' older open issue rows for the same SubCode as adjusted. Any error returns to the L1 label, where
' the user can roll back and retry from L0. If no error occurs, the transaction is committed.
Imports System.Data.SqlClient
Partial Public Class FrmDieselIssue
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' F1 reloads the project list. Enter loads the cash counters for this node and passes the key
    ''' on to the cash counter's own KeyDown handler, so focus moves along the entry chain.
    ''' </summary>
    Private Sub cboProject_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles cboProject.KeyDown
        If e.KeyCode = Keys.F1 Then
            ' For the listed company codes, the query keeps only ProjectCode 13. All other codes
            ' get every project whose Active flag is not 'N'.
            If UCase(Trim(compcode)) = "SRR09" Or UCase(Trim(compcode)) = "SRR13" Or UCase(Trim(compcode)) = "SRR14" Or UCase(Trim(compcode)) = "SRR15" Or UCase(Trim(compcode)) = "SRR16" Or UCase(Trim(compcode)) = "SRR17" Or UCase(Trim(compcode)) = "SRR18" Or UCase(Trim(compcode)) = "SRR19" Or UCase(Trim(compcode)) = "SRR20" _
                    Or UCase(Trim(compcode)) = "SRR21" Or UCase(Trim(compcode)) = "SRR22" Or UCase(Trim(compcode)) = "SRR23" Then
                cboProject = FillComboBox(cboProject, "select ProjectName Name,ProjectCode Code from Project where isnull(Active,'')<>'N' and ProjectCode in(13) Order By ProjectCode", MainCon, "")
            Else
                cboProject = FillComboBox(cboProject, "select ProjectName Name,ProjectCode Code from Project where isnull(Active,'')<>'N' Order By ProjectCode", MainCon, "")
            End If
            ' The first project is preselected. An empty result only shows a message and leaves
            ' the box unset.
            If cboProject.Items.Count > 0 Then cboProject.Text = cboProject.Items(0) Else MsgBox("Project Name Empty")
        ElseIf e.KeyCode = Keys.Return Then
            ' Cash counters are filtered by the current Node_Id, so each node sees only its own
            ' counters.
            CboCashCounter = FillComboBox(CboCashCounter, "select CashCounter Name,CashcounterCode Code from CashCounter where isnull(Active,'')<>'N' and isnull(Node_id,'')='" & Trim(Node_Id) & "'", MainCon, "")
            If CboCashCounter.Items.Count > 0 Then CboCashCounter.Text = CboCashCounter.Items(0)
            Call CboCashCounter_KeyDown(CboCashCounter, E1)
        End If
    End Sub


    Private Sub DtpDate_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles DtpDate.Enter
        LblHelp.Text = "SELECT THE DATE"
    End Sub

    Private Sub DtpDate_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles DtpDate.KeyDown
        If e.KeyCode = Keys.Enter Then
            ' Formatting to a day-month-year string and assigning it back drops the time part
            ' before the date is compared with the server date.
            DtpDate.Value = Format(DtpDate.Value, "dd/MMM/yyyy")
            ' A date later than the server date is rejected, and focus stays on the picker.
            If DtpDate.Value > MainForm.DtpServerDate.Value Then
                MsgBox("Not Accept Future Date ")
                DtpDate.Focus()
                Exit Sub
            End If
            TxtRate.Focus()
        End If
    End Sub

    ''' <summary>
    ''' Runs only when i equals vbYes. If EntMode is neither 1 nor 2, i stays 0 and nothing is
    ''' written.
    ''' </summary>
    Private Sub Save()
        ' The date is checked again here because it can change without Enter being pressed in the
        ' picker.
        If DtpDate.Value > MainForm.DtpServerDate.Value Then
            MsgBox("Not Accept Future Date ")
            DtpDate.Focus()
            Exit Sub
        End If
        Dim i As Integer
        ' Only these company codes require at least one data row. For other codes an empty grid
        ' still opens the transaction and advances the counters.
        If UCase(Trim(compcode)) = "SRR80" Or UCase(Trim(compcode)) = "SRR81" Or UCase(Trim(compcode)) = "SRR82" Or UCase(Trim(compcode)) = "SRRAP" Then
            If MsfReport.Rows.Count <= 1 Then
                MsgBox("Invalid Details Kindly ReTry")
                Exit Sub
            End If
        End If
        If EntMode = 1 Then
            i = MsgBox("Do You Want Add Record", MsgBoxStyle.Question + MsgBoxStyle.YesNo, "Lantalor Question?")
        End If
        If EntMode = 2 Then
            i = MsgBox("Do You Want Edit Record", MsgBoxStyle.Question + MsgBoxStyle.YesNo, "Lantalor Question?")
        End If
        If i = vbYes Then
            Dim j, ContinueProcess As Integer
            Dim K As Integer = 0
            Dim VNO As Long
            Dim TSNO As Double
            Dim YearControl As String
            Dim Vnoex As String = ""
            Dim BillCode As Double = 336.00001
            Dim DCUS1 As SqlDataReader
            Dim DCMD As SqlCommand
            YearControl = ""
            ' On success, execution falls through to L1 with an empty Err.Description and commits.
            ' Any runtime error jumps to L1 with a message set.
            On Error GoTo L1
L0:
            ' ContinueProcess becomes 1 only after BeginTransaction, so L1 rolls back only a
            ' transaction that was actually started.
            ContinueProcess = 0
            Dim DBCBS As New SqlConnection(TranStr)
            DBCBS.Open()
            DCMD = New SqlCommand("Select * from sysobjects", DBCBS)
            DCUS1 = DCMD.ExecuteReader
            ' The reader is closed before BeginTransaction because by default SqlClient allows
            ' only one open reader per connection.
            If Not DCUS1.IsClosed Then DCUS1.Close()
            TRANS = DBCBS.BeginTransaction
            ContinueProcess = 1

            ' The counters are read through DBCBS with an update lock, so this read is part of TRANS.
            ' A null counter starts at 1. For example, a stored TyreTransNo of 41 gives VNO 42.
            DCMD = New SqlCommand("Select * from " & TRANDB & ".Dbo.BControl with (updlock)", DBCBS)
            DCMD.Transaction = TRANS
            DCUS1 = DCMD.ExecuteReader
            ' These defaults apply when BControl has no row at all, as well as when a column is
            ' null.
            VNO = 1
            TSNO = 1
            YearControl = ""
            If DCUS1.Read Then
                If DCUS1.Item("TyreTransNo") Is System.DBNull.Value Then
                Else
                    VNO = DCUS1.Item("TyreTransNo") + 1
                End If
                If DCUS1.Item("RefNo") Is System.DBNull.Value Then
                Else
                    TSNO = DCUS1.Item("RefNo") + 1
                End If
                ' A null or empty YearControl becomes an empty string, so it adds nothing to
                ' BillNo.
                YearControl = IIf(DCUS1.Item("YearControl") & "" = "", "", DCUS1.Item("YearControl"))
            End If
            ' The reader must be closed before the Update can run on the same connection.
            If Not DCUS1.IsClosed() Then DCUS1.Close()

            ' DCMD is bound to TRANS here and reused for every later statement. SqlClient refuses
            ' commands on a connection with a pending transaction unless Transaction is set.
            DCMD = New SqlCommand("select * from VehicleExpenses whre 1=2", DBCBS)
            DCMD.Transaction = TRANS
            ' The incremented counters are written back before any detail rows. Because the update
            ' lock is held until commit, two concurrent saves cannot both get the same VNO.
            DCMD.CommandText = "Update Bcontrol set TyreTransNo=" & VNO & ",RefNo=" & TSNO
            DCMD.ExecuteNonQuery()

            With MsfReport
                ' Row 0 is the grid header, so data starts at row 1. Column 1 holds SubCode,
                ' column 3 the quantity and column 4 the hours.
                For j = 1 To .Rows.Count - 1
                    StrColumn = "DriverCode,"
                    StrInsert = "0,"
                    StrColumn = StrColumn & "CusCode,"
                    ' The code is the text after the backtick. If there is no backtick, InStr
                    ' gives 0, Mid starts at 1, and Val reads the leading digits of the whole
                    ' text.
                    StrInsert = StrInsert & Val(Trim(Mid(CmbParty.Text, InStr(Trim(CmbParty.Text), "`") + 1))) & ","
                    StrColumn = StrColumn & "CollCode,"
                    StrInsert = StrInsert & "0,"
                    StrColumn = StrColumn & "MaintainCode,"
                    StrInsert = StrInsert & "0,"
                    StrColumn = StrColumn & "CurrFixHrs,"
                    ' The same hours value goes into both CurrFixHrs and RunningHrs, and
                    ' NextFixHrs starts at 0.
                    StrInsert = StrInsert & Val(.Item(j, 4) & "") & ","
                    StrColumn = StrColumn & "NextFixHrs,"
                    StrInsert = StrInsert & "0,"
                    StrColumn = StrColumn & "RunningHrs,"
                    StrInsert = StrInsert & Val(.Item(j, 4) & "") & ","
                    StrColumn = StrColumn & "RDate,"
                    StrInsert = StrInsert & "'" & Format(DtpDate.Value, "dd/MMM/yyyy") & "',"
                    StrColumn = StrColumn & "BillDate,"
                    StrInsert = StrInsert & "'" & Format(DtpDate.Value, "dd/MMM/yyyy") & "',"
                    StrColumn = StrColumn & "BillNo,"
                    ' With VNO 42, YearControl empty and CboBranch text "North`3", InStr finds the
                    ' backtick at 6, Mid gives "3", and BillNo becomes "LI42-3".
                    StrInsert = StrInsert & "'LI" & Val(VNO) & "-" & YearControl & Val(Trim(Mid(CboBranch.Text, InStr(Trim(CboBranch.Text), "`") + 1))) & "',"
                    StrColumn = StrColumn & "SubCode,"
                    StrInsert = StrInsert & Val(.Item(j, 1) & "") & ","
                    StrColumn = StrColumn & "MeterialCode,"
                    StrInsert = StrInsert & Val(DieselCode) & ","
                    StrColumn = StrColumn & "EanCode,"
                    StrInsert = StrInsert & "'',"
                    StrColumn = StrColumn & "Pieces,"
                    StrInsert = StrInsert & Val(.Item(j, 3) & "") & ","
                    StrColumn = StrColumn & "Rate,"
                    StrInsert = StrInsert & Format(Val(TxtRate.Text), "0.00") & ","
                    StrColumn = StrColumn & "Amount,"
                    ' Amount is quantity times rate to two decimals, so 12.5 pieces at rate 90
                    ' gives "1125.00".
                    StrInsert = StrInsert & Format(Val(.Item(j, 3) & "") * Val(TxtRate.Text), "0.00") & ","
                    StrColumn = StrColumn & "RefNo,"
                    StrInsert = StrInsert & TSNO & ","
                    StrColumn = StrColumn & "RecIssNo,"
                    StrInsert = StrInsert & Val(VNO) & ","
                    StrColumn = StrColumn & "YearControl,"
                    StrInsert = StrInsert & "'" & YearControl & "',"
                    StrColumn = StrColumn & "Remarks,"
                    ' Remarks and CashCounterCode are passed as parameters. The other values are
                    ' built straight into the SQL text.
                    StrInsert = StrInsert & "@Remarks,"
                    StrColumn = StrColumn & "Node_Id,"
                    StrInsert = StrInsert & "'" & Node_Id & "',"
                    StrColumn = StrColumn & "CashCounterCode,"
                    StrInsert = StrInsert & "@CashCounterCode,"
                    StrColumn = StrColumn & "Branch,"
                    StrInsert = StrInsert & Val(Trim(Mid(CboBranch.Text, InStr(Trim(CboBranch.Text), "`") + 1))) & ","
                    StrColumn = StrColumn & "ProjectCode,"
                    StrInsert = StrInsert & "26" & ","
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
                    StrInsert = StrInsert & "'LI',"
                    StrColumn = StrColumn & "FullTank,"
                    StrInsert = StrInsert & "'N',"
                    StrColumn = StrColumn & "Flag,"
                    StrInsert = StrInsert & "'',"
                    StrColumn = StrColumn & "RecIss"
                    StrInsert = StrInsert & "'I'"
                    DCMD.CommandText = "insert into VehicleExpenses(" & StrColumn & ") values (" & StrInsert & ")"
                    ' Parameters are cleared before each insert because the same command object
                    ' carries over the previous statement's parameters.
                    DCMD.Parameters.Clear()
                    DCMD.Parameters.AddWithValue("@Remarks", Trim(TxtRemarks.Text))
                    DCMD.Parameters.AddWithValue("@CashCounterCode", Trim(Mid(CboCashCounter.Text, InStr(Trim(CboCashCounter.Text), "`") + 1)))
                    DCMD.ExecuteNonQuery()

                    ' Each grid row also gets a matching InventoryTrans issue row with the same
                    ' BillNo, RefNo and RecIssNo, so the two tables can be joined on these values.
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
                    StrInsert = StrInsert & "'LI" & Val(VNO) & "-" & YearControl & Val(Trim(Mid(CboBranch.Text, InStr(Trim(CboBranch.Text), "`") + 1))) & "',"
                    StrColumn = StrColumn & "InvoiceNo,"
                    StrInsert = StrInsert & "@InvoiceNo,"
                    StrColumn = StrColumn & "SubCode,"
                    StrInsert = StrInsert & Val(DieselCode) & ","
                    StrColumn = StrColumn & "Pieces,"
                    ' Here the quantity keeps three decimals, while VehicleExpenses receives Val
                    ' of the raw cell.
                    StrInsert = StrInsert & Format(Val(.Item(j, 3) & ""), "0.000") & ","
                    StrColumn = StrColumn & "Active,"
                    StrInsert = StrInsert & "'Y',"
                    StrColumn = StrColumn & "EanCode,"
                    StrInsert = StrInsert & "'" & DieselCode & "',"
                    StrColumn = StrColumn & "MRP,"
                    StrInsert = StrInsert & Format(Val(TxtRate.Text), "0.00") & ","
                    StrColumn = StrColumn & "SalRate,"
                    StrInsert = StrInsert & Format(Val(TxtRate.Text), "0.00") & ","
                    StrColumn = StrColumn & "PurRate,"
                    StrInsert = StrInsert & Format(Val(TxtRate.Text), "0.00") & ","
                    StrColumn = StrColumn & "RefNo,"
                    StrInsert = StrInsert & TSNO & ","
                    StrColumn = StrColumn & "RecIssNo,"
                    StrInsert = StrInsert & VNO & ","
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
                    StrInsert = StrInsert & Val(Trim(frmSKSUNMAIN.lblusercode.Text)) & ","
                    StrColumn = StrColumn & "Node_Id,"
                    StrInsert = StrInsert & "'" & Node_Id & "',"
                    StrColumn = StrColumn & "BType,"
                    StrInsert = StrInsert & "'PU',"
                    StrColumn = StrColumn & "Branch,"
                    StrInsert = StrInsert & Val(Trim(Mid(CboBranch.Text, InStr(Trim(CboBranch.Text), "`") + 1))) & ","
                    StrColumn = StrColumn & "IssBranch,"
                    StrInsert = StrInsert & Val(Trim(Mid(CboBranch.Text, InStr(Trim(CboBranch.Text), "`") + 1))) & ","
                    StrColumn = StrColumn & "de"
                    StrInsert = StrInsert & "'N'"
                    DCMD.CommandText = "insert into InventoryTrans(" & StrColumn & ") values (" & StrInsert & ")"
                    DCMD.Parameters.Clear()
                    DCMD.Parameters.AddWithValue("@InvoiceNo", Trim(TxtBillNo.Text))
                    DCMD.ExecuteNonQuery()

                    ' Earlier open issue rows for the same SubCode and diesel material are marked
                    ' adjusted, linked to this save through AdjtRefNo, and given the new hours as
                    ' NextFixHrs.
                    StrColumn = "Update VehicleExpenses Set Adjt='Y',"
                    StrColumn = StrColumn & "Transfered='',AdjtRefNo=" & TSNO & ","
                    StrColumn = StrColumn & "AdjtDate='" & Format(DtpDate.Value, "dd/MMM/yyyy") & "',"
                    StrColumn = StrColumn & "Adjttime='" & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "',"
                    StrColumn = StrColumn & "Adjtstaff='" & Val(MainForm.lblUserCode.Text) & "',NextFixHrs=" & Val(.Item(j, 4) & "") & ""
                    ' RefNo<>TSNO excludes every row inserted by this save, including rows from
                    ' other grid lines with the same SubCode.
                    StrColumn = StrColumn & " where SubCode=" & Val(.Item(j, 1) & "") & " and RecIss='I' and MeterialCode=" & Val(DieselCode) & " and isnull(de,'')<>'Y' and isnull(Adjt,'')<>'Y' and RefNo<>" & Val(TSNO) & ""
                    DCMD.CommandText = StrColumn
                    DCMD.ExecuteNonQuery()

                Next j
            End With
' L1 is reached both on normal completion and on error. Err.Description tells the two cases apart.
L1:
            If Trim(Err.Description) <> "" Then
                ' Answering Yes clears the message, rolls back, closes the connection and resumes
                ' at L0. The retry opens a fresh connection and rereads the counters, so a failed
                ' attempt uses up no numbers.
                If MsgBox(Err.Description & "Are You Continue", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
                    Err.Description = ""
                    If ContinueProcess = 1 Then TRANS.Rollback()
                    If DBCBS IsNot Nothing Then DBCBS.Close()
                    Resume L0
                End If
                ' Answering No rolls back and stops, and the form stays as it is so the entry can
                ' be corrected.
                If ContinueProcess = 1 Then TRANS.Rollback()
                If DBCBS IsNot Nothing Then DBCBS.Close()
            Else
                ' After commit and closing the connection, the Add button handler runs.
                TRANS.Commit()
                DBCBS.Close()
                CmdAdd_Click(CmdAdd, SKClick)
            End If
        End If
    End Sub

    Private Sub CmbParty_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmbParty.Enter
        BackColorSk(sender, 1)
    End Sub

End Class
