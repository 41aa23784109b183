' Lets a user browse, inspect and soft-delete diesel records through two grids. Moving through
' MsfView loads the selected bill's issue lines into MsfDetails, with a total row at the end.
' Pressing Delete in MsfView asks for a password, then marks the record deleted in VehicleExpenses
' and Collection and clears adjustments made against it. Double-clicking an equipment line in
' MsfDetails opens the equipments report for that item over the financial year. All queries
' identify a record by RefNo, RecIssNo, Branch, YearControl, BillNo and RDate read from the
' current MsfView row.
Imports C1.Win.C1FlexGrid

Partial Public Class FrmDieselPurchaseAndDistribution
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Runs three updates in a fixed order, and each must succeed before the next runs. The grid
    ''' row is removed only after all three succeed. On any failure a message is shown and the row
    ''' stays.
    ''' </summary>
    Private Sub MsfView_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MsfView.KeyDown

        If e.KeyCode = Keys.Delete Then
            ' The entry is trimmed and upper-cased before it is compared, so case and surrounding
            ' spaces do not matter.
            If UCase(Trim(InputBox("Enter the Password"))) <> "XX" Then
                MsgBox("Invalid Password")
                Exit Sub
            End If
            With MsfView
                ' Appending "" turns a null cell into an empty string, and Val then gives 0, so
                ' rows with no RefNo are rejected.
                If Val(.Item(.Row, "RefNo") & "") <= 0 Then
                    MsgBox("Invalid Selection")
                    Exit Sub
                End If
                Dim ST As String = "Update VehicleExpenses Set De='Y',"
                ST += "Transfered='',"
                ST += "DeDated='" & Now.ToString("dd/MMM/yyyy") & "',"
                ' The parts are not zero-padded, so 9:05:07 is stored as "9:5:7".
                ST += "DeTime='" & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "',"
                ST += "Destaff='" & Val(MainForm.lblUserCode.Text) & "'"
                ST += " where RefNo=" & Val(.Item(.Row, "RefNo") & "") & " and RecIssNo=" & Val(.Item(.Row, "RecIssNo") & "") & ""
                ST += " and Branch=" & Val(.Item(.Row, "Branch") & "") & ""
                ST += " and YearControl='" & Replace(Trim(.Item(.Row, "YearControl") & ""), "'", "''") & "'"
                ST += " and BillNo='" & Replace(Trim(.Item(.Row, "BillNo") & ""), "'", "''") & "'"
                ' The isnull(de,'')<>'Y' filter leaves rows that are already deleted untouched, so
                ' a second delete does not overwrite their DeDated or Destaff.
                ST += " and RDate='" & Format(.Item(.Row, "RDate"), "dd/MMM/yyyy") & "' and isnull(de,'')<>'Y' "
                If Not SKCREATE(ST, TranCon) Then
                    MsgBox("Create Error Kindly ReTry")
                    Exit Sub
                End If

                ST = "Update Collection Set De='Y',"
                ST += "Transfered='',"
                ST += "DeDated='" & Now.ToString("dd/MMM/yyyy") & "',"
                ST += "DeTime='" & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "',"
                ST += "Destaff='" & Val(MainForm.lblUserCode.Text) & "'"
                ST += " where RefNo=" & Val(.Item(.Row, "RefNo") & "") & " and RecIssNo=" & Val(.Item(.Row, "RecIssNo") & "") & ""
                ST += " and Branch=" & Val(.Item(.Row, "Branch") & "") & ""
                ST += " and YearControl='" & Replace(Trim(.Item(.Row, "YearControl") & ""), "'", "''") & "'"
                ST += " and BillNo='" & Replace(Trim(.Item(.Row, "BillNo") & ""), "'", "''") & "'"
                ST += " and RDate='" & Format(.Item(.Row, "RDate"), "dd/MMM/yyyy") & "' and isnull(de,'')<>'Y' "
                If Not SKCREATE(ST, TranCon) Then
                    MsgBox("Create Error Kindly ReTry")
                    Exit Sub
                End If

                ' Releases VehicleExpenses rows that were adjusted against this RefNo on the same
                ' date. Their adjustment marks are cleared and NextFixHrs is reset to 0.
                ST = "Update VehicleExpenses Set Adjt=Null,"
                ST += "Transfered='',"
                ST += "AdjtDate=Null,"
                ST += "Adjttime=Null,"
                ST += "Adjtstaff=Null,NextFixHrs=0"
                ST += " where AdjtRefNo=" & Val(.Item(.Row, "RefNo") & "") & ""
                ST += " and AdjtDate='" & Format(.Item(.Row, "RDate"), "dd/MMM/yyyy") & "' and isnull(de,'')<>'Y' and isnull(Adjt,'')='Y' "
                If Not SKCREATE(ST, TranCon) Then
                    MsgBox("Create Error Kindly ReTry")
                    Exit Sub
                End If
                .Rows.Remove(.Row)
            End With
        End If
    End Sub

    Private Sub MsfView_RowColChange(ByVal sender As Object, ByVal e As System.EventArgs) Handles MsfView.RowColChange
        ' Detail loading is skipped while DataFind is False.
        If DataFind = False Then Exit Sub
        Call FillDet()
    End Sub
    ''' <summary>
    ''' Shows the issue lines (RecIss='I') of the current MsfView record in MsfDetails, with a final
    ''' total row.
    ''' </summary>
    Private Sub FillDet()
        Dim ST As String = ""
        Dim BillNo As String = ""
        Dim RefNo As String = ""
        Dim RecIssNo As String = ""
        Dim YearControl As String = ""
        Dim Branch As String = ""
        Dim RDate As String = ""
        With MsfView
            ' A current row at or past the grid's last row returns early, and MsfDetails keeps its
            ' previous contents.
            If .Row >= .Rows.Count - 1 Then Exit Sub
            BillNo = Trim(.Item(.Row, "BillNo") & "")
            RefNo = Trim(.Item(.Row, "RefNo") & "")
            RecIssNo = Trim(.Item(.Row, "RecIssNo") & "")
            YearControl = Trim(.Item(.Row, "YearControl") & "")
            Branch = Trim(.Item(.Row, "Branch") & "")
            ' RDate is sent as a dd/MMM/yyyy string, and SQL Server converts it when comparing.
            RDate = Format(.Item(.Row, "RDate"), "dd/MMM/yyyy")
            ' The second select adds one total row. Sno is 0 for detail lines and 1 for the total,
            ' and ORDER BY Sno puts the total last. For example, lines of 40 and 60 litres give a
            ' Total LTR of 100. Null hours count as 0, and the total's SubCode is 0.
            ST = "Select (select top 1 SubProName from " + MAINDB + ".Dbo.SubProduct where SubCode=D.SubCode) EquipmentName,Pieces LTR,CurrFixHrs Hrs,0 Sno,D.SubCode from VehicleExpenses D where BillNo=@BillNo and RefNo=@RefNo and RecIssNo=@RecIssNo and YearControl=@YearControl and Branch=@Branch and isnull(de,'')<>'Y' and RDate=@RDate and RecIss='I' "
            ST += " union all "
            ST += " Select 'Total' EquipmentName,sum(isnull(Pieces,0)) LTR,sum(isnull(CurrFixHrs ,0)) Hrs,1 Sno,0 SubCode from VehicleExpenses D where BillNo=@BillNo and RefNo=@RefNo and RecIssNo=@RecIssNo and YearControl=@YearControl and Branch=@Branch and isnull(de,'')<>'Y' and RDate=@RDate and RecIss='I' order by sno "

        End With

        With MsfDetails
            ' A new connection is opened for each call. The Finally block closes it even if Fill
            ' throws, and the exception still propagates.
            Dim CN1 As New SqlClient.SqlConnection
            CN1.ConnectionString = TranStr
            CN1.Open()
            Dim ADP19 As New SqlClient.SqlDataAdapter(ST, CN1)
            ADP19.SelectCommand.Parameters.AddWithValue("@BillNo", BillNo)
            ADP19.SelectCommand.Parameters.AddWithValue("@RefNo", RefNo)
            ADP19.SelectCommand.Parameters.AddWithValue("@RecIssNo", RecIssNo)
            ADP19.SelectCommand.Parameters.AddWithValue("@YearControl", YearControl)
            ADP19.SelectCommand.Parameters.AddWithValue("@Branch", Branch)
            ADP19.SelectCommand.Parameters.AddWithValue("@RDate", RDate)
            Dim DR19 As New DataSet
            Try
                ADP19.Fill(DR19, "SKSDieselView1" & Node_Id)
            Finally
                CN1.Close()
            End Try
            ' Clearing DataSource before binding the new table makes the grid rebuild its columns
            ' from the new result.
            .DataSource = Nothing
            .DataSource = DR19.Tables("SKSDieselView1" & Node_Id)
            .Refresh()
            .Cols(0).Width = 350
            .Cols(1).Width = 100
            .Cols(2).Width = 125
            ' Columns 3 and 4 are hidden, so the Sno and SubCode values stay readable from code
            ' but are not shown.
            .Cols(3).Visible = False
            .Cols(4).Visible = False

            .Refresh()

            Dim CS21 As CellStyle = Nothing
            CS21 = .Styles.Add("Yellow")
            CS21.BackColor = Color.Yellow


            Dim CS1 As CellStyle = Nothing
            CS1 = .Styles.Add("Cyan")
            CS1.BackColor = Color.Cyan

            Dim CS11 As CellStyle = Nothing
            CS11 = .Styles.Add("White")
            CS11.BackColor = Color.White

            Dim CS2 As CellStyle = Nothing
            CS2 = .Styles.Add("Blue")
            CS2.BackColor = Color.MediumPurple

            Dim CS3 As CellStyle = Nothing
            CS3 = .Styles.Add("Green")
            CS3.BackColor = Color.LightGreen

            Dim CS4 As CellStyle = Nothing
            CS4 = .Styles.Add("Rose")
            CS4.BackColor = Color.DeepPink


            Dim CS6 As CellStyle = Nothing
            CS6 = .Styles.Add("Gray")
            CS6.BackColor = Color.LightGray

            Dim CS7 As CellStyle = Nothing
            CS7 = .Styles.Add("Orange")
            CS7.BackColor = Color.Orange

            Dim CS8 As CellStyle = Nothing
            CS8 = .Styles.Add("Red")
            CS8.BackColor = Color.LightPink

            ' Row 0 is the header. Every row whose Sno is 1, which is the total row, gets the cyan
            ' style across all its columns.
            For I As Integer = 1 To .Rows.Count - 1
                If Val(.Item(I, "Sno") & "") = 1 Then
                    For J As Integer = 0 To .Cols.Count - 1
                        .SetCellStyle(I, J, CS1)
                    Next
                End If
            Next

        End With
    End Sub

    Private Sub MsfDetails_MouseDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles MsfDetails.MouseDoubleClick
        With MsfDetails
            ' The total row has SubCode 0, so double-clicking it does nothing.
            If Val(.Item(.Row, "SubCode") & "") > 0 Then
                ReturnSet = "DIESELPURCHASEDISTRIBUTION"
                ' The report menu handler runs first, and only then are the report's product and
                ' date controls filled. CmdView is clicked last, so the report runs with those
                ' filters. ReturnSet is set beforehand.
                MainForm.MnuEquipmentsReport_Click(MainForm.MnuEquipmentsReport, SKClick)
                FrmEquipmentsReport.CboSubProduct.Text = Trim(.Item(.Row, "EquipmentName") & "")
                FrmEquipmentsReport.DtpFrDate.Value = Format(MainForm.DtpFinancialYearFrDate.Value, "dd/MMM/yyyy")
                FrmEquipmentsReport.DtpToDate.Value = Format(MainForm.DtpFinancialYearToDate.Value, "dd/MMM/yyyy")
                FrmEquipmentsReport.CmdView_Click(FrmEquipmentsReport.CmdView, SKClick)
            End If
        End With
    End Sub

    Private Sub MsfView_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MsfView.Click

    End Sub

    Private Sub TxtHRS_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtHRS.TextChanged

    End Sub
End Class
