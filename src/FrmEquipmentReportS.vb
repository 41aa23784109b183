' Builds a day-by-day running-hours and diesel-cost report for one piece of equipment, and lets
' the user add or correct the diesel issue records behind it. CmdView_Click copies matching
' VehicleExpenses issue records into a work table for this node, groups them by date into day and
' night meter readings, and fills MsfReport with usage, cost per hour, cost per ton and tons
' produced. Grid keys change or soft-delete the selected day's record through SQL updates.
' CmdSave_Click inserts a new record inside a transaction that also advances the counters in
' BControl. After a successful write, each of these paths calls CmdView_Click so the grid is
' rebuilt from the database.
Imports System.Data.SqlClient
Imports C1.Win.C1FlexGrid
Public Class FrmEquipmentReportS
    Dim ViewDate As Boolean
    Private Sub FrmEquipmentReportS_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Activated

    End Sub

    ''' <summary>
    ''' Restores the main form's picture and view and clears VFrmEquipmentsReports. When ReturnSet
    ''' asks to go back to diesel purchase distribution, that menu's click handler runs and
    ''' ReturnSet is emptied, so the jump happens only once.
    ''' </summary>
    Private Sub FrmEquipmentReportS_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed

        MainForm.Picture1.Visible = True
        VFrmEquipmentsReports = False
        MainForm.ViewSet()
        If ReturnSet = "DIESELPURCHASEDISTRIBUTION" Then
            MainForm.MnuDieselPurchase_Click(MainForm.MnuDieselPurchase, SKClick)
            ReturnSet = ""
        End If
    End Sub

    Private Sub FrmEquipmentReportS_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        ' Assigning the formatted text converts it back to a date, which leaves today's date with
        ' no time part.
        DtpDate.Value = Now.ToString("dd/MMM/yyyy")

        ' Only these four company codes limit the equipment list to department 3; every other
        ' company also sees department 2. The F1 handler repeats the same choice, so both places
        ' must change together.
        If UCase(Trim(compcode)) = "SRR80" Or UCase(Trim(compcode)) = "SRR81" Or UCase(Trim(compcode)) = "SRR82" Or UCase(Trim(compcode)) = "SRRAP" Then
            CboSubProduct = FillComboBoxNormal(CboSubProduct, "Select Distinct SubProName Name from SubProduct where isnull(Active,'')<>'N' and PDepartmentCode=3 Order by Name", MainCon, "")
        Else
            CboSubProduct = FillComboBoxNormal(CboSubProduct, "Select Distinct SubProName Name from SubProduct where isnull(Active,'')<>'N' and PDepartmentCode in(2,3) Order by Name", MainCon, "")
        End If

    End Sub

    ''' <summary>
    ''' Sets the colour through late binding, so any control with a BackColor works. Pattern 1 gives
    ''' yellow (used on Enter), 2 gives transparent, and anything else gives white (Leave passes 0).
    ''' </summary>
    Sub BackColorSk(ByVal Str As Object, ByVal Pattern As Integer)
        If Pattern = 1 Then
            Str.backcolor = System.Drawing.Color.Yellow
        ElseIf Pattern = 2 Then
            Str.backcolor = System.Drawing.Color.Transparent
        Else
            Str.backcolor = System.Drawing.Color.White
        End If
    End Sub
    ''' <summary>
    ''' Turns an hours.minutes reading into decimal hours by reading the two digits after the point
    ''' as minutes. Example: 7.30 gives 7 + 30/60 = 7.5. A fraction above .59 is not refused, so
    ''' 7.75 gives 7 + 75/60 = 8.25.
    ''' </summary>
    Private Function HmToHours(ByVal Hm As Double) As Double
        Dim H As Double = Fix(Hm)
        Return H + Math.Round((Hm - H) * 100) / 60
    End Function
    ''' <summary>
    ''' Reverse of HmToHours: rounds to whole minutes, then writes whole hours plus the leftover
    ''' minutes as hundredths. Example: 6.5 hours is 390 minutes, which gives 6 + 30/100 = 6.30.
    ''' </summary>
    Private Function HoursToHm(ByVal Hrs As Double) As Double
        Dim TotMin As Double = Math.Round(Hrs * 60)
        Return Math.Round(Fix(TotMin / 60) + (TotMin Mod 60) / 100, 2)
    End Function
    Private Sub CboSubProduct_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboSubProduct.Enter
        BackColorSk(sender, 1)

    End Sub
    Private Sub CboSubProduct_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CboSubProduct.KeyDown
        ' Enter moves on to the from date. F1 reloads the equipment list with the same company
        ' rule as Load, then sends F4 to drop the list open.
        If e.KeyCode = 13 Then
            DtpFrDate.Focus()
        ElseIf e.KeyCode = Keys.F1 Then
            If UCase(Trim(compcode)) = "SRR80" Or UCase(Trim(compcode)) = "SRR81" Or UCase(Trim(compcode)) = "SRR82" Or UCase(Trim(compcode)) = "SRRAP" Then
                CboSubProduct = FillComboBoxNormal(CboSubProduct, "Select Distinct SubProName Name from SubProduct where isnull(Active,'')<>'N' and PDepartmentCode=3 Order by Name", MainCon, "")
            Else
                CboSubProduct = FillComboBoxNormal(CboSubProduct, "Select Distinct SubProName Name from SubProduct where isnull(Active,'')<>'N' and PDepartmentCode in(2,3) Order by Name", MainCon, "")
            End If
            SendKeys.Send("{F4}")
        End If
    End Sub
    Private Sub CboSubProduct_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboSubProduct.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub CboSubProduct_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CboSubProduct.SelectedIndexChanged

    End Sub

    ''' <summary>
    ''' Enter moves from the from date to the to date; Enter on the to date then runs the report.
    ''' </summary>
    Private Sub DtpFrDate_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles DtpFrDate.KeyDown
        If e.KeyCode = 13 Then
            DtpToDate.Focus()
        End If
    End Sub
    ''' <summary>
    ''' Rebuilds the whole grid from the database. An empty equipment name stops here, so the
    ''' SubCode filter further down is always applied.
    ''' </summary>
    Sub CmdView_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdView.Click
        If Trim(CboSubProduct.Text) = "" Then
            MsgBox("Invalid Equipment")
            Exit Sub
        End If
        Dim SDate As Date
        With MsfReport

            ViewDate = False
            Dim TStyle As C1.Win.C1FlexGrid.CellStyle
            TStyle = Nothing
            TStyle = .Styles.Add("WordWrap")
            TStyle.WordWrap = True
            TStyle.TextAlign = TextAlignEnum.CenterCenter

            Dim TStyleYellow As C1.Win.C1FlexGrid.CellStyle
            TStyleYellow = Nothing
            TStyleYellow = .Styles.Add("Yellow")
            TStyleYellow.BackColor = Color.Yellow

            Dim TStyleCyan As C1.Win.C1FlexGrid.CellStyle
            TStyleCyan = Nothing
            TStyleCyan = .Styles.Add("Cyan")
            TStyleCyan.BackColor = Color.Cyan

            Dim TWhite As C1.Win.C1FlexGrid.CellStyle
            TWhite = Nothing
            TWhite = .Styles.Add("White")
            TWhite.BackColor = Color.White

            Dim TStyleBlue As C1.Win.C1FlexGrid.CellStyle
            TStyleBlue = Nothing
            TStyleBlue = .Styles.Add("Blue")
            TStyleBlue.BackColor = Color.MediumPurple

            Dim TStyleGreen As C1.Win.C1FlexGrid.CellStyle
            TStyleGreen = Nothing
            TStyleGreen = .Styles.Add("Green")
            TStyleGreen.BackColor = Color.LightGreen

            Dim TStyleRose As C1.Win.C1FlexGrid.CellStyle
            TStyleRose = Nothing
            TStyleRose = .Styles.Add("Rose")
            TStyleRose.BackColor = Color.DeepPink

            Dim TStylegray As C1.Win.C1FlexGrid.CellStyle
            TStylegray = Nothing
            TStylegray = .Styles.Add("Gray")
            TStylegray.BackColor = Color.LightGray

            Dim TStyleOrange As C1.Win.C1FlexGrid.CellStyle
            TStyleOrange = Nothing
            TStyleOrange = .Styles.Add("Orange")
            TStyleOrange.BackColor = Color.Orange

            Dim TRed As C1.Win.C1FlexGrid.CellStyle
            TRed = Nothing
            TRed = .Styles.Add("Red")
            TRed.BackColor = Color.LightPink

            Dim mCon As New SqlConnection
            Dim SqlQry As String = ""
            mCon.ConnectionString = TranStr
            mCon.Open()
            mCon.Close()
            .Visible = True
            Dim Trow As Integer
            Dim Tm As Integer
            ' Material code 24 picks out the records this form works with: CmdSave_Click inserts
            ' with the same code and every grid edit filters on it.
            Dim MaterialCode As Integer = 24
            Dim TotDieselUsed As Double = 0

            ' The work table name comes from Node_Id, so each node builds its own copy. SKCLEAR is
            ' called on that name before SELECT INTO creates the table again below.
            SKCLEAR("SKEquipRep" & Trim(Node_Id), BackCon)
            ' Copies each live VehicleExpenses record for the equipment and adds looked-up values:
            ' the day's total received pieces of sales sub-products as ProducedTon, the day's
            ' highest diesel rate, the equipment name, its SubProduct Pieces as AVG, and the name
            ' of the staff member who entered the row.
            SqlQry = "select 0 Sno,(select sum(Pieces) from " & TRANDB & ".Dbo.InventoryTrans where TranDate=D.RDate and isnull(De,'')<>'Y'  and isnull(SubCode,0) in(Select SubCode from " & MAINDB & ".Dbo.SubProduct where isnull(Sales,'')='Y') and isnull(RecIss,'')='R')" _
                   & " ProducedTon,(select max(Rate) Rate from " & MAINDB & ".Dbo.DOPRateMaster where IDate=D.RDate and isnull(de,'')<>'Y' and DOP='DIESEL') DieselRate,(select top 1 SubProName from " & MAINDB & ".Dbo.SubProduct where Subcode=D.SubCode) Name,(select top 1 Pieces from " & MAINDB & ".Dbo.SubProduct where Subcode=D.SubCode) AVG,(select top 1 OperName from " & MAINDB & ".Dbo.Operator where Oper_Code=D.UpStaff) StaffName,* into SKEquipRep" & Trim(Node_Id) & " from " & TRANDB & ".Dbo.VehicleExpenses D where isnull(de,'')<>'Y' "
            ' Only an upper date bound is applied; days before the from date are still built into
            ' the grid and hidden at the end.
            SqlQry = SqlQry & " and RDate<='" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' "
            If Trim(CboSubProduct.Text) <> "" Then
                SqlQry = SqlQry & " and isnull(D.SubCode,0) in(Select SubCode from " & MAINDB & ".Dbo.SubProduct where SubProName='" & Replace(Trim(CboSubProduct.Text), "'", "''") & "') "
            End If
            SqlQry = SqlQry & " and MeterialCode=" & MaterialCode
            SqlQry = SqlQry & " order by Sno,SubCode,RDate,CurrFixHrs,RecIssNo "
            ' If the work table cannot be created, the grid is left as it was.
            If Not SKCREATE(SqlQry, BackCon) Then
                MsgBox("Create Error Kindly ReTry")
                Exit Sub
            End If
            ' Groups the work table into one row per date and equipment. Entries whose uptime lies
            ' between midnight and noon on the 1900-01-01 base date form the day shift, and the
            ' rest the night shift. Each shift's open reading is its lowest CurrFixHrs and its
            ' close reading its highest NextFixHrs, or 0 when the shift has no entries. Rno is the
            ' highest receipt number among the day's issue rows.
            SqlQry = "Select RDate,D.SubCode,max(case when D.RecIss='I' then D.Rno end) Rno,max(ProducedTon) ProducedTon,max(AVG) Avg,max(DieselRate) DieselRate,isnull((Select min(CurrFixHrs) from SKEquipRep" & Trim(Node_Id) & " where uptime between '1900-01-01 00:00:00.000' and '1900-01-01 12:00:00.000' and SubCode=D.SubCode and RDate=D.RDate ),0) DayOpenHrs,isnull((Select max(NextFixHrs) from SKEquipRep" & Trim(Node_Id) & " where uptime between '1900-01-01 00:00:00.000' and '1900-01-01 12:00:00.000' and SubCode=D.SubCode and RDate=D.RDate ),0) DayCloseHrs,isnull((Select min(CurrFixHrs) from SKEquipRep" & Trim(Node_Id) & " where uptime not between '1900-01-01 00:00:00.000' and '1900-01-01 12:00:00.000' and SubCode=D.SubCode  and RDate=D.RDate),0) NightOpenHrs,isnull((Select max(NextFixHrs) from SKEquipRep" & Trim(Node_Id) & " where uptime not between '1900-01-01 00:00:00.000' and '1900-01-01 12:00:00.000' and SubCode=D.SubCode  and RDate=D.RDate),0) NightCloseHrs from SKEquipRep" & Trim(Node_Id) & " D group by RDate,D.SubCode order by Rdate"
            Dim RsRe As SqlDataReader
            RsRe = SKDATA(SqlQry, BackCon)

            ' There are two fixed header rows: row 0 holds the group captions and row 1 the
            ' Open/Close/Usage captions. The repeated Day and Night captions in row 0 merge
            ' because merging is turned on for both rows further down. Of the 19 columns, 15 to 18
            ' are hidden.
            .Clear()
            .Rows.Count = 1
            .Cols.Count = 19
            .Row = .Rows.Count - 1
            .Item(.Row, 0) = "Sno"
            .Cols(0).Width = 50
            .Item(.Row, 1) = "Date"
            .Cols(1).Width = 100
            .Item(.Row, 2) = "Day"
            .Cols(2).Width = 100
            .Item(.Row, 3) = "Day"
            .Cols(3).Width = 100
            .Item(.Row, 4) = "Day"
            .Cols(4).Width = 100
            .Item(.Row, 5) = "Night"
            .Cols(5).Width = 100
            .Item(.Row, 6) = "Night"
            .Cols(6).Width = 100
            .Item(.Row, 7) = "Night"
            .Cols(7).Width = 100
            .Item(.Row, 8) = "Total Usage"
            .Cols(8).Width = 100
            .Item(.Row, 9) = "AVG/LPH"
            .Cols(9).Width = 100
            .Item(.Row, 10) = "Diesel Rate"
            .Cols(10).Width = 100
            .Item(.Row, 11) = "Cost of Operation Per Hours"
            .Cols(11).Width = 100
            .Item(.Row, 12) = "ToDay Cost of Operation"
            .Cols(12).Width = 100
            .Item(.Row, 13) = "Total Ton Produced"
            .Cols(13).Width = 100
            .Item(.Row, 14) = "Cost of Operation Per Ton"
            .Cols(14).Width = 100
            .Item(.Row, 15) = "ToDay Cost of Production"
            .Cols(15).Visible = False
            .Item(.Row, 16) = "Total Ton Produced"
            .Cols(16).Visible = False
            ' Hidden columns 17 and 18 hold the row's SubCode and the Rno of its day's last issue:
            ' the record that the E, O, L and Delete keys change.
            .Item(.Row, 17) = "SubCode"
            .Cols(17).Visible = False
            .Item(.Row, 18) = "Rno"
            .Cols(18).Visible = False
            .Rows.Count = .Rows.Count + 1
            .Row = .Rows.Count - 1
            .Item(.Row, 0) = ""
            .Item(.Row, 1) = ""
            .Item(.Row, 2) = "Open"
            .Item(.Row, 3) = "Close"
            .Item(.Row, 4) = "Usage"
            .Item(.Row, 5) = "Open"
            .Item(.Row, 6) = "Close"
            .Item(.Row, 7) = "Usage"
            .Item(.Row, 8) = ""
            .Item(.Row, 9) = ""
            .Item(.Row, 10) = ""
            .Item(.Row, 11) = ""
            .Item(.Row, 12) = ""
            .Item(.Row, 13) = ""
            .Item(.Row, 14) = ""
            .Item(.Row, 15) = ""
            .Item(.Row, 16) = ""
            .Rows.Fixed = 2


            ' Only the two header rows exist at this point, so this loop just gives them the
            ' wrapped, centred style.
            For Trow = 0 To .Rows.Count - 1
                For Tm = 0 To .Cols.Count - 1
                    .SetCellStyle(Trow, Tm, TStyle)
                Next
                If Trow > 1 Then
                    .Item(Trow, 0) = Trow - 1
                End If

            Next
            .AutoSizeRows()
            .AllowMerging = AllowMergingEnum.Free
            .Rows(0).AllowMerging = True

            .Rows(1).AllowMerging = True
            Dim Tm1 As Double = 0

            ' Adds one grid row per grouped date, in date order. The serial number is the row
            ' index minus the two fixed rows, so hidden rows before the from date still use up
            ' numbers.
            While RsRe.Read
                .Rows.Count = .Rows.Count + 1
                .Row = .Rows.Count - 1
                .Item(.Row, 0) = .Row - 1
                .Item(.Row, 1) = Format(RsRe("RDate"), "dd/MMM/yyyy")
                .Item(.Row, 2) = Val(RsRe("DayOpenHrs") & "")
                .Item(.Row, 3) = Val(RsRe("DayCloseHrs") & "")
                .Item(.Row, 5) = Val(RsRe("NightOpenHrs") & "")
                .Item(.Row, 6) = Val(RsRe("NightCloseHrs") & "")
                ' Usage is worked out only when both readings are non-zero; otherwise its cell
                ' stays empty.
                If Val(.Item(.Row, 2) & "") <> 0 And Val(.Item(.Row, 3) & "") <> 0 Then
                    Dim Vale As String
                    Vale = Val(.Item(.Row, 2) & "")
                    Tm1 = Vale
                    Dim Vale1 As String
                    Vale1 = Val(.Item(.Row, 3) & "")
                    Dim Tm2 As Double = 0
                    Tm2 = Vale1
                    Dim ResultVale As Double = 0
                    ' The close-minus-open difference is split at the decimal point: the whole
                    ' part is kept, and the digits after the point are multiplied by 6 and put
                    ' back as the fraction. Example: readings 10 and 12.5 give 2.5; the whole part
                    ' is 2 and 5 × 6 = 30, so usage is 2.30.
                    Vale = Val(Format(Val(Tm2) - Val(Tm1), "0.000"))
                    If InStr(Trim(Vale), ".") > 0 Then
                        ResultVale = Val(Mid(Trim(Vale), 1, InStr(Trim(Vale), ".") - 1))
                        ResultVale = Trim(Val(ResultVale)) & "." & Format(Val(Val(Mid(Trim(Vale), InStr(Trim(Vale), ".") + 1)) * (60 / 10)), "00")
                    Else
                        ResultVale = Val(Vale)
                    End If
                    .Item(.Row, 4) = Val(Format(Val(ResultVale), "0.000"))
                End If
                ' The night shift uses the same conversion and writes into column 7.
                If Val(.Item(.Row, 5) & "") <> 0 And Val(.Item(.Row, 6) & "") <> 0 Then
                    Dim Vale As String
                    Vale = Val(.Item(.Row, 5) & "")
                    Tm1 = Vale
                    Dim Vale1 As String
                    Vale1 = Val(.Item(.Row, 6) & "")
                    Dim Tm2 As Double = 0
                    Tm2 = Vale1
                    Dim ResultVale As Double = 0
                    Vale = Val(Format(Val(Tm2) - Val(Tm1), "0.000"))
                    If InStr(Trim(Vale), ".") > 0 Then
                        ResultVale = Val(Mid(Trim(Vale), 1, InStr(Trim(Vale), ".") - 1))
                        ResultVale = Trim(Val(ResultVale)) & "." & Format(Val(Val(Mid(Trim(Vale), InStr(Trim(Vale), ".") + 1)) * (60 / 10)), "00")
                    Else
                        ResultVale = Val(Vale)
                    End If
                    .Item(.Row, 7) = Val(Format(Val(ResultVale), "0.000"))
                End If
                ' The two usage cells are hours.minutes, so they are added as time and the total is
                ' kept as hours.minutes. A shift missing its open or
                ' close reading leaves its usage blank, which counts as 0.
                .Item(.Row, 8) = HoursToHm(HmToHours(Val(.Item(.Row, 4) & "")) + HmToHours(Val(.Item(.Row, 7) & "")))
                .Item(.Row, 9) = Val(RsRe("Avg") & "")
                .Item(.Row, 10) = Format(Val(RsRe("DieselRate") & ""), "0.00")
                ' Cost per hour is diesel rate times AVG, rounded to a whole number. Example: 90 ×
                ' 12 = 1080.
                .Item(.Row, 11) = Format(Val(.Item(.Row, 10) & "") * Val(.Item(.Row, 9) & ""), "0")
                ' Day cost is cost per hour × total usage in decimal hours. Example: 1080 × 7.5
                ' (7.30) = 8100, rounded to
                ' a whole number.
                .Item(.Row, 12) = Format(Val(.Item(.Row, 11) & "") * HmToHours(Val(.Item(.Row, 8) & "")), "0")
                .Item(.Row, 13) = Val(RsRe("Producedton") & "")
                ' Cost per ton is the day's cost divided by tons produced. Both are read back from
                ' formatted cells, so the rounding above carries into this value.
                .Item(.Row, 14) = Format(Val(.Item(.Row, 12) & "") / Val(.Item(.Row, 13) & ""), "0")
                .Item(.Row, 17) = Val(RsRe("SubCode") & "")
                .Item(.Row, 18) = Val(RsRe("Rno") & "")


            End While

            ' A cyan total row closes the grid. Its hidden key columns stay empty, so the edit
            ' keys refuse it with "Invalid Equipment".
            .Rows.Count = .Rows.Count + 1
            .Row = .Rows.Count - 1
            .Item(.Row, 1) = "Total"
            .Item(.Row, 6) = Val(TotDieselUsed)


            Trow = .Row
            For Tm = 0 To .Cols.Count - 1
                .SetCellStyle(Trow, Tm, TStyleCyan)
            Next

            ' Hides leading rows dated before the from date. Rows arrive in date order, so the
            ' loop stops at the first row on or after that date and leaves the rest visible. The
            ' total row has no date, so when the loop reaches it SDate still holds the last data
            ' row's date.
            For Trow = 2 To .Rows.Count - 1
                If UCase(Trim(.Item(Trow, 1) & "")) <> "TOTAL" Then
                    SDate = CDate(Trim(.Item(Trow, 1) & ""))
                End If
                ' The from date is rebuilt without its time of day, so a row dated that same day
                ' counts as on or after it.
                Dim FrDate As Date = CDate(Format(DtpFrDate.Value, "dd/MMM/yyyy"))
                If SDate >= FrDate Then
                    Exit For
                End If
                .Rows(Trow).Visible = False
            Next
            .AutoSizeRows()
            .Visible = True
        End With

    End Sub
    ''' <summary>
    ''' Enter on the to date focuses View and runs it directly.
    ''' </summary>
    Private Sub DtpToDate_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles DtpToDate.KeyDown
        If e.KeyCode = 13 Then
            CmdView.Focus()
            CmdView_Click(CmdView, SKClick)
        End If
    End Sub
    Private Sub DtpToDate_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DtpToDate.ValueChanged

    End Sub

    ''' <summary>
    ''' Handles grid keys: Ctrl+P prints, F4 exports, and E, O, L and Delete change the
    ''' VehicleExpenses issue record behind the selected row and then rebuild the grid.
    ''' </summary>
    Private Sub MsfReport_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MsfReport.KeyDown
        ' KeyCode 80 is the P key, so this branch is Ctrl+P. It prints fitted to the page, with
        ' preview, page setup and print dialogs, under a title that names the equipment and the
        ' date range.
        If e.KeyCode = 80 AndAlso e.Modifiers = Keys.Control Then
            Dim VTitle As String
            Dim Vpage As String
            VTitle = Trim(CboSubProduct.Text)
            Vpage = "EQUIPTMENTS REPORT " & VTitle & " FROM " & Format(DtpFrDate.Value, "dd/MMM/yyyy") & " TO " & Format(DtpToDate.Value, "dd/MMM/yyyy")
            MsfReport.PrintGrid("EQUIPTMENTSREPORT", PrintGridFlags.FitToPage Or PrintGridFlags.ShowPreviewDialog Or PrintGridFlags.ShowPageSetupDialog Or PrintGridFlags.ShowPrintDialog, Vpage, Chr(9) & Chr(9) & "Page {0} of {1}")
        ElseIf e.KeyCode = Keys.F4 Then
            ' Saves the grid, including its fixed header rows, as an .xls file, then opens that
            ' file in Excel through NewExcel. Cancelling the dialog leaves the name empty and
            ' stops with a message.
            Dim oSaveFileDialog As New SaveFileDialog
            Dim excelFileName As String = ""
            oSaveFileDialog.Filter = "(*.xls)|*.xls"
            If oSaveFileDialog.ShowDialog() = DialogResult.OK Then
                excelFileName = oSaveFileDialog.FileName
            End If
            oSaveFileDialog.Dispose()

            If Trim(excelFileName) = "" Then
                MsgBox("InValid File")
                Exit Sub
            End If

            MsfReport.SaveExcel(excelFileName, "EQUIPTMENTSREPORT", FileFlags.IncludeFixedCells)
            'add excel object
            Dim excel As Object = NewExcel()
            If excel Is Nothing Then
                MsgBox("It appears that Excel is not installed on this machine. This operation " & _
                       "requires MS Excel to be installed on this machine.", MsgBoxStyle.Critical)
                Exit Sub
            End If
            'open the exported file
            excel.Workbooks.Open(excelFileName)
            'show the file
            excel.Visible = True
        ElseIf e.KeyCode = Keys.E Then
            ' E sets the closing reading. Zero, negative or non-numeric input is refused.
            Dim ClosingHrs As Double = 0
            ClosingHrs = Val(InputBox("Enter the Closing HRS"))
            If Val(ClosingHrs) <= 0 Then
                MsgBox("Invalid Closing HRS")
                Exit Sub
            End If
            With MsfReport
                ' All row edits match the record using the selected grid row's hidden column 17 as
                ' SubCode and column 18 as RNo. Both must be positive or nothing is sent.
                If Val(.Item(.Row, 17) & "") <= 0 Then
                    MsgBox("Invalid Equipment")
                    Exit Sub
                End If
                If Val(.Item(.Row, 18) & "") <= 0 Then
                    MsgBox("Invalid Row")
                    Exit Sub
                End If
                Dim MatCode As Integer
                MatCode = 24
                Dim Strasql As String


                ' Besides setting NextFixHrs, this marks the record as adjusted, with date, time
                ' and user. The where clause skips records already adjusted, so E can give a
                ' record its closing hours only once. Transfered is blanked here, as in every
                ' edit.
                Strasql = "Update VehicleExpenses Set Adjt='Y',"
                Strasql = Strasql & "Transfered='',"
                Strasql = Strasql & "AdjtDate='" & Now.ToString("dd/MMM/yyyy") & "',"
                Strasql = Strasql & "Adjttime='" & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "',"
                Strasql = Strasql & "Adjtstaff='" & Val(MainForm.lblUserCode.Text) & "',NextFixHrs=" & Val(ClosingHrs)
                Strasql = Strasql & " where SubCode=" & Val(.Item(.Row, 17) & "") & " and RecIss='I' and MeterialCode=" & Val(MatCode) & " and isnull(de,'')<>'Y' and isnull(Adjt,'')<>'Y' and RNo=" & Val(.Item(.Row, 18) & "")

                If Not SKCREATE(Strasql, TranCon) Then
                    MsgBox("Create Error Kindly ReTry")
                    Exit Sub
                End If
                CmdView_Click(CmdView, SKClick)
            End With
        ElseIf e.KeyCode = Keys.O Then
            ' O replaces the opening reading and writes the same value to both CurrFixHrs and
            ' RunningHrs. Unlike E, it neither checks nor sets Adjt, so it can be repeated.
            Dim OpenHrs As Double = 0
            OpenHrs = Val(InputBox("Enter the Opening HRS"))
            If Val(OpenHrs) <= 0 Then
                MsgBox("Invalid Opening HRS")
                Exit Sub
            End If
            With MsfReport
                If Val(.Item(.Row, 17) & "") <= 0 Then
                    MsgBox("Invalid Equipment")
                    Exit Sub
                End If
                If Val(.Item(.Row, 18) & "") <= 0 Then
                    MsgBox("Invalid Row")
                    Exit Sub
                End If
                Dim MatCode As Integer
                MatCode = 24
                Dim Strasql As String

                Strasql = "Update VehicleExpenses Set Transfered='',"
                Strasql = Strasql & "Edistaff='" & Val(MainForm.lblUserCode.Text) & "',CurrFixHrs=" & Val(OpenHrs) & ",RunningHrs=" & Val(OpenHrs)
                Strasql = Strasql & " where SubCode=" & Val(.Item(.Row, 17) & "") & " and RecIss='I' and MeterialCode=" & Val(MatCode) & " and isnull(de,'')<>'Y' and RNo=" & Val(.Item(.Row, 18) & "")

                If Not SKCREATE(Strasql, TranCon) Then
                    MsgBox("Create Error Kindly ReTry")
                    Exit Sub
                End If
                CmdView_Click(CmdView, SKClick)
            End With
        ElseIf e.KeyCode = Keys.L Then
            ' L asks for a password, compared without regard to case, then overwrites the record's
            ' litres (Pieces). The litres entered are not range-checked, so blank input writes 0.
            If UCase(Trim(InputBox("Enter the Password"))) <> "XX" Then
                MsgBox("Invalid Password")
                Exit Sub
            End If
            Dim TokenLtrs As Double = 0
            TokenLtrs = Val(InputBox("Enter the Input LTRS"))

            With MsfReport
                If Val(.Item(.Row, 17) & "") <= 0 Then
                    MsgBox("Invalid Equipment")
                    Exit Sub
                End If
                If Val(.Item(.Row, 18) & "") <= 0 Then
                    MsgBox("Invalid Row")
                    Exit Sub
                End If
                Dim MatCode As Integer
                MatCode = 24
                Dim Strasql As String

                Strasql = "Update VehicleExpenses Set "
                Strasql = Strasql & "Transfered='',"
                Strasql = Strasql & "Edistaff='" & Val(MainForm.lblUserCode.Text) & "',Pieces=" & Val(TokenLtrs)
                Strasql = Strasql & " where SubCode=" & Val(.Item(.Row, 17) & "") & " and RecIss='I' and MeterialCode=" & Val(MatCode) & " and isnull(de,'')<>'Y' and RNo=" & Val(.Item(.Row, 18) & "")

                If Not SKCREATE(Strasql, TranCon) Then
                    MsgBox("Create Error Kindly ReTry")
                    Exit Sub
                End If
                CmdView_Click(CmdView, SKClick)
            End With
        ElseIf e.KeyCode = Keys.Delete Then
            ' Delete is a soft delete: after the password, De is set to Y with date, time and
            ' user. This drops the record from the report, because every query here filters out
            ' De='Y'.
            If UCase(Trim(InputBox("Enter the Password"))) <> "XX" Then
                MsgBox("Invalid Password")
                Exit Sub
            End If
            With MsfReport

                If Val(.Item(.Row, 17) & "") <= 0 Then
                    MsgBox("Invalid Equipment")
                    Exit Sub
                End If
                If Val(.Item(.Row, 18) & "") <= 0 Then
                    MsgBox("Invalid Row")
                    Exit Sub
                End If
                Dim MatCode As Integer
                MatCode = 24
                Dim Strasql As String

                Strasql = "Update VehicleExpenses Set De='Y',"
                Strasql = Strasql & "Transfered='',"
                Strasql = Strasql & "DeDated='" & Now.ToString("dd/MMM/yyyy") & "',"
                Strasql = Strasql & "DeTime='" & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "',"
                Strasql = Strasql & "Destaff='" & Val(MainForm.lblUserCode.Text) & "'"
                Strasql = Strasql & " where SubCode=" & Val(.Item(.Row, 17) & "") & " and RecIss='I' and MeterialCode=" & Val(MatCode) & " and isnull(de,'')<>'Y' and RNo=" & Val(.Item(.Row, 18) & "")


                If Not SKCREATE(Strasql, TranCon) Then
                    MsgBox("Create Error Kindly ReTry")
                    Exit Sub
                End If
                CmdView_Click(CmdView, SKClick)
            End With
        End If



    End Sub

    Private Sub MsfReport_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MsfReport.Click

    End Sub

    ''' <summary>
    ''' Adds one diesel issue record for the chosen equipment, dated DtpDate, with the entered hours
    ''' as its opening reading and the entered litres.
    ''' </summary>
    Private Sub CmdSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdSave.Click
        ' The round trip through a date-only format drops any time of day before the future-date
        ' check against the server date.
        DtpDate.Value = Format(DtpDate.Value, "dd/MMM/yyyy")
        If DtpDate.Value > MainForm.DtpServerDate.Value Then
            MsgBox("Not Accept Future Date ")
            DtpDate.Focus()
            Exit Sub
        End If
        ' Reloads the cash counter list for this node and picks its first entry. The simulated
        ' Enter then lets the branch handler fill in or pick a branch, which the next check needs.
        CboCashCounter = FillComboBox(CboCashCounter, "select CashCounter Name,CashcounterCode Code from CashCounter where isnull(Active,'')<>'N' and isnull(Node_id,'')='" & Trim(Node_Id) & "'", MainCon, "")
        If CboCashCounter.Items.Count > 0 Then
            CboCashCounter.Text = CboCashCounter.Items(0)
        End If
        CboCashCounter_KeyDown(CboCashCounter, E1)

        ' The branch code is the number after the first backtick in the branch text. Without a
        ' backtick, InStr gives 0 and the whole text is read, so a plain name gives 0 and is
        ' refused.
        If Val(Trim(Mid(CboBranch.Text, InStr(Trim(CboBranch.Text), "`") + 1))) <= 0 Then
            MsgBox("Invalid Branch")
            Exit Sub
        End If


        If Val(TxtHRS.Text) = 0 Then
            MsgBox("Invalid Hours")
            Exit Sub
        End If

        If Trim(CboSubProduct.Text) = "" Then
            MsgBox("Invalid Equipment")
            CboSubProduct.Focus()
            Exit Sub
        End If
        Dim TMaterialCode As Integer
        TMaterialCode = 24
        Dim SNO As Integer = 0
        Dim TxnId As Long
        Dim Refno As Double
        Dim Rstemp As SqlDataReader
        Dim Field As String
        Dim values As String
        Dim trans As SqlTransaction


        Field = ""
        values = ""

        Dim VSubcode As Integer = 0
        ' Looks up the equipment by name to get its SubCode; an unknown name stops the save.
        Rstemp = SKDATA("Select * from SubProduct where SubProName='" & Replace(Trim(CboSubProduct.Text), "'", "''") & "'", MainCon)
        If Rstemp.Read Then
            VSubcode = Val(Rstemp("SubCode") & "")
        End If
        Rstemp.Close()
        If Val(VSubcode) <= 0 Then
            MsgBox("Invalid Equipment")
            CboSubProduct.Focus()
            Exit Sub
        End If

        ' Any error from here on jumps to Line2. SNO records whether the transaction has begun, so
        ' the handler rolls back only when one exists.
        On Error GoTo Line2
' Retry point: choosing Yes in the error prompt resumes here with a new connection and a new
' transaction.
Line1:
        SNO = 0
        Dim Mcon As New SqlConnection(TranStr)
        Mcon.Open()
        Dim ObjCmd As New SqlClient.SqlCommand("Select * from sysobjects", Mcon)
        Dim ObjRs As SqlDataReader
        ObjRs = ObjCmd.ExecuteReader
        If Not ObjRs.IsClosed Then ObjRs.Close()
        trans = Mcon.BeginTransaction
        SNO = 1
        '------ReadBControl-----------------
        ObjCmd = New SqlClient.SqlCommand("Select * from " & TRANDB & ".Dbo.BControl with (updlock)", Mcon)
        ObjCmd.Transaction = trans
        Rstemp = ObjCmd.ExecuteReader
        TxnId = 1

        Refno = 1
        Dim Yearkeycontrol As String = ""
        If Rstemp.Read Then
            If Not Rstemp("TyreTransNo") Is System.DBNull.Value Then
                TxnId = Rstemp("TyreTransNo") + 1
            End If
            If Not Rstemp("RefNo") Is System.DBNull.Value Then
                Refno = Rstemp("RefNo") + 1
            End If

            Yearkeycontrol = IIf(Rstemp("YearControl") & "" = "", "", Rstemp("YearControl"))

        End If
        If Not Rstemp.IsClosed Then Rstemp.Close()


        ' The command text is replaced before each execution; only the connection and transaction
        ' carry over.
        ObjCmd = New SqlClient.SqlCommand("select * from VehicleExpenses whre 1=2", Mcon)
        ObjCmd.Transaction = trans
        ' The new counter values are written back in the same transaction, so a rollback undoes
        ' them as well.
        ObjCmd.CommandText = "Update Bcontrol set TyreTransNo=" & TxnId & ",RefNo=" & Refno
        ObjCmd.ExecuteNonQuery()

        ' The insert is built as two parallel lists of columns and values, and their orders must
        ' stay matched.
        Field = "DriverCode,"
        values = "0,"
        Field = Field & "CusCode,"
        values = values & "0,"

        Field = Field & "CollCode,"
        values = values & "0,"

        Field = Field & "MaintainCode,"
        values = values & "0,"

        ' CurrFixHrs and RunningHrs take the entered hours and NextFixHrs takes 0. The report
        ' reads CurrFixHrs as an open reading and NextFixHrs as a close reading, and E fills
        ' NextFixHrs later.
        Field = Field & "CurrFixHrs,"
        values = values & Val(TxtHRS.Text) & ","

        Field = Field & "NextFixHrs,"
        values = values & "0,"

        Field = Field & "RunningHrs,"
        values = values & Val(TxtHRS.Text) & ","


        Field = Field & "RDate,"
        values = values & "'" & Format(DtpDate.Value, "dd/MMM/yyyy") & "',"
        Field = Field & "BillDate,"
        values = values & "'" & Format(DtpDate.Value, "dd/MMM/yyyy") & "',"
        Field = Field & "BillNo,"
        values = values & "@BillNo,"
        ' BillNo is LI, the transaction number, a hyphen, YearControl and the branch code.
        ' Example: TxnId 41, YearControl Y and branch 3 give LI41-Y3. Parameters added to ObjCmd
        ' travel with the insert run below.
        ObjCmd.Parameters.AddWithValue("@BillNo", "LI" & Val(TxnId) & "-" & Yearkeycontrol & Val(Trim(Mid(CboBranch.Text, InStr(Trim(CboBranch.Text), "`") + 1))))

        Field = Field & "SubCode,"
        values = values & Val(VSubcode) & ","
        Field = Field & "MeterialCode,"
        values = values & Val(TMaterialCode) & ","
        Field = Field & "EanCode,"
        values = values & "" & "'',"
        Field = Field & "Pieces,"
        values = values & "" & Val(TxtLtrs.Text) & ","
        Field = Field & "Rate,"
        values = values & "" & "" & "0,"
        Field = Field & "Amount,"
        values = values & "" & "0,"

        Field = Field & "RefNo,"
        values = values & "" & Refno & ","
        Field = Field & "RecIssNo,"
        values = values & "" & Val(TxnId) & ","

        Field = Field & "YearControl,"
        values = values & "" & "@YearControl,"
        ObjCmd.Parameters.AddWithValue("@YearControl", Yearkeycontrol & "")

        Field = Field & "Remarks,"
        values = values & "" & "'EQUIPMENT REPORT',"

        Field = Field & "Node_Id,"
        values = values & "" & "@Node_Id,"
        ObjCmd.Parameters.AddWithValue("@Node_Id", Node_Id & "")

        Field = Field & "CashCounterCode,"
        values = values & "" & "@CashCounterCode,"
        ObjCmd.Parameters.AddWithValue("@CashCounterCode", Trim(Mid(CboCashCounter.Text, InStr(Trim(CboCashCounter.Text), "`") + 1)))

        Field = Field & "Branch,"
        values = values & "" & Val(Trim(Mid(CboBranch.Text, InStr(Trim(CboBranch.Text), "`") + 1))) & ","

        Field = Field & "ProjectCode,"
        values = values & "" & "26" & ","

        Field = Field & "updated,"
        values = values & "" & "'" & Now.ToString("dd/MMM/yyyy") & "',"

        Field = Field & "upstaff,"
        values = values & "" & Val(Trim(frmSKSUNMAIN.lblusercode.Text)) & ","

        ' uptime is the current time of day. The report puts the record in the day shift when this
        ' time lies between midnight and noon.
        Field = Field & "uptime,"
        values = values & "" & "'" & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "',"

        Field = Field & "edi,"
        values = values & "" & "'N',"
        Field = Field & "de,"
        values = values & "" & "'N',"

        Field = Field & "RecPay,"
        values = values & "" & "'LI',"
        Field = Field & "FullTank,"
        values = values & "" & "'N',"

        Field = Field & "Flag,"
        values = values & "" & "'',"
        ' RecIss 'I' together with MeterialCode 24 makes the record visible to the report and to
        ' the grid edit keys.
        Field = Field & "RecIss"

        values = values & "" & "'I'"

        ObjCmd.CommandText = "insert into VehicleExpenses(" & Field & ") values (" & values & ")"
        ObjCmd.ExecuteNonQuery()
' Reached both by falling through after a successful insert and by an error; an empty
' Err.Description tells the two apart.
Line2:
        If Trim(Err.Description) <> "" Then
            ' On Yes, the description is cleared, the work is rolled back and the whole save is
            ' retried. On No, the work is rolled back and the entered values stay on the form.
            If MsgBox(Err.Description & "Are You Continue", vbYesNo) = vbYes Then
                Err.Description = ""
                If SNO = 1 Then
                    trans.Rollback()
                End If
                If Not Mcon Is Nothing Then Mcon.Close()
                Resume Line1
            Else
                If SNO = 1 Then
                    trans.Rollback()
                End If
                If Not Mcon Is Nothing Then Mcon.Close()
            End If
        Else
            ' On success, committing releases the BControl lock; then the inputs are cleared and
            ' the report is rebuilt.
            trans.Commit()
            Mcon.Close()

            TxtLtrs.Text = ""
            TxtHRS.Text = ""
            CmdView_Click(CmdView, SKClick)
        End If
    End Sub


    Private Sub CboCashCounter_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboCashCounter.Enter
        BackColorSk(sender, 1)
    End Sub
    ''' <summary>
    ''' Enter on a filled cash counter leads on to the branch. For SRR09 and SRR15, the list comes
    ''' from the MULTYBRANCHCODE parameter, or from DefaultBranch when that is empty, and is dropped
    ''' open. Otherwise, an empty branch combo is filled from DEFAULTBRANCHCODE (all active branches
    ''' when it is 0).
    ''' </summary>
    Private Sub CboCashCounter_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CboCashCounter.KeyDown
        If e.KeyCode = 13 Then
            If Trim(CboCashCounter.Text) <> "" Then
                If UCase(Trim(compcode)) = "SRR09" Or UCase(Trim(compcode)) = "SRR15" Then
                    If Trim(CboBranch.Text) <> "" Then
                        CboBranch_KeyDown(CboBranch, e)
                    Else
                        If Trim(CboBranch.Text) = "" Then
                            CboBranch = FillComboBox1(CboBranch, "Select Branch Name,BranchCode Code from Branch where isnull(active,'')<>'N' and BranchCode in(" & IIf(Trim(SKPARAMCONTROL("MULTYBRANCHCODE", "ParamText")) = "", Val(DefaultBranch), Trim(SKPARAMCONTROL("MULTYBRANCHCODE", "ParamText"))) & ") ", MainCon, "", 1)
                        End If
                        CboBranch.Focus()
                        SendKeys.Send("{F4}")
                    End If
                Else
                    If Trim(CboBranch.Text) = "" Then
                        CboBranch = FillComboBox(CboBranch, IIf(Val(Trim(SKPARAMCONTROL("DEFAULTBRANCHCODE", "PARAMLONG"))) = 0, "select Branch Name,BranchCode Code from Branch where isnull(active,'')<>'N' order by Branch", "select Branch Name,BranchCode Code,1 Rno from Branch where isnull(active,'')<>'N' and branchcode in(" & Val(Trim(SKPARAMCONTROL("DEFAULTBRANCHCODE", "PARAMLONG"))) & ") order by rno"), MainCon, "")
                    End If

                    ' With several branches the choice is left to the user; a single branch is
                    ' selected and passed on; no branches gives a message.
                    If CboBranch.Items.Count > 1 Then
                        '  Do Nothing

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
    ''' Enter does nothing here. F1 reloads the branch list; outside SRR09 and SRR15, the branch
    ''' from DEFAULTBRANCHCODE is tagged Rno 0 and the others Rno 1, so it sorts first.
    ''' </summary>
    Private Sub CboBranch_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CboBranch.KeyDown
        If e.KeyCode = 13 Then
        ElseIf e.KeyCode = Keys.F1 Then
            If UCase(Trim(compcode)) = "SRR09" Or UCase(Trim(compcode)) = "SRR15" Then
                CboBranch = FillComboBox1(CboBranch, "select Branch Name,BranchCode Code from Branch where isnull(Active,'')<>'N' ", MainCon, "", 1)
                CboBranch.Focus()
                SendKeys.Send("{F4}")
            Else
                CboBranch = FillComboBox(CboBranch, IIf(Val(Trim(SKPARAMCONTROL("DEFAULTBRANCHCODE", "PARAMLONG"))) = 0, "select Branch Name,BranchCode Code,0 Rno from Branch where isnull(active,'')<>'N' order by Branch", "select Branch Name,BranchCode Code,0 Rno from Branch where isnull(active,'')<>'N' and branchcode in(" & Val(Trim(SKPARAMCONTROL("DEFAULTBRANCHCODE", "PARAMLONG"))) & ") union select Branch Name,BranchCode Code,1 Rno from Branch where isnull(active,'')<>'N' and branchcode not in(" & Val(Trim(SKPARAMCONTROL("DEFAULTBRANCHCODE", "PARAMLONG"))) & ") order by rno"), MainCon, "")

                If CboBranch.Items.Count > 1 Then
                    '  Do Nothing
                ElseIf CboBranch.Items.Count = 1 Then
                    CboBranch.Text = CboBranch.Items(0)
                Else
                    MsgBox("Please Create Branch")
                End If
            End If
        Else

        End If
    End Sub
    Private Sub CboBranch_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboBranch.Leave
        BackColorSk(sender, 0)

    End Sub
    Private Sub CboCashCounter_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboCashCounter.Leave
        BackColorSk(sender, 0)
    End Sub

    ''' <summary>
    ''' Only minimizes the form, so FormClosed does not run and VFrmEquipmentsReports stays set. The
    ''' grid and inputs remain for when the form is restored.
    ''' </summary>
    Private Sub CmdExit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdExit.Click
        MainForm.Picture1.Visible = True
        Me.WindowState = FormWindowState.Minimized
        MainForm.ViewSet()
    End Sub
End Class
