' Loads an open travel order into the slip form when an order number is typed and Enter is
' pressed, and lists open orders on F1. The Enter path clears the stored order keys, checks that
' the order exists and is neither deleted nor delivered, then calls FillDetails to copy the order
' row and its looked-up names into the controls. It then sums the order's advance from outstanding
' entries and restores the assigned driver. Combo texts carry a name and a code joined by a
' backtick. The remaining handlers chain focus on Enter, block typing in the total box, and call
' BackColorSk with 1 on enter and 0 on leave.
Imports System.Data.SqlClient
Partial Public Class FrmTravelsSlip
    Inherits System.Windows.Forms.Form

    Private Sub DtpEndDate_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles DtpEndDate.ValueChanged

    End Sub

    Private Sub DtpStartTime_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles DtpStartTime.KeyDown
        ' Enter chains focus from start time to end time and then to the KM box.
        If e.KeyCode = Keys.Enter Then DtpEndTime.Focus()
    End Sub

    Private Sub DtpEndTime_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles DtpEndTime.KeyDown
        If e.KeyCode = Keys.Enter Then TxtKM.Focus()
    End Sub
    Private Sub TxtTotal_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtTotal.Enter
        BackColorSk(sender, 1)
    End Sub
    Private Sub TxtTotal_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtTotal.KeyDown
        ' KeyDown and KeyPress are both marked handled so keystrokes cannot edit the total;
        ' FillDetails fills it from the stored order.
        e.Handled = True
    End Sub
    Private Sub TxtTotal_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtTotal.KeyPress
        e.Handled = True
    End Sub

    Private Sub LblExit_Click1(ByVal sender As Object, ByVal e As System.EventArgs) Handles LblExit.Click
        ' Routes the label click through the exit button's handler, passing the button as sender.
        CmdExit_Click(CmdExit, e)
    End Sub

    Private Sub CboOrderNo_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboOrderNo.Enter
        BackColorSk(sender, 1)
    End Sub
    Private Sub CboOrderNo_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CboOrderNo.KeyDown
        Dim RdCon As SqlDataReader
        If e.KeyCode = Keys.Enter Then
            ' Clears the previous order's keys first, so an invalid or blank number leaves none of
            ' them behind.
            ERefNo = 0 : EYearNo = "" : EBranch = 0 : ENode_Id = "" : ECashCounterCode = "" : ERecIssNo = 0 : cls()
            If Trim(CboOrderNo.Text) <> "" Then
                ' Single quotes are doubled so the typed number stays inside the SQL literal; this
                ' read only confirms the order is open, and FillDetails reads the row again.
                RdCon = SKDATA("Select * from TravelsOrder where  isnull(de,'')<>'Y' and isnull(delivered,'')<>'Y' and OrderNo='" & Replace(Trim(CboOrderNo.Text), "'", "''") & "' order by OrderNo", TranCon)
                If RdCon.Read = True Then
                    ' The reader is closed before FillDetails opens its own reader on the same
                    ' TranCon connection.
                    RdCon.Close() : FillDetails() : CboDriver.Text = ""
                    ' Rows with reciss R add their amount and all others subtract it, so receipts
                    ' of 500 and 200 with an issue of 100 give an advance of 600.
                    RdCon = SKDATA("select isnull((Case when reciss='R' then amount else -amount end),0) Amount from Outstanding where isnull(de,'')<>'Y' and projectcode=9 and BILLNO='" & Replace(Trim(CboOrderNo.Text), "'", "''") & "'", TranCon)
                    TxtAdvance.Text = ""
                    Do While RdCon.Read
                        ' Val of the empty text is 0, so the running sum starts from zero; if no
                        ' rows match, the box stays empty.
                        TxtAdvance.Text = Val(TxtAdvance.Text) + Val(Trim(RdCon.Item("amount") & ""))
                    Loop
                    RdCon.Close() : TxtAdvance_KeyDown(TxtAdvance, E1)
                    RdCon = SKDATA("Select (Select Top 1 OperName from " & MAINDB & ".Dbo.Operator where Oper_Code=O.DriverCode) DriverName,DriverCode from TravelsOrder O where Orderno='" & Replace(Trim(CboOrderNo.Text), "'", "''") & "' and isnull(de,'')<>'Y'", TranCon)
                    If RdCon.Read = True Then
                        ' The driver is restored only when a name is found and the code is
                        ' nonzero; otherwise CboDriver stays blank from the earlier reset.
                        If Trim(RdCon.Item("drivername") & "") <> "" And Val(Trim(RdCon.Item("drivercode") & "")) <> 0 Then
                            CboDriver.Text = Trim(RdCon.Item("Drivername")) & "`" & Val(Trim(RdCon.Item("drivercode")))
                        End If
                    End If
                    RdCon.Close()
                Else
                    ' Exit Sub skips the focus move, so focus stays on the order box for another
                    ' try.
                    RdCon.Close() : MsgBox("Invalid Order No") : Exit Sub
                End If
            End If
            CboDriver.Focus()
        ElseIf e.KeyCode = Keys.F1 Then
            ' F1 refills the list with every open order, sorted by date, then RecIssNo, then order
            ' number.
            CboOrderNo = FillComboBoxNormal(CboOrderNo, "Select Distinct OrderNo,RDate,RecIssNo from TravelsOrder where isnull(de,'')<>'Y' and isnull(delivered,'')<>'Y' order by RDate,RecIssNo,OrderNo", TranCon, "")
        End If
    End Sub
    ''' <summary>
    ''' Requires CboOrderNo.Text to hold the order number; it joins customer, product, sub-product
    ''' and scheme names from MAINDB, sets EntMode to 2 and stores the order's RefNo, year, branch,
    ''' node and counter keys.
    ''' </summary>
    Private Sub FillDetails()
        Dim RdCon As SqlDataReader
        cls()
        RdCon = SKDATA("Select (select top 1 CusName from " & MAINDB & ".Dbo.Customer where cuscode=O.cuscode) CusName,(select top 1 SubProName from " & MAINDB & ".Dbo.Subproduct where subcode=O.SubCode and procode=O.Procode) SubProName,(select top 1 ProName from " & MAINDB & ".Dbo.Product where Procode=O.ProCode) ProName,(select top 1 SchemeName from " & MAINDB & ".Dbo.VehicleScheme where schemecode=O.SchemeCode) SchemeName, * from TravelsOrder O where  isnull(de,'')<>'Y' and isnull(delivered,'')<>'Y' and OrderNo='" & Replace(Trim(CboOrderNo.Text), "'", "''") & "' order by OrderNo", TranCon)
        If RdCon.Read = True Then
            EntMode = 2 : DtpTranDate.Value = Format(RdCon.Item("RDate"), "dd/MMM/yyyy")
            DtpOrderDate.Value = Format(RdCon.Item("OrderDate"), "dd/MMM/yyyy")
            CmbParty.Text = Trim(RdCon.Item("cusName") & "") & "`" & Val(RdCon.Item("cuscode") & "")
            CboProduct.Text = Trim(RdCon.Item("ProName") & "") & "`" & Val(RdCon.Item("procode") & "")
            CboSubProduct.Text = Trim(RdCon.Item("SubProName") & "") & "`" & Val(RdCon.Item("subcode") & "")
            TxtDriverMsg1.Text = Trim(RdCon.Item("DriverMsg1") & "")
            TxtDriverMsg2.Text = Trim(RdCon.Item("DriverMsg2") & "")
            TxtDriverMsg3.Text = Trim(RdCon.Item("DriverMsg3") & "")
            CboStartPlace.Text = Trim(RdCon.Item("StartPlace") & "")
            CboEndPlace.Text = Trim(RdCon.Item("EndPlace") & "")
            DtpStartDate.Value = Format(RdCon.Item("Starttime"), "dd/MMM/yyyy   hh : mm tt")
            DtpEndDate.Value = Format(RdCon.Item("Endtime"), "dd/MMM/yyyy   hh : mm tt")
            ERefNo = Val(RdCon.Item("RefNo") & "") : EYearNo = Trim(RdCon.Item("YearControl") & "")
            EBranch = Val(RdCon.Item("Branch") & "") : ENode_Id = Trim(RdCon.Item("Node_Id") & "")
            ECashCounterCode = Trim(RdCon.Item("CashCounterCode") & "")
            TxtPassengers.Text = Trim(RdCon.Item("Passengers") & "")
            TxtOilKM.Text = Trim(RdCon.Item("OilKM") & "")
            TxtWaitAmtHrs.Text = Trim(RdCon.Item("WaitingAmtPerHrs") & "")
            TxtDriverBata.Text = Trim(RdCon.Item("DriverBata") & "")
            CboScheme.Text = Trim(RdCon.Item("schemeName") & "") & "`" & Val(Trim(RdCon.Item("SchemeCode") & ""))
            TxtKM.Text = Trim(RdCon.Item("KM") & "")
            TxtRateKM.Text = Trim(RdCon.Item("RatePerKM") & "")
            TxtAmount.Text = Trim(RdCon.Item("Amount") & "") : TxtStartAmt.Text = Trim(RdCon.Item("StartAmt") & "")
            TxtFreeHrs.Text = Trim(RdCon.Item("FreeHours") & "") : TxtExAmtKM.Text = Trim(RdCon.Item("ExAmtPerKM") & "")
            TxtExAmtHrs.Text = Trim(RdCon.Item("ExAmtPerHrs") & "") : TxtTotal.Text = Trim(RdCon.Item("Total") & "")
            TxtHaltAmt.Text = Trim(RdCon.Item("Halt") & "")
            RateCode = Val(Trim(RdCon.Item("RateCode") & ""))
            ' Defaults to NO and shows YES only when the stored flag is Y in either case.
            CboAcNonAc.Text = "NO" : If UCase(Trim(RdCon.Item("AcNonAc") & "")) = "Y" Then CboAcNonAc.Text = "YES"
            ERecIssNo = Val(Trim(RdCon.Item("recIssNo") & ""))
            ' Runs after every field is set, so these handlers see the loaded sub-product and end
            ' date.
            CboSubProduct_KeyDown(CboSubProduct, E1) : DtpEndDate_KeyDown(DtpEndDate, E1)
        Else
            MsgBox("Invalid Order No")
        End If
        RdCon.Close()
    End Sub

    Private Sub CboOrderNo_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboOrderNo.Leave
        ' Pairs with the Enter handler, passing 0 when focus leaves the order box.
        BackColorSk(sender, 0)
    End Sub

End Class
