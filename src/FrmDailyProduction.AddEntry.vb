' Prepares the daily production form for a new entry and keeps its derived figures up to date as
' the operator types. CmdAdd_Click clears the inputs and loads both grids from the database. The
' equipment grid lists department-3 sub products with opening hours taken from VehicleExpenses;
' the stock grid lists the parameter-listed items and then other sales items. It also reads an
' average production rate from sub product 25. The Enter key moves focus from shift to machine
' quantity, then stock quantity, then the equipment Close column. The Leave and RowColChange
' handlers recompute usage, production per hour and idle hours, sharing the ViewTF flag and the
' code-25 equipment row.
Imports System.Data.SqlClient

Partial Public Class FrmDailyProduction
    Inherits System.Windows.Forms.Form

    Private Sub CmdAdd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdAdd.Click
        ' ViewTF stays False while the grids are rebuilt so MsfEquipment_RowColChange does nothing
        ' on half-filled rows; it is set back to True only near the end of this method.
        ViewTF = False
        EntMode = 1
        ' The reference fields are cleared only when Newentry was already True before this click;
        ' since it is set True further down, every later Add click clears them.
        If Newentry = True Then
            ERefNo = 0
            ERecIssNo = 0
            EYearControl = ""
            ERDate = ""
            EBillNo = ""
        End If
        TxtTime.Text = Now.ToString("hh:mm:ss tt")
        ' The time is formatted to text and parsed back with CDate, which drops fractions of a
        ' second; the parse depends on the current culture accepting the dd/MMM/yyyy pattern.
        DtpTime.Value = CDate(Now.ToString("dd/MMM/yyyy hh:mm:ss tt"))
        With CboShift
            .Items.Clear()
            ' A blank first item is selected by default, and CboShift_KeyDown refuses to move on
            ' while the shift is blank.
            .Items.Add("")
            .Items.Add("DAY")
            .Items.Add("NIGHT")
            .Text = .Items.Item(0)
        End With
        CboSalesMan.Text = Trim(UserName)
        Newentry = True
        TxtMachineQty.Text = ""
        TxtStockQty.Text = ""
        TxtTotalQty.Text = ""
        TxtMachineAvgProduction.Text = ""
        TxtDGHourUsage.Text = ""
        LblDGHourUsage.Text = ""
        TxtResult.Text = ""
        lblMachineProduction.Text = ""
        LblDGAvgHrs.Text = ""
        TxtStockToMachine.Text = ""
        TxtIdealHrs.Text = ""
        ' Equipment columns are 0 row number (hidden), 1 name, 2 code (hidden), 3 opening hours, 4
        ' closing hours typed by the operator, 5 computed usage, 6 available hours (headed but not
        ' filled here).
        With MsfEquipment
            .Clear()
            .Rows.Count = 1
            .Cols.Count = 7
            .Row = .Rows.Count - 1
            .Item(.Row, 0) = "SNo"
            .Cols.Item(0).Visible = False
            .Item(.Row, 1) = "Equipment Name"
            .Cols.Item(1).Width = 275
            .Item(.Row, 2) = "EquipmentCode"
            .Cols.Item(2).Visible = False
            .Item(.Row, 3) = "Open"
            .Cols.Item(3).Width = 150
            .Item(.Row, 4) = "Close"
            .Cols.Item(4).Width = 150
            .Item(.Row, 5) = "Usage"
            .Cols.Item(5).Width = 100
            .Item(.Row, 6) = "Available Hrs"
            .Cols.Item(6).Width = 100

            Dim MRd As SqlDataReader
            ' Each active department-3 sub product adds one row below header row 0, and its row
            ' index is stored as its serial number.
            MRd = SKDATA("Select Distinct SubProName Name,SubCode Code from SubProduct where isnull(Active,'')<>'N' and PDepartmentCode=3 Order by Name", MainCon)
            While MRd.Read
                .Rows.Count = .Rows.Count + 1
                .Row = .Rows.Count - 1
                .Item(.Row, 0) = .Row
                .Item(.Row, 1) = Trim(MRd.Item("Name") & "")
                .Item(.Row, 2) = Val(MRd.Item("Code") & "")
            End While

            Dim MSubCode As Integer
            Dim MQuery As String
            Dim MAvailableHrs As Double
            ' Material code 24 is a fixed filter in both VehicleExpenses queries below.
            MSubCode = 24
            ' A MAX aggregate without GROUP BY always returns one row, so the first query
            ' overwrites this value for every equipment row. When nothing matches, it yields NULL,
            ' NULL & "" gives "", and Val gives 0.
            MAvailableHrs = 0
            For J1 = 1 To .Rows.Count - 1
                ' Only records dated on or before the transaction date, with de not 'Y' and RecIss
                ' 'I', are considered.
                MQuery = "Select max(NextFixHrs) Qty from VehicleExpenses Where  isnull(de,'')<>'Y' and RDate<='" & Format(DtpTranDate.Value, "dd/MMM/yyyy") & "' and SubCode=" & Val(.Item(J1, 2) & "") & " and RecIss='I' and MeterialCode=" & Val(MSubCode) & " and isnull(NextFixHrs,0)<>0 "
                MRd = SKDATA(MQuery, TranCon)
                If MRd.Read Then
                    MAvailableHrs = Val(MRd.Item("Qty") & "")
                End If
                ' The larger of the two maxima becomes the opening hours; for example, NextFixHrs
                ' 1200 and CurrFixHrs 1250 give 1250.
                MQuery = "Select max(CurrFixHrs) Qty from VehicleExpenses Where  isnull(de,'')<>'Y' and RDate<='" & Format(DtpTranDate.Value, "dd/MMM/yyyy") & "' and SubCode=" & Val(.Item(J1, 2) & "") & " and RecIss='I' and MeterialCode=" & Val(MSubCode) & " "
                MRd = SKDATA(MQuery, TranCon)
                If MRd.Read Then
                    If Val(MRd.Item("Qty") & "") > Val(MAvailableHrs) Then
                        MAvailableHrs = Val(MRd.Item("Qty") & "")
                    End If
                End If
                .Item(J1, 3) = Val(MAvailableHrs)
            Next
        End With
        ' Stock columns are 0 row number (hidden), 1 name, 2 code (hidden), 3 quantity, and 4 a
        ' Boolean column shown as a centred check box.
        With MsfStock
            .Clear()
            .Rows.Count = 1
            .Cols.Count = 5
            .Row = .Rows.Count - 1
            .Item(.Row, 0) = "SNo"
            .Cols.Item(0).Visible = False
            .Item(.Row, 1) = "Name"
            .Cols.Item(1).Width = 200
            .Item(.Row, 2) = "Code"
            .Cols.Item(2).Visible = False
            .Item(.Row, 3) = "Qty"
            .Cols.Item(3).Width = 100
            .Cols.Item(4).Width = 25

            Dim CC As C1.Win.C1FlexGrid.Column
            CC = .Cols.Item(4)
            CC.DataType = GetType(Boolean)

            CC.ImageAlign = C1.Win.C1FlexGrid.ImageAlignEnum.CenterCenter

            Dim SKCode As String
            SKCode = ""
            ' The parameter text is pasted directly into SQL IN lists, so it must be a
            ' comma-separated list of codes. If it is blank, the method exits here, leaving ViewTF
            ' False and the average rate unloaded.
            SKCode = Trim(SKPARAMCONTROL("KATTISUBPROCODE", "ParamText"))
            If Trim(SKCode) = "" Then
                MsgBox("Invalid Boulder Code Kinely Update KATTISUBPROCODE in ParamControl ")
                Exit Sub
            Else

                Dim MRd As SqlDataReader
                ' The parameter-listed items come first, with quantity taken from TxtStockQty;
                ' that box was just cleared, so the quantity is 0 until TxtStockQty_Leave
                ' overwrites row 1.
                MRd = SKDATA("Select SubProName Name,SubCode Code from Subproduct S where isnull(Active,'')<>'N'  and isnull(SubCode,0) in(" & Trim(SKCode) & ")  order by SOrder,SubProName", MainCon)
                While MRd.Read
                    .Rows.Count = .Rows.Count + 1
                    .Row = .Rows.Count - 1
                    .Item(.Row, 0) = .Row
                    .Item(.Row, 1) = Trim(MRd.Item("Name") & "")
                    .Item(.Row, 2) = Val(MRd.Item("Code") & "")
                    .Item(.Row, 3) = Val(TxtStockQty.Text)
                End While

                ' Other active sales items follow, excluding the parameter codes so none appears
                ' twice, and their quantity is left blank.
                MRd = SKDATA("Select SubProName Name,SubCode Code from Subproduct S where isnull(Active,'')<>'N'  and isnull(Sales,'')='Y'  and isnull(SubCode,0) not in(" & Trim(SKCode) & ") order by SOrder,SubProName", MainCon)
                While MRd.Read
                    .Rows.Count = .Rows.Count + 1
                    .Row = .Rows.Count - 1
                    .Item(.Row, 0) = .Row
                    .Item(.Row, 1) = Trim(MRd.Item("Name") & "")
                    .Item(.Row, 2) = Val(MRd.Item("Code") & "")
                End While
            End If
        End With
        Dim MRDL1 As SqlDataReader
        ' DefaultWeight of sub product 25 becomes the divisor for production per hour. Val reads
        ' the leading number of the label text, so Val("40 TON") is 40 and the suffix does not
        ' disturb later division.
        MRDL1 = SKDATA("select top 1 DefaultWeight Qty from SubProduct where Subcode=25", MainCon)
        If MRDL1.Read Then
            TxtMachineAvgProduction.Text = Val(MRDL1.Item("Qty") & "")
            LblDGAvgHrs.Text = Val(MRDL1.Item("Qty") & "") & " TON"
        End If
        ViewTF = True
        ' With a single project, it is auto-selected, this node's cash counters are loaded, and
        ' the CboCashCounter_KeyDown handler is called directly with E1; otherwise focus moves to
        ' the project box and F4 opens its drop-down list.
        If cboProject.Items.Count = 1 Then
            cboProject.Text = cboProject.Items.Item(0)
            ' Single quotes in Node_Id are doubled before the value is placed in the SQL literal.
            CboCashCounter = FillComboBox(CboCashCounter, "select CashCounter Name,CashcounterCode Code from CashCounter where isnull(Active,'')<>'N' and isnull(Node_id,'')='" & Replace(Trim(Node_Id), "'", "''") & "'", MainCon, "")
            If CboCashCounter.Items.Count > 0 Then
                CboCashCounter.Text = CboCashCounter.Items.Item(0)
            End If
            CboCashCounter_KeyDown(CboCashCounter, E1)
        Else
            cboProject.Focus()
            SendKeys.Send("{F4}")
        End If

    End Sub
    Private Sub TxtMachineQty_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtMachineQty.Enter
        BackColorSk(sender, 1)
    End Sub
    Private Sub TxtMachineQty_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtMachineQty.KeyDown
        If e.KeyCode = Keys.Enter Then
            TxtStockQty.Focus()
        End If
    End Sub
    Private Sub TxtMachineQty_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtMachineQty.Leave
        ' Usage is read from the generator row (code 25) of the equipment grid.
        TxtDGHourUsage.Text = DGUsageValue()
        LblDGHourUsage.Text = TxtDGHourUsage.Text
        TxtResult.Text = ""
        TxtIdealHrs.Text = ""
        ' Production is machine quantity plus stock-to-machine quantity. For example, 90 + 30 =
        ' 120 with an average of 40 gives a result of 3.00, and with usage 5 the ideal hours are 5
        ' − 3.00 = 2.00.
        lblMachineProduction.Text = Val(TxtMachineQty.Text) + Val(TxtStockToMachine.Text)
        ' The check on a non-zero average prevents division by zero when sub product 25 had no
        ' weight or the add exited early.
        If Val(Val(TxtMachineQty.Text) + Val(TxtStockToMachine.Text)) > 0 And Val(LblDGAvgHrs.Text) <> 0 Then
            TxtResult.Text = Format((Val(TxtMachineQty.Text) + Val(TxtStockToMachine.Text)) / Val(LblDGAvgHrs.Text), "0.00")
            TxtIdealHrs.Text = Format(Val(TxtDGHourUsage.Text) - Val(TxtResult.Text), "0.00")
        End If
        BackColorSk(sender, 0)
    End Sub
    ''' <summary>
    ''' Returns the Usage cell of the first equipment row whose code is 25, or 0 when no such row
    ''' exists or its usage is blank.
    ''' </summary>
    Private Function DGUsageValue() As Double
        Dim J1 As Integer
        For J1 = 1 To MsfEquipment.Rows.Count - 1
            If Val(MsfEquipment.Item(J1, 2) & "") = 25 Then Return Val(MsfEquipment.Item(J1, 5) & "")
        Next
        Return 0
    End Function
    Private Sub TxtStockQty_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtStockQty.Enter
        BackColorSk(sender, 1)
    End Sub
    Private Sub TxtStockQty_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtStockQty.KeyDown
        If e.KeyCode = Keys.Enter Then
            ' The total is recomputed only when Enter is pressed here, not when focus leaves the
            ' box.
            TxtTotalQty.Text = Val(TxtMachineQty.Text) + Val(TxtStockQty.Text)
            ' Focus lands on the Close column of the first data row, ready for closing hours.
            MsfEquipment.Row = 1
            MsfEquipment.Col = 4
            MsfEquipment.Focus()
        End If
    End Sub
    Private Sub TxtStockQty_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtStockQty.Leave
        ' Only stock row 1 receives the quantity, which is the first parameter-listed item when
        ' there is one.
        MsfStock.Item(1, 3) = Val(TxtStockQty.Text)
        BackColorSk(sender, 0)
    End Sub
    ''' <summary>
    ''' Each cell move recomputes every row. Usage is close minus open, only when close is above 0
    ''' (for example, 1258 − 1250 = 8); otherwise usage is blank.
    ''' </summary>
    Private Sub MsfEquipment_RowColChange(ByVal sender As Object, ByVal e As System.EventArgs) Handles MsfEquipment.RowColChange
        If ViewTF = False Then Exit Sub
        Dim J1 As Integer
        With MsfEquipment
            For J1 = 1 To .Rows.Count - 1
                .Item(J1, 5) = ""
                If Val(.Item(J1, 4) & "") > 0 Then
                    .Item(J1, 5) = Val(.Item(J1, 4) & "") - Val(.Item(J1, 3) & "")
                End If
                ' Usage above 12 or below 0 produces a message for that row on every cell move, so
                ' an unresolved row keeps warning.
                If Val(.Item(J1, 5) & "") > 12 Then
                    MsgBox("This Equiptment " & Trim(.Item(J1, 1) & "") & " Hrs Increase 12Hrs")
                ElseIf Val(.Item(J1, 5) & "") < 0 Then
                    MsgBox("This Equiptment " & Trim(.Item(J1, 1) & "") & " Hrs Mismatch")
                ElseIf Val(.Item(J1, 2) & "") = 25 Then
                    TxtDGHourUsage.Text = Val(.Item(J1, 5) & "")
                    LblDGHourUsage.Text = Val(.Item(J1, 5) & "")

                    TxtResult.Text = ""
                    TxtIdealHrs.Text = ""

                    ' These lines repeat the calculation in TxtMachineQty_Leave, so both places
                    ' must change together.
                    lblMachineProduction.Text = Val(TxtMachineQty.Text) + Val(TxtStockToMachine.Text)
                    If Val(Val(TxtMachineQty.Text) + Val(TxtStockToMachine.Text)) > 0 And Val(LblDGAvgHrs.Text) <> 0 Then
                        TxtResult.Text = Format((Val(TxtMachineQty.Text) + Val(TxtStockToMachine.Text)) / Val(LblDGAvgHrs.Text), "0.00")
                        TxtIdealHrs.Text = Format(Val(TxtDGHourUsage.Text) - Val(TxtResult.Text), "0.00")
                    End If
                End If

            Next
        End With
    End Sub

    ''' <summary>
    ''' The form is minimized rather than closed, so its grids and fields keep their values for the
    ''' next visit.
    ''' </summary>
    Private Sub CmdExit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdExit.Click
        MainForm.Picture1.Visible = True
        Me.WindowState = FormWindowState.Minimized
        MainForm.ViewSet()
    End Sub

    Private Sub CboShift_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboShift.Enter
        BackColorSk(sender, 1)
    End Sub
    Private Sub CboShift_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CboShift.KeyDown
        If e.KeyCode = Keys.Enter Then
            ' A blank shift blocks the move to machine quantity.
            If Trim(CboShift.Text) = "" Then
                MsgBox("Invalid Shift")
                Exit Sub
            End If
            TxtMachineQty.Focus()
        End If
    End Sub
    Private Sub CboShift_Layout(ByVal sender As Object, ByVal e As System.Windows.Forms.LayoutEventArgs) Handles CboShift.Layout
        ' The highlight colour is reset whenever the shift box lays itself out.
        BackColorSk(sender, 0)
    End Sub

    Private Sub CmdAdd_MouseHover(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmdAdd.MouseHover
        ' Each button's hover handler sets highlight 1 and its leave handler restores 0.
        BackColorButton(sender, 1)
    End Sub
    Private Sub CmdAdd_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmdAdd.MouseLeave
        BackColorButton(sender, 0)
    End Sub
    Private Sub CmdDelete_MouseHover(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmdDelete.MouseHover
        BackColorButton(sender, 1)
    End Sub
    Private Sub CmdDelete_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmdDelete.MouseLeave
        BackColorButton(sender, 0)
    End Sub
    Private Sub CmdEdit_MouseHover(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmdEdit.MouseHover
        BackColorButton(sender, 1)
    End Sub
    Private Sub CmdEdit_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmdEdit.MouseLeave
        BackColorButton(sender, 0)
    End Sub
    Private Sub CmdExit_MouseHover(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmdExit.MouseHover
        BackColorButton(sender, 1)
    End Sub
    Private Sub CmdExit_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmdExit.MouseLeave
        BackColorButton(sender, 0)
    End Sub
    Private Sub cmdMain_MouseHover(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdMain.MouseHover
        BackColorButton(sender, 1)
    End Sub
    Private Sub cmdMain_MouseLeave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdMain.MouseLeave
        BackColorButton(sender, 0)
    End Sub
    Private Sub CmdSave_MouseHover(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmdSave.MouseHover
        BackColorButton(sender, 1)
    End Sub
    Private Sub CmdSave_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmdSave.MouseLeave
        BackColorButton(sender, 0)
    End Sub
    Private Sub CmdView_MouseHover(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmdView.MouseHover
        BackColorButton(sender, 1)
    End Sub
    Private Sub CmdView_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmdView.MouseLeave
        BackColorButton(sender, 0)
    End Sub
End Class
