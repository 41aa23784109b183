''' <summary>
''' Builds a sales comparison by party and sub-product for a date range. It shows the result either
''' as a colour-coded C1FlexGrid or as a bar chart of the top 25 names. CmdView_Click and
''' CmdChart_Click both rebuild a scratch table, SKVSALESREP plus Node_Id, from the sales table
''' using the date and combo filters, then read it back. The C key on the grid reads the same table,
''' so one of those buttons must run first. The party and sub-product combos supply codes from the
''' text after a backtick, while the city combo supplies its plain text. Enter walks focus from
''' field to field toward the View button, and the grid can be printed or saved to Excel.
''' </summary>
Public Class FrmSalesCompareReport
    Dim R As Integer
    Dim RowSet As Integer
    Dim DataFind As Boolean, StrPass As Boolean
    Dim b As String
    Dim EntMode As Integer
    Dim SkCon As String, StrColumn As String, StrInsert As String
    Dim BooBranch As Boolean, BooPCounter As Boolean, BooProName As Boolean, BooSubProName As Boolean, BooTagtype As Boolean
    ''' <summary>
    ''' Holds the top-25 chart query that CmdChart_Click builds and then runs through SKDATA, one
    ''' bar per name.
    ''' </summary>
    Dim STRSTR As String
    Private Sub FrmSalesCompareReport_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Activated
    End Sub
    Private Sub FrmSalesCompareReport_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        ' Shows the main window's picture again, clears the global flag for this form and calls
        ' MainForm.ViewSet. CmdExit only minimizes, so this runs only when the form is really
        ' closed.
        MainForm.Picture1.Visible = True : VFrmSalesCompareReport = False : MainForm.ViewSet()
    End Sub
    Private Sub FrmSalesCompareReport_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        emp()
        ' Both dates start at the server date, so an untouched form reports a single day.
        DtpFrDate.Value = Microsoft.VisualBasic.Format(ServerDate, "dd/MMM/yyyy")
        DtpToDate.Value = Microsoft.VisualBasic.Format(ServerDate, "dd/MMM/yyyy")
        CmbParty.Focus()
    End Sub
    Private Sub emp()
        ' The "ALL" argument matches the text that the report code treats as no filter. Any other
        ' choice is read as the numeric code after the first backtick in the combo text.
        CmbParty = conset.FillComboBox1(CmbParty, "Select CusName Name,CusCode Code from Customer where isnull(de,'')<>'Y' and Category like 'CUSTOMER%' order by Name", MainCon, "ALL", 1)
        ' Only active sub-products not flagged Sales = 'N' are listed at load. F1 on this combo
        ' reloads the list without the Sales condition.
        CboSubProName = conset.FillComboBox1(CboSubProName, "Select SubProName Name,SubCode Code from SubProduct where isnull(active,'')<>'N' and isnull(Sales,'')<>'N' order by Name", MainCon, "ALL", 1)
    End Sub
    Private Sub CmdView_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmdView.Click
        ' Rebuilds the scratch table from sales for the chosen dates and filters, reads it back as
        ' a four-level report and colours the grid. CmdChart_Click repeats the same steps, so a
        ' change to the query shape must be made in both.
        Dim cn As New SqlClient.SqlConnection
        Dim STR As String
        Dim cgrid As C1.Win.C1FlexGrid.C1FlexGrid
        Dim cell As C1.Win.C1FlexGrid.CellStyle
        Dim cell1 As C1.Win.C1FlexGrid.CellStyle
        Dim cell2 As C1.Win.C1FlexGrid.CellStyle
        Dim cell3 As C1.Win.C1FlexGrid.CellStyle
        Dim cell4 As C1.Win.C1FlexGrid.CellStyle
        Dim cell5 As C1.Win.C1FlexGrid.CellStyle
        Dim cell6 As C1.Win.C1FlexGrid.CellStyle
        Dim cell7 As C1.Win.C1FlexGrid.CellStyle
        Dim cell8 As C1.Win.C1FlexGrid.CellStyle
        Dim cell9 As C1.Win.C1FlexGrid.CellStyle
        Dim cell10 As C1.Win.C1FlexGrid.CellStyle
        Dim i As Integer
        cn.ConnectionString = TranStr
        cn.Open()
        ' The grid and the chart share one place on the form: View shows the grid and Chart shows
        ' the chart.
        Chart1.Visible = False : Msf.Visible = True
        ' Each scratch row is one sub-product, party and day from sales, with deleted rows and
        ' zero codes left out. Pieces count only for RecIss 'I', and Total is added for 'I' and
        ' subtracted for any other RecIss. For example, an issue of 500 and a return of 100 in one
        ' group give SalAmount 400, while SalQty counts only the issued pieces. PQty and PAmount
        ' are always 0, and the Node_Id suffix keeps each node's table apart.
        STR = "Select Null RDate,TCusCode,(select Top 1 CusName from " & MAINDB & ".Dbo.Customer where cusCode=d.TCusCode) VendorName,(select Top 1 SubProname from " & MAINDB & ".Dbo.SubProduct where SubCode=d.subcode) ItemName,subCode,0 PQty,SUM(Case when RecIss= 'I' then Pieces else 0 End) SalQty,0 PAmount,SUM(Case when RecIss= 'I' then Total else -Total End) SalAmount into SKVSALESREP" & Trim(Node_Id) & " from sales D where isnull(TCusCode,0)<>0 and ISNULL(de,'')<>'Y' and RDate Between '" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' and ISNULL(subcode,0)<>0  "
        If Trim(CboSubProName.Text) <> "" And Trim(CboSubProName.Text) <> "ALL" Then
            ' The code is whatever follows the first backtick. For "ABC`25", InStr gives 4, Mid
            ' from 5 yields "25" and SubCode=25 is added. With no backtick, InStr is 0, Mid
            ' returns the whole text, Val of a name gives 0 and no filter is added.
            If Val(Trim(Microsoft.VisualBasic.Mid(CboSubProName.Text, InStr(Trim(CboSubProName.Text), "`") + 1))) > 0 Then
                STR = STR & " and D.SubCode=" & Val(Trim(Microsoft.VisualBasic.Mid(CboSubProName.Text, InStr(Trim(CboSubProName.Text), "`") + 1)))
            End If
        End If
        ' A party choice wins over a city. The city filter is reached only when the party box is
        ' blank or ALL, so a party whose code reads as 0 adds neither filter.
        If Trim(CmbParty.Text) <> "" And Trim(CmbParty.Text) <> "ALL" Then
            If Val(Trim(Microsoft.VisualBasic.Mid(CmbParty.Text, InStr(Trim(CmbParty.Text), "`") + 1))) > 0 Then
                STR = STR & " and isnull(D.TCusCode,0)=" & Val(Trim(Microsoft.VisualBasic.Mid(CmbParty.Text, InStr(Trim(CmbParty.Text), "`") + 1)))
            End If
        ElseIf Trim(CboCity.Text) <> "" And Trim(CboCity.Text) <> "ALL" Then
            ' The city is matched through Customer in the main database. Single quotes are doubled
            ' so that a city name with an apostrophe stays inside the SQL string literal.
            STR = STR & " and isnull(D.TCuscode,0) in(Select distinct CusCode from " & MAINDB & ".Dbo.Customer where isnull(de,'')<>'Y' and City='" & Replace(Trim(CboCity.Text), "'", "''") & "') "
        End If
        ' Grouping by RDate keeps one row per day even though the selected RDate is Null. The
        ' report query below sums these daily rows again.
        STR = STR & " group by subcode,TCusCode,RDate "
        ' SELECT INTO creates the table and fails if the name already exists, so SKCLEAR runs on
        ' the same name before SKCREATE.
        SKCLEAR("SKVSALESREP" & Trim(Node_Id), TranCon)
        SKCREATE(STR, TranCon)
        ' The report is a union of four row kinds tagged by Sno: 0 is a party heading with the
        ' party name also in ItemName, 1 is one line per item of that party, 2 is the party
        ' subtotal and 3 is the grand total. The result's column names come from this first
        ' select.
        STR = "select 0 Sno,TCusCode,VendorName PartyName,VendorName ItemName,Null subCode,Null Pur_Qty,Null Qty,Null Pur_Wt,Null Amount from SKVSALESREP" & Trim(Node_Id) & " D "
        STR = STR & " where isnull(TCusCode,0)<>0 and ISNULL(subcode,0)<>0  group by TCusCode,VendorName  "
        STR = STR & " union all "
        STR = STR & " select 1 Sno,TCusCode,VendorName PartyName,ItemName,subCode,SUM(PQty) Pur_Qty,SUM(SalQty) Sal_Qty,sum(PAmount) Pur_Amt,sum(SalAmount) Sal_Amt from SKVSALESREP" & Trim(Node_Id) & " D "
        STR = STR & " where isnull(TCusCode,0)<>0 and ISNULL(subcode,0)<>0  group by subcode,TCusCode,VendorName,ItemName  "
        STR = STR & " union all  select 2 Sno,TCusCode,VendorName PartyName,Null ItemName,Null subCode,SUM(PQty) Pur_Qty,SUM(SalQty) Sal_Qty,sum(PAmount) Pur_Amount,SUM(SalAmount) Sal_Amt "
        STR = STR & " from SKVSALESREP" & Trim(Node_Id) & " D where isnull(TCusCode,0)<>0  and ISNULL(subcode,0)<>0  group by TCusCode,VendorName "
        ' The grand total uses a run of z's as PartyName, so the ascending sort places it after
        ' every real party.
        STR = STR & " union all  select 3 Sno,Null TCusCode,'zzzzzzzzzzzzzzzzzzzzz' PartyName,'TOTAL' ItemName,Null subCode,SUM(PQty) Pur_Qty,sum(SalQty) Sal_Wty,sum(PAmount) Pur_Amount,sum(SalAmount) Sal_Amount from SKVSALESREP" & Trim(Node_Id) & " D where isnull(TCusCode,0)<>0  and ISNULL(subcode,0)<>0  "
        ' Sorting by PartyName, then TCusCode, then Sno keeps each party's heading, items and
        ' subtotal together in that order, even when two parties share a name.
        STR = STR & " order by PartyName,TCusCode,Sno,ItemName "

        Dim adp As New SqlClient.SqlDataAdapter(STR, cn)
        Dim ds As New DataSet
        adp.Fill(ds, "SKVSALESREPORT" & Node_Id)
        ' After Fill the DataSet holds the rows, so the connection is released before the grid is
        ' bound.
        cn.Dispose()
        With Msf
            ' Setting DataSource to Nothing first makes the grid drop the previous binding before
            ' the new table is attached.
            .DataSource = Nothing
            .DataSource = ds.Tables("SKVSALESREPORT" & Node_Id)
            .Refresh()
            .Cols(0).Visible = False
            .Cols(1).Visible = False
            .Cols(2).Visible = False
            .Cols(3).Width = 600
            .Cols(4).Visible = False
            .Cols(5).Visible = False
            .Cols(6).Width = 125
            .Cols(7).Visible = False
            .Cols(8).Width = 150
            .Focus()
            'POSTING STYLE
            cell5 = Nothing : cell5 = .Styles.Add("Yellow") : cell5.BackColor = Color.Yellow
            cell2 = Nothing : cell2 = .Styles.Add("Cyan") : cell2.BackColor = Color.Cyan
            cell7 = Nothing : cell7 = .Styles.Add("White") : cell7.BackColor = Color.White
            cell = Nothing : cell = .Styles.Add("Blue") : cell.BackColor = Color.MediumPurple
            cell4 = Nothing : cell4 = .Styles.Add("Green") : cell4.BackColor = Color.LightGreen
            cell6 = Nothing : cell6 = .Styles.Add("Rose") : cell6.BackColor = Color.DeepPink
            cell3 = Nothing : cell3 = .Styles.Add("Gray") : cell3.BackColor = Color.LightGray
            cell1 = Nothing : cell1 = .Styles.Add("Orange") : cell1.BackColor = Color.Orange
            ' Row 0 is the header, so styling starts at row 1. The number in column 0 picks a
            ' colour for the whole row: 0 yellow, 1 white, 2 cyan, 3 and 4 orange, 5 deep pink, 6
            ' cyan, 7 purple, 9999 light gray, and anything else white.
            For i = 1 To .Rows.Count - 1
                If Val(.Item(i, 0)) = 0 Then
                    For j = 0 To .Cols.Count - 1
                        .SetCellStyle(i, j, cell5)
                    Next j
                ElseIf Val(.Item(i, 0)) = 1 Then
                    For j = 0 To .Cols.Count - 1
                        .SetCellStyle(i, j, cell7)
                    Next j
                ElseIf Val(.Item(i, 0)) = 2 Then
                    For j = 0 To .Cols.Count - 1
                        .SetCellStyle(i, j, cell2)
                    Next j
                ElseIf Val(.Item(i, 0)) = 3 Then
                    For j = 0 To .Cols.Count - 1
                        .SetCellStyle(i, j, cell1)
                    Next j
                ElseIf Val(.Item(i, 0)) = 4 Then
                    For j = 0 To .Cols.Count - 1
                        .SetCellStyle(i, j, cell1)
                    Next j
                ElseIf Val(.Item(i, 0)) = 5 Then
                    For j = 0 To .Cols.Count - 1
                        .SetCellStyle(i, j, cell6)
                    Next j
                ElseIf Val(.Item(i, 0)) = 6 Then
                    For j = 0 To .Cols.Count - 1
                        .SetCellStyle(i, j, cell2)
                    Next j
                ElseIf Val(.Item(i, 0)) = 7 Then
                    For j = 0 To .Cols.Count - 1
                        .SetCellStyle(i, j, cell)
                    Next j
                ElseIf Val(.Item(i, 0)) = 9999 Then
                    For j = 0 To .Cols.Count - 1
                        .SetCellStyle(i, j, cell3)
                    Next j
                Else
                    For j = 0 To .Cols.Count - 1
                        .SetCellStyle(i, j, cell7)
                    Next j
                End If
            Next i
        End With

    End Sub
    ''' <summary>
    ''' Takes the control as Object and sets backcolor late-bound, so any control with a BackColor
    ''' property works. The Enter handlers pass 1 for the aqua focus colour, and the Leave handlers
    ''' pass 0 to return to white.
    ''' </summary>
    Public Sub BackColorSk(ByVal Str As Object, ByVal Pattern As Integer)
        If Pattern = 1 Then
            Str.backcolor = Color.Aqua
        Else
            Str.backcolor = Color.White
        End If
    End Sub
    Private Sub CboSubProName_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboSubProName.Enter
        BackColorSk(sender, 1)
    End Sub
    Private Sub CboSubProName_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CboSubProName.KeyDown
        ' Enter walks the filters in order: sub-product, from date, to date, then the View button.
        If e.KeyCode = Keys.Enter Then
            DtpFrDate.Focus()
        ElseIf e.KeyCode = Keys.F1 Then
            ' F1 reloads every active sub-product, without the Sales condition used at load, then
            ' sends F4 to drop the list open.
            CboSubProName = FillComboBox1(CboSubProName, "Select SubProName Name,SubCode Code from SubProduct where isnull(active,'')<>'N'  order by Name", MainCon, "ALL", 1)
            SendKeys.Send("{F4}")
        End If
    End Sub
    Private Sub CboSubProName_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboSubProName.Leave
        BackColorSk(sender, 0)
    End Sub
    Private Sub DtpFrDate_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles DtpFrDate.KeyDown
        If e.KeyCode = Keys.Enter Then
            DtpToDate.Focus()
        End If
    End Sub
    Private Sub DtpToDate_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles DtpToDate.KeyDown
        If e.KeyCode = Keys.Enter Then
            ' View is enabled here, once the to date has been confirmed with Enter.
            CmdView.Enabled = True
            CmdView.Focus()
        End If
    End Sub
    Private Sub SKTimer_Tick(ByVal sender As Object, ByVal e As System.EventArgs) Handles SKTimer.Tick
        ' On every tick this compares two dates on MainForm. When the first is later than the
        ' second, the timer stops, a message is shown and End terminates the whole application.
        If MainForm.DtpFrDate.Value > MainForm.DtpToDate.Value Then
            SKTimer.Enabled = False : MsgBox("License Expired") : End
        End If
    End Sub
    Private Sub Msf_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles Msf.Enter
        LblHelp.Text = "[P] PRINT  [F4] EXCEL POSTING"
    End Sub
    Private Sub Msf_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Msf.KeyDown
        ' Ctrl+P prints the grid scaled to page width and shows the page setup, preview and print
        ' dialogs. The header carries the branch and date range, and the footer shows the page
        ' number out of the page count.
        If e.KeyCode = Keys.P And e.Modifiers = Keys.Control Then
            Dim STRHEAD1, STRHEAD As String
            STRHEAD = "VENDOR PURCHASE SALES REPORT [" & Trim(DefaultBranchName) & "] FROM " & Format(DtpFrDate.Value, "dd/MMM/yyyy") & " TO " & Format(DtpToDate.Value, "dd/MMM/yyyy")
            Msf.PrintGrid("VENDORPURCHASESALESREPORT", C1.Win.C1FlexGrid.PrintGridFlags.FitToPageWidth Or C1.Win.C1FlexGrid.PrintGridFlags.ShowPageSetupDialog Or C1.Win.C1FlexGrid.PrintGridFlags.ShowPreviewDialog Or C1.Win.C1FlexGrid.PrintGridFlags.ShowPrintDialog, STRHEAD, vbTab & vbTab & "Page {0} of {1}")
        ElseIf e.KeyCode = Keys.C Then
            Dim STR As String
            SKCLEAR("SKSalPurComp", TranCon)
            ' One row per party with summed quantities and amounts. The party code goes into the
            ' maker column, while TCusCode and the product codes are set to 0.
            STR = "select 0 TCusCode,Null CustomerName,0 ProCode,0 SubCode,Null ProName,Null SubProName,Null RDate,TCusCode maker,VendorName,sum(PQty) PurQty,sum(SalQty) SalQty,sum(PAmount) PurAmount,sum(SalAmount) SalAmount into SKSalPurComp from SKVSALESREP" & Trim(Node_Id) & " "
            STR = STR & " where isnull(TCusCode,0)<>0 group by TCusCode,VendorName "
            ' StockFilter and ReportOrder are set before CmdReport_Click is called directly with
            ' E1. The report form is closed and shown again, and its labels are filled after Show.
            If SKCREATE(STR, TranCon) = True Then
                StockFilter = "VENDORWISEPURSALCOMPARE"
                RepStockReport.Close()
                RepStockReport.Show()
                RepStockReport.LblHead.Text = UCase(Trim(COM)) : RepStockReport.LblReportName.Text = "PURCHASE SALES COMPARE VENDOR WISE"
                ReportOrder = " order by VendorName,Maker "
                RepStockReport.CmdReport_Click(RepStockReport.CmdReport, E1)
            Else
                MsgBox("Geberate Problem Kindly Retry")
            End If
        ElseIf e.KeyCode = Keys.F4 Then
            ' F4 saves the grid, fixed cells included, as an .xls file and then opens that file in
            ' Excel through late binding. A cancelled dialog leaves fileName empty, which stops
            ' with a message.
            Dim saveFileDialog1 As New SaveFileDialog
            Dim fileName As String
            Dim oXL As Object : Dim args As String()
            fileName = ""
            saveFileDialog1.Filter = "(*.xls)|*.xls"
            If saveFileDialog1.ShowDialog() = DialogResult.OK Then
                fileName = saveFileDialog1.FileName
            End If
            saveFileDialog1.Dispose()
            If Trim(fileName) = "" Then MsgBox("InValid File") : Exit Sub
            Msf.SaveExcel(fileName, "VENDORPURSALESREPORT", C1.Win.C1FlexGrid.FileFlags.IncludeFixedCells)
            ' NewExcel returning Nothing is taken to mean Excel is not available. The file has
            ' already been saved at this point.
            oXL = NewExcel()
            If oXL Is Nothing Then
                MsgBox("It appears that Excel is not installed on this machine. This operation requires MS Excel to be installed on this machine.", MsgBoxStyle.Critical)
                Exit Sub
            End If
            oXL.Workbooks.Open(fileName)
            oXL.Visible = True
        End If
    End Sub
    Private Sub Msf_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Msf.Click
    End Sub
    Private Sub Msf_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles Msf.Leave
        LblHelp.Text = ""
    End Sub
    Private Sub CmdExit_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmdExit.Click
        ' Exit only minimizes the form, so it keeps its filters and data, and FormClosed does not
        ' run.
        MainForm.Picture1.Visible = True : Me.WindowState = FormWindowState.Minimized : MainForm.ViewSet()
    End Sub
    Private Sub CmbParty_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmbParty.Enter
        BackColorSk(sender, 1)
    End Sub
    Private Sub CmbParty_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CmbParty.KeyDown
        If e.KeyCode = Keys.Enter Then
            ' Enter moves to the sub-product box and sends F4 so its list drops open.
            CboSubProName.Focus() : SendKeys.Send("{F4}")
        ElseIf e.KeyCode = Keys.F1 Then
            ' F1 swaps the list to customers whose category starts with VENDOR or contains SMITH,
            ' limited to the typed city when one is given.
            If Trim(CboCity.Text) <> "" Then
                CmbParty = FillComboBox1(CmbParty, "Select CusName Name,CusCode Code from Customer where isnull(de,'')<>'Y' and (Category like 'VENDOR%' OR Category like '%SMITH%') and City='" & Replace(Trim(CboCity.Text), "'", "''") & "' order by Name", MainCon, "ALL", 1)
            Else
                CmbParty = FillComboBox1(CmbParty, "Select CusName Name,CusCode Code from Customer where isnull(de,'')<>'Y' and (Category like 'VENDOR%' OR Category like '%SMITH%') order by Name", MainCon, "ALL", 1)
            End If
            SendKeys.Send("{F4}")
        End If
    End Sub
    Private Sub CmbParty_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmbParty.Leave
        BackColorSk(sender, 0)
    End Sub
    Private Sub CboCity_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboCity.Enter
        ' Entering the city box opens its drop-down at once.
        BackColorSk(sender, 1) : SendKeys.Send("{F4}")
    End Sub

    Private Sub CboCity_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CboCity.KeyDown
        If e.KeyCode = Keys.Enter Then
            ' Enter reloads the party list for the typed city, or for all such parties when the
            ' city is blank. It then moves to the party box with its list open.
            If Trim(CboCity.Text) <> "" Then
                CmbParty = FillComboBox1(CmbParty, "Select CusName Name,CusCode Code from Customer where isnull(de,'')<>'Y' and (Category like 'VENDOR%' OR Category like '%SMITH%') and City='" & Replace(Trim(CboCity.Text), "'", "''") & "' order by Name", MainCon, "ALL", 1)
            Else
                CmbParty = FillComboBox1(CmbParty, "Select CusName Name,CusCode Code from Customer where isnull(de,'')<>'Y' and (Category like 'VENDOR%' OR Category like '%SMITH%') order by Name", MainCon, "ALL", 1)
            End If
            CmbParty.Focus() : SendKeys.Send("{F4}")
        ElseIf e.KeyCode = Keys.F1 Then
            ' F1 refills the city list through CityBox.
            CboCity = CityBox(CboCity)
        End If
    End Sub
    Private Sub CboCity_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboCity.Leave
        BackColorSk(sender, 0)
    End Sub
    Private Sub CmdChart_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdChart.Click
        ' Builds the same scratch table and coloured grid as View, keeps the grid hidden and
        ' charts the top 25 names by sales amount.
        Dim cn As New SqlClient.SqlConnection
        Dim STR As String
        cn.ConnectionString = TranStr
        cn.Open()
        Chart1.Visible = True : Msf.Visible = False
        ' With the material box ticked, the scratch table stores SubCode in its TCusCode column
        ' and the sub-product name in VendorName. Every later grouping by VendorName, the chart
        ' included, is then by item instead of by party. The party filters still apply, through
        ' the sales table's own TCusCode.
        If chkMeterial.Checked = True Then
            STR = "Select Null RDate,SubCode TCusCode,(select Top 1 SubProname from " & MAINDB & ".Dbo.SubProduct where SubCode=d.subcode) VendorName,(select Top 1 SubProname from " & MAINDB & ".Dbo.SubProduct where SubCode=d.subcode) ItemName,subCode,0 PQty,SUM(Case when RecIss= 'I' then Pieces else 0 End) SalQty,0 PAmount,SUM(Case when RecIss= 'I' then Total else -Total End) SalAmount into SKVSALESREP" & Trim(Node_Id) & " from sales D where isnull(TCusCode,0)<>0 and ISNULL(de,'')<>'Y' and RDate Between '" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' and ISNULL(subcode,0)<>0  "
            If Trim(CboSubProName.Text) <> "" And Trim(CboSubProName.Text) <> "ALL" Then
                If Val(Trim(Microsoft.VisualBasic.Mid(CboSubProName.Text, InStr(Trim(CboSubProName.Text), "`") + 1))) > 0 Then
                    STR = STR & " and D.SubCode=" & Val(Trim(Microsoft.VisualBasic.Mid(CboSubProName.Text, InStr(Trim(CboSubProName.Text), "`") + 1)))
                End If
            End If
            If Trim(CmbParty.Text) <> "" And Trim(CmbParty.Text) <> "ALL" Then
                If Val(Trim(Microsoft.VisualBasic.Mid(CmbParty.Text, InStr(Trim(CmbParty.Text), "`") + 1))) > 0 Then
                    STR = STR & " and isnull(D.TCusCode,0)=" & Val(Trim(Microsoft.VisualBasic.Mid(CmbParty.Text, InStr(Trim(CmbParty.Text), "`") + 1)))
                End If
            ElseIf Trim(CboCity.Text) <> "" And Trim(CboCity.Text) <> "ALL" Then
                STR = STR & " and isnull(D.TCuscode,0) in(Select distinct CusCode from " & MAINDB & ".Dbo.Customer where isnull(de,'')<>'Y' and City='" & Replace(Trim(CboCity.Text), "'", "''") & "') "
            End If
            ' Grouping still runs on the sales table's subcode, TCusCode and RDate. As a result,
            ' one item sold to several parties gives several rows that share the item code and
            ' name.
            STR = STR & " group by subcode,TCusCode,RDate "
            '----
            SKCLEAR("SKVSALESREP" & Trim(Node_Id), TranCon)
            SKCREATE(STR, TranCon)
            STR = "select 0 Sno,TCusCode,VendorName,VendorName ItemName,Null subCode,Null Pur_Qty,Null Sal_Qty,Null Pur_Wt,Null Sal_Wt from SKVSALESREP" & Trim(Node_Id) & " D "
            STR = STR & " where isnull(TCusCode,0)<>0 and ISNULL(subcode,0)<>0  group by TCusCode,VendorName  "
            STR = STR & " union all "
            STR = STR & " select 1 Sno,TCusCode,VendorName,ItemName,subCode,SUM(PQty) Pur_Qty,SUM(SalQty) Sal_Qty,sum(PAmount) Pur_Amt,sum(SalAmount) Sal_Amt from SKVSALESREP" & Trim(Node_Id) & " D "
            STR = STR & " where isnull(TCusCode,0)<>0 and ISNULL(subcode,0)<>0  group by subcode,TCusCode,VendorName,ItemName  "
            STR = STR & " union all  select 2 Sno,TCusCode,VendorName,Null ItemName,Null subCode,SUM(PQty) Pur_Qty,SUM(SalQty) Sal_Qty,sum(PAmount) Pur_Amount,SUM(SalAmount) Sal_Amt "
            STR = STR & " from SKVSALESREP" & Trim(Node_Id) & " D where isnull(TCusCode,0)<>0  and ISNULL(subcode,0)<>0  group by TCusCode,VendorName "
            STR = STR & " union all  select 3 Sno,Null TCusCode,'zzzzzzzzzzzzzzzzzzzzz' VendorName,'TOTAL' ItemName,Null subCode,SUM(PQty) Pur_Qty,sum(SalQty) Sal_Wty,sum(PAmount) Pur_Amount,sum(SalAmount) Sal_Amount from SKVSALESREP" & Trim(Node_Id) & " D where isnull(TCusCode,0)<>0  and ISNULL(subcode,0)<>0  "
            STR = STR & " order by VendorName,TCusCode,Sno,ItemName "
        Else
            ' Unticked, the scratch table is built exactly as in CmdView_Click, by party and item.
            STR = "Select Null RDate,TCusCode,(select Top 1 CusName from " & MAINDB & ".Dbo.Customer where cusCode=d.TCusCode) VendorName,(select Top 1 SubProname from " & MAINDB & ".Dbo.SubProduct where SubCode=d.subcode) ItemName,subCode,0 PQty,SUM(Case when RecIss= 'I' then Pieces else 0 End) SalQty,0 PAmount,SUM(Case when RecIss= 'I' then Total else -Total End) SalAmount into SKVSALESREP" & Trim(Node_Id) & " from sales D where isnull(TCusCode,0)<>0 and ISNULL(de,'')<>'Y' and RDate Between '" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' and ISNULL(subcode,0)<>0  "
            If Trim(CboSubProName.Text) <> "" And Trim(CboSubProName.Text) <> "ALL" Then
                If Val(Trim(Microsoft.VisualBasic.Mid(CboSubProName.Text, InStr(Trim(CboSubProName.Text), "`") + 1))) > 0 Then
                    STR = STR & " and D.SubCode=" & Val(Trim(Microsoft.VisualBasic.Mid(CboSubProName.Text, InStr(Trim(CboSubProName.Text), "`") + 1)))
                End If
            End If
            If Trim(CmbParty.Text) <> "" And Trim(CmbParty.Text) <> "ALL" Then
                If Val(Trim(Microsoft.VisualBasic.Mid(CmbParty.Text, InStr(Trim(CmbParty.Text), "`") + 1))) > 0 Then
                    STR = STR & " and isnull(D.TCusCode,0)=" & Val(Trim(Microsoft.VisualBasic.Mid(CmbParty.Text, InStr(Trim(CmbParty.Text), "`") + 1)))
                End If
            ElseIf Trim(CboCity.Text) <> "" And Trim(CboCity.Text) <> "ALL" Then
                STR = STR & " and isnull(D.TCuscode,0) in(Select distinct CusCode from " & MAINDB & ".Dbo.Customer where isnull(de,'')<>'Y' and City='" & Replace(Trim(CboCity.Text), "'", "''") & "') "
            End If
            STR = STR & " group by subcode,TCusCode,RDate "
            '----
            SKCLEAR("SKVSALESREP" & Trim(Node_Id), TranCon)
            SKCREATE(STR, TranCon)
            STR = "select 0 Sno,TCusCode,VendorName,VendorName ItemName,Null subCode,Null Pur_Qty,Null Sal_Qty,Null Pur_Wt,Null Sal_Wt from SKVSALESREP" & Trim(Node_Id) & " D "
            STR = STR & " where isnull(TCusCode,0)<>0 and ISNULL(subcode,0)<>0  group by TCusCode,VendorName  "
            STR = STR & " union all "
            STR = STR & " select 1 Sno,TCusCode,VendorName,ItemName,subCode,SUM(PQty) Pur_Qty,SUM(SalQty) Sal_Qty,sum(PAmount) Pur_Amt,sum(SalAmount) Sal_Amt from SKVSALESREP" & Trim(Node_Id) & " D "
            STR = STR & " where isnull(TCusCode,0)<>0 and ISNULL(subcode,0)<>0  group by subcode,TCusCode,VendorName,ItemName  "
            STR = STR & " union all  select 2 Sno,TCusCode,VendorName,Null ItemName,Null subCode,SUM(PQty) Pur_Qty,SUM(SalQty) Sal_Qty,sum(PAmount) Pur_Amount,SUM(SalAmount) Sal_Amt "
            STR = STR & " from SKVSALESREP" & Trim(Node_Id) & " D where isnull(TCusCode,0)<>0  and ISNULL(subcode,0)<>0  group by TCusCode,VendorName "
            STR = STR & " union all  select 3 Sno,Null TCusCode,'zzzzzzzzzzzzzzzzzzzzz' VendorName,'TOTAL' ItemName,Null subCode,SUM(PQty) Pur_Qty,sum(SalQty) Sal_Wty,sum(PAmount) Pur_Amount,sum(SalAmount) Sal_Amount from SKVSALESREP" & Trim(Node_Id) & " D where isnull(TCusCode,0)<>0  and ISNULL(subcode,0)<>0  "
            STR = STR & " order by VendorName,TCusCode,Sno,ItemName "
        End If
        Dim adp As New SqlClient.SqlDataAdapter(STR, cn)
        Dim ds As New DataSet
        adp.Fill(ds, "SKVSALESREPORT" & Node_Id)
        cn.Dispose()
        With Msf
            .DataSource = Nothing
            .DataSource = ds.Tables("SKVSALESREPORT" & Node_Id)
            .Refresh()
            .Cols(0).Visible = False
            .Cols(1).Visible = False
            .Cols(2).Visible = False
            .Cols(3).Width = 600
            .Cols(4).Visible = False
            .Cols(5).Visible = False
            .Cols(6).Width = 125
            .Cols(7).Visible = False
            .Cols(8).Width = 150
            .Focus()
        End With
        Dim cgrid As C1.Win.C1FlexGrid.C1FlexGrid
        Dim cell As C1.Win.C1FlexGrid.CellStyle
        Dim cell1 As C1.Win.C1FlexGrid.CellStyle
        Dim cell2 As C1.Win.C1FlexGrid.CellStyle
        Dim cell3 As C1.Win.C1FlexGrid.CellStyle
        Dim cell4 As C1.Win.C1FlexGrid.CellStyle
        Dim cell5 As C1.Win.C1FlexGrid.CellStyle
        Dim cell6 As C1.Win.C1FlexGrid.CellStyle
        Dim cell7 As C1.Win.C1FlexGrid.CellStyle
        Dim cell8 As C1.Win.C1FlexGrid.CellStyle
        Dim cell9 As C1.Win.C1FlexGrid.CellStyle
        Dim cell10 As C1.Win.C1FlexGrid.CellStyle
        Dim i As Integer
        ' cgrid is only another name for Msf, and the styles and row colours match View.
        cgrid = Msf
        'POSTING STYLE
        cell5 = Nothing : cell5 = cgrid.Styles.Add("Yellow") : cell5.BackColor = Color.Yellow
        cell2 = Nothing : cell2 = cgrid.Styles.Add("Cyan") : cell2.BackColor = Color.Cyan
        cell7 = Nothing : cell7 = cgrid.Styles.Add("White") : cell7.BackColor = Color.White
        cell = Nothing : cell = cgrid.Styles.Add("Blue") : cell.BackColor = Color.MediumPurple
        cell4 = Nothing : cell4 = cgrid.Styles.Add("Green") : cell4.BackColor = Color.LightGreen
        cell6 = Nothing : cell6 = cgrid.Styles.Add("Rose") : cell6.BackColor = Color.DeepPink
        cell3 = Nothing : cell3 = cgrid.Styles.Add("Gray") : cell3.BackColor = Color.LightGray
        cell1 = Nothing : cell1 = cgrid.Styles.Add("Orange") : cell1.BackColor = Color.Orange
        For i = 1 To cgrid.Rows.Count - 1
            If Val(cgrid.Item(i, 0)) = 0 Then
                For j = 0 To cgrid.Cols.Count - 1
                    cgrid.SetCellStyle(i, j, cell5)
                Next j
            ElseIf Val(cgrid.Item(i, 0)) = 1 Then
                For j = 0 To cgrid.Cols.Count - 1
                    cgrid.SetCellStyle(i, j, cell7)
                Next j
            ElseIf Val(cgrid.Item(i, 0)) = 2 Then
                For j = 0 To cgrid.Cols.Count - 1
                    cgrid.SetCellStyle(i, j, cell2)
                Next j
            ElseIf Val(cgrid.Item(i, 0)) = 3 Then
                For j = 0 To cgrid.Cols.Count - 1
                    cgrid.SetCellStyle(i, j, cell1)
                Next j
            ElseIf Val(cgrid.Item(i, 0)) = 4 Then
                For j = 0 To cgrid.Cols.Count - 1
                    cgrid.SetCellStyle(i, j, cell1)
                Next j
            ElseIf Val(cgrid.Item(i, 0)) = 5 Then
                For j = 0 To cgrid.Cols.Count - 1
                    cgrid.SetCellStyle(i, j, cell6)
                Next j
            ElseIf Val(cgrid.Item(i, 0)) = 6 Then
                For j = 0 To cgrid.Cols.Count - 1
                    cgrid.SetCellStyle(i, j, cell2)
                Next j
            ElseIf Val(cgrid.Item(i, 0)) = 7 Then
                For j = 0 To cgrid.Cols.Count - 1
                    cgrid.SetCellStyle(i, j, cell)
                Next j
            ElseIf Val(cgrid.Item(i, 0)) = 9999 Then
                For j = 0 To cgrid.Cols.Count - 1
                    cgrid.SetCellStyle(i, j, cell3)
                Next j
            Else
                For j = 0 To cgrid.Cols.Count - 1
                    cgrid.SetCellStyle(i, j, cell7)
                Next j
            End If
        Next i
        Dim TOTPAMT As Double = 0
        Dim TOTPQTY As Double = 0
        ' Takes the top 25 names (parties, or items when material is ticked) by summed SalAmount,
        ' largest first. Each one becomes one point in both series.
        STRSTR = "select top 25 0 TCusCode,Null CustomerName,0 ProCode,0 SubCode,Null ProName,Null SubProName,Null RDate,TCusCode,VendorName,sum((case when isnull(PAmount,0)<0 then 0 else PAmount end)) PurQty,sum(SalQty) SalQty,sum(PAmount) PurAmount,sum(SalAmount) SalAmount from SKVSALESREP" & Trim(Node_Id) & " "
        STRSTR = STRSTR & " where isnull(TCusCode,0)<>0  group by TCusCode,VendorName Order by SalAmount Desc "
        Dim RE As SqlClient.SqlDataReader
        Dim Temp As String, T1 As Double
        ' Only the first row is read: the largest single-name SalAmount total, which sets the axis
        ' scale. T1 is its whole-number form for the legend. With no rows, both stay 0.
        RE = SKDATA("Select sum(isnull(SalAmount,0)) SAmt,(select sum(isnull(SalAmount,0)) SAmt from SKVSALESREP" & Trim(Node_Id) & ") STot from SKVSALESREP" & Trim(Node_Id) & " group by VendorName order by SAmt desc", TranCon)
        If RE.Read Then
            TOTPAMT = Val(RE.Item("SAmt") & "") : T1 = Format(Val(RE.Item("SAmt") & ""), "0")
        End If
        ' Only STot is used here: the quantity over the whole scratch table, rounded to three
        ' decimals and shown in the quantity legend.
        RE = SKDATA("Select sum(isnull(SalQty,0)) SAmt,(select sum(isnull(SalQty,0)) PAmt from SKVSALESREP" & Trim(Node_Id) & ") STot from SKVSALESREP" & Trim(Node_Id) & " group by VendorName order by SAmt desc", TranCon)
        If RE.Read Then
            TOTPQTY = Format(Val(RE.Item("STot") & ""), "0.000")
        End If

        RE = SKDATA(STRSTR, TranCon)

        With Chart1
            Dim Font1 As New Font("Arial", 9, FontStyle.Regular)
            Dim Font2 As New Font("Arial", 10, FontStyle.Bold)
            Dim Font3 As New Font("Arial", 10, FontStyle.Bold)
            ' Series are cleared and added again on each run. Series(0) is amount and Series(1) is
            ' quantity, in the order they are added.
            .Series.Clear()
            .Series.Add("Amount ( " & T1 & " )")
            .Series.Add("Qty ( " & TOTPQTY & " )")
            ' Both Y axes go to twice the largest amount, so the tallest amount bar reaches half
            ' the height. A top total of 15000 gives a maximum of 30000. With no positive amount,
            ' 200 is used, giving 400.
            If Val(TOTPAMT) <= 0 Then TOTPAMT = 200
            .ChartAreas(0).AxisY.Maximum = TOTPAMT + TOTPAMT : .ChartAreas(0).AxisY2.Maximum = TOTPAMT + TOTPAMT
            ' X labels are fixed vertical rather than auto-fitted, so long names run downward.
            .ChartAreas("ChartArea1").AxisX.IsLabelAutoFit = False
            .ChartAreas("ChartArea1").AxisX.MajorGrid.Enabled = False
            .ChartAreas("ChartArea1").AxisY.MajorGrid.Enabled = False
            .ChartAreas("ChartArea1").AxisX.LabelStyle.Angle = -90
            .ChartAreas("ChartArea1").Position.Width = 100.0F
            .ChartAreas("ChartArea1").Position.Height = 100.0F
            .ChartAreas("ChartArea1").InnerPlotPosition.Auto = True
            .ChartAreas("ChartArea1").AxisX2.IsLabelAutoFit = False
            .ChartAreas("ChartArea1").AxisX2.LabelStyle.Angle = -90
            .ChartAreas("ChartArea1").AxisX.LabelStyle.Font = Font1
            .Series(0).IsValueShownAsLabel = True
            .Series(1).IsValueShownAsLabel = True
            .Series(0).SmartLabelStyle.Enabled = False
            .Series(0).LabelAngle = -90
            .Series(0).Font = Font3
            .Series(1).SmartLabelStyle.Enabled = False
            .Series(1).LabelAngle = -90
            .Series(1).LabelForeColor = Color.Red
            .Series(1).Font = Font2
            .Series(0)("BarLabelStyle") = "Center"
            Dim InvNo As String
            InvNo = ""
            ' Points are added by series name, built from the same T1 and TOTPQTY text as in Add
            ' above, so those values must not change in between. Amounts are formatted to whole
            ' numbers and quantities to three decimals.
            Do While RE.Read
                InvNo = ""
                .Series("Amount ( " & T1 & " )").Points.AddXY(Trim(RE.Item("VendorName") & ""), Format(Val(RE.Item("SalAmount") & ""), "0"))
                .Series("Qty ( " & TOTPQTY & " )").Points.AddXY(Trim(RE.Item("VendorName") & ""), Format(Val(RE.Item("SalQty") & ""), "0.000"))
            Loop
        End With

    End Sub
End Class
