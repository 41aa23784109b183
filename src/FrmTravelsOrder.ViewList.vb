' Loads non-deleted travel orders from TravelsOrder into the DataProduct grid. The rows are joined
' to product, subproduct and scheme rows in the database named by MAINDB and filtered by the view
' controls. Most combo boxes hold display text, then a backtick, then a code; each filter reads
' only the part after the backtick. The other handlers call BackColorSk with 1 when a control is
' entered and 0 when it is left, and F1 on the driver combo reloads its list through
' FillComboBox1. Grid column widths and hidden columns are set by position, so they must change
' together with the SELECT column order.
Imports System.Data.SqlClient

Partial Public Class FrmTravelsOrder
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Builds the SELECT one clause at a time. Only the filters whose control has a value are
    ''' appended. It fills a DataSet on a connection of its own, then binds the table and formats
    ''' the grid.
    ''' </summary>
    Private Sub cmdViewE_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdViewE.Click
        ' A local connection built from TranStr, separate from the MainCon used by the F1 driver
        ' lookup. The Finally block below disposes it once Fill has finished or thrown.
        Dim MainCon As New SqlConnection
        MainCon.ConnectionString = TranStr
        MainCon.Open()
        Dim SqlStr As String
        Dim DaNew As SqlDataAdapter
        Dim DsNew As DataSet
        Dim Params As New List(Of SqlParameter)
        ' Customer name and cell, and driver name and cell, come from TOP 1 subqueries, so a code
        ' with no match gives NULL rather than dropping the order. Columns 0–26 in this list are
        ' the ones the grid sizes and shows.
        SqlStr = "select (Select Top 1 Cusname from " & MAINDB & ".Dbo.Customer where cuscode=S.Cuscode) CusName,CONVERT(VARCHAR(10), RDATE, 103) TranDate,OrderNo,CONVERT(VARCHAR(10), OrderDate, 103) OrdDate,Sp.SubProName Veh_No,P.ProName VehicleName,S.RecIssNo,Passengers,StartPlace,EndPlace,CONVERT(VARCHAR(20), S.STARTTIME, 100) StartDateTime,CONVERT(VARCHAR(20), S.ENDTime, 100) EndDateTime,(Select Top 1 OperName from " & MAINDB & ".dbo.operator where oper_code=s.drivercode) DriverName,DriverMsg1,DriverMsg2,DriverMsg3,"
        ' ADVANCE totals matching Outstanding rows for this order number and customer, counting
        ' reciss 'R' as plus and every other type as minus. ISNULL turns no matching rows into 0.
        ' For example, receipts of 500 and 300 and one 200 of another type give 600. Columns 27–41
        ' (StartDate through DriverCode) are hidden later; RDate, Cell, ADVANCE and DriverCell
        ' (42–45) stay visible at default width.
        SqlStr += "Sc.SchemeName,AcNonAc,Km,FreeHours,RatePerKm,Amount,ExAmtPerKm,ExAmtPerHrs,OilKm,DriverBata,Total,S.StartDate,S.EndDate,S.StartTime,S.EndTime,s.schemecode,CusCode,S.ProCode,S.SubCode,RefNo,S.YearControl,S.Branch,S.Remarks,Node_Id,CashCounterCode,DriverCode,RDate,(Select Top 1 Cell from " & MAINDB & ".Dbo.Customer where cuscode=S.Cuscode) Cell,(SELECT isnull(SUM(Case when reciss='R' then amount else -amount end),0) Amount from Outstanding where isnull(de,'')<>'Y' and projectcode=9 and BILLNO=S.ORDERNO AND CUSCODE=S.CUSCODE) ADVANCE,(Select Top 1 Cell from " & MAINDB & ".dbo.operator where oper_code=s.drivercode) DriverCell from TravelsOrder S "

        ' These are inner joins, so an order whose subproduct, product or scheme row is missing
        ' does not appear at all.
        SqlStr += " inner join " & MAINDB & ".dbo.subproduct Sp on Sp.SubCode=S.SubCode and Sp.ProCode=S.Procode "
        SqlStr += " inner join " & MAINDB & ".dbo.Product P on P.ProCode=S.Procode "
        SqlStr += " inner join " & MAINDB & ".dbo.Scheme Sc on Sc.schemeCode=S.schemecode where isnull(s.de,'')<>'Y' "
        ' CboType picks which date column the From/To range filters: order, booking (RDate), start
        ' or end date. Any other text adds no date filter. BETWEEN includes both ends.
        If UCase(Trim(CboType.Text)) = "ORDER" Then
            SqlStr += " and OrderDate between '" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' "
        ElseIf UCase(Trim(CboType.Text)) = "BOOKING" Then
            SqlStr += " and RDate between '" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' "
        ElseIf UCase(Trim(CboType.Text)) = "START" Then
            SqlStr += " and S.StartDate between '" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' "
        ElseIf UCase(Trim(CboType.Text)) = "END" Then
            SqlStr += " and S.EndDate between '" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' "
        End If
        ' Category is the text after the backtick, passed as a parameter.
        If Trim(CboCategoryE.Text) <> "" Then
            SqlStr += " and S.ProCode in(Select ProCode from " & MAINDB & ".Dbo.PRODUCT where Category=@Category) "
            ' If there is no backtick, InStr returns 0, so Mid starts at position 1 and the whole
            ' trimmed text is used.
            Params.Add(New SqlParameter("@Category", Trim(Mid(Trim(CboCategoryE.Text), InStr(Trim(CboCategoryE.Text), "`") + 1))))
        End If
        If Trim(CboProductE.Text) <> "" Then
            ' Val takes the numeric code after the backtick. For "Sedan`12", InStr gives 6 and Mid
            ' from 7 gives "12", so the clause becomes ProCode =12. Text with no backtick and no
            ' leading digits gives 0.
            SqlStr += " and S.ProCode =" & Val(Mid(Trim(CboProductE.Text), InStr(Trim(CboProductE.Text), "`") + 1)) & " "
        End If
        If Trim(CboSubProductE.Text) <> "" Then
            SqlStr += " and S.SubCode =" & Val(Mid(Trim(CboSubProductE.Text), InStr(Trim(CboSubProductE.Text), "`") + 1)) & " "
        End If
        If Trim(CboDriverE.Text) <> "" Then
            SqlStr += " and DriverCode =" & Val(Mid(Trim(CboDriverE.Text), InStr(Trim(CboDriverE.Text), "`") + 1)) & " "
        End If
        If Trim(CboPCounterE.Text) <> "" Then
            ' Matches any order whose SubCode appears among subproducts with this PCounter. The
            ' match is on SubCode alone, not on ProCode.
            SqlStr += " and S.subcode in(select subcode from " & MAINDB & ".Dbo.SubProduct where PCounter=" & Val(Mid(Trim(CboPCounterE.Text), InStr(Trim(CboPCounterE.Text), "`") + 1)) & ") "
        End If
        If Trim(CboOrderNoE.Text) <> "" Then
            ' An exact match on the trimmed order number, passed as a parameter.
            SqlStr += " and OrderNo=@OrderNo "
            Params.Add(New SqlParameter("@OrderNo", Trim(CboOrderNoE.Text)))
        End If
        If Trim(CboStartPlaceE.Text) <> "" Then
            SqlStr += " and StartPlace=@StartPlace "
            Params.Add(New SqlParameter("@StartPlace", Trim(CboStartPlaceE.Text)))
        End If
        If Trim(CboEndPlaceE.Text) <> "" Then
            SqlStr += " and EndPlace=@EndPlace "
            Params.Add(New SqlParameter("@EndPlace", Trim(CboEndPlaceE.Text)))
        End If
        ' YES and NO, in any case, map to 'Y' and 'N'. A blank or any other value leaves AC orders
        ' and non-AC orders both included.
        If UCase(Trim(CboAcNonAcE.Text)) = "YES" Then
            SqlStr += " and AcNonAc='Y' "
        ElseIf UCase(Trim(CboAcNonAcE.Text)) = "NO" Then
            SqlStr += " and AcNonAc='N' "
        End If
        ' Unchecked hides orders marked delivered. Checked shows delivered and undelivered orders
        ' alike.
        If ChkDelivered.Checked = False Then
            SqlStr += " and isnull(Delivered,'')<>'Y' "
        End If

        If Trim(CmbPartyE.Text) <> "" Then
            SqlStr += " and cusCode =" & Val(Mid(Trim(CmbPartyE.Text), InStr(Trim(CmbPartyE.Text), "`") + 1)) & " "
        End If
        If Trim(CboSchemeE.Text) <> "" Then
            SqlStr += " and S.SchemeCode =" & Val(Mid(Trim(CboSchemeE.Text), InStr(Trim(CboSchemeE.Text), "`") + 1)) & " "
        End If
        ' Sorting by RDate then RecIssNo puts the latest booking dates last, and the grid scrolls
        ' there below.
        SqlStr += " order by Rdate,RecIssNo "

        DaNew = New SqlDataAdapter(SqlStr, MainCon)
        ' Params holds only the parameters whose placeholders were added above, so names and
        ' placeholders always match.
        DaNew.SelectCommand.Parameters.AddRange(Params.ToArray())
        DsNew = New DataSet
        Try
            ' The table name carries Node_Id. The binding below looks the table up under the same
            ' name.
            DaNew.Fill(DsNew, "SKTravelsOrderView" & Node_Id)
        Finally
            MainCon.Dispose()
        End Try

        With DataProduct
            With .ColumnHeadersDefaultCellStyle
                .Alignment = DataGridViewContentAlignment.TopLeft
                .Font = New Font(.Font.FontFamily, 10, .Font.Style Or FontStyle.Bold, GraphicsUnit.Point)
            End With
            With .DefaultCellStyle
                .Font = New Font(.Font.FontFamily, 10, .Font.Style Or FontStyle.Bold, GraphicsUnit.Point)
            End With
            With .RowsDefaultCellStyle
                .BackColor = Color.PowderBlue
            End With
            With .AlternatingRowsDefaultCellStyle
                .BackColor = Color.Beige
            End With

            ' Clears the old binding before the newly filled table is attached.
            .DataSource = Nothing
            .DataSource = DsNew.Tables("SKTravelsOrderView" & Node_Id)
            .Refresh()
            ' Indices follow the SELECT order: 0 CusName through 26 Total. Index 17 is the narrow
            ' AcNonAc flag. Adding or moving a selected column shifts every width and hidden flag
            ' below.
            .Columns.Item(0).Width = 250
            .Columns.Item(1).Width = 100
            .Columns.Item(2).Width = 150
            .Columns.Item(3).Width = 100
            .Columns.Item(4).Width = 150
            .Columns.Item(5).Width = 250
            .Columns.Item(6).Width = 100
            .Columns.Item(7).Width = 100
            .Columns.Item(8).Width = 250
            .Columns.Item(9).Width = 250
            .Columns.Item(10).Width = 175
            .Columns.Item(11).Width = 175
            .Columns.Item(12).Width = 250
            .Columns.Item(13).Width = 250
            .Columns.Item(14).Width = 250
            .Columns.Item(15).Width = 250
            .Columns.Item(16).Width = 200
            .Columns.Item(17).Width = 30
            .Columns.Item(18).Width = 100
            .Columns.Item(19).Width = 100
            .Columns.Item(20).Width = 100
            .Columns.Item(21).Width = 100
            .Columns.Item(22).Width = 100
            .Columns.Item(23).Width = 100
            .Columns.Item(24).Width = 100
            .Columns.Item(25).Width = 100
            .Columns.Item(26).Width = 100
            ' Hides the raw dates, times and codes (StartDate through DriverCode). They stay in
            ' the bound table, where other code can still read them.
            .Columns.Item(27).Visible = False
            .Columns.Item(28).Visible = False
            .Columns.Item(29).Visible = False
            .Columns.Item(30).Visible = False
            .Columns.Item(31).Visible = False
            .Columns.Item(32).Visible = False
            .Columns.Item(33).Visible = False
            .Columns.Item(34).Visible = False
            .Columns.Item(35).Visible = False
            .Columns.Item(36).Visible = False
            .Columns.Item(37).Visible = False
            .Columns.Item(38).Visible = False
            .Columns.Item(39).Visible = False
            .Columns.Item(40).Visible = False
            .Columns.Item(41).Visible = False
            ' Scrolls to the last row so the latest entries are in view. An empty result skips
            ' this, because index -1 would throw.
            If .RowCount() > 0 Then
                .FirstDisplayedScrollingRowIndex = .RowCount() - 1
            End If
            .Focus()
        End With

    End Sub

    ''' <summary>
    ''' The Enter handlers pass 1 to BackColorSk and the Leave handlers pass 0, for both the view
    ''' filters and the entry fields.
    ''' </summary>
    Private Sub CboDriverE_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CboDriverE.Enter
        BackColorSk(sender, 1)
    End Sub

    ''' <summary>
    ''' Enter moves focus to the party combo only when the text contains a backtick, which means a
    ''' coded entry was chosen. Otherwise focus stays here.
    ''' </summary>
    Private Sub CboDriverE_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CboDriverE.KeyDown
        If e.KeyCode = Keys.Enter Then
            If InStr(Trim(CboDriverE.Text), "`") <= 0 Then
            Else
                CmbPartyE.Focus()
            End If
        ElseIf e.KeyCode = Keys.F1 Then
            ' F1 rebuilds the list with drivers only, excluding retired and deleted operators and
            ' ordering by name. The query has no MAINDB prefix, so Operator is looked up through
            ' the MainCon connection.
            CboDriverE = FillComboBox1(CboDriverE, "select OperName Name,Oper_Code Code from Operator where isnull(Retd,'')<>'Y' and isnull(de,'')<>'Y' and isnull(OperType,'')='DRIVER' order by opername", MainCon, "", 1)
        End If
    End Sub

    ''' <summary>
    ''' The entry-side counter combo also passes 0 on leave, like the view-side CboPCounterE.
    ''' </summary>
    Private Sub CboPCounter_Leave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CboPCounter.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub CboPCounter_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CboPCounter.SelectedIndexChanged

    End Sub


    ''' <summary>
    ''' The vehicle code and picture path boxes share the same pair: 1 here on Enter, 0 in their
    ''' Leave handlers further down.
    ''' </summary>
    Private Sub TxtVehCode_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtVehCode.Enter
        BackColorSk(sender, 1)
    End Sub

    Private Sub TxtPictPath_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtPictPath.Enter
        BackColorSk(sender, 1)
    End Sub

    ''' <summary>
    ''' Each Leave handler from here down passes its own sender, so one helper serves every control.
    ''' </summary>
    Private Sub CboAcNonAcE_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboAcNonAcE.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub CboCategoryE_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboCategoryE.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub CboDriverE_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboDriverE.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub CboEndPlace_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboEndPlace.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub CboEndPlaceE_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboEndPlaceE.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub CboOrderNo_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboOrderNo.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub CboPCounterE_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboPCounterE.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub CboProductE_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboProductE.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub CboScheme_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboScheme.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub CboSchemeE_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboSchemeE.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub CboStartPlace_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboStartPlace.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub CboStartPlaceE_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboStartPlaceE.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub CboSubProductE_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboSubProductE.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub CboType_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboType.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub CmbPartyE_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmbPartyE.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub TxtAdvance_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtAdvance.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub TxtDriverBata_Layout(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LayoutEventArgs) Handles TxtDriverBata.Layout

    End Sub

    Private Sub TxtDriverBata_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtDriverBata.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub TxtDriverMsg1_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtDriverMsg1.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub TxtDriverMsg2_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtDriverMsg2.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub TxtDriverMsg3_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtDriverMsg3.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub TxtExAmtHrs_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtExAmtHrs.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub TxtExAmtKM_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtExAmtKM.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub TxtFreeHrs_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtFreeHrs.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub TxtPassengers_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtPassengers.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub TxtPictPath_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtPictPath.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub TxtRateKM_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtRateKM.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub TxtTime_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtTime.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub TxtTotal_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtTotal.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub TxtVehCode_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtVehCode.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub CboScheme_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CboScheme.SelectedIndexChanged


    End Sub

End Class
