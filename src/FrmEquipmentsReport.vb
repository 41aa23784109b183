' Shows one equipment's entries of material code 24 from VehicleExpenses in a grid, and saves new
' entries. CmdView_Click builds the grid with usage hours, a running available balance in litres
' and available hours per row, then a total row. It hides rows dated before the from-date. Keys
' pressed on the grid print or export it, or update the selected record, using SubCode and Rno
' kept in hidden columns 9 and 10. Those keys only work after a view has filled the grid. Saving
' and each edit finish by calling CmdView_Click again, so the grid always reflects the database
' after a change.
Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
Imports System.Data.SqlClient
Public Class FrmEquipmentsReport
    Inherits System.Windows.Forms.Form
    Dim ViewDate As Boolean
    Private Sub FrmEquipmentsReport_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Activated
    End Sub

    ''' <summary>
    ''' Shows the main form's picture again and clears VFrmEquipmentsReport. If ReturnSet asks for
    ''' diesel purchase distribution, that menu handler runs, and ReturnSet is then cleared so the
    ''' redirect happens only once.
    ''' </summary>
    Private Sub FrmEquipmentsReport_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles MyBase.FormClosed
        MainForm.Picture1.Visible = True
        VFrmEquipmentsReport = False
        MainForm.ViewSet()
        If ReturnSet = "DIESELPURCHASEDISTRIBUTION" Then
            MainForm.MnuDieselPurchase_Click(MainForm.MnuDieselPurchase, SKClick)
            ReturnSet = ""
        End If
    End Sub

    ''' <summary>
    ''' The string round trip on Now keeps only the date part in DtpDate. Inactive sub products are
    ''' left out, and a null Active counts as active because of the isnull. The four listed company
    ''' codes see department 3 only; every other company sees departments 2 and 3.
    ''' </summary>
    Private Sub FrmEquipmentsReport_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        DtpDate.Value = Now.ToString("dd/MMM/yyyy")
        If UCase(Trim(compcode)) = "SRR80" Or UCase(Trim(compcode)) = "SRR81" Or UCase(Trim(compcode)) = "SRR82" Or UCase(Trim(compcode)) = "SRRAP" Then
            CboSubProduct = FillComboBoxNormal(CboSubProduct, "Select Distinct SubProName Name from SubProduct where isnull(Active,'')<>'N' and PDepartmentCode=3 Order by Name", MainCon, "")
        Else
            CboSubProduct = FillComboBoxNormal(CboSubProduct, "Select Distinct SubProName Name from SubProduct where isnull(Active,'')<>'N' and PDepartmentCode in(2,3) Order by Name", MainCon, "")
        End If
    End Sub
    ''' <summary>
    ''' Str is late-bound (Option Strict Off), so any control with a backcolor property works.
    ''' Pattern 1 gives yellow on focus and 2 gives transparent. Any other value gives white, which
    ''' is what the Leave handlers use by passing 0.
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

    Private Sub CboSubProduct_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboSubProduct.Enter
        BackColorSk(sender, 1)
    End Sub

    ''' <summary>
    ''' Enter moves on to the from-date, continuing the chain sub product, from-date, to-date, view.
    ''' F1 reloads the list with the same company rule as Load.
    ''' </summary>
    Private Sub CboSubProduct_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CboSubProduct.KeyDown
        If e.KeyCode = Keys.Enter Then
            Me.DtpFrDate.Focus()
        ElseIf e.KeyCode = Keys.F1 Then
            If UCase(Trim(compcode)) = "SRR80" Or UCase(Trim(compcode)) = "SRR81" Or UCase(Trim(compcode)) = "SRR82" Or UCase(Trim(compcode)) = "SRRAP" Then
                CboSubProduct = FillComboBoxNormal(CboSubProduct, "Select Distinct SubProName Name from SubProduct where isnull(Active,'')<>'N' and PDepartmentCode=3 Order by Name", MainCon, "")
            Else
                CboSubProduct = FillComboBoxNormal(CboSubProduct, "Select Distinct SubProName Name from SubProduct where isnull(Active,'')<>'N' and PDepartmentCode in(2,3) Order by Name", MainCon, "")
            End If
            ' Sending F4 drops down the list of the focused combo box so the user can pick at
            ' once.
            SendKeys.Send("{F4}")
        End If
    End Sub

    Private Sub CboSubProduct_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboSubProduct.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub CboSubProduct_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CboSubProduct.SelectedIndexChanged

    End Sub

    Private Sub DtpFrDate_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles DtpFrDate.KeyDown
        If e.KeyCode = Keys.Enter Then
            Me.DtpToDate.Focus()
        End If
    End Sub
    ''' <summary>
    ''' Reads every non-deleted record up to the to-date for the chosen equipment name, in date
    ''' order, and fills the grid row by row. The from-date is not part of the query. Earlier rows
    ''' are loaded so the running Available column can carry forward, and they are only hidden at
    ''' the end.
    ''' </summary>
    Sub CmdView_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdView.Click
        Dim Vehicle As SqlDataReader
        Dim Connection As SqlConnection
        Dim BlueCellStyle As C1.Win.C1FlexGrid.CellStyle
        Dim PurpleCellStyle As C1.Win.C1FlexGrid.CellStyle
        Dim BonusCellStyle As C1.Win.C1FlexGrid.CellStyle
        Dim GreenCellStyle As C1.Win.C1FlexGrid.CellStyle
        Dim GrayCellStyle As C1.Win.C1FlexGrid.CellStyle
        Dim OrangeCellStyle As C1.Win.C1FlexGrid.CellStyle
        Dim RedCellStyle As C1.Win.C1FlexGrid.CellStyle

        Dim CurrFixHrs As Double
        Dim NextFixHrs As Double

        Dim strchk, OpReading As String
        Dim UsageHrs As Double
        Dim Pieces As Double

        Dim OpenBal As Double
        Dim CloseBal As Double
        Dim InputBal As Double
        Dim AvailBal As Double
        Dim AvailHrs As Double

        Dim TransCode As String
        Dim MeterialCode As Integer
        Dim Cnt, Idx As Integer
        Dim tran As Integer
        Dim Temprs As Double
        ' An empty equipment name stops here, before any style, connection or query work.
        If Trim(CboSubProduct.Text) = "" Then
            MsgBox("Invalid Equipment")
            Exit Sub
        End If
        ViewDate = False
        With MsfReport
            Dim EntryCellStyle As C1.Win.C1FlexGrid.CellStyle = Nothing
            EntryCellStyle = .Styles.Add("Yellow")
            EntryCellStyle.BackColor = Color.Yellow

            BonusCellStyle = Nothing
            BonusCellStyle = .Styles.Add("Cyan")
            BonusCellStyle.BackColor = Color.Cyan

            GrayCellStyle = Nothing
            GrayCellStyle = .Styles.Add("White")
            GrayCellStyle.BackColor = Color.White

            BlueCellStyle = Nothing
            BlueCellStyle = .Styles.Add("Blue")
            BlueCellStyle.BackColor = Color.MediumPurple

            GreenCellStyle = Nothing
            GreenCellStyle = .Styles.Add("Green")
            GreenCellStyle.BackColor = Color.LightGreen

            PurpleCellStyle = Nothing
            PurpleCellStyle = .Styles.Add("Rose")
            PurpleCellStyle.BackColor = Color.DeepPink

            OrangeCellStyle = Nothing
            OrangeCellStyle = .Styles.Add("Gray")
            OrangeCellStyle.BackColor = Color.LightGray

            GrayCellStyle = Nothing
            GrayCellStyle = .Styles.Add("Orange")
            GrayCellStyle.BackColor = Color.Orange

            RedCellStyle = Nothing
            RedCellStyle = .Styles.Add("Red")
            RedCellStyle.BackColor = Color.LightPink

            Connection = New SqlConnection
            Dim strquery As String = ""

            Connection.ConnectionString = TranStr
            Connection.Open()

            .Visible = True
            ' Material code 24 must match the value CmdSave_Click inserts and the value the edit
            ' keys use in their WHERE clauses. Otherwise saved or edited rows would not show up
            ' here.
            MeterialCode = 24

            Pieces = 0

            ' AVG comes from SubProduct.Pieces and is used below as the rate per hour (AVG/LPH).
            ' Sno is a constant 0, so ordering really starts at SubCode. Rows flagged de='Y' by
            ' the Delete key are excluded.
            strquery = "select 0 Sno,(select top 1 SubProName from " & MAINDB & ".Dbo.SubProduct where Subcode=D.SubCode) Name,(select top 1 Pieces from " & MAINDB & ".Dbo.SubProduct where Subcode=D.SubCode) AVG,(select top 1 OperName from " & MAINDB & ".Dbo.Operator where Oper_Code=D.UpStaff) StaffName,* from VehicleExpenses D where isnull(de,'')<>'Y' "
            ' Only the upper date bound goes into SQL; the lower bound is applied after the
            ' balance is computed.
            strquery = strquery & " and RDate<='" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' "
            If Trim(CboSubProduct.Text) <> "" Then
                ' The equipment is matched by name through SubProduct, so every SubCode with that
                ' name is included. Single quotes are doubled so names containing them stay valid
                ' SQL.
                strquery = strquery & " and isnull(D.SubCode,0) in(Select SubCode from " & MAINDB & ".Dbo.SubProduct where SubProName='" & Replace(Trim(CboSubProduct.Text), "'", "''") & "') "
            End If
            strquery = strquery & " and MeterialCode=" & MeterialCode & ""
            ' This order matters: each issue row's Available reads the row above it. A different
            ' order would chain balances across the wrong dates.
            strquery = strquery & " order by Sno,SubCode,RDate,CurrFixHrs,RecIssNo "
            Vehicle = SKDATA(strquery, TranCon)

            ' The grid is reset to a single header row. Columns 9 and 10 are hidden but still
            ' carry the SubCode and Rno the edit keys need.
            .Clear()
            .Rows.Count = 1
            .Cols.Count = 12

            .Row = .Rows.Count - 1
            .Item(.Row, 0) = "Sno"
            .Cols(0).Width = 50

            .Item(.Row, 1) = "Date"
            .Cols(1).Width = 100

            .Item(.Row, 2) = "Open"
            .Cols(2).Width = 100

            .Item(.Row, 3) = "Close"
            .Cols(3).Width = 100

            .Item(.Row, 4) = "Usage"
            .Cols(4).Width = 100

            .Item(.Row, 5) = "AVG/LPH"
            .Cols(5).Width = 100

            .Item(.Row, 6) = "INPUT"
            .Cols(6).Width = 100

            .Item(.Row, 7) = "Available"
            .Cols(7).Width = 100

            .Item(.Row, 8) = "Available Hrs"
            .Cols(8).Width = 100

            .Item(.Row, 9) = "SubCode"
            .Cols(9).Visible = False

            .Item(.Row, 10) = "Rno"
            .Cols(10).Visible = False

            .Item(.Row, 11) = "StaffName"

            tran = 0
            Idx = 0
            Cnt = 0
            strchk = "xxxxxxxxxxx"
            OpReading = ""
            TransCode = ""
            CurrFixHrs = 0
            OpenBal = 0
            InputBal = 0
            AvailBal = 0
            AvailHrs = 0

            CloseBal = 0
            Temprs = 0
            While Vehicle.Read
                ' Each record becomes a new last row, and column 0 shows that row's index.
                .Rows.Count = .Rows.Count + 1
                .Row = .Rows.Count - 1

                .Item(.Row, 0) = .Row
                .Item(.Row, 1) = Format(Vehicle("RDate"), "dd/MMM/yyyy")
                ' Appending "" before Val turns a DBNull field into 0 instead of throwing.
                .Item(.Row, 2) = Val(Vehicle("CurrFixHrs") & "")
                .Item(.Row, 3) = Val(Vehicle("NextFixHrs") & "")
                .Item(.Row, 5) = Val(Vehicle("Avg") & "")
                .Item(.Row, 9) = Val(Vehicle("SubCode") & "")
                .Item(.Row, 10) = Val(Vehicle("Rno") & "")
                .Item(.Row, 11) = Trim(Vehicle("StaffName") & "")
                ' Rows marked R count as negative input: they lower the total and show a negated
                ' quantity. Their Available is input minus usage times rate and does not add the
                ' previous row's balance. Example: Pieces 10, hours 100 to 102, rate 3 gives input
                ' -10, usage 2, Available -16.00, hours -5.33.
                If UCase(Trim(Vehicle("reciss") & "")) = "R" Then
                    Pieces = Val(Pieces) - Val(Vehicle("Pieces") & "")
                    .Item(.Row, 6) = Val(Vehicle("Pieces") & "") * -1
                    ' Usage and balances are only worked out once a closing reading exists. Rows
                    ' saved by CmdSave_Click have NextFixHrs 0 and stay blank until closing hours
                    ' are entered with E.
                    If Val(.Item(.Row, 3) & "") <> 0 Then
                        .Item(.Row, 4) = Val(Format(Val(Vehicle("NextFixHrs") & "") - Val(Vehicle("CurrFixHrs") & ""), "0.000"))
                        If Val(Vehicle("Avg") & "") <> 0 Then
                            .Item(.Row, 7) = Format(Val(.Item(.Row, 6) & "") - Val((Val(.Item(.Row, 4) & "")) * Val(Vehicle("Avg") & "")), "0.00")
                            .Item(.Row, 8) = Format(Val((Val(.Item(.Row, 7) & "")) / Val(Vehicle("Avg") & "")), "0.00")
                        End If
                    End If
                Else
                    ' Issue rows add their quantity to the running total.
                    Pieces = Val(Pieces) + Val(Vehicle("Pieces") & "")
                    .Item(.Row, 6) = Val(Vehicle("Pieces") & "")
                    If Val(.Item(.Row, 3) & "") <> 0 Then
                        OpReading = Val(Vehicle("CurrFixHrs") & "")
                        CurrFixHrs = OpReading
                        OpReading = Val(Vehicle("NextFixHrs") & "")
                        NextFixHrs = 0
                        NextFixHrs = OpReading
                        UsageHrs = 0
                        ' The difference is rounded to three decimals and held as text. Its
                        ' fractional digits are then read as a whole number, multiplied by 6 and
                        ' put back after the integer part. Example: 100 to 102.5 gives "2.5", 5
                        ' times 6 is 30, so usage becomes 2.30.
                        OpReading = Val(Format(Val(NextFixHrs) - Val(CurrFixHrs), "0.000"))
                        If InStr(Trim(OpReading), ".") > 0 Then
                            UsageHrs = Val(Mid(Trim(OpReading), 1, InStr(Trim(OpReading), ".") - 1))
                            UsageHrs = Trim(Val(UsageHrs)) & "." & Format(Val(Val(Mid(Trim(OpReading), InStr(Trim(OpReading), ".") + 1)) * 6), "00")
                        Else
                            ' A whole-number difference has no dot and is used unchanged.
                            UsageHrs = Val(OpReading)
                        End If
                        .Item(.Row, 4) = Val(Format(Val(UsageHrs), "0.000"))
                        If Val(Vehicle("Avg") & "") <> 0 Then
                            ' Available equals this row's input plus the previous row's Available,
                            ' minus usage times rate. The header cell reads as 0, so the first
                            ' data row starts from zero, and a blank previous row also contributes
                            ' 0. Example: previous 20, input 50, usage 2.30, rate 4 gives 60.80
                            ' and 15.20 hours.
                            .Item(.Row, 7) = Format(Val(Val(.Item(.Row, 6) & "") + Val(.Item(.Row - 1, 7) & "")) - Val((Val(.Item(.Row, 4) & "")) * Val(Vehicle("Avg") & "")), "0.00")
                            .Item(.Row, 8) = Format(Val((Val(.Item(.Row, 7) & "")) / Val(Vehicle("Avg") & "")), "0.00")
                        End If
                    End If
                End If
            End While
            ' The total row sums input over all fetched rows, including the ones hidden before the
            ' from-date, with R rows subtracted.
            .Rows.Count = .Rows.Count + 1
            .Row = .Rows.Count - 1

            .Item(.Row, 1) = "Total"
            .Item(.Row, 6) = Val(Pieces)

            tran = .Row
            ' Only the cyan style is applied, across every column of the total row.
            For Idx = 0 To .Cols.Count - 1
                .SetCellStyle(tran, Idx, BonusCellStyle)
            Next

            Dim FDate As Date
            Dim [CDate] As Date
            ' The scan skips the header and the total row. It stops at the first row dated on or
            ' after the from-date, so only the date ordering guarantees that every hidden row is
            ' earlier.
            For Idx = 1 To .Rows.Count - 2
                ' The displayed date text is parsed back into a Date through late conversion.
                ' [CDate] is bracketed because CDate is a keyword.
                FDate = Trim(.Item(Idx, 1) & "")
                [CDate] = Format(DtpFrDate.Value, "dd/MMM/yyyy")
                If FDate >= [CDate] Then
                    Exit For
                End If
                .Rows(Idx).Visible = False
            Next
            .Visible = True
        End With
        Connection.Close()
    End Sub

    ''' <summary>
    ''' Enter on the to-date runs the report directly, ending the keyboard chain.
    ''' </summary>
    Private Sub DtpToDate_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles DtpToDate.KeyDown
        If e.KeyCode = Keys.Enter Then
            CmdView.Focus()
            CmdView_Click(CmdView, SKClick)
        End If
    End Sub
    Private Sub DtpToDate_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DtpToDate.ValueChanged
    End Sub
    ''' <summary>
    ''' Ctrl+P prints and F4 exports to Excel. E, O, L and Delete update the VehicleExpenses record
    ''' behind the selected row, identified by hidden columns 9 and 10. Each of those then re-runs
    ''' the view so balances are recomputed.
    ''' </summary>
    Private Sub MsfReport_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MsfReport.KeyDown
        If e.KeyCode = Keys.P And e.Modifiers = Keys.Control Then
            Dim strprintcaption, strheadercaption As String
            strprintcaption = Trim(CboSubProduct.Text)
            strheadercaption = "EQUIPTMENTS REPORT " & strprintcaption & " FROM " & Format(DtpFrDate.Value, "dd/MMM/yyyy") & " TO " & Format(DtpToDate.Value, "dd/MMM/yyyy")
            ' The preview, page setup and print dialogs are all shown. The tabs split the footer
            ' into sections, which places the page counter in the last one, and the grid fills in
            ' the {0} and {1} page numbers.
            MsfReport.PrintGrid("EQUIPTMENTSREPORT", C1.Win.C1FlexGrid.PrintGridFlags.ActualSize Or C1.Win.C1FlexGrid.PrintGridFlags.ShowPreviewDialog Or C1.Win.C1FlexGrid.PrintGridFlags.ShowPageSetupDialog Or C1.Win.C1FlexGrid.PrintGridFlags.ShowPrintDialog, strheadercaption, "" & vbTab & vbTab & "Page {0} of {1}")
        ElseIf e.KeyCode = Keys.F4 Then
            Dim ObjExcel As Object
            Dim SaveFile As New SaveFileDialog
            Dim TourCode As String
            TourCode = ""
            SaveFile.Filter = "(*.xls)|*.xls"
            ' Cancelling the dialog leaves the name empty, and the export is abandoned before
            ' anything is written.
            If SaveFile.ShowDialog = Windows.Forms.DialogResult.OK Then
                TourCode = SaveFile.FileName
            End If
            SaveFile.Dispose()
            If Trim(TourCode) = "" Then
                MsgBox("InValid File")
                Exit Sub
            End If
            ' Fixed cells are included so the header row is exported too.
            MsfReport.SaveExcel(TourCode, "EQUIPTMENTSREPORT", C1.Win.C1FlexGrid.FileFlags.IncludeFixedCells)
            ' The file is already saved at this point, so it remains on disk even when Excel
            ' cannot be started and the message appears.
            ObjExcel = NewExcel()
            If ObjExcel Is Nothing Then
                MsgBox("It appears that Excel is not installed on this machine. This operation requires MS Excel to be installed on this machine.", MsgBoxStyle.Critical)
                Exit Sub
            End If
            ObjExcel.Workbooks.Open(TourCode)
            ObjExcel.Visible = True
        ElseIf e.KeyCode = Keys.E Then
            Dim strquery As String
            Dim ClosingRunning As Double
            ClosingRunning = 0
            ' Non-numeric input gives 0 through Val, so blank, text and negative entries are all
            ' rejected by the check below.
            ClosingRunning = Val(InputBox("Enter the Closing HRS", "", ""))
            If Val(ClosingRunning) <= 0 Then
                MsgBox("Invalid Closing HRS")
                Exit Sub
            End If
            With Me.MsfReport
                ' The header and total rows have no numeric SubCode, so they read as 0 here and
                ' are refused.
                If Val(.Item(.Row, 9) & "") <= 0 Then
                    MsgBox("Invalid Equipment")
                    Exit Sub
                End If
                If Val(.Item(.Row, 10) & "") <= 0 Then
                    MsgBox("Invalid Row")
                    Exit Sub
                End If
                Dim porterId As Integer
                porterId = 24
                ' Sets the closing reading and marks the row adjusted. The WHERE clause skips rows
                ' already adjusted, so closing hours can be set only once per record. R rows never
                ' match RecIss='I'.
                strquery = "Update VehicleExpenses Set Adjt='Y',"
                strquery = strquery & "Transfered='',"
                strquery = strquery & "AdjtDate='" & Now.ToString("dd/MMM/yyyy") & "',"
                ' Time parts are not zero-padded, so five past nine is stored as 9:5:0.
                strquery = strquery & "Adjttime='" & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "',"
                strquery = strquery & "Adjtstaff='" & Val(MainForm.lblUserCode.Text) & "',NextFixHrs=" & Val(ClosingRunning)
                strquery = strquery & " where SubCode=" & Val(.Item(.Row, 9) & "") & " and RecIss='I'"
                strquery = strquery & " and MeterialCode=" & Val(porterId) & ""
                strquery = strquery & " and isnull(de,'')<>'Y' and isnull(Adjt,'')<>'Y' and RNo=" & Val(.Item(.Row, 10) & "") & ""
                If SKCREATE(strquery, TranCon) = False Then
                    MsgBox("Create Error Kindly ReTry")
                    Exit Sub
                Else
                    ' Refreshing recomputes usage and the running balance from the new closing
                    ' reading.
                    CmdView_Click(CmdView, SKClick)
                End If
            End With
        ElseIf e.KeyCode = Keys.O Then
            Dim strquery As String
            Dim OpeningRunning As Double
            OpeningRunning = 0
            ' Same input rule as closing hours: zero, negative or non-numeric entries are refused.
            OpeningRunning = Val(InputBox("Enter the Opening HRS", "", ""))
            If Val(OpeningRunning) <= 0 Then
                MsgBox("Invalid Opening HRS")
                Exit Sub
            End If
            With Me.MsfReport
                If Val(.Item(.Row, 9) & "") <= 0 Then
                    MsgBox("Invalid Equipment")
                    Exit Sub
                End If
                If Val(.Item(.Row, 10) & "") <= 0 Then
                    MsgBox("Invalid Row")
                    Exit Sub
                End If
                Dim porterId As Integer
                porterId = 24
                ' Opening hours overwrite both CurrFixHrs and RunningHrs. There is no Adjt
                ' condition, so this can be repeated after the closing hours are set.
                strquery = "Update VehicleExpenses Set Transfered='',"
                strquery = strquery & "Edistaff='" & Val(MainForm.lblUserCode.Text) & "',CurrFixHrs=" & Val(OpeningRunning) & ",RunningHrs=" & Val(OpeningRunning) & ""
                strquery = strquery & " where SubCode=" & Val(.Item(.Row, 9) & "") & " and RecIss='I'"
                strquery = strquery & " and MeterialCode=" & Val(porterId) & ""
                strquery = strquery & " and isnull(de,'')<>'Y' and RNo=" & Val(.Item(.Row, 10) & "") & ""
                If SKCREATE(strquery, TranCon) = False Then
                    MsgBox("Create Error Kindly ReTry")
                    Exit Sub
                Else
                    CmdView_Click(CmdView, SKClick)
                End If
            End With
        ElseIf e.KeyCode = Keys.L Then
            Dim strquery As String
            Dim InputPcs As Double
            ' The entry is trimmed and uppercased before comparing, so letter case does not
            ' matter.
            If UCase(Trim(InputBox("Enter the Password", "", ""))) <> "XX" Then
                MsgBox("Invalid Password")
                Exit Sub
            End If
            InputPcs = 0
            ' No range check is made, so a blank or non-numeric entry writes 0 litres.
            InputPcs = Val(InputBox("Enter the Input LTRS", "", ""))
            With Me.MsfReport
                If Val(.Item(.Row, 9) & "") <= 0 Then
                    MsgBox("Invalid Equipment")
                    Exit Sub
                End If
                If Val(.Item(.Row, 10) & "") <= 0 Then
                    MsgBox("Invalid Row")
                    Exit Sub
                End If
                Dim porterId As Integer
                porterId = 24
                ' Changes only the quantity; the refresh then recomputes the total and every later
                ' row's Available.
                strquery = "Update VehicleExpenses Set "
                strquery = strquery & "Transfered='',"
                strquery = strquery & "Edistaff='" & Val(MainForm.lblUserCode.Text) & "',Pieces=" & Val(InputPcs)
                strquery = strquery & " where SubCode=" & Val(.Item(.Row, 9) & "") & " and RecIss='I'"
                strquery = strquery & " and MeterialCode=" & Val(porterId) & ""
                strquery = strquery & " and isnull(de,'')<>'Y' and RNo=" & Val(.Item(.Row, 10) & "") & ""
                If SKCREATE(strquery, TranCon) = False Then
                    MsgBox("Create Error Kindly ReTry")
                    Exit Sub
                Else
                    CmdView_Click(CmdView, SKClick)
                End If
            End With
        ElseIf e.KeyCode = Keys.Delete Then
            Dim strquery As String
            ' Deletion asks for the same password check as the litres edit.
            If UCase(Trim(InputBox("Enter the Password", "", ""))) <> "XX" Then
                MsgBox("Invalid Password")
                Exit Sub
            End If
            With Me.MsfReport
                If Val(.Item(.Row, 9) & "") <= 0 Then
                    MsgBox("Invalid Equipment")
                    Exit Sub
                End If
                If Val(.Item(.Row, 10) & "") <= 0 Then
                    MsgBox("Invalid Row")
                    Exit Sub
                End If
                Dim porterId As Integer
                porterId = 24
                ' Rows are flagged rather than removed: de='Y' with a date, time and staff stamp.
                ' The view query then leaves them out.
                strquery = "Update VehicleExpenses Set De='Y',"
                strquery = strquery & "Transfered='',"
                strquery = strquery & "DeDated='" & Now.ToString("dd/MMM/yyyy") & "',"
                strquery = strquery & "DeTime='" & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "',Destaff='" & Val(MainForm.lblUserCode.Text) & "'"
                strquery = strquery & " where SubCode=" & Val(.Item(.Row, 9) & "") & " and RecIss='I'"
                strquery = strquery & " and MeterialCode=" & Val(porterId) & ""
                strquery = strquery & " and isnull(de,'')<>'Y' and RNo=" & Val(.Item(.Row, 10) & "") & ""
                If SKCREATE(strquery, TranCon) = False Then
                    MsgBox("Create Error Kindly ReTry")
                    Exit Sub
                Else
                    CmdView_Click(CmdView, SKClick)
                End If
            End With
        End If
    End Sub
    Private Sub MsfReport_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MsfReport.Click

    End Sub

    ''' <summary>
    ''' Checks the date, branch, hours and equipment, then inserts one issue record into
    ''' VehicleExpenses inside a transaction. The numbers come from the BControl counters. On
    ''' success it clears the inputs and redraws the report.
    ''' </summary>
    Private Sub CmdSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdSave.Click
        ' Dropping the time lets today's date pass the comparison with the server date while any
        ' later date is refused.
        DtpDate.Value = Format(DtpDate.Value, "dd/MMM/yyyy")
        If DtpDate.Value > MainForm.DtpServerDate.Value Then
            MsgBox("Not Accept Future Date ")
            DtpDate.Focus()
            Exit Sub
        End If
        ' Only active cash counters of this node are offered, and the first one is chosen
        ' automatically.
        CboCashCounter = FillComboBox(CboCashCounter, "select CashCounter Name,CashcounterCode Code from CashCounter where isnull(Active,'')<>'N' and isnull(Node_id,'')='" & Trim(Node_Id) & "'", MainCon, "")
        If CboCashCounter.Items.Count > 0 Then
            CboCashCounter.Text = CboCashCounter.Items(0)
        End If
        ' Runs the cash counter key handler with E1 so the branch selection logic can fill
        ' CboBranch before it is checked.
        CboCashCounter_KeyDown(CboCashCounter, E1)
        ' The branch code is the part after the backtick, so "Main`3" gives 3. Without a backtick
        ' InStr returns 0, the whole text is parsed, and a name like "Main" gives 0 and is
        ' refused.
        If Val(Trim(VB.Mid(CboBranch.Text, InStr(Trim(CboBranch.Text), "`") + 1))) <= 0 Then
            MsgBox("Invalid Branch")
            Exit Sub
        End If
        ' Only zero hours are refused; the litres box is not checked and blank gives 0.
        If Val(TxtHRS.Text) = 0 Then
            MsgBox("Invalid Hours")
            Exit Sub
        End If
        If Trim(CboSubProduct.Text) = "" Then
            MsgBox("Invalid Equipment")
            CboSubProduct.Focus()
            Exit Sub
        End If

        Dim dr4 As SqlDataReader
        Dim dr As SqlDataReader
        Dim Connection As SqlConnection
        Dim dataCommand As SqlCommand
        Dim TransNo As Long
        Dim RefNo As Double
        Dim FieldName As String
        Dim FieldValue As String

        Dim MeterialCode As Integer

        MeterialCode = 24

        Dim YCode As String
        Dim YCode1 As String
        YCode = ""
        YCode1 = ""
        Dim ReadCode As Integer
        ReadCode = 0
        ' The first SubProduct with this name supplies the SubCode stored on the new row.
        dr4 = SKDATA("Select * from SubProduct where SubProName='" & Replace(Trim(CboSubProduct.Text), "'", "''") & "'", MainCon)
        If dr4.Read Then
            ReadCode = Val(dr4("SubCode") & "")
        End If
        dr4.Close()
        If Val(ReadCode) <= 0 Then
            MsgBox("Invalid Equipment")
            CboSubProduct.Focus()
            Exit Sub
        End If
        ' Any runtime error from here on jumps to L1, where the user may retry from NewTrans or
        ' give up.
        On Error GoTo L1
NewTrans:
        Dim tr As SqlTransaction
        Dim flag As Integer
        flag = 0
        Connection = New SqlConnection(TranStr)
        Connection.Open()

        dataCommand = New SqlCommand("Select * from sysobjects", Connection)
        dr = dataCommand.ExecuteReader
        If dr.IsClosed = False Then
            dr.Close()
        End If
        tr = Connection.BeginTransaction
        ' flag marks that a transaction exists, so L1 only rolls back when there is one to roll
        ' back.
        flag = 1
        ' The counters are read under an update lock inside the transaction, so concurrent saves
        ' take turns, and a rollback undoes the increment. Without a BControl row both numbers
        ' start at 1.
        dataCommand = New SqlCommand("Select * from " & TRANDB & ".Dbo.BControl with (updlock)", Connection)
        dataCommand.Transaction = tr
        dr = dataCommand.ExecuteReader
        TransNo = 1
        RefNo = 1
        YCode = ""
        If dr.Read Then
            If (dr("TyreTransNo") Is System.DBNull.Value) = False Then
                TransNo = dr("TyreTransNo") + 1
            End If
            If (dr("RefNo") Is System.DBNull.Value) = False Then
                RefNo = dr("RefNo") + 1
            End If
            ' A null or empty YearControl leaves YCode blank, so the bill number has no year part.
            YCode = IIf(dr("YearControl") & "" = "", "", (dr("YearControl")))
        End If
        dr.Close()
        ' This initial text is never executed; only the transaction binding is kept, and the text
        ' is replaced next.
        dataCommand = New SqlCommand("select * from VehicleExpenses whre 1=2", Connection)
        dataCommand.Transaction = tr
        ' The new counters are written back inside the same transaction. With no WHERE clause,
        ' every BControl row receives them.
        dataCommand.CommandText = "Update Bcontrol set TyreTransNo=" & TransNo & ",RefNo=" & RefNo & ""

        dataCommand.ExecuteNonQuery()
        'VehicleExpenses Transaction
        'VehicleExpenses Transaction
        'VehicleExpenses Transaction


        FieldName = "DriverCode,"
        ' Column names and values are built in two parallel strings. Each name must stay at the
        ' same position as its value.
        FieldValue = "0,"

        FieldName = FieldName & "CusCode,"
        FieldValue = FieldValue & "0,"

        FieldName = FieldName & "CollCode,"
        FieldValue = FieldValue & "0,"

        FieldName = FieldName & "MaintainCode,"
        FieldValue = FieldValue & "0,"

        'OpeningBAl
        FieldName = FieldName & "CurrFixHrs,"
        ' The entered hours become the opening reading. NextFixHrs starts at 0, so the report
        ' shows no usage for this row until E sets the closing hours.
        FieldValue = FieldValue & "" & Val(TxtHRS.Text) & ","

        FieldName = FieldName & "NextFixHrs,"
        FieldValue = FieldValue & "0,"

        FieldName = FieldName & "RunningHrs,"
        FieldValue = FieldValue & "" & Val(TxtHRS.Text) & ","

        FieldName = FieldName & "RDate,"
        FieldValue = FieldValue & "'" & Format(DtpDate.Value, "dd/MMM/yyyy") & "',"

        FieldName = FieldName & "BillDate,"
        FieldValue = FieldValue & "'" & Format(DtpDate.Value, "dd/MMM/yyyy") & "',"

        FieldName = FieldName & "BillNo,"
        ' The bill number joins the LI prefix, the transaction number, the year code and the
        ' branch code. Example: TransNo 15, YearControl X, branch 3 gives LI15-X3.
        FieldValue = FieldValue & "'LI" & Val(TransNo) & "-" & YCode & Val(Trim(VB.Mid(CboBranch.Text, InStr(Trim(CboBranch.Text), "`") + 1))) & "',"

        FieldName = FieldName & "SubCode,"
        FieldValue = FieldValue & "" & Val(ReadCode) & ","

        FieldName = FieldName & "MeterialCode,"
        FieldValue = FieldValue & "" & Val(MeterialCode) & ","

        FieldName = FieldName & "EanCode,"
        FieldValue = FieldValue & "'',"

        FieldName = FieldName & "Pieces,"
        FieldValue = FieldValue & "" & Val(TxtLtrs.Text) & ","

        FieldName = FieldName & "Rate,"
        FieldValue = FieldValue & "0,"

        FieldName = FieldName & "Amount,"
        FieldValue = FieldValue & "0,"

        FieldName = FieldName & "RefNo,"
        FieldValue = FieldValue & "" & RefNo & ","

        FieldName = FieldName & "RecIssNo,"
        FieldValue = FieldValue & "" & Val(TransNo) & ","

        FieldName = FieldName & "YearControl,"
        FieldValue = FieldValue & "'" & YCode & "',"

        FieldName = FieldName & "Remarks,"
        FieldValue = FieldValue & "'EQUIPMENT REPORT',"

        FieldName = FieldName & "Node_Id,"
        FieldValue = FieldValue & "'" & Node_Id & "',"

        FieldName = FieldName & "CashCounterCode,"
        ' The cash counter code after the backtick is stored as quoted text, not parsed as a
        ' number.
        FieldValue = FieldValue & "'" & Trim(VB.Mid(CboCashCounter.Text, InStr(Trim(CboCashCounter.Text), "`") + 1)) & "',"

        FieldName = FieldName & "Branch,"
        FieldValue = FieldValue & "" & Val(Trim(VB.Mid(CboBranch.Text, InStr(Trim(CboBranch.Text), "`") + 1))) & ","

        FieldName = FieldName & "ProjectCode,"
        FieldValue = FieldValue & "26,"

        FieldName = FieldName & "updated,"
        FieldValue = FieldValue & "'" & Now.ToString("dd/MMM/yyyy") & "',"

        FieldName = FieldName & "upstaff,"
        FieldValue = FieldValue & "" & Val(Trim(frmSKSUNMAIN.lblusercode.Text)) & ","

        FieldName = FieldName & "uptime,"
        FieldValue = FieldValue & "'" & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "',"

        FieldName = FieldName & "edi,"
        FieldValue = FieldValue & "'N',"

        FieldName = FieldName & "de,"
        FieldValue = FieldValue & "'N',"

        FieldName = FieldName & "RecPay,"
        FieldValue = FieldValue & "'LI',"

        FieldName = FieldName & "FullTank,"
        FieldValue = FieldValue & "'N',"

        FieldName = FieldName & "Flag,"
        FieldValue = FieldValue & "'',"

        ' RecIss 'I' is the last column, so it has no trailing comma. It also makes the row an
        ' issue row that the view adds up and the edit keys can target.
        FieldName = FieldName & "RecIss"
        FieldValue = FieldValue & "'I'"


        dataCommand.CommandText = "insert into VehicleExpenses(" & FieldName & ") values (" & FieldValue & ")"
        dataCommand.ExecuteNonQuery()

' This point is reached both by an error jump and by falling through after a successful insert. An
' empty Err.Description means no error occurred, so the transaction is committed.
L1:
        If Trim(Err.Description) <> "" Then
            ' Choosing Yes rolls back, closes the connection and restarts at NewTrans. That
            ' re-reads the counters under the lock, so the retry gets fresh numbers.
            If MsgBox(Err.Description & "Are You Continue", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
                Err.Description = ""
                If flag = 1 Then
                    tr.Rollback()
                End If
                If Connection IsNot Nothing Then Connection.Close()
                Resume NewTrans
            Else
                ' Choosing No rolls back and keeps the entered values so the user can correct
                ' them.
                If flag = 1 Then tr.Rollback()
                If Connection IsNot Nothing Then Connection.Close()
            End If
        Else
            tr.Commit()
            Connection.Close()
            ' The inputs are cleared only after the commit, then the grid is rebuilt to include
            ' the new row.
            TxtLtrs.Text = ""
            TxtHRS.Text = ""
            CmdView_Click(CmdView, SKClick)
        End If
    End Sub

    Private Sub CboCashCounter_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboCashCounter.Enter
        BackColorSk(sender, 1)
    End Sub

    ''' <summary>
    ''' Enter with a cash counter chosen moves on to branch selection. The two listed company codes
    ''' either pass an existing branch on to the branch handler, or fill the list from the
    ''' MULTYBRANCHCODE setting and drop it down. Other companies fill an empty branch list from
    ''' DEFAULTBRANCHCODE.
    ''' </summary>
    Private Sub CboCashCounter_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CboCashCounter.KeyDown
        If e.KeyCode = Keys.Enter Then
            If Trim(CboCashCounter.Text) <> "" Then
                If UCase(Trim(compcode)) = "SRR09" Or UCase(Trim(compcode)) = "SRR15" Then
                    If Trim(CboBranch.Text) <> "" Then
                        CboBranch_KeyDown(CboBranch, e)
                    ElseIf Trim(CboBranch.Text) = "" Then
                        ' If the MULTYBRANCHCODE setting is blank, DefaultBranch is used as the
                        ' only code in the IN list.
                        CboBranch = FillComboBox1(CboBranch, "Select Branch Name,BranchCode Code from Branch where isnull(active,'')<>'N' and BranchCode in(" & IIf(Trim(SKPARAMCONTROL("MULTYBRANCHCODE", "ParamText")) = "", Val(DefaultBranch), Trim(SKPARAMCONTROL("MULTYBRANCHCODE", "ParamText"))) & ") ", MainCon, "", 1)
                        CboBranch.Focus()
                        SendKeys.Send("{F4}")
                    End If
                Else
                    ' A DEFAULTBRANCHCODE of 0 lists all active branches; otherwise only that
                    ' branch is listed.
                    If Trim(CboBranch.Text) = "" Then CboBranch = FillComboBox(CboBranch, IIf(Val(Trim(SKPARAMCONTROL("DEFAULTBRANCHCODE", "PARAMLONG"))) = 0, "select Branch Name,BranchCode Code from Branch where isnull(active,'')<>'N' order by Branch", "select Branch Name,BranchCode Code,1 Rno from Branch where isnull(active,'')<>'N' and branchcode in(" & Val(Trim(SKPARAMCONTROL("DEFAULTBRANCHCODE", "PARAMLONG"))) & ") order by rno"), MainCon, "")
                    ' With several branches the choice is left to the user; a single branch is
                    ' picked automatically.
                    If CboBranch.Items.Count > 1 Then
                    ElseIf CboBranch.Items.Count = 1 Then
                        CboBranch.Text = CboBranch.Items(0)
                        CboBranch_KeyDown(CboBranch, E1)
                    Else
                        MsgBox("Please Create Branch")
                    End If
                End If

            Else
                MsgBox("Please Fill CashCounter")
                CboCashCounter.Focus()
                SendKeys.Send("{F4}")
            End If
        Else
        End If
    End Sub
    Private Sub CboBranch_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboBranch.Enter
        BackColorSk(sender, 1)

    End Sub
    ''' <summary>
    ''' Enter does nothing here, and F1 reloads the list. For the two listed company codes it shows
    ''' all active branches and drops the list down. Otherwise, when a default branch is set, the
    ''' union gives it Rno 0 and the rest Rno 1, so it sorts first.
    ''' </summary>
    Private Sub CboBranch_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CboBranch.KeyDown
        If e.KeyCode = Keys.Enter Then
        ElseIf e.KeyCode = Keys.F1 Then
            If UCase(Trim(compcode)) = "SRR09" Or UCase(Trim(compcode)) = "SRR15" Then
                CboBranch = FillComboBox1(CboBranch, "select Branch Name,BranchCode Code from Branch where isnull(Active,'')<>'N' ", MainCon, "", 1)
                CboBranch.Focus()
                SendKeys.Send("{F4}")
            Else
                CboBranch = FillComboBox(CboBranch, IIf(Val(Trim(SKPARAMCONTROL("DEFAULTBRANCHCODE", "PARAMLONG"))) = 0, "select Branch Name,BranchCode Code,0 Rno from Branch where isnull(active,'')<>'N' order by Branch", "select Branch Name,BranchCode Code,0 Rno from Branch where isnull(active,'')<>'N' and branchcode in(" & Val(Trim(SKPARAMCONTROL("DEFAULTBRANCHCODE", "PARAMLONG"))) & ") union select Branch Name,BranchCode Code,1 Rno from Branch where isnull(active,'')<>'N' and branchcode not in(" & Val(Trim(SKPARAMCONTROL("DEFAULTBRANCHCODE", "PARAMLONG"))) & ") order by rno"), MainCon, "")
                If CboBranch.Items.Count > 1 Then
                ElseIf CboBranch.Items.Count = 1 Then
                    CboBranch.Text = CboBranch.Items(0)
                Else
                    MsgBox("Please Create Branch")
                End If
            End If
        Else
        End If
    End Sub
    ''' <summary>
    ''' Leaving either combo box resets its colour to white through pattern 0.
    ''' </summary>
    Private Sub CboBranch_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboBranch.Leave
        BackColorSk(sender, 0)
    End Sub
    Private Sub CboCashCounter_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboCashCounter.Leave
        BackColorSk(sender, 0)
    End Sub
End Class
