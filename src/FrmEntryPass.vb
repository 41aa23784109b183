''' <summary>
''' Closes an open travel bill by recording its end time and closing kilometre reading. Pressing
''' Enter in TxtRefNo loads the open bill for that number: the vehicle name, the opening KM, the
''' start time, and the current server time as the end time. CmdSave_Click loads the same row again
''' and checks it before calling Save. Save checks the vehicle and the parameter settings, works out
''' the rounded hours, and writes TravelsBill, VehicleExpenses and the BControl counter in one
''' transaction on its own TranStr connection. Closing the form shows MainForm's picture again and
''' calls MainForm.ViewSet.
''' </summary>
Public Class FrmEntryPass

    Private Sub FrmEntryPass_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Activated

    End Sub

    Private Sub FrmEntryPass_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        ' Undoes the main-form state tied to this form being open: Picture1 is shown again, the
        ' shared VFrmEntryPass flag is cleared, and ViewSet is called.
        MainForm.Picture1.Visible = True
        VFrmEntryPass = False
        MainForm.ViewSet()
    End Sub
    ''' <summary>
    ''' Str is late-bound, so any control with a backcolor property works. Pattern 1 gives yellow
    ''' (the Enter handlers use it), 2 gives transparent, and any other value gives white (the Leave
    ''' handlers pass 0).
    ''' </summary>
    Public Sub BackColorSk(ByVal Str As Object, ByVal Pattern As Integer)
        If Pattern = 1 Then
            Str.backcolor = Color.Yellow
        ElseIf Pattern = 2 Then
            Str.backcolor = Color.Transparent
        Else
            Str.backcolor = Color.White
        End If
    End Sub
    Private Sub TxtRefNo_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtRefNo.Enter
        BackColorSk(sender, 1)
    End Sub

    Private Sub TxtRefNo_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtRefNo.KeyDown
        Dim RsVeh As SqlClient.SqlDataReader
        If e.KeyCode = Keys.Enter Then
            TxtToKM.Text = ""
            ' Reads the database named "SRR82" plus the last four characters of TRANDB. Only bills
            ' not flagged de='Y' whose ToKM is null or 0 match, so a bill that is already closed
            ' reports "Invalid RefNo". Single quotes in the typed number are doubled. getdate()
            ' supplies the server time that becomes the proposed end time.
            RsVeh = SKDATA("Select getdate() Dates,(select top 1 SubProName from SRR82Main..SubProduct where SubCode=D.SubCode) VehNo,* from SRR82" & Mid(Trim(TRANDB), Len(Trim(TRANDB)) - 3) & ".Dbo.TravelsBill D where isnull(de,'')<>'Y' and BillNo='" & Replace(Trim(TxtRefNo.Text), "'", "''") & "' and isnull(ToKM,0)=0 ", TranCon)
            If RsVeh.Read Then
                CboVehicle.Text = Trim(RsVeh.Item("VehNo") & "")
                TxtFrKM.Text = Val(RsVeh.Item("FrKM") & "")
                ' Format turns the value into a string, and assigning it to Value converts it back
                ' to a Date, so seconds are dropped.
                DtpStartTime.Value = Format(RsVeh.Item("StartTime"), "dd/MMM/yyyy hh:mm tt")
                DtpEndDate.Value = Format(RsVeh.Item("Dates"), "dd/MMM/yyyy hh:mm tt")
                ' Focus moves to the closing KM only when a matching open bill is found; TxtToKM
                ' was cleared above.
                TxtToKM.Focus()
            Else
                MsgBox("Invalid RefNo")
            End If
        End If
    End Sub

    Private Sub TxtRefNo_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtRefNo.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub TxtToKM_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtToKM.Enter
        BackColorSk(sender, 1)
    End Sub

    Private Sub TxtToKM_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtToKM.KeyDown
        Dim RsVeh As SqlClient.SqlDataReader
        If e.KeyCode = Keys.Enter Then
            ' Repeats the TxtRefNo lookup so the fields are refreshed against the database before
            ' the KM check.
            RsVeh = SKDATA("Select getdate() Dates,(select top 1 SubProName from SRR82Main..SubProduct where SubCode=D.SubCode) VehNo,* from SRR82" & Mid(Trim(TRANDB), Len(Trim(TRANDB)) - 3) & ".Dbo.TravelsBill D where isnull(de,'')<>'Y' and BillNo='" & Replace(Trim(TxtRefNo.Text), "'", "''") & "' and isnull(ToKM,0)=0 ", TranCon)
            If RsVeh.Read Then
                CboVehicle.Text = Trim(RsVeh.Item("VehNo") & "")
                TxtFrKM.Text = Val(RsVeh.Item("FrKM") & "")
                DtpStartTime.Value = Format(RsVeh.Item("StartTime"), "dd/MMM/yyyy hh:mm tt")
                DtpEndDate.Value = Format(RsVeh.Item("Dates"), "dd/MMM/yyyy hh:mm tt")
                ' Only warns: a closing reading below the opening one is neither stopped nor saved
                ' here. CmdSave_Click is where a save is refused.
                If Val(TxtToKM.Text) < Val(TxtFrKM.Text) Then
                    MsgBox("Invalid KM")
                End If
            Else
                MsgBox("Invalid RefNo")
            End If
        End If
    End Sub

    Private Sub TxtToKM_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtToKM.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub TxtToKM_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtToKM.SelectedIndexChanged

    End Sub

    Private Sub CmdSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdSave.Click
        Dim RsVeh As SqlClient.SqlDataReader
        If Trim(TxtRefNo.Text) = "" Then
            MsgBox("Invalid RefNo")
            Exit Sub
        End If
        ' The bill is checked again at save time rather than trusting the loaded fields, so a bill
        ' that was closed meanwhile gives "Invalid RefNo". The end time is reset to the current
        ' server time.
        RsVeh = SKDATA("Select getdate() Dates,(select top 1 SubProName from SRR82Main..SubProduct where SubCode=D.SubCode) VehNo,* from SRR82" & Mid(Trim(TRANDB), Len(Trim(TRANDB)) - 3) & ".Dbo.TravelsBill D where isnull(de,'')<>'Y' and BillNo='" & Replace(Trim(TxtRefNo.Text), "'", "''") & "' and isnull(ToKM,0)=0 ", TranCon)
        If RsVeh.Read Then
            CboVehicle.Text = Trim(RsVeh.Item("VehNo") & "")
            TxtFrKM.Text = Val(RsVeh.Item("FrKM") & "")
            DtpStartTime.Value = Format(RsVeh.Item("StartTime"), "dd/MMM/yyyy hh:mm tt")
            DtpEndDate.Value = Format(RsVeh.Item("Dates"), "dd/MMM/yyyy hh:mm tt")
            If Val(TxtToKM.Text) < Val(TxtFrKM.Text) Then
                MsgBox("Invalid KM")
                ' Save is not reached when the closing KM is lower. Example: FrKM 1200 and ToKM
                ' 1150 shows "Invalid KM" and returns.
                Exit Sub
            End If
            Save()
        Else
            MsgBox("Invalid RefNo")
        End If
    End Sub
    Private Sub Save()
        Dim TodayMileage As Double = 0
        Dim cExit As Boolean = False
        Dim IfErr As Integer
        Dim MainConn As SqlClient.SqlConnection
        Dim TranConn As SqlClient.SqlConnection
        Dim Cnt As Double
        Dim ChkOldRec As SqlClient.SqlDataReader
        Dim CboAcno As Long
        Dim CashCode As Double
        Dim PRID As Double
        Dim RoundOffCode As Double
        Dim LrNo As Long
        Dim RsSRR72 As SqlClient.SqlDataReader
        Dim RsBCO As SqlClient.SqlDataReader
        Dim MainCmd As SqlClient.SqlCommand
        Dim TranCmd As SqlClient.SqlCommand
        Dim MainTran As SqlClient.SqlTransaction
        Dim TranTran As SqlClient.SqlTransaction
        Dim Tmpstr As String
        Dim TrCnt As String
        Dim TruckNo As Double
        Dim Trip As Double
        Dim Cate As Double
        Dim RsTruck As SqlClient.SqlDataReader
        Dim Category As String
        Dim ProdCode As Integer
        Dim Dif As Double
        Dim Difm As Double
        Dim Difd As String
        Dim FullHour As Double
        Dim Rema As Double
        Dim RHr As Double
        Dim RsSubPro As SqlClient.SqlDataReader, UsrId As Double, UsrDat As Date, UsrTim As Date, Hrs As Double, PcStr() As String, ToHrs As Date, ToKM As Double, KM As Double, SubCode As Integer, EntGRNIOCDT As Date, EntGRNIOCTM As Date
        Dim SNo As Double
        SubCode = 0 : ProdCode = 0 : Category = "" : Trip = 0
        ' Finds the vehicle by the name in CboVehicle. If no row matches, SubCode and ProdCode
        ' stay 0 and Category stays empty, so the checks below stop the save.
        RsSubPro = SKDATA("Select * from SRR82Main.Dbo.SubProduct where SubProName='" & Replace(Trim(CboVehicle.Text), "'", "''") & "'", MainCon)
        If RsSubPro.Read Then
            SubCode = Val(RsSubPro.Item("SubCode") & "") : ProdCode = Val(RsSubPro.Item("ProCode") & "") : Category = Trim(RsSubPro.Item("Category") & "")
        End If
        If Val(TxtFrKM.Text) <= 0 Then MsgBox("Invalid From Kilo Meter") : Exit Sub
        If Val(SubCode) <= 0 Then MsgBox("Invalid Vehicle Number") : Exit Sub
        If Val(ProdCode) <= 0 Then MsgBox("Invalid Vehicle Product") : Exit Sub
        If Trim(Category) = "" Then MsgBox("Invalid Vehicle Category") : Exit Sub
        ' Dif holds whole hours, but the billed hours come from the minute count: Difm minutes are
        ' formatted to one decimal of hours, then split at the "." into FullHour and the single
        ' digit Rema.
        Dif = DateDiff(DateInterval.Hour, DtpStartTime.Value, DtpEndDate.Value)
        Difm = DateDiff(DateInterval.Minute, DtpStartTime.Value, DtpEndDate.Value)
        Difd = Format(Val(Difm) / 60, "0.0")
        FullHour = CDbl(Mid(Trim(Difd), 1, InStr(Trim(Difd), ".", CompareMethod.Text) - 1))
        Rema = CDbl(Mid(Trim(Difd), InStr(Trim(Difd), ".", CompareMethod.Text) + 1))
        ' Rounds to half hours. 130 minutes gives "2.2", so Rema 2 and RHr 2.5. 175 minutes gives
        ' "2.9", so Rema 9 and RHr 3. 120 minutes gives "2.0", so RHr 2.
        If Val(Rema) > 5 Then RHr = Val(FullHour) + 1 Else If Val(Rema) > 0 Then RHr = Val(FullHour) + 0.5 Else RHr = Val(FullHour)


        Dim ChkCnt As Double = 0
        Hrs = 0
        Difd = ""
        Difd = ""

        ' ROUNDOFFCODE and then CASHCODE must both be nonzero in the parameter table. If either is
        ' zero, a message is shown through FrmMsgBox using the shared MsgMessage, MsgTitle and
        ' MsgShow values, and nothing is written.
        Difd = SKPARAMCONTROL("ROUNDOFFCODE", "ParamLong")
        If Val(Difd) = 0 Then
            MsgMessage = "Please Set ROUNDOFFCODE in ParamControl"
            MsgTitle = "R.Anand"
            MsgShow = "1"
            FrmMsgBox.ShowDialog()
            Exit Sub
        Else
            RoundOffCode = Val(Difd)
        End If

        Difd = ""
        Difd = SKPARAMCONTROL("CASHCODE", "ParamLong")
        If Val(Difd) = 0 Then
            MsgMessage = "Please Set CASHCODE in ParamControl"
            MsgTitle = "R.Anand"
            MsgShow = "1"
            FrmMsgBox.ShowDialog()
            Exit Sub
        Else
            CashCode = Val(Difd)
        End If

        MsgReturn = "Yes"
        On Error GoTo Gerr
        IfErr = 0
        On Error GoTo 0

        LrNo = 1
        PRID = 1
        Dim YearCon As String = ""
        RsBCO = SKDATA("Select * from BControl", TranCon)
        If RsBCO.Read Then
            ' The counters default to 1 when BControl has no row or the column is null; otherwise
            ' they are the stored value plus 1. They are read here, before any transaction starts.
            If Not RsBCO.Item("RefNo") Is DBNull.Value Then PRID = RsBCO.Item("RefNo") + 1
            If Not RsBCO.Item("SuperMarketSalNo") Is DBNull.Value Then LrNo = RsBCO.Item("SuperMarketSalNo") + 1
            YearCon = IIf(RsBCO.Item("YearControl") & "" = "", "", RsBCO.Item("YearControl"))
        End If
        If RsBCO.IsClosed = False Then RsBCO.Close()
        ' New connections are opened from MainStr and TranStr, so the transactions below do not
        ' use the shared MainCon and TranCon.
        MainConn = New System.Data.SqlClient.SqlConnection(MainStr)
        TranConn = New System.Data.SqlClient.SqlConnection(TranStr)
        MainConn.Open()
        TranConn.Open()
        MainCmd = New SqlClient.SqlCommand("Select * from sysobjects", MainConn)
        RsBCO = MainCmd.ExecuteReader
        If RsBCO.IsClosed = False Then RsBCO.Close()
        TranCmd = New SqlClient.SqlCommand("select * from sysobjects", TranConn)
        RsSRR72 = TranCmd.ExecuteReader
        If RsSRR72.IsClosed = False Then RsSRR72.Close()
        MainTran = MainConn.BeginTransaction()
        TranTran = TranConn.BeginTransaction()
        IfErr = 1
        MainCmd.Transaction = MainTran
        TranCmd.Transaction = TranTran
        ' This update changes nothing, but it locks the BControl rows inside the transaction
        ' before the incremented RefNo is written.
        TranCmd.CommandText = "Update Bcontrol set RefNo=RefNo"
        TranCmd.ExecuteNonQuery()

        ' Writes PRID, which was read earlier outside the transaction.
        TranCmd.CommandText = "Update Bcontrol set RefNo=" & PRID & ""
        TranCmd.ExecuteNonQuery()

        ' Only the bill number is passed as a parameter; every other value is built into the SQL
        ' text.
        TranCmd.Parameters.AddWithValue("@BillNo", Trim(TxtRefNo.Text))
        ' End date, EndTime and ToHrs all come from DtpEndDate, and Hrs takes the rounded RHr. KM
        ' is closing minus opening: ToKM 1250 and FrKM 1200 store KM 50. The editing staff code is
        ' read from the main form's user label.
        TranCmd.CommandText = "UpDate SRR82" & Mid(Trim(TRANDB), Len(Trim(TRANDB)) - 3) & ".Dbo.TravelsBill Set Transfered='',Enddate='" & Format(DtpEndDate.Value, "dd/MMM/yyyy") & "',EndTime='" & Format(DtpEndDate.Value, "dd/MMM/yyyy hh:mm tt") & "',ToHrs='" & Format(DtpEndDate.Value, "dd/MMM/yyyy hh:mm tt") & "',Hrs=" & Val(RHr) & ",ToKM=" & Val(Trim(TxtToKM.Text)) & ",KM=" & Val(Trim(TxtToKM.Text)) - Val(TxtFrKM.Text) & ",EdiStaff=" & Val(Trim(frmSKSUNMAIN.lblusercode.Text)) & ",EdiDated='" & Now.ToString("dd/MMM/yyyy") & "',EdiTime='" & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "' where BillNo=@BillNo and Subcode=" & Val(SubCode) & " "
        TranCmd.ExecuteNonQuery()

        ' Sets RunningKM to the closing reading on every VehicleExpenses row for this vehicle's
        ' SubCode, not only on rows for this bill.
        TranCmd.CommandText = "Update SRR82" & Mid(Trim(TRANDB), Len(Trim(TRANDB)) - 3) & ".Dbo.VehicleExpenses Set transfered='',RunningKM=" & Val(TxtToKM.Text) & " where SubCode=" & Val(SubCode) & ""
        TranCmd.ExecuteNonQuery()

Gerr:
        ' A non-empty Err.Description shows the message, rolls back the TranConn transaction,
        ' clears the description and returns without clearing the form.
        If Trim(Err.Description) <> "" Then MsgBox(Err.Description) : TranTran.Rollback() : Err.Description = "" : Exit Sub
        ' The fields are cleared and focus returns to TxtRefNo only after the commit, ready for
        ' the next bill.
        TranTran.Commit()
        TxtToKM.Text = ""
        TxtRefNo.Text = ""
        TxtRefNo.Focus()
    End Sub

    Private Sub TxtRefNo_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtRefNo.SelectedIndexChanged

    End Sub
End Class
