' Builds a vehicle payment report in a C1FlexGrid, with one row per active department-2 sub
' product and a highlighted total row at the end. Each row's amount is the sum of oil amount less
' waiting amount from the travels bills dated in the chosen range. The input combos form a
' keyboard chain: Enter in the sub-name combo loads matching divisions, Enter in the division
' combo loads matching sub products, and focus then passes through the party combo and both date
' pickers until Enter in the to-date picker runs the report. Where a freshly loaded list has
' exactly one entry, that entry is taken and the next handler is called directly instead of
' opening the drop-down. Before the report query runs, the cash counter and branch for this node
' are resolved through their own KeyDown handlers, and from the grid Ctrl+P prints while F4
' exports to Excel; Option Strict is off because BackColorSk and the Excel object are bound late.
Option Strict Off
Option Explicit On
Imports System.Data.SqlClient
Imports System.IO
Public Class FrmVehiclePaymentReport
    Dim ViewDate As Boolean
    Private Sub FrmVehiclePaymentReport_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Activated


    End Sub

    ''' <summary>
    ''' Restores the main form's picture and clears the VFrmVehiclePaymentReport flag before
    ''' MainForm.ViewSet runs, so ViewSet sees the cleared value.
    ''' </summary>
    Private Sub FrmVehiclePaymentReport_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        MainForm.Picture1.Visible = True
        VFrmVehiclePaymentReport = False
        MainForm.ViewSet()
    End Sub

    ''' <summary>
    ''' Only the first combo of the chain is filled at load; the division and sub product lists stay
    ''' empty until Enter or F1 is pressed in the combo before them. The list holds distinct
    ''' SubShName values of active department-2 sub products, with "ALL" passed as the extra
    ''' argument.
    ''' </summary>
    Private Sub FrmVehiclePaymentReport_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        CboSubName = FillComboBoxNormal(CboSubName, "Select Distinct SubShName Name from SubProduct where isnull(Active,'')<>'N' and PDepartmentCode=2 Order by Name", MainCon, "ALL")
    End Sub

    ''' <summary>
    ''' Resolves the cash counter first and then rebuilds the grid from scratch; nothing here exits
    ''' early, so the report is built whatever the cash counter step shows.
    ''' </summary>
    Private Sub CmdView_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdView.Click
        ' A single loaded cash counter is taken as the selection without asking.
        If CboCashCounter.Items.Count = 1 Then
            CboCashCounter.Text = CboCashCounter.Items(0)
        End If
        ' With no selection, the counters for this Node_Id are loaded; exactly one is selected and
        ' passed on, while several leave focus on the combo for the user to pick.
        If Trim(CboCashCounter.Text) = "" Then
            CboCashCounter = FillComboBox(CboCashCounter, "select CashCounter Name,CashcounterCode Code from CashCounter where isnull(Active,'')<>'N' and node_id='" & Trim(Node_Id) & "'", MainCon, "")
            If CboCashCounter.Items.Count = 1 Then
                CboCashCounter.Text = CboCashCounter.Items(0)
                ' E1 is passed through as the key event, so the branch check in
                ' CboCashCounter_KeyDown runs only when its KeyCode is Enter or Tab.
                CboCashCounter_KeyDown(CboCashCounter, E1)
            Else
                MsgBox("More than Cash Counters Exist")
                CboCashCounter.Focus()
            End If
        Else
            CboCashCounter_KeyDown(CboCashCounter, E1)
        End If
        With MsfReport
            ViewDate = False
            Dim Sty, StyH As C1.Win.C1FlexGrid.CellStyle
            Dim stySno As C1.Win.C1FlexGrid.CellStyle
            Dim styChlpOpen, styOpen, styChlpClose, styClose As C1.Win.C1FlexGrid.CellStyle
            Dim styCMonthAHD, styHalfPandL As C1.Win.C1FlexGrid.CellStyle
            Dim styN, styP, styI As C1.Win.C1FlexGrid.CellStyle
            Sty = Nothing
            StyH = Nothing
            ' Styles are created by name on the grid; of these, Sty (cyan) is the one applied
            ' below, to the total row.
            StyH = .Styles.Add("Yellow")
            StyH.BackColor = Color.Yellow
            Sty = .Styles.Add("Cyan")
            Sty.BackColor = Color.Cyan
            stySno = .Styles.Add("White")
            stySno.BackColor = Color.White
            styOpen = .Styles.Add("Blue")
            styOpen.BackColor = Color.MediumPurple
            styClose = .Styles.Add("Green")
            styClose.BackColor = Color.LightGreen
            styN = Nothing
            styN = .Styles.Add("Rose")
            styN.BackColor = Color.DeepPink
            styP = .Styles.Add("Gray")
            styP.BackColor = Color.LightGray
            styI = .Styles.Add("Orange")
            styI.BackColor = Color.Orange
            Dim styM As C1.Win.C1FlexGrid.CellStyle
            styM = .Styles.Add("Red")
            styM.BackColor = Color.LightPink

            Dim Cn As New SqlConnection
            Dim SNo As Integer
            Dim SelectQry As String = ""
            ' A connection on TranStr is opened here and closed at the end, while the report query
            ' itself goes through SKDATA on MainCon.
            Cn.ConnectionString = TranStr
            Cn.Open()
            .Visible = True

            ' One row per active sub product of PDepartmentCode 2. Amount is a correlated subquery
            ' over TravelsBill in the TRANDB database, summing OilAmt minus WaitingAmt for bills
            ' not flagged deleted whose Rdate falls in the picked range and whose SubCode matches;
            ' with no such bills it is NULL, which the loop turns into 0. Dates are written as
            ' dd/MMM/yyyy text and BETWEEN includes both ends.
            SelectQry = "select 0 Sno,(select sum(isnull(OilAmt,0)-isnull(WaitingAmt,0)) from " & TRANDB & ".Dbo.TravelsBill where isnull(de,'')<>'Y' and Rdate between '" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' and SubCode=D.SubCode) Amount,SubCode,SubShName TipperNo,(select top 1 Division from " & MAINDB & ".Dbo.Division where DivisionCode=D.DivisionCode) TipperName,SubProName VehName from SubProduct D where isnull(Active,'')<>'N'  and PDepartmentCode=2 "
            ' Only the sub product combo narrows the rows; an empty value keeps every active
            ' department-2 sub product.
            If Trim(CboSubProduct.Text) <> "" Then
                SelectQry = SelectQry & " and SubProName='" & Replace(Trim(CboSubProduct.Text), "'", "''") & "' "
            End If
            ' Sno is the constant 0, so the order is by SubShName cast to int, giving numeric
            ' order (2 before 10), then by SubProName; the cast needs every matched SubShName to
            ' be a whole number.
            SelectQry = SelectQry & " order by Sno,cast(SubShName as int),SubProName "
            Dim RdReportDsr As SqlDataReader
            RdReportDsr = SKDATA(SelectQry, MainCon)
            ' Clearing and shrinking to one row discards the previous report; row 0 becomes the
            ' header and column 5 carries the hidden SubCode.
            .Clear()
            .Rows.Count = 1
            .Cols.Count = 6
            .Row = .Rows.Count - 1
            .Item(.Row, 0) = "Sno"
            .Cols(0).Width = 50
            .Item(.Row, 1) = "TipperNo"
            .Cols(1).Width = 100
            .Item(.Row, 2) = "TipperName"
            .Cols(2).Width = 400
            .Item(.Row, 3) = "VehicleName"
            .Cols(3).Width = 250
            .Item(.Row, 4) = "Amount"
            .Cols(4).Width = 200
            .Item(.Row, 5) = "SubCode"
            .Cols(5).Visible = False
            SNo = 0
            Dim TotalRow As Integer = 0
            Dim TotalColumn As Integer = 0

            Dim DriverId As Integer = 0
            Dim CatNam As String = "xxxxxxxxxxx"
            Dim DriverRowId As String = ""


            Dim StartArmCashBal As Double = 0
            Dim RowArmCashBal As Double = 0
            Dim EndingArmCashBal As Double = 0
            Dim StartMobileCashBal As Double = 0
            Dim RowMobileCashBal As Double = 0
            Dim EndingMobileCashBal As Double = 0
            Dim StartCashCustBal As Double = 0
            Dim RowCashCustBal As Double = 0
            Dim EndingCashCustBal As Double = 0
            Dim StartOutStandingBal As Double = 0
            Dim RowOutStandingBal As Double = 0
            Dim EndingOutStandingBal As Double = 0

            ' Each record appends a row; Sno is the row index, which counts from 1 because row 0
            ' is the header.
            While RdReportDsr.Read
                .Rows.Count = .Rows.Count + 1
                .Row = .Rows.Count - 1
                .Item(.Row, 0) = .Row
                .Item(.Row, 1) = Trim(RdReportDsr("TipperNo") & "")
                .Item(.Row, 2) = Trim(RdReportDsr("TipperName") & "")
                .Item(.Row, 3) = Trim(RdReportDsr("VehName") & "")
                ' Appending "" turns a NULL amount into an empty string, which Val reads as 0;
                ' Format with 0.00 then rounds to cents, so 1234.567 is stored as 1234.57.
                .Item(.Row, 4) = Val(Format(Val(RdReportDsr("Amount") & ""), "0.00"))
                .Item(.Row, 5) = Val(RdReportDsr("SubCode") & "")
                ' Running total, rounded to two decimals at each step so it matches the sum of the
                ' displayed amounts: 100.25 then 50.50 gives 150.75.
                StartOutStandingBal = Val(Format(Val(Format(Val(StartOutStandingBal), "0.00")) + Val(Format(Val(.Item(.Row, 4) & ""), "0.00")), "0.00"))
            End While


            ' The total row is appended after the last vehicle row, for example row 3 after two
            ' vehicles; TotalColumn holds this row index and is what the loop below paints cyan
            ' across every column.
            .Rows.Count = .Rows.Count + 1
            .Row = .Rows.Count - 1
            TotalRow = .Row
            SNo = SNo + 1
            .Item(.Row, 2) = "TOTAL"
            .Item(.Row, 4) = Val(StartOutStandingBal)
            TotalColumn = .Row
            For CC = 0 To .Cols.Count - 1
                .SetCellStyle(TotalColumn, CC, Sty)
            Next CC
            .Visible = True
            Cn.Close()
        End With
    End Sub
    ''' <summary>
    ''' Enter moves on to the from-date picker; F1 loads customers of category DRIVER that are not
    ''' flagged deleted.
    ''' </summary>
    Private Sub CmbParty_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CmbParty.KeyDown
        If e.KeyCode = Keys.Enter Then
            DtpFrDate.Focus()
        ElseIf e.KeyCode = Keys.F1 Then
            CmbParty = FillComboBox1(CmbParty, "select CusName Name,CusCode Code from Customer where isnull(de,'')<>'Y'  and Category in('DRIVER')  Order by Name", MainCon, "ALL", 1)
        End If
    End Sub

    Private Sub CmbParty_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmbParty.SelectedIndexChanged
    End Sub

    Private Sub Label1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Label1.Click

    End Sub

    Private Sub CboSubName_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboSubName.Enter
        BackColorSk(sender, 1)
    End Sub

    ''' <summary>
    ''' Enter loads the divisions that hold sub products for the chosen sub name, or all such
    ''' divisions when the text is empty or ALL; F1 only reloads the sub-name list.
    ''' </summary>
    Private Sub CboSubName_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CboSubName.KeyDown
        If e.KeyCode = Keys.Enter Then
            If Trim(CboSubName.Text) <> "" And UCase(Trim(CboSubName.Text)) <> "ALL" Then
                CboDivision = FillComboBoxNormal(CboDivision, "Select Distinct Division Name from Division where DivisionCode in(Select DivisionCode from SubProduct where isnull(Active,'')<>'N' and PDepartmentCode=2 and isnull(SubShName,'')='" & Replace(Trim(CboSubName.Text), "'", "''") & "')  Order by Name", MainCon, "")
                ' One matching division is selected and its Enter handling runs at once with the
                ' same key event, skipping the drop-down; Exit Sub keeps the focus and F4 below
                ' from pulling focus back.
                If CboDivision.Items.Count = 1 Then
                    CboDivision.Text = CboDivision.Items(0)
                    CboDivision_KeyDown(CboDivision, e)
                    Exit Sub
                End If
            Else
                CboDivision = FillComboBoxNormal(CboDivision, "Select Distinct Division Name from Division where DivisionCode in(Select DivisionCode from SubProduct where isnull(Active,'')<>'N' and PDepartmentCode=2) Order by Name", MainCon, "ALL")
            End If
            CboDivision.Focus()
            ' F4 opens the drop-down of the combo that now has focus.
            System.Windows.Forms.SendKeys.Send("{F4}")
        ElseIf e.KeyCode = Keys.F1 Then
            CboSubName = FillComboBoxNormal(CboSubName, "Select Distinct SubShName Name from SubProduct where isnull(Active,'')<>'N' and PDepartmentCode=2 Order by Name", MainCon, "ALL")
        End If
    End Sub

    Private Sub CboSubName_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboSubName.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub CboSubName_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CboSubName.SelectedIndexChanged

    End Sub
    ''' <summary>
    ''' Sets BackColor by late binding, so any control with that property can be passed; 1 gives
    ''' yellow on Enter, 2 transparent, and any other value, such as the 0 passed on Leave, white.
    ''' </summary>
    Sub BackColorSk(ByVal Str As Object, ByVal Pattern As Integer)
        If Pattern = 1 Then
            Str.backcolor = Color.Yellow
        ElseIf Pattern = 2 Then
            Str.backcolor = Color.Transparent
        Else
            Str.backcolor = Color.White
        End If
    End Sub
    Private Sub CboDivision_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboDivision.Enter
        BackColorSk(sender, 1)
    End Sub

    ''' <summary>
    ''' Enter fills the sub product list from whichever of the division and sub-name filters hold a
    ''' real value (not empty, not ALL), giving four query shapes; division text is mapped to its
    ''' code through the first Division row with that name.
    ''' </summary>
    Private Sub CboDivision_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CboDivision.KeyDown
        If e.KeyCode = Keys.Enter Then
            If Trim(CboDivision.Text) <> "" And UCase(Trim(CboDivision.Text)) <> "ALL" Then
                If Trim(CboSubName.Text) <> "" And UCase(Trim(CboSubName.Text)) <> "ALL" Then
                    CboSubProduct = FillComboBoxNormal(CboSubProduct, "Select Distinct SubProName Name from SubProduct where isnull(Active,'')<>'N' and PDepartmentCode=2 and isnull(SubShName,'')='" & Replace(Trim(CboSubName.Text), "'", "''") & "' and DivisionCode in(select top 1 DivisionCode from Division where Division='" & Replace(Trim(CboDivision.Text), "'", "''") & "') Order by Name", MainCon, "")
                    ' As with divisions, a single sub product is taken and the chain continues
                    ' straight to the party combo.
                    If CboSubProduct.Items.Count = 1 Then
                        CboSubProduct.Text = CboSubProduct.Items(0)
                        CboSubProduct_KeyDown(CboSubProduct, e)
                        Exit Sub
                    End If
                Else
                    CboSubProduct = FillComboBoxNormal(CboSubProduct, "Select Distinct SubProName Name from SubProduct where isnull(Active,'')<>'N' and PDepartmentCode=2 and DivisionCode in(select top 1 DivisionCode from Division where Division='" & Replace(Trim(CboDivision.Text), "'", "''") & "') Order by Name", MainCon, "")
                End If
            Else
                If Trim(CboSubName.Text) <> "" And UCase(Trim(CboSubName.Text)) <> "ALL" Then
                    CboSubProduct = FillComboBoxNormal(CboSubProduct, "Select Distinct SubProName Name from SubProduct where isnull(Active,'')<>'N' and PDepartmentCode=2 and isnull(SubShName,'')='" & Replace(Trim(CboSubName.Text), "'", "''") & "' Order by Name", MainCon, "")
                Else
                    CboSubProduct = FillComboBoxNormal(CboSubProduct, "Select Distinct SubProName Name from SubProduct where isnull(Active,'')<>'N' and PDepartmentCode=2  Order by Name", MainCon, "")
                End If
            End If
            CboSubProduct.Focus()
            System.Windows.Forms.SendKeys.Send("{F4}")
        ElseIf e.KeyCode = Keys.F1 Then
            ' F1 only reloads the division list, filtered by the sub name when one is chosen, with
            ' ALL passed as the extra argument in both cases.
            If Trim(CboSubName.Text) <> "" And UCase(Trim(CboSubName.Text)) <> "ALL" Then
                CboDivision = FillComboBoxNormal(CboDivision, "Select Distinct Division Name from Division Name where DivisionCode in(Select DivisionCode from SubProduct where isnull(Active,'')<>'N' and PDepartmentCode=2 and isnull(SubShName,'')='" & Replace(Trim(CboSubName.Text), "'", "''") & "')  Order by Name", MainCon, "ALL")
            Else
                CboDivision = FillComboBoxNormal(CboDivision, "Select Distinct Division Name from Division Name where DivisionCode in(Select DivisionCode from SubProduct where isnull(Active,'')<>'N' and PDepartmentCode=2) Order by Name", MainCon, "ALL")
            End If
        End If
    End Sub

    Private Sub CboDivision_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboDivision.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub CboDivision_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CboDivision.SelectedIndexChanged

    End Sub

    Private Sub CboSubProduct_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboSubProduct.Enter
        BackColorSk(sender, 1)
    End Sub

    ''' <summary>
    ''' Enter ends the product part of the chain by moving to the party combo; F1 rebuilds this
    ''' combo's own list with the same four filter cases as Enter on the division combo.
    ''' </summary>
    Private Sub CboSubProduct_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CboSubProduct.KeyDown
        If e.KeyCode = Keys.Enter Then
            CmbParty.Focus()
        ElseIf e.KeyCode = Keys.F1 Then
            If Trim(CboDivision.Text) <> "" And UCase(Trim(CboDivision.Text)) <> "ALL" Then
                If Trim(CboSubName.Text) <> "" And UCase(Trim(CboSubName.Text)) <> "ALL" Then
                    CboSubProduct = FillComboBoxNormal(CboSubProduct, "Select Distinct SubProName Name from SubProduct where isnull(Active,'')<>'N' and PDepartmentCode=2 and isnull(SubShName,'')='" & Replace(Trim(CboSubName.Text), "'", "''") & "' and DivisionCode in(select top 1 DivisionCode from Division where Division='" & Replace(Trim(CboDivision.Text), "'", "''") & "') Order by Name", MainCon, "")
                Else
                    CboSubProduct = FillComboBoxNormal(CboSubProduct, "Select Distinct SubProName Name from SubProduct where isnull(Active,'')<>'N' and PDepartmentCode=2 and DivisionCode in(select top 1 DivisionCode from Division where Division='" & Replace(Trim(CboDivision.Text), "'", "''") & "') Order by Name", MainCon, "")
                End If
            Else
                If Trim(CboSubName.Text) <> "" And UCase(Trim(CboSubName.Text)) <> "ALL" Then
                    CboSubProduct = FillComboBoxNormal(CboSubProduct, "Select Distinct SubProName Name from SubProduct where isnull(Active,'')<>'N' and PDepartmentCode=2 and isnull(SubShName,'')='" & Replace(Trim(CboSubName.Text), "'", "''") & "' Order by Name", MainCon, "")
                Else
                    CboSubProduct = FillComboBoxNormal(CboSubProduct, "Select Distinct SubProName Name from SubProduct where isnull(Active,'')<>'N' and PDepartmentCode=2  Order by Name", MainCon, "")
                End If
            End If
        End If
    End Sub

    Private Sub CboSubProduct_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboSubProduct.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub CboSubProduct_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CboSubProduct.SelectedIndexChanged

    End Sub

    Private Sub DtpFrDate_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles DtpFrDate.KeyDown
        If e.KeyCode = Keys.Enter Then
            DtpToDate.Focus()
        End If
    End Sub

    ''' <summary>
    ''' Enter on the to-date picker runs the report directly, so the whole form can be filled from
    ''' the keyboard.
    ''' </summary>
    Private Sub DtpToDate_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles DtpToDate.KeyDown
        If e.KeyCode = Keys.Enter Then
            CmdView.Focus()
            CmdView_Click(CmdView, SKClick)
        End If
    End Sub

    ''' <summary>
    ''' Minimises rather than closes, so FormClosed does not run and VFrmVehiclePaymentReport keeps
    ''' its value; only the main form's picture and view are restored.
    ''' </summary>
    Private Sub CmdExit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdExit.Click
        MainForm.Picture1.Visible = True
        Me.WindowState = FormWindowState.Minimized
        MainForm.ViewSet()
    End Sub
    Private Sub MsfReport_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MsfReport.KeyDown
        ' Ctrl+P prints the grid scaled to page width, showing the page setup, preview and print
        ' dialogs, with a title built from the sub product and the date range.
        If e.KeyCode = Keys.P AndAlso e.Modifiers = Keys.Control Then
            Dim PrintName As String = Trim(CboSubProduct.Text)
            MsfReport.PrintGrid("VEHICLEPAYMENTREPORT", C1.Win.C1FlexGrid.PrintGridFlags.FitToPageWidth Or _
                C1.Win.C1FlexGrid.PrintGridFlags.ShowPageSetupDialog Or C1.Win.C1FlexGrid.PrintGridFlags.ShowPreviewDialog Or _
                C1.Win.C1FlexGrid.PrintGridFlags.ShowPrintDialog, "VEHICLE PAYMENT REPORT " & PrintName & " FROM " & Format(DtpFrDate.Value, "dd/MMM/yyyy") & " TO " & Format(DtpToDate.Value, "dd/MMM/yyyy"), Chr(9) & Chr(9) & "Page {0} of {1}")
        ElseIf e.KeyCode = Keys.F4 Then
            ' F4 saves the grid to a chosen .xls file, with the header row included through
            ' IncludeFixedCells, and then opens it in Excel; a cancelled dialog leaves sFile empty
            ' and stops with a message.
            Dim oDlg As New SaveFileDialog
            Dim sFile As String = ""
            oDlg.Filter = "(*.xls)|*.xls"
            If oDlg.ShowDialog = Windows.Forms.DialogResult.OK Then
                sFile = oDlg.FileName
            End If
            oDlg.Dispose()
            If Trim(sFile) = "" Then MsgBox("InValid File") : Exit Sub
            MsfReport.SaveExcel(sFile, "VEHICLEPAYMENTREPORT", C1.Win.C1FlexGrid.FileFlags.IncludeFixedCells)
            Dim xlApp As Object
            ' The file is written before NewExcel is tried, so it stays on disk even when Excel
            ' cannot be started and Nothing comes back.
            xlApp = NewExcel()
            If xlApp Is Nothing Then
                MsgBox("It appears that Excel is not installed on this machine. This operation requires MS Excel to be installed on this machine.", vbCritical)
                Exit Sub
            Else
                ' The workbook is opened before Excel is made visible, so the window appears with
                ' the file already loaded.
                xlApp.Workbooks.Open(sFile)
                xlApp.Visible = True
            End If
        End If
    End Sub
    Private Sub CboCashCounter_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboCashCounter.Enter
        BackColorSk(sender, 1)
    End Sub
    ''' <summary>
    ''' Focusing the combo sends F4, so its list drops down as soon as it is entered; the branch
    ''' combo does the same.
    ''' </summary>
    Private Sub CboCashCounter_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboCashCounter.GotFocus
        System.Windows.Forms.SendKeys.Send("{f4}")
    End Sub
    ''' <summary>
    ''' On Enter or Tab with a cash counter chosen, the branch is resolved, and an empty branch
    ''' combo is first loaded with the branch of this node's active cash counter. Several branches
    ''' leave focus on an empty combo or pass a filled one on, one branch is selected and checked,
    ''' and none shows a message.
    ''' </summary>
    Private Sub CboCashCounter_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CboCashCounter.KeyDown
        If e.KeyCode = Keys.Enter Or e.KeyCode = Keys.Tab Then
            If Trim(CboCashCounter.Text) <> "" Then
                If Trim(CboBranch.Text) = "" Then
                    CboBranch = FillComboBox(CboBranch, "select Branch Name,BranchCode Code from Branch where isnull(Active,'')<>'N' and branchcode=(select branchcode from cashcounter where node_id='" & Trim(Node_Id) & "' and isnull(active,'')<>'N')", MainCon, "")
                End If
                ' The count is checked even when the branch was already filled, so a list loaded
                ' earlier decides the path.
                If CboBranch.Items.Count > 1 Then
                    If CboBranch.Text = "" Then
                        CboBranch.Focus()
                    Else
                        CboBranch_KeyDown(CboBranch, e)
                    End If
                    Exit Sub
                ElseIf CboBranch.Items.Count = 1 Then
                    CboBranch.Text = CboBranch.Items(0)
                    CboBranch_KeyDown(CboBranch, e)
                    Exit Sub
                Else
                    ' The shared MsgMessage, MsgTitle and MsgShow values are set before FrmMsgBox
                    ' is shown modally.
                    MsgMessage = "Please Create Branch"
                    MsgTitle = "M.Arun"
                    MsgShow = "1"
                    FrmMsgBox.ShowDialog()
                    Exit Sub
                End If

            Else
                MsgMessage = "Please Fill CashCounter"
                MsgTitle = "M.Arun"
                MsgShow = "1"
                FrmMsgBox.ShowDialog()
                CboCashCounter.Focus()

            End If
        End If
    End Sub
    Private Sub CboBranch_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboBranch.Enter
        BackColorSk(sender, 1)
    End Sub
    Private Sub CboBranch_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboBranch.GotFocus
        System.Windows.Forms.SendKeys.Send("{f4}")
    End Sub
    ''' <summary>
    ''' Only checks that a branch is chosen: a filled branch needs nothing more, while an empty one
    ''' gets a message and focus returns to the combo.
    ''' </summary>
    Private Sub CboBranch_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CboBranch.KeyDown
        If e.KeyCode = Keys.Enter Or e.KeyCode = Keys.Tab Then
            If Trim(CboBranch.Text) <> "" Then
            Else
                MsgMessage = "Please Fill BranchName"
                MsgTitle = "M.Arun"
                MsgShow = "1"
                FrmMsgBox.ShowDialog()
                CboBranch.Focus()
            End If
        End If
    End Sub
End Class
