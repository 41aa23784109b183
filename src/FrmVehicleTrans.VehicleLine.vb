' Records vehicle production lines against a numbered sheet and shows them in a grid with running
' totals. Pressing Enter on the branch box reserves the next sheet number from BControl inside a
' transaction, stores it in TxtBillNo, loads YearNo, then clears the entry fields and loads the
' grid. Each Enter in the remarks box checks the driver, warns when that driver already has
' another vehicle on the same sheet and shift, and inserts one EstProductionTran row with the next
' IntLineSet. Combo boxes carry their code after a backtick, which is parsed with Mid, InStr and
' Val throughout. Inserts rely on the branch step having already set TxtBillNo and YearNo.
Imports System.Data.SqlClient
Partial Public Class FrmVehicleTrans
    Inherits System.Windows.Forms.Form
#Region "CONTROL KEY DOWN"

    Private Sub TxtRemarks_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtRemarks.KeyDown
        Select Case e.KeyCode
            Case Keys.F1
                ' F1 only refreshes the grid and totals, without saving anything.
                Call DataLoad()
            Case Keys.Enter
                ' A value above 24 in the KM box stops the entry before any database work.
                If Val(TxtKM.Text) > 24 Then MsgBox("Invalid Vehicle Hours") : Exit Sub
                Dim LineSet As Integer
                Dim DRfMem As SqlDataReader
                ' The driver code is the number after the backtick, e.g. "NAME`12" gives 12; with
                ' no backtick, InStr returns 0 and Val reads the whole text. The driver must exist
                ' in Operator and must not be flagged de='Y'.
                DRfMem = conset.SKDATA("Select * from Operator where Oper_code=" & Val(Mid(Trim(CboDriver.Text), InStr(Trim(CboDriver.Text), "`") + 1)) & " and isnull(de,'')<>'Y'", MainCon)
                If DRfMem.Read Then
                    DRfMem.Close()
                    ' Looks for a live line on the same sheet, date, node, shift and driver but a
                    ' different vehicle, meaning the driver is already booked on another vehicle.
                    DRfMem = conset.SKDATA("Select * from EstProductionTran E where RecIssNo=" & Val(TxtBillNo.Text) & " and RDate='" & Format(DtpTranDate.Value, "dd/MMM/yyyy") & "' and Node_Id='" & Trim(conset.Node_Id) & "'" & _
                                " and isnull(de,'')<>'Y' " & _
                                "  and Shifts='" & Val(Mid(CboShift.Text, InStr(CboShift.Text, "`") + 1)) & "'" & _
                                " and Driver_Code =" & Val(Mid(CboDriver.Text, InStr(CboDriver.Text, "`") + 1)) & _
                                " and VehicleCode<>" & Val(Mid(CboVehicle.Text, InStr(CboVehicle.Text, "`") + 1)) & "", BackCon)
                    If DRfMem.Read Then
                        ' VehicleCode is read before the reader is closed and reused for the name
                        ' lookup.
                        Dim VehCode As Double = Val(DRfMem.Item("VehicleCode") & "")
                        DRfMem.Close()
                        DRfMem = conset.SKDATA("Select SubProName from SubProduct where SubCode=" & VehCode & " ", MainCon)
                        If DRfMem.Read Then
                            Dim VehName As String = Trim(DRfMem.Item("SubProName") & "")
                            DRfMem.Close()
                            ' The warning defaults to No, so pressing Enter on the dialog cancels
                            ' the entry; Yes allows the duplicate booking.
                            If MsgBox("This Driver Already Found This Vehicle " & VehName, MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, "R.Demo") = MsgBoxResult.No Then
                                Exit Sub
                            End If
                        Else
                            DRfMem.Close()
                            ' Reached when the other vehicle's code has no SubProduct row, so the
                            ' warning cannot name it.
                            If MsgBox("This Driver Already Found Another Vehicle", MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, "R.Demo") = MsgBoxResult.No Then
                                Exit Sub
                            End If
                        End If
                    Else
                        DRfMem.Close()
                    End If
                Else
                    DRfMem.Close()
                    MsgBox("Invalid Driver")
                    Exit Sub
                End If
                ' StrColumn and StrInsert are built in step, so each column name must be added at
                ' the same point as its value. Every pair ends with a comma except the last
                ' (RecIss). MachineCode is kept only when an operator code above zero is chosen;
                ' otherwise 0 is stored.
                StrColumn = "MachineCode,"
                If Val(Mid(CboOperator.Text, InStr(CboOperator.Text, "`") + 1)) > 0 Then StrInsert = Val(Mid(CboMachine.Text, InStr(CboMachine.Text, "`") + 1)) & "," Else StrInsert = "0,"
                StrColumn = StrColumn & "Meterials,"
                StrInsert = StrInsert & "'" & "" & "',"
                StrColumn = StrColumn & "RDate,"
                StrInsert = StrInsert & "'" & Format(DtpTranDate.Value, "dd/MMM/yyyy") & "',"
                StrColumn = StrColumn & "RecIssNo,"
                ' RecIssNo is sent as a quoted number, and the queries on this sheet compare it
                ' unquoted.
                StrInsert = StrInsert & "'" & Val(TxtBillNo.Text) & "',"
                StrColumn = StrColumn & "VehicleCode,"
                StrInsert = StrInsert & Val(Mid(CboVehicle.Text, InStr(CboVehicle.Text, "`") + 1)) & ","

                StrColumn = StrColumn & "Driver_Code,"
                StrInsert = StrInsert & Val(Mid(CboDriver.Text, InStr(CboDriver.Text, "`") + 1)) & ","
                StrColumn = StrColumn & "Oper_Code,"
                StrInsert = StrInsert & Val(Mid(CboOperator.Text, InStr(CboOperator.Text, "`") + 1)) & ","
                StrColumn = StrColumn & "PSuperVisor,"
                StrInsert = StrInsert & Val(Mid(CboSuperVisor.Text, InStr(CboSuperVisor.Text, "`") + 1)) & ","
                StrColumn = StrColumn & "PManager,"
                StrInsert = StrInsert & Val(Mid(CboManager.Text, InStr(CboManager.Text, "`") + 1)) & ","
                StrColumn = StrColumn & "PHelper,"
                StrInsert = StrInsert & Val(Mid(CboHelper.Text, InStr(CboHelper.Text, "`") + 1)) & ","
                StrColumn = StrColumn & "PRoadMaintainer,"
                StrInsert = StrInsert & Val(Mid(CboRoadMaintainer.Text, InStr(CboRoadMaintainer.Text, "`") + 1)) & ","
                StrColumn = StrColumn & "StartKm,"
                ' Readings are stored with two decimals, e.g. "12.345" becomes 12.35; text that is
                ' not numeric becomes 0.00.
                StrInsert = StrInsert & Format(Val(TxtStartKM.Text), "0.00") & ","
                StrColumn = StrColumn & "EndKm,"
                StrInsert = StrInsert & Format(Val(TxtEndKM.Text), "0.00") & ","
                StrColumn = StrColumn & "Km,"
                StrInsert = StrInsert & Format(Val(TxtKM.Text), "0.00") & ","

                StrColumn = StrColumn & "StartHrs,"
                StrInsert = StrInsert & Format(Val(TxtStartHrs.Text), "0.00") & ","
                StrColumn = StrColumn & "EndHrs,"
                StrInsert = StrInsert & Format(Val(TxtEndHrs.Text), "0.00") & ","
                StrColumn = StrColumn & "Hrs,"
                StrInsert = StrInsert & Format(Val(TxtHrs.Text), "0.00") & ","

                StrColumn = StrColumn & "Trips,"
                StrInsert = StrInsert & Val(TxtTrips.Text) & ","
                StrColumn = StrColumn & "TotTon,"
                ' Tonnage keeps three decimals, unlike the other amounts.
                StrInsert = StrInsert & Format(Val(TxtTon.Text), "0.000") & ","

                StrColumn = StrColumn & "Rate,"
                StrInsert = StrInsert & Format(Val(TxtRate.Text), "0.00") & ","
                StrColumn = StrColumn & "Amount,"
                StrInsert = StrInsert & Format(Val(TxtAmount.Text), "0.00") & ","


                StrColumn = StrColumn & "MacRate,"
                ' MacRate and MacAmount follow the same rule as MachineCode: zero unless an
                ' operator is selected.
                If Val(Mid(CboOperator.Text, InStr(CboOperator.Text, "`") + 1)) > 0 Then StrInsert = StrInsert & Format(Val(TxtMacRate.Text), "0.00") & "," Else StrInsert = StrInsert & "0,"
                StrColumn = StrColumn & "MacAmount,"
                If Val(Mid(CboOperator.Text, InStr(CboOperator.Text, "`") + 1)) > 0 Then StrInsert = StrInsert & Format(Val(TxtMacAmt.Text), "0.00") & "," Else StrInsert = StrInsert & "0,"

                StrColumn = StrColumn & "VehRate,"
                StrInsert = StrInsert & Format(Val(TxtVehRate.Text), "0.00") & ","
                StrColumn = StrColumn & "VehAmount,"
                StrInsert = StrInsert & Format(Val(TxtVehAmt.Text), "0.00") & ","

                StrColumn = StrColumn & "Shifts,"
                ' The shift code is stored as quoted text, matching the string comparison on
                ' Shifts in the duplicate-driver check.
                StrInsert = StrInsert & "'" & Val(Mid(CboShift.Text, InStr(CboShift.Text, "`") + 1)) & "',"
                StrColumn = StrColumn & "PitCode,"
                StrInsert = StrInsert & Val(Mid(CboPit.Text, InStr(CboPit.Text, "`") + 1)) & ","
                StrColumn = StrColumn & "SUBPitCode,"
                ' A sub-pit is recorded only when the material is exactly "REJECTION"; every other
                ' material stores 0.
                If Trim(CboMeterial.Text) = "REJECTION" Then StrInsert = StrInsert & Val(Mid(CboSubPit.Text, InStr(CboSubPit.Text, "`") + 1)) & "," Else StrInsert = StrInsert & "0,"
                StrColumn = StrColumn & "Branch,"
                StrInsert = StrInsert & Val(Mid(CboBranch.Text, InStr(CboBranch.Text, "`") + 1)) & ","
                StrColumn = StrColumn & "RefNo,"
                StrInsert = StrInsert & "0,"
                StrColumn = StrColumn & "YearControl,"
                StrInsert = StrInsert & "'" & YearNo & "',"
                StrColumn = StrColumn & "Node_Id,"
                StrInsert = StrInsert & "'" & conset.Node_Id & "',"
                StrColumn = StrColumn & "Remarks,"
                ' Single quotes are doubled so that remarks such as "driver's" do not break the
                ' SQL literal.
                StrInsert = StrInsert & "'" & Replace(Trim(TxtRemarks.Text), "'", "''") & "',"
                StrColumn = StrColumn & "CashCounterCode,"
                StrInsert = StrInsert & "'" & Replace(Trim(Mid(CboCashCounter.Text, InStr(Trim(CboCashCounter.Text), "`") + 1)), "'", "''") & "',"
                StrColumn = StrColumn & "updated,"
                ' The update time is built without zero padding, e.g. 9:05:07 is stored as
                ' "9:5:7".
                StrInsert = StrInsert & "'" & Now().ToString("dd/MMM/yyyy") & "',"
                StrColumn = StrColumn & "uptime,"
                StrInsert = StrInsert & "'" & Now().Hour & ":" & Now().Minute & ":" & Now().Second & "',"
                StrColumn = StrColumn & "upstaff,"
                ' The user code is read from the main form's label.
                StrInsert = StrInsert & Val(Trim(frmSKSUNMAIN.lblusercode.Text)) & ","
                StrColumn = StrColumn & "edi,"
                StrInsert = StrInsert & "'" & "N" & "',"
                StrColumn = StrColumn & "de,"
                StrInsert = StrInsert & "'" & "N" & "',"

                ' The next line number is the sheet's highest IntLineSet plus one, e.g. 3 gives 4.
                ' With no rows, Max returns null, Val("") gives 0, and the first line becomes 1.
                ' This query does not exclude de='Y' rows, so deleted lines still count toward the
                ' maximum.
                DRfMem = conset.SKDATA("Select Max(Intlineset) Intlineset from EstProductionTran E where RecIssNo=" & Val(TxtBillNo.Text) & " and RDate='" & Format(DtpTranDate.Value, "dd/MMM/yyyy") & "' and Node_Id='" & Trim(conset.Node_Id) & "'", BackCon)
                If DRfMem.Read Then LineSet = Val(Trim(DRfMem.Item("intlineset") & ""))
                DRfMem.Close()
                LineSet = LineSet + 1
                StrColumn = StrColumn & "IntLineSet,"
                StrInsert = StrInsert & Val(LineSet) & ","

                StrColumn = StrColumn & "RecIss"
                StrInsert = StrInsert & "'" & "I" & "'"
                ' On failure the entered values stay in place, so the user can retry; on success
                ' the grid is reloaded and focus returns to the vehicle box for the next line.
                If Not SKCREATE("insert into EstProductionTran(" & StrColumn & ") values (" & StrInsert & ")", conset.BackCon) Then
                    MsgBox("Failed Kindly Retry")
                    Exit Sub
                Else
                    Call DataLoad() : CboVehicle.Focus()
                End If
        End Select

    End Sub
#End Region
    ''' <summary>
    ''' Fills the grid with the live lines of the current sheet, date and node, ordered by
    ''' IntLineSet then Rno. Nos is a running row number, and vehicle and driver names are looked up
    ''' in the main database. Then it recomputes the sheet totals. It uses its own connection,
    ''' opened from BackStr and disposed right after Fill.
    ''' </summary>
    Private Sub DataLoad()
        Dim DaTag As SqlDataAdapter
        Dim DsTag As DataSet
        Dim dcon As New SqlConnection
        Dim DRfMem As SqlDataReader

        dcon.ConnectionString = conset.BackStr
        dcon.Open()
        DaTag = New SqlDataAdapter("Select ROW_NUMBER() OVER (ORDER BY rno) AS Nos,(Select Top 1 SubproName from " & conset.MAINDB & ".Dbo.SubProduct where subcode=E.vehiclecode) Vehicle,(Select Top 1 OperName from " & conset.MAINDB & ".Dbo.Operator where oper_code=E.Driver_code) Driver,* from EstProductionTran E where RecIssno=" & Val(TxtBillNo.Text) & " and RDate='" & Format(DtpTranDate.Value, "dd/MMM/yyyy") & "' and isnull(de,'')<>'Y' and Node_Id='" & Trim(conset.Node_Id) & "' order by IntLineSet,Rno", dcon)
        DsTag = New DataSet
        DaTag.Fill(DsTag, "SKEstProductionTrans" & conset.Node_Id)
        dcon.Dispose()

        With DataProduct.ColumnHeadersDefaultCellStyle
            .Alignment = DataGridViewContentAlignment.TopLeft
            .BackColor = ColorTranslator.FromOle(&H80FF80)
            .ForeColor = Color.Blue
            .Font = New Font(.Font.FontFamily, 10, .Font.Style Or FontStyle.Bold, GraphicsUnit.Point)
        End With
        With DataProduct.DefaultCellStyle
            .Font = New Font(.Font.FontFamily, 10, .Font.Style Or FontStyle.Bold, GraphicsUnit.Point)
            .BackColor = Color.PowderBlue
        End With
        With DataProduct
            .RowsDefaultCellStyle.BackColor = Color.PowderBlue
            .AlternatingRowsDefaultCellStyle.BackColor = Color.Beige
            .DataSource = Nothing
            .DataSource = DsTag.Tables("SKEstProductionTrans" & conset.Node_Id)
            .Refresh()
            ' Column indexes count Nos, Vehicle and Driver first and then EstProductionTran's own
            ' columns in table order, so these widths and hidden columns depend on that column
            ' order.
            .Columns(0).Width = 50
            .Columns(1).Width = 150
            .Columns(2).Width = 200
            .Columns(3).Visible = False
            .Columns(5).Visible = False
            .Columns(6).Visible = False
            .Columns(7).Visible = False
            .Columns(8).Width = 100
            .Columns(9).Width = 100
            .Columns(10).Width = 75
            .Columns(11).Visible = False
            ' Scrolls so the newest line is in view.
            .FirstDisplayedScrollingRowIndex = .RowCount - 1
        End With
        TxtTotal.Text = ""
        TxtTotTon.Text = ""
        TxtTotTrips.Text = ""

        ' Totals cover all live lines of the sheet on that date and node, with no shift filter.
        ' isnull turns an empty sheet into zeros, so the boxes show 0.00 instead of staying blank.
        DRfMem = conset.SKDATA("select isnull(sum(Trips),0) Trips,isnull(sum(Amount),0) Amount, isnull(sum(TotTon),0) TotTon from EstProductionTran where RecIssNo=" & Val(TxtBillNo.Text) & " and isnull(de,'')<>'Y' and node_id='" & Trim(conset.Node_Id) & "' and Rdate='" & Format(DtpTranDate.Value, "dd/MMM/yyyy") & "'", BackCon)
        If DRfMem.Read Then
            If DRfMem.Item("Amount") IsNot System.DBNull.Value Then
                TxtTotal.Text = Format(Val(DRfMem.Item("Amount")), "0.00")
            End If
            If DRfMem.Item("Trips") IsNot System.DBNull.Value Then
                ' Trips is formatted with two decimals, like the money total.
                TxtTotTrips.Text = Format(Val(DRfMem.Item("Trips")), "0.00")
            End If
            If DRfMem.Item("TotTon") IsNot System.DBNull.Value Then
                TxtTotTon.Text = Format(Val(DRfMem.Item("TotTon")), "0.00")
            End If
        End If
        DRfMem.Close()
    End Sub

#Region "CONTROL ENTER"

    ''' <summary>
    ''' BackColorSk is called with 1 when a control gains focus and with 0 when it loses focus.
    ''' </summary>
    Private Sub CboBranch_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboBranch.Enter
        Call BackColorSk(sender, 1)
    End Sub
#End Region
#Region "CONTROL KEY DOWN"
    
    ''' <summary>
    ''' Reserves a new sheet number when Enter is pressed on a non-empty branch. The Do loop with On
    ''' Error repeats the whole reservation each time the user agrees to retry after an error.
    ''' </summary>
    Private Sub CboBranch_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CboBranch.KeyDown
        If e.KeyCode <> Keys.Enter Then Exit Sub
        If Trim(CboBranch.Text) <> "" Then
            Do
                Dim LineSet As Integer = 0
                On Error GoTo Herr
                Dim TagId As Long
                ' YearNo is cleared first, so a missing BControl row leaves it empty; the insert
                ' later writes it as YearControl.
                YearNo = ""
                Dim DRfMem As SqlDataReader
                TagId = 1
                DRfMem = conset.SKDATA("Select * from BControl", conset.TranCon)
                If DRfMem.Read Then
                    ' A null YearControl yields an empty string, because DBNull concatenated with
                    ' "" is "".
                    YearNo = IIf(DRfMem.Item("YearControl") & "" = "", "", DRfMem.Item("YearControl"))
                End If
                If Not DRfMem.IsClosed Then DRfMem.Close()
                Dim trantag As New SqlConnection(conset.TranStr)
                trantag.Open()
                Dim trCmd As New SqlCommand("select * from sysobjects", trantag)
                Dim trRed As SqlDataReader
                trRed = trCmd.ExecuteReader
                If Not trRed.IsClosed Then trRed.Close()
                TRANS = trantag.BeginTransaction
                ' LineSet = 1 marks that BeginTransaction has run, so the error path rolls back
                ' only an open transaction.
                LineSet = 1
                trCmd.Transaction = TRANS
                ' The next sheet number is the stored ProductionEstNo plus one, e.g. 41 gives 42; a
                ' null value starts numbering at 1. It is taken and read back under the transaction.
                trCmd.CommandText = "Update Bcontrol set ProductionEstNo=isnull(ProductionEstNo,0)+1; Select ProductionEstNo from Bcontrol"
                Dim NewTagId As Object = trCmd.ExecuteScalar
                ' TagId keeps its default of 1 if the batch returns no value.
                If NewTagId IsNot Nothing Then TagId = NewTagId
                TxtBillNo.Text = TagId
Herr:
                ' The success path also falls through to Herr; with no error recorded, the
                ' description is empty and the loop ends with the transaction still open.
                If Trim(Err.Description) = "" Then Exit Do
                If LineSet = 1 Then TRANS.Rollback()
                If trantag IsNot Nothing Then trantag.Close()
                ' Answering No discards the shown number and returns to the branch box with the
                ' error text cleared.
                If MsgBox(Err.Description & "Are You Continue", MsgBoxStyle.YesNo) <> MsgBoxResult.Yes Then
                    TxtBillNo.Text = "" : Err.Description = "" : CboBranch.Focus()
                    Exit Sub
                Else
                    ' The error is cleared, and its handler ended, so the next pass can leave the loop at
                    ' Herr and a second error comes back to Herr.
                    On Error GoTo -1
                End If
            Loop
            ' The connection is taken before Commit because a committed SqlTransaction no longer
            ' reports its connection.
            Dim TranConn As SqlConnection = TRANS.Connection
            TRANS.Commit()
            TranConn.Close()
            ' The entry fields are enabled only after a sheet number has been committed, then
            ' cleared and the empty sheet loaded.
            GroupBox1.Enabled = True
            Call cls() : Call DataLoad() : CboMachine.Focus()

        Else
            ' An empty branch is reported through the shared message form, which reads MsgMessage,
            ' MsgTitle and MsgShow.
            MsgMessage = "Please Fill BranchName"
            MsgTitle = "R.Demo"
            MsgShow = "1"
            FrmMsgBox.ShowDialog()
            CboBranch.Focus()
        End If


    End Sub
#End Region
#Region "CONTROL ENTER"

    Private Sub TxtRate_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtRate.Enter
        Call BackColorSk(sender, 1)
    End Sub
#End Region
#Region "CONTROL KEY DOWN"

    ''' <summary>
    ''' TxtRate and the KM, amount and total boxes mark both KeyDown and KeyPress as handled, so
    ''' typed characters are not accepted in them.
    ''' </summary>
    Private Sub TxtRate_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtRate.KeyDown
        e.Handled = True
    End Sub
#End Region
#Region "CONTROL KEY PRESS"

    Private Sub TxtRate_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtRate.KeyPress
        e.Handled = True
    End Sub
#End Region

#Region "CONTROL ENTER"

    Private Sub TxtKM_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtKM.Enter
        Call BackColorSk(sender, 1)
    End Sub
#End Region

#Region "CONTROL KEY DOWN"

    Private Sub TxtKM_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtKM.KeyDown
        e.Handled = True
    End Sub
#End Region
#Region "CONTROL KEY PRESS"

    Private Sub TxtKM_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtKM.KeyPress
        e.Handled = True
    End Sub
#End Region

#Region "CONTROL ENTER"

    Private Sub TxtAmount_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtAmount.Enter
        Call BackColorSk(sender, 1)
    End Sub
#End Region

#Region "CONTROL KEY DOWN"

    Private Sub TxtAmount_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtAmount.KeyDown
        e.Handled = True
    End Sub
#End Region
#Region "CONTROL KEY PRESS"

    Private Sub TxtAmount_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtAmount.KeyPress
        e.Handled = True
    End Sub
#End Region

#Region "CONTROL ENTER"

    Private Sub TxtTotal_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtTotal.Enter
        Call BackColorSk(sender, 1)
    End Sub
#End Region

#Region "CONTROL KEY DOWN"

    Private Sub TxtTotal_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtTotal.KeyDown
        e.Handled = True
    End Sub
#End Region
#Region "CONTROL KEY PRESS"

    Private Sub TxtTotal_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtTotal.KeyPress
        e.Handled = True
    End Sub
#End Region
#Region "CONTROL LEAVE"

    Private Sub CboVehicle_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboVehicle.Leave
        Call BackColorSk(sender, 0)
    End Sub
#End Region
    Private Sub CboVehicle_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CboVehicle.SelectedIndexChanged

    End Sub
    Private Sub LblAdd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        ' Forwards to CmdAdd_Click with CmdAdd as the sender.
        CmdAdd_Click(CmdAdd, e)
    End Sub

    Private Sub LinkLblClear_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        ' Clearing asks for confirmation first and then runs the same add routine.
        If MsgBox("Do You Want confirm Clear", MsgBoxStyle.YesNo, "R.Demo") = MsgBoxResult.Yes Then CmdAdd_Click(CmdAdd, e)
    End Sub
#Region "CONTROL LEAVE"

    Private Sub CboDriver_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboDriver.Leave
        Call BackColorSk(sender, 0)
    End Sub
#End Region
End Class
