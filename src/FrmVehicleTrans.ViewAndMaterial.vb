Imports System.Data.SqlClient
Partial Public Class FrmVehicleTrans
    Inherits System.Windows.Forms.Form

    Private Sub CboDriver_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CboDriver.SelectedIndexChanged

    End Sub

    ''' <summary>
    ''' Handles no event itself; when wired to a label it routes into CmdView_Click with CmdView as
    ''' the sender, so both paths run the same load and layout.
    ''' </summary>
    Private Sub LblView_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        CmdView_Click(Me.CmdView, e)
    End Sub

    ''' <summary>
    ''' Loads the selected date's Production rows that are not flagged de='Y' and shows them in the
    ''' DataView grid, which is resized to sit at the top of the form. Deleting from that grid in
    ''' DataView_KeyDown calls back here to reload it.
    ''' </summary>
    Private Sub CmdView_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdView.Click
        CmdView.Focus()
        Dim CN As New SqlClient.SqlConnection
        Dim CMD As SqlClient.SqlCommand
        Dim DR As SqlClient.SqlDataReader
        Dim DrTemp As DataRow

        ' Uses the transaction connection string, not MainCon; the connection is closed right
        ' after Fill, so the grid works from the filled DataSet with no open link.
        CN.ConnectionString = conset.TranStr
        CN.Open()
        Dim MyAdapter As SqlDataAdapter
        Dim MyDataSet As DataSet

        Dim RowI As Integer
        ' The select list puts three computed columns first: PitName, which is Null in every row;
        ' MeterialName, copied from Meterials; and Details, the first SubProName in the main
        ' database whose subcode equals the row's machineCode. Every Production column follows
        ' from position 3. The date is sent as text in dd/MMM/yyyy form and compared with Rdate.
        MyAdapter = New SqlDataAdapter("Select Null PitName,Meterials MeterialName,(Select Top 1 SubProName from " & conset.MAINDB & ".Dbo.subproduct where subcode=P.machineCode) Details,* from Production P where isnull(de,'')<>'Y' and Rdate='" & Format(Me.DtpTranDate.Value, "dd/MMM/yyyy") & "' order by PitName", CN)
        MyDataSet = New DataSet
        ' The table name carries conset.Node_Id, and the binding below must build the same name;
        ' if the two differ, Tables() returns Nothing and the grid shows nothing.
        MyAdapter.Fill(MyDataSet, "SKProduction" & conset.Node_Id)
        CN.Close()

        With Me.DataView
            .Visible = True
            .Left = 0
            .Top = 15
            .Height = 1002
            .Width = 6147
            ' Clearing DataSource first drops the old binding, so the columns are generated again
            ' from the new table before being laid out by index.
            .DataSource() = Nothing
            .DataSource = MyDataSet.Tables("SKProduction" & conset.Node_Id)
            ' Indexes are positions in the query result: 0 is the Null PitName, 1 is MeterialName
            ' and 2 is Details. Positions 3 to 16 follow Production's own column order, so adding
            ' or reordering columns in that table changes which ones are shown. The layout needs
            ' at least 17 columns.
            .Columns(0).Visible = False
            .Columns(1).Visible = False
            .Columns(2).Width = 125
            .Columns(3).Visible = False
            .Columns(4).Width = 80
            .Columns(5).Visible = False
            .Columns(6).Visible = False
            .Columns(7).Visible = False
            .Columns(8).Visible = False
            .Columns(9).Width = 75
            .Columns(10).Width = 75
            .Columns(11).Width = 75
            .Columns(12).Width = 50
            .Columns(13).Width = 75
            .Columns(14).Visible = False
            .Columns(15).Width = 100
            .Columns(16).Width = 30
            ' Hides every column from position 17 on; when the result has exactly 17 columns, the
            ' loop does not run.
            For RowI = 17 To .ColumnCount - 1
                .Columns(RowI).Visible = False
            Next
            .Refresh()
        End With
    End Sub

    ''' <summary>
    ''' Leave handlers call BackColorSk with 0 to restore the white background, and Enter handlers
    ''' call it with 1 to mark the focused field in aqua.
    ''' </summary>
    Private Sub TxtTotal_Leave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtTotal.Leave
        Call BackColorSk(sender, 0)
    End Sub

    Private Sub TxtTotal_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtTotal.TextChanged

    End Sub

    Private Sub TxtRemarks_Leave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtRemarks.Leave
        Call BackColorSk(sender, 0)
    End Sub

    Private Sub TxtRemarks_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtRemarks.TextChanged

    End Sub

    Private Sub CboPit_Leave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CboPit.Leave
        Call BackColorSk(sender, 0)
    End Sub

    Private Sub CboPit_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CboPit.SelectedIndexChanged

    End Sub

    Private Sub CboMeterial_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CboMeterial.Enter
        Call BackColorSk(sender, 1)
    End Sub

    ''' <summary>
    ''' On Enter this prices the load. It fetches the loading rate for the machine's category and
    ''' the transport rate for the vehicle's category at the chosen pit and material, and TxtRate
    ''' becomes their sum. Each missing or zero rate stops the handler with a message, leaving the
    ''' rate fields as they were.
    ''' </summary>
    Private Sub CboMeterial_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CboMeterial.KeyDown
        If e.KeyCode = Keys.Enter Then
            If Trim(CboMeterial.Text) = "" Then
                MsgBox("Invalid METERIAL")
                Exit Sub
            End If

            Dim CMD As SqlClient.SqlCommand
            Dim DR As SqlClient.SqlDataReader
            ' Codes are read from combo text of the form Name`Code: Mid begins just after the
            ' backtick and Val reads the number. "Loader`12" gives 12. With no backtick, InStr
            ' returns 0, Mid begins at 1, and "Loader" gives 0, which matches no subcode or pit.
            ' Rows flagged Active='N' are excluded.
            DR = SKDATA("Select * from PitRateMaster where category=(select top 1 Category from SubProduct where subcode=" & Val(Trim(Mid(Trim(CboMachine.Text), InStr(Trim(CboMachine.Text), "`") + 1))) & ") and  PitCode=" & Val(Mid(Trim(CboPit.Text), InStr(Trim(CboPit.Text), "`") + 1)) & " and isnull(Active,'')<>'N' AND Meterials='" & Replace(Trim(CboMeterial.Text), "'", "''") & "'", MainCon)
            If DR.Read Then
                ' Appending "" turns a DBNull Rate into "", so Val returns 0 and the zero check
                ' below rejects it rather than throwing.
                TxtMacRate.Text = Format(Val(DR.Item("Rate") & ""), "0.00")
                ' The reader must be closed before the next SKDATA query on MainCon. A
                ' SqlConnection without multiple active result sets allows only one open reader at
                ' a time.
                DR.Close()
                DR = SKDATA("Select * from PitRateMaster where category=(select top 1 Category from SubProduct where subcode=" & Val(Trim(Mid(Trim(CboVehicle.Text), InStr(Trim(CboVehicle.Text), "`") + 1))) & ") and  PitCode=" & Val(Mid(Trim(CboPit.Text), InStr(Trim(CboPit.Text), "`") + 1)) & " and isnull(Active,'')<>'N' AND Meterials='" & Replace(Trim(CboMeterial.Text), "'", "''") & "'", MainCon)
                If DR.Read Then
                    TxtVehRate.Text = Format(Val(DR.Item("Rate") & ""), "0.00")
                    DR.Close()
                Else
                    DR.Close()

                    MsgBox("Invalid Rate for Transport")
                    Exit Sub
                End If
            Else
                DR.Close()
                MsgBox("Invalid Rate for Loading")
                Exit Sub
            End If
            ' Rejects the load when either rate is 0, including a rate row that exists but holds 0
            ' or a null.
            If Val(TxtVehRate.Text) = 0 Or Val(TxtMacRate.Text) = 0 Then
                MsgBox("Invalid Rate")
                Exit Sub
            End If
            ' The sum is assigned as a number, so 12.50 and 30.00 give the text "42.5", without
            ' the 0.00 formatting used for the two parts.
            TxtRate.Text = Val(TxtMacRate.Text) + Val(TxtVehRate.Text)

            ' REJECTION is measured in M^3 and has no default trip count, so focus moves to
            ' CboSubPit for more input. Any other material is in TON with one trip, and the same
            ' Enter event is passed to TxtTrips_KeyDown, which moves focus on to TxtRemarks.
            If Trim(CboMeterial.Text) = "REJECTION" Then
                Label23.Text = "M^3"
                TxtTrips.Text = ""
                CboSubPit.Focus()
            Else
                Label23.Text = "TON"
                TxtTrips.Text = 1
                TxtTrips_KeyDown(TxtTrips, e)
            End If
        ElseIf e.KeyCode = Keys.F1 Then
            ' F1 sends F4, which opens the dropdown list of the focused combo.
            System.Windows.Forms.SendKeys.Send("{F4}")
        End If
    End Sub

    ''' <summary>
    ''' Delete marks the current EstProductionTran row, matched by RNo, with de='Y' and the staff
    ''' code, date and time instead of removing it, then reloads through DataLoad. The time parts
    ''' are not padded, so 9:05:07 is stored as 9:5:7.
    ''' </summary>
    Private Sub DataProduct_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles DataProduct.KeyDown
        If e.KeyCode = Keys.Delete Then
            With DataProduct
                If SKCREATE("UpDate EstProductionTran set de='Y',destaff=" & Val(Trim(frmSKSUNMAIN.lblusercode.Text)) & ",dedated='" & Now.ToString("dd/MMM/yyyy") & "',detime='" & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "' where Rno=" & Val(.Item("RNo", .CurrentRow.Index).Value) & "", BackCon) = True Then
                    Call DataLoad()
                Else
                    MsgBox("Failure")
                End If
            End With
        End If
    End Sub

    ''' <summary>
    ''' Sets BackColor through late binding, so any control can be passed, but an object without a
    ''' BackColor property fails at run time. Pattern 1 gives aqua and every other value gives
    ''' white.
    ''' </summary>
    Public Sub BackColorSk(ByVal Str As Object, ByVal Pattern As Integer)
        If Pattern = 1 Then

            Str.backcolor = Color.Aqua
        Else
            Str.backcolor = Color.White
        End If
    End Sub

    Private Sub TxtTon_Leave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtTon.Leave
        Call BackColorSk(sender, 0)
    End Sub

    Private Sub TxtTon_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtTon.TextChanged

    End Sub

    Private Sub CboBranch_Leave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CboBranch.Leave
        Call BackColorSk(sender, 0)
    End Sub

    Private Sub CboBranch_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CboBranch.SelectedIndexChanged

    End Sub

    Private Sub TxtStartHrs_Leave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtStartHrs.Leave
        Call BackColorSk(sender, 0)
    End Sub

    Private Sub TxtStartHrs_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtStartHrs.TextChanged

    End Sub

    Private Sub TxtEndHrs_Leave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtEndHrs.Leave
        Call BackColorSk(sender, 0)
    End Sub

    Private Sub TxtEndHrs_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtEndHrs.TextChanged

    End Sub

    Private Sub TxtHrs_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtHrs.Enter
        Call BackColorSk(sender, 1)
    End Sub

    ''' <summary>
    ''' Enter moves on to CboHelper, one of the fixed field-to-field jumps made with the Enter key.
    ''' </summary>
    Private Sub TxtHrs_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtHrs.KeyDown
        If e.KeyCode = Keys.Enter Then
            Me.CboHelper.Focus()
        End If
    End Sub

    Private Sub TxtHrs_Leave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtHrs.Leave
        Call BackColorSk(sender, 0)
    End Sub

    Private Sub TxtHrs_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtHrs.TextChanged

    End Sub

    Private Sub CboShift_Leave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CboShift.Leave
        Call BackColorSk(sender, 0)
    End Sub

    Private Sub CboShift_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CboShift.SelectedIndexChanged

    End Sub

    Private Sub CboOperator_Leave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CboOperator.Leave
        Call BackColorSk(sender, 0)
    End Sub

    Private Sub CboOperator_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CboOperator.SelectedIndexChanged

    End Sub

    Private Sub TxtTotTrips_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtTotTrips.Enter
        Call BackColorSk(sender, 1)
    End Sub

    Private Sub TxtTotTrips_Leave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtTotTrips.Leave
        Call BackColorSk(sender, 0)
    End Sub

    Private Sub TxtTotTrips_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtTotTrips.TextChanged

    End Sub

    Private Sub TxtTotTon_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtTotTon.Enter
        Call BackColorSk(sender, 1)
    End Sub

    Private Sub TxtTotTon_Leave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtTotTon.Leave
        Call BackColorSk(sender, 0)
    End Sub

    Private Sub TxtTotTon_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtTotTon.TextChanged

    End Sub

    Private Sub TxtStartKM_Leave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtStartKM.Leave
        Call BackColorSk(sender, 0)
    End Sub

    Private Sub TxtStartKM_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtStartKM.TextChanged

    End Sub

    Private Sub TxtEndKM_Leave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtEndKM.Leave
        Call BackColorSk(sender, 0)
    End Sub

    Private Sub TxtEndKM_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtEndKM.TextChanged

    End Sub

    Private Sub CboMeterial_Leave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CboMeterial.Leave
        Call BackColorSk(sender, 0)
    End Sub

    Private Sub CboMeterial_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CboMeterial.SelectedIndexChanged

    End Sub

    Private Sub TxtRate_Leave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtRate.Leave
        Call BackColorSk(sender, 0)
    End Sub

    Private Sub TxtRate_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtRate.TextChanged

    End Sub

    Private Sub TxtAmount_Leave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtAmount.Leave
        Call BackColorSk(sender, 0)
    End Sub

    Private Sub TxtAmount_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtAmount.TextChanged

    End Sub

    Private Sub TxtKM_Leave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtKM.Leave
        Call BackColorSk(sender, 0)
    End Sub

    Private Sub TxtKM_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtKM.TextChanged

    End Sub

    Private Sub TxtTrips_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtTrips.Enter
        Call BackColorSk(sender, 1)
    End Sub

    ''' <summary>
    ''' Enter moves to TxtRemarks. CboMeterial_KeyDown also calls this directly with its own Enter
    ''' event to skip past the trip count.
    ''' </summary>
    Private Sub TxtTrips_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtTrips.KeyDown
        If e.KeyCode = Keys.Enter Then
            TxtRemarks.Focus()
        End If
    End Sub


    ''' <summary>
    ''' Enter on the date moves to CboShift, the next field in entry order.
    ''' </summary>
    Private Sub DtpTranDate_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles DtpTranDate.KeyDown
        If e.KeyCode = Keys.Enter Then
            CboShift.Focus()
        End If
    End Sub

    Private Sub DataView_CellContentClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DataView.CellContentClick

    End Sub

    ''' <summary>
    ''' Escape only hides the grid. Delete soft-deletes the chosen transaction after a password
    ''' prompt and then reloads the grid.
    ''' </summary>
    Private Sub DataView_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles DataView.KeyDown
        If e.KeyCode = Keys.Escape Then
            DataView.Visible = False
        ElseIf e.KeyCode = Keys.Delete Then
            'Delete the Transactions
            With DataView
                ' The prompt dialog and its answer go through shared variables; MsgReturn is
                ' cleared first so an earlier answer cannot pass the check. After ShowDialog
                ' returns, the typed text is read from MsgReturn.
                MsgReturn = ""
                MsgMessage = "Enter Password"
                MsgTitle = "J.Smith"
                FrmMsgBox.TxtInput.PasswordChar = "*"
                FrmMsgBox.TxtInput.Text = ""
                MsgShow = "3"
                FrmMsgBox.ShowDialog()
                ' The dialog is shared, so the password mask is removed again for later prompts
                ' that should show plain text.
                FrmMsgBox.TxtInput.PasswordChar = ""
                ' The password is the setting DELETEPASSWORD (ParamControl.ParamText); an empty or missing one deletes nothing.
                Dim DelPassword As String = Trim(UCase(SKPARAMCONTROL("DELETEPASSWORD", "ParamText")))
                ' The check trims and upper-cases both sides, so it ignores case and surrounding
                ' spaces.
                If DelPassword = "" Or Trim(UCase(MsgReturn)) <> DelPassword Then
                    Exit Sub
                End If
                ' The current row is identified by branch, RecIssNo, RefNo, YearControl and RDate
                ' taken from the grid cells; the text values have quotes doubled. ProductionTran
                ' is marked first, with de='Y' and Transfered cleared. Production is changed only
                ' if that succeeds, and the two updates run separately, so a failure on the second
                ' leaves the first in place.
                If SKCREATE("Update ProductionTran set Transfered='',de='Y',DESTAFF=" & Val(UserCode) & ",dedated='" & Now.ToString("dd/MMM/yyyy") & "',DEtime='" & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "' where branch=" & Val(.Item("Branch", .CurrentRow.Index).Value) & " and RecIssNo=" & Val(.Item("RecIssNo", .CurrentRow.Index).Value) & " and RefNo=" & Val(.Item("RefNo", .CurrentRow.Index).Value) & " and YearControl ='" & Replace(Trim(.Item("YearControl", .CurrentRow.Index).Value), "'", "''") & "' and Rdate='" & Replace(Trim(.Item("RDate", .CurrentRow.Index).Value), "'", "''") & "'", TranCon) = True Then
                    If SKCREATE("Update Production set Transfered='',de='Y',DESTAFF=" & Val(UserCode) & ",dedated='" & Now.ToString("dd/MMM/yyyy") & "',DEtime='" & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "' where branch=" & Val(.Item("Branch", .CurrentRow.Index).Value) & " and RecIssNo=" & Val(.Item("RecIssNo", .CurrentRow.Index).Value) & " and RefNo=" & Val(.Item("RefNo", .CurrentRow.Index).Value) & " and YearControl ='" & Replace(Trim(.Item("YearControl", .CurrentRow.Index).Value), "'", "''") & "' and Rdate='" & Replace(Trim(.Item("RDate", .CurrentRow.Index).Value), "'", "''") & "'", TranCon) = True Then
                        MsgBox("Delete Over")
                        ' Reloads the grid through CmdView_Click, passing the form-level E1 as the
                        ' event argument.
                        CmdView_Click(CmdView, E1)
                    Else
                        MsgBox("Failure")
                    End If
                Else
                    MsgBox("Failure")
                End If
            End With
        End If
    End Sub

    Private Sub LblSMS_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub

    Private Sub CboSuperVisor_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CboSuperVisor.Enter
        Call BackColorSk(sender, 1)
    End Sub
    ''' <summary>
    ''' Enter fills the road maintainer list the first time, when that combo is still empty, then
    ''' moves focus to it. F1 refills the supervisor list. Both lists show operators who are not
    ''' retired or deleted, who hold an open OperDepartMent posting in DefaultBranch, and whose
    ''' codes appear in the parameter's code list.
    ''' </summary>
    Private Sub CboSuperVisor_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CboSuperVisor.KeyDown
        If e.KeyCode = Keys.Enter Then
            If Trim(CboRoadMaintainer.Text) = "" Then
                Dim conop As String
                conop = Trim(SKPARAMCONTROL("ROADMAINTAINER", "ParamText"))
                ' An empty parameter is replaced with a number so that the IN (...) list is never
                ' empty, which would be a SQL syntax error.
                If Trim(conop) = "" Then conop = "999999.999"

                CboRoadMaintainer = FillComboBox1(Me.CboRoadMaintainer, "select OperName Name,Oper_Code Code from Operator where isnull(Retd,'')<>'Y' and isnull(de,'')<>'Y' and Oper_Code in(" & conop & ") and Oper_Code in(Select Oper_Code from OperDepartMent where Branch in(" & Val(DefaultBranch) & ")  and isnull(EndDate,'')='' and isnull(De,'')<>'Y') order by opername", MainCon, "NONE", 1)
                ' SendKeys queues F4 and it is handled after this method returns, by which time
                ' focus has moved to CboRoadMaintainer, so that list is the one that drops down.
                SendKeys.Send("{F4}")
            End If
            Me.CboRoadMaintainer.Focus()
        ElseIf e.KeyCode = Keys.F1 Then
            Dim conop As String
            conop = Trim(SKPARAMCONTROL("PRODUCTIONSUPERVISOR", "ParamText"))
            If Trim(conop) = "" Then conop = "999999.999"
            CboSuperVisor = FillComboBox1(Me.CboSuperVisor, "select OperName Name,Oper_Code Code from Operator where isnull(Retd,'')<>'Y' and isnull(de,'')<>'Y' and Oper_Code in(" & conop & ") and Oper_Code in(Select Oper_Code from OperDepartMent where Branch in(" & Val(DefaultBranch) & ")  and isnull(EndDate,'')='' and isnull(De,'')<>'Y') order by opername", MainCon, "NONE", 1)
            SendKeys.Send("{F4}")
        End If
    End Sub
    Private Sub CboSuperVisor_Leave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CboSuperVisor.Leave
        Call BackColorSk(sender, 0)
    End Sub

    Private Sub CboSuperVisor_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CboSuperVisor.SelectedIndexChanged

    End Sub

    Private Sub CboRoadMaintainer_EnabledChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CboRoadMaintainer.EnabledChanged

    End Sub

    Private Sub CboRoadMaintainer_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CboRoadMaintainer.Enter
        Call BackColorSk(sender, 1)
    End Sub
    ''' <summary>
    ''' Enter moves to CboMeterial, whose Enter key starts the rate lookup. F1 reloads the road
    ''' maintainer list from the ROADMAINTAINER parameter in the same way as CboSuperVisor_KeyDown
    ''' and opens it.
    ''' </summary>
    Private Sub CboRoadMaintainer_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CboRoadMaintainer.KeyDown
        If e.KeyCode = Keys.Enter Then
            Me.CboMeterial.Focus()
        ElseIf e.KeyCode = Keys.F1 Then
            Dim conop As String
            conop = Trim(SKPARAMCONTROL("ROADMAINTAINER", "ParamText"))
            If Trim(conop) = "" Then conop = "999999.999"

            CboRoadMaintainer = FillComboBox1(Me.CboRoadMaintainer, "select OperName Name,Oper_Code Code from Operator where isnull(Retd,'')<>'Y' and isnull(de,'')<>'Y' and Oper_Code in(" & conop & ") and Oper_Code in(Select Oper_Code from OperDepartMent where Branch in(" & Val(DefaultBranch) & ")  and isnull(EndDate,'')='' and isnull(De,'')<>'Y') order by opername", MainCon, "NONE", 1)
            SendKeys.Send("{F4}")
        End If
    End Sub
    Private Sub CboRoadMaintainer_Leave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CboRoadMaintainer.Leave
        Call BackColorSk(sender, 0)
    End Sub
    Private Sub CboManager_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CboManager.Enter
        Call BackColorSk(sender, 1)
    End Sub

End Class
