' Builds a diesel stock ledger for the chosen date range in MsfDetails and lets the user print it,
' export it or open an equipment report from it. FillDet runs a five-part union query over
' VehicleExpenses: issues, receipts, an opening balance, a closing balance and a period total. It
' binds the result to the grid and colours rows by the Sno marker that each part carries. The key
' and double-click handlers work on whatever FillDet last bound, reading the hidden Sno and
' SubCode values of each row.
Imports System.Data.OleDb
Imports C1.Win.C1FlexGrid
Imports System.Data.SqlClient

Partial Public Class FrmDieselIssue
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Reads DieselCode, TranStr, Node_Id and both date pickers, so these must be set before the
    ''' call; each call adds the grid styles again and recolours every row.
    ''' </summary>
    Private Sub FillDet()
        Dim SqlStr As String = ""
        Dim Agentstyle, Yellow, Gren, White, Blue, Rose, Gray, Orange, Red As CellStyle
        With MsfView
            ' Issue rows carry Sno 100 and match on MeterialCode, with the equipment name looked
            ' up in SubProduct of the main database. Rows flagged de='Y' are left out of all five
            ' parts.
            SqlStr = "Select convert(varchar,RDate,103) Dates,(select top 1 SubProName from " & conset.MAINDB & ".Dbo.SubProduct where SubCode=D.SubCode) EquipmentName,Null Receipt,Pieces Issue,CurrFixHrs Hrs,100 Sno,D.SubCode,D.RDate from VehicleExpenses D where isnull(MeterialCode,0)=@DieselCode and isnull(de,'')<>'Y' and RDate between @FrDate and @ToDate and RecIss='I' "
            SqlStr = SqlStr & " union all "
            ' Receipt rows carry Sno 10 and match the diesel code on SubCode rather than
            ' MeterialCode, with the name taken from Customer.
            SqlStr = SqlStr & " Select convert(varchar,RDate,103) Dates,(select top 1 CusName from " & conset.MAINDB & ".Dbo.Customer where CusCode=D.CusCode) EquipmentName,Pieces Receipt,Null Issue,Null Hrs,10 Sno,D.SubCode,D.RDate from VehicleExpenses D where isnull(SubCode,0)=@DieselCode and isnull(de,'')<>'Y' and RDate between @FrDate and @ToDate and RecIss='R' "
            SqlStr = SqlStr & " union all "
            ' The opening balance nets receipts minus issues dated before FrDate and shows the net
            ' in one column only. For example, 500 received and 700 issued gives -200, so Issue
            ' shows 200 and Receipt stays null.
            SqlStr = SqlStr & " Select Null Dates,'Opening' EquipmentName,(case when isnull(sum(case when RecIss='R' then isnull(Pieces,0) else -isnull(Pieces,0) end),0)>0 then sum(case when RecIss='R' then isnull(Pieces,0) else -isnull(Pieces,0) end) end) Receipt,(case when isnull(sum(case when RecIss='R' then isnull(Pieces,0) else -isnull(Pieces,0) end),0)<0 then sum(case when RecIss='R' then isnull(Pieces,0) else -isnull(Pieces,0) end)*-1 end) Issue,Null Hrs,0 Sno,0 SubCode,min(RDate) from VehicleExpenses D where (isnull(MeterialCode,0)=@DieselCode or isnull(SubCode,0)=@DieselCode) and isnull(de,'')<>'Y' and RDate <@FrDate "
            SqlStr = SqlStr & " union all "
            ' The closing balance uses the same netting over every row up to ToDate, so it already
            ' includes the opening amount.
            SqlStr = SqlStr & " Select Null Dates,'Closing' EquipmentName,(case when isnull(sum(case when RecIss='R' then isnull(Pieces,0) else -isnull(Pieces,0) end),0)>0 then sum(case when RecIss='R' then isnull(Pieces,0) else -isnull(Pieces,0) end) end) Receipt,(case when isnull(sum(case when RecIss='R' then isnull(Pieces,0) else -isnull(Pieces,0) end),0)<0 then sum(case when RecIss='R' then isnull(Pieces,0) else -isnull(Pieces,0) end)*-1 end) Issue,Null Hrs,999 Sno,0 SubCode,max(RDate) from VehicleExpenses D where (isnull(MeterialCode,0)=@DieselCode or isnull(SubCode,0)=@DieselCode) and isnull(de,'')<>'Y' and RDate <=@ToDate "
            SqlStr = SqlStr & " union all "
            ' The ORDER BY applies to the whole union. Opening takes the earliest prior date, so
            ' it sorts ahead of the period rows. When Total and Closing share a date, Sno 998 puts
            ' Total before Closing 999.
            SqlStr = SqlStr & " Select Null Dates,'Total' EquipmentName,sum(case when RecIss='R' then isnull(Pieces,0) end) Receipt,sum(case when RecIss='I' then isnull(Pieces,0) end) Issue,Null Hrs,998 Sno,0 SubCode,max(RDate) from VehicleExpenses D where (isnull(MeterialCode,0)=@DieselCode or isnull(SubCode,0)=@DieselCode) and isnull(de,'')<>'Y' and RDate between @FrDate and @ToDate order by RDate,Sno "
        End With
        With MsfDetails
            Dim Dacommand As New System.Data.SqlClient.SqlConnection
            Dacommand.ConnectionString = TranStr
            Dacommand.Open()
            Dim SqlCommand As New SqlDataAdapter(SqlStr, Dacommand)
            SqlCommand.SelectCommand.Parameters.AddWithValue("@DieselCode", DieselCode)
            ' Only the date part of each picker is passed, so the range is compared from midnight
            ' of each chosen day.
            SqlCommand.SelectCommand.Parameters.AddWithValue("@FrDate", DtpFrDate.Value.Date)
            SqlCommand.SelectCommand.Parameters.AddWithValue("@ToDate", DtpToDate.Value.Date)
            Dim DsDepartments As New DataSet
            ' The table name is suffixed with Node_Id, and the same name is used to fetch it back
            ' below.
            SqlCommand.Fill(DsDepartments, "SKSDisDieselView1" & Node_Id)
            Dacommand.Close()
            ' Clearing DataSource first makes the grid drop its old columns before the new table
            ' is bound.
            .DataSource = Nothing
            .DataSource = DsDepartments.Tables("SKSDisDieselView1" & Node_Id)
            Dim Font As New Font("Times New Roman", 10, FontStyle.Bold)
            .Font = Font
            .Rows.DefaultSize = 30
            .Refresh()
            ' Widths and visibility are set by column position, so they depend on the column order
            ' of the SELECT.
            .Cols(0).Width = 100
            .Cols(1).Width = 350
            .Cols(2).Width = 150
            .Cols(3).Width = 150
            .Cols(4).Width = 150
            .Cols(5).Visible = False
            .Cols(6).Visible = False
            .Cols(7).Visible = False
            .Refresh()

            Yellow = Nothing : Yellow = .Styles.Add("Yellow") : Yellow.BackColor = Color.Yellow
            Agentstyle = Nothing : Agentstyle = .Styles.Add("Cyan") : Agentstyle.BackColor = Color.Cyan
            White = Nothing : White = .Styles.Add("White") : White.BackColor = Color.White
            Blue = Nothing : Blue = .Styles.Add("Blue") : Blue.BackColor = Color.MediumPurple
            Gren = Nothing : Gren = .Styles.Add("Green") : Gren.BackColor = Color.LightGreen
            Rose = Nothing : Rose = .Styles.Add("Rose") : Rose.BackColor = Color.DeepPink
            Gray = Nothing : Gray = .Styles.Add("Gray") : Gray.BackColor = Color.LightGray
            Orange = Nothing : Orange = .Styles.Add("Orange") : Orange.BackColor = Color.Orange
            Red = Nothing : Red = .Styles.Add("Red") : Red.BackColor = Color.LightPink
            ' Row 0 is the header, so the loop starts at 1. Opening rows (Sno 0) turn green, Total
            ' (998) yellow and Closing (999) cyan, while receipt and issue rows keep the default
            ' style.
            For R As Integer = 1 To .Rows.Count - 1
                If Val(.Item(R, "Sno") & "") = 1 Then
                    For ColIndex = 0 To .Cols.Count - 1
                        .SetCellStyle(R, ColIndex, Agentstyle)
                    Next
                ElseIf Val(.Item(R, "Sno") & "") = 0 Then
                    For ColIndex = 0 To .Cols.Count - 1
                        .SetCellStyle(R, ColIndex, Gren)
                    Next
                ElseIf Val(.Item(R, "Sno") & "") = 998 Then
                    For ColIndex = 0 To .Cols.Count - 1
                        .SetCellStyle(R, ColIndex, Yellow)
                    Next
                ElseIf Val(.Item(R, "Sno") & "") = 999 Then
                    For ColIndex = 0 To .Cols.Count - 1
                        .SetCellStyle(R, ColIndex, Agentstyle)
                    Next
                End If
            Next
        End With
    End Sub

    ''' <summary>
    ''' Escape hands control to CmdAdd_Click, Ctrl+P prints the grid and F4 exports it to an Excel
    ''' file.
    ''' </summary>
    Private Sub MsfDetails_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MsfDetails.KeyDown
        If e.KeyCode = Keys.Escape Then
            CmdAdd_Click(CmdAdd, SKClick)
        ElseIf e.KeyCode = Keys.P AndAlso e.Modifiers = Keys.Control Then
            Dim strSelect As String = ""
            Dim StrFilter As String = "DISEL DISTRIBUTIONS FROM " & Format(DtpFrDate.Value, "dd/MMM/yyyy") & " TO " & Format(DtpToDate.Value, "dd/MMM/yyyy")
            ' The header text is cleared before printing, so only the page-number footer is passed
            ' to PrintGrid.
            StrFilter = ""
            ' The flags fit the grid to the page width and show the page setup, print and preview
            ' dialogs.
            MsfDetails.PrintGrid("DIESELDISTRIBUTIONSREPORT", C1.Win.C1FlexGrid.PrintGridFlags.FitToPageWidth Or C1.Win.C1FlexGrid.PrintGridFlags.ShowPreviewDialog Or C1.Win.C1FlexGrid.PrintGridFlags.ShowPageSetupDialog Or C1.Win.C1FlexGrid.PrintGridFlags.ShowPrintDialog, StrFilter, vbTab & vbTab & "Page {0} of {1}")
        ElseIf e.KeyCode = Keys.F4 Then
            Dim SFD As New System.Windows.Forms.SaveFileDialog
            Dim strpath As String = ""
            SFD.Filter = "(*.xls)|*.xls"
            If SFD.ShowDialog() = DialogResult.OK Then
                strpath = SFD.FileName
            End If
            SFD.Dispose()
            ' A cancelled save dialog leaves strpath empty, which ends the export before anything
            ' is written.
            If Trim(strpath) = "" Then
                MsgBox("InValid File")
                Exit Sub
            End If
            ' The file is written first, so it exists even when Excel cannot be started below.
            ' IncludeFixedCells carries the header row into the sheet.
            MsfDetails.SaveExcel(strpath, "DIESELDISTRIBUTIONSREPORT", FileFlags.IncludeFixedCells)
            ' Excel is reached through late binding, and a Nothing result from NewExcel is treated
            ' as Excel not being installed.
            Dim objExcel As Object = NewExcel()
            If objExcel Is Nothing Then
                MsgBox("It appears that Excel is not installed on this machine. This operation requires MS Excel to be installed on this machine.", MsgBoxStyle.Critical)
                Exit Sub
            End If
            objExcel.Workbooks.Open(strpath)
            objExcel.Visible = True
        End If
    End Sub
    Private Sub MsfDetails_MouseDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles MsfDetails.MouseDoubleClick
        With MsfDetails
            ' Only issue rows (Sno 100) with a positive SubCode respond. Receipt, opening, closing
            ' and total rows are ignored.
            If Val(.Item(.Row, "SubCode") & "") > 0 AndAlso Val(.Item(.Row, "Sno") & "") = 100 Then
                ReturnSet = "DIESELISSUE"
                ' These four company codes open FrmEquipmentReportS, and all other codes open
                ' FrmEquipmentsReport. Both branches fill the product name and dates the same way
                ' and then trigger View.
                If UCase(Trim(compCode)) = "SRR80" Or UCase(Trim(compCode)) = "SRR81" Or UCase(Trim(compCode)) = "SRR82" Or UCase(Trim(compCode)) = "SRRAP" Then
                    MainForm.MnuEquipmentsReport_Click(MainForm.MnuEquipmentsReport, SKClick)
                    FrmEquipmentReportS.CboSubProduct.Text = Trim(.Item(.Row, "EquipmentName") & "")
                    ' Formatting to dd/MMM/yyyy and converting back strips the time from the
                    ' financial-year dates before they are assigned.
                    FrmEquipmentReportS.DtpFrDate.Value = CDate(Format(MainForm.DtpFinancialYearFrDate.Value, "dd/MMM/yyyy"))
                    FrmEquipmentReportS.DtpToDate.Value = CDate(Format(MainForm.DtpFinancialYearToDate.Value, "dd/MMM/yyyy"))
                    FrmEquipmentReportS.CmdView_Click(FrmEquipmentReportS.CmdView, SKClick)
                Else
                    MainForm.MnuEquipmentsReport_Click(MainForm.MnuEquipmentsReport, SKClick)
                    FrmEquipmentsReport.CboSubProduct.Text = Trim(.Item(.Row, "EquipmentName") & "")
                    FrmEquipmentsReport.DtpFrDate.Value = CDate(Format(MainForm.DtpFinancialYearFrDate.Value, "dd/MMM/yyyy"))
                    FrmEquipmentsReport.DtpToDate.Value = CDate(Format(MainForm.DtpFinancialYearToDate.Value, "dd/MMM/yyyy"))
                    FrmEquipmentsReport.CmdView_Click(FrmEquipmentsReport.CmdView, SKClick)
                End If
            End If
        End With
    End Sub
    Private Sub DtpDate_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DtpDate.ValueChanged

    End Sub
    Private Sub Label16_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Label16.Click

    End Sub
    Private Sub TxtRate_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtRate.TextChanged
    End Sub
End Class
