Imports System.Data.SqlClient
' The view's and the entry fields' Enter/KeyDown/Leave handlers, as FrmTravelsOrder has them.
Partial Public Class FrmTravelsSlip
    ' A field shows it has the focus (BackColorSk 1) and gives it back (0), as the order form's fields do
    Private Sub Field_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboAcNonAcE.Enter, CboDriverE.Enter, CboOrderNoE.Enter, CboType.Enter, TxtPictPath.Enter, TxtVehCode.Enter
        ' Marks the focused field with BackColorSk colour state 1. BackColorSk's code is not in
        ' this file.
        BackColorSk(sender, 1)
    End Sub

    ''' <summary>
    ''' Puts the field back to BackColorSk state 0 when it loses focus. This handler is wired to
    ''' more controls than Field_Enter.
    ''' </summary>
    Private Sub Field_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboAcNonAcE.Leave, CboCategoryE.Leave, CboDriver.Leave, CboDriverE.Leave, CboEndPlace.Leave, CboEndPlaceE.Leave, _
            CboOrderNoE.Leave, CboPCounter.Leave, CboPCounterE.Leave, CboProductE.Leave, CboScheme.Leave, CboSchemeE.Leave, _
            CboStartPlace.Leave, CboStartPlaceE.Leave, CboSubProductE.Leave, CboType.Leave, CmbPartyE.Leave, TxtAdvance.Leave, _
            TxtDriverBata.Leave, TxtDriverMsg1.Leave, TxtDriverMsg2.Leave, TxtDriverMsg3.Leave, TxtExAmtHrs.Leave, TxtExAmtKM.Leave, _
            TxtFreeHrs.Leave, TxtPassengers.Leave, TxtPictPath.Leave, TxtRateKM.Leave, TxtTime.Leave, TxtTotal.Leave, _
            TxtVehCode.Leave
        BackColorSk(sender, 0)
    End Sub

    ''' <summary>
    ''' These Enter-key handlers form the filter chain: AcNonAc, then Type, then From date, then To
    ''' date, and Enter on the To date runs the view.
    ''' </summary>
    Private Sub CboAcNonAcE_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CboAcNonAcE.KeyDown
        If e.KeyCode = Keys.Enter Then
            CboType.Focus()
        End If
    End Sub

    ''' <summary>
    ''' Enter moves on to the party box only when the text contains a backtick, as a picked
    ''' "Name`Code" entry does. Otherwise focus stays on the driver box.
    ''' </summary>
    Private Sub CboDriverE_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CboDriverE.KeyDown
        If e.KeyCode = Keys.Enter Then
            If InStr(Trim(CboDriverE.Text), "`") <= 0 Then
            Else
                CmbPartyE.Focus()
            End If
        ElseIf e.KeyCode = Keys.F1 Then
            ' F1 reloads the box with drivers that are neither retired nor deleted, ordered by
            ' name. The combo that FillComboBox1 returns replaces the field.
            CboDriverE = FillComboBox1(CboDriverE, "select OperName Name,Oper_Code Code from Operator where isnull(Retd,'')<>'Y' and isnull(de,'')<>'Y' and isnull(OperType,'')='DRIVER' order by opername", MainCon, "", 1)
        End If
    End Sub

    Private Sub CboOrderNoE_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CboOrderNoE.KeyDown
        If e.KeyCode = Keys.Enter Then
            CboCategoryE.Focus()
        ElseIf e.KeyCode = Keys.F1 Then
            ' F1 lists each distinct order number that is not deleted and not yet delivered, read
            ' through TranCon.
            CboOrderNoE = FillComboBoxNormal(CboOrderNoE, "Select Distinct OrderNo from TravelsOrder where isnull(de,'')<>'Y' and isnull(delivered,'')<>'Y' order by OrderNo", TranCon, "")
        End If
    End Sub

    Private Sub CboType_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CboType.KeyDown
        If e.KeyCode = Keys.Enter Then
            DtpFrDate.Focus()
        End If
    End Sub

    ''' <summary>
    ''' Enter checks the party code and then moves on. F1 reloads the party list.
    ''' </summary>
    Private Sub CmbPartyE_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CmbPartyE.KeyDown
        If e.KeyCode = Keys.Enter Then
            ' The code is the text after the backtick. For example, "RAVI`12" finds the backtick
            ' at 5, Mid from 6 gives "12", and Val gives 12. A blank or non-numeric code gives 0
            ' and leaves silently.
            If Val(Trim(Mid(CmbPartyE.Text, InStr(Trim(CmbPartyE.Text), "`") + 1))) = 0 Then
                Exit Sub
            End If
            MainForm.StrSql = New SqlCommand("select * from Customer where cuscode=" & Val(Trim(Mid(CmbPartyE.Text, InStr(Trim(CmbPartyE.Text), "`") + 1))), MainCon)
            ' SqlConnection.Open throws on a connection that is already open, so it is closed
            ' first.
            If MainForm.StrSql.Connection.State <> 0 Then MainForm.StrSql.Connection.Close()
            MainForm.StrSql.Connection.Open()
            MainForm.StrSql.ExecuteNonQuery()
            MainForm.RSS = MainForm.StrSql.ExecuteReader
            ' With no customer row for that code, the message is shown and focus stays on the
            ' party box.
            If MainForm.RSS.Read = False Then
                MsgBox("Invalid Customer")
                Exit Sub
            End If
            CboAcNonAcE.Focus()
        ElseIf e.KeyCode = Keys.F1 Then
            With CmbPartyE
                .Items.Clear()
                MainForm.StrSql = New SqlCommand("select CusName,CusCode from customer where isnull(de,'')<>'Y' Order By CusName", MainCon)
                If MainForm.StrSql.Connection.State <> 0 Then MainForm.StrSql.Connection.Close()
                MainForm.StrSql.Connection.Open()
                MainForm.StrSql.ExecuteNonQuery()
                MainForm.RSS = MainForm.StrSql.ExecuteReader
                ' R counts the loaded customers so an empty result can be reported. Each item is
                ' "Name`Code", with a null code turned into 0 by Val.
                R = 0
                While MainForm.RSS.Read
                    .Items.Add(Trim(MainForm.RSS!CusName & "") & "`" & Val(MainForm.RSS!CusCode & ""))
                    R = R + 1
                End While
                ' When there is at least one customer, the first name is shown so the box is never
                ' left blank after F1.
                If R > 0 Then
                    .Text = .Items(0)
                    .Focus()
                Else
                    MsgBox("Party Name Empty")
                End If
            End With
        End If
    End Sub

    Private Sub CmdCloseE_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdCloseE.Click
        ' Only hides the view frame; the grid keeps its last result.
        FrameView.Visible = False
    End Sub

    ' Empty, as FrmTravelsOrder's handlers of these names are (FrmTravelsOrder.ViewFilters.vb): the events are joined and do nothing.
    Private Sub DtpToDate_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DtpToDate.ValueChanged
    End Sub

    Private Sub DataProduct_CellContentClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DataProduct.CellContentClick
    End Sub

    Private Sub DtpFrDate_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles DtpFrDate.KeyDown
        If e.KeyCode = Keys.Enter Then
            DtpToDate.Focus()
        End If
    End Sub

    Private Sub DtpToDate_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles DtpToDate.KeyDown
        If e.KeyCode = Keys.Enter Then
            ' The key event's arguments are passed on as the click's EventArgs, so running the
            ' view by keyboard and by mouse take the same path.
            cmdViewE_Click(Me.cmdViewE, e)
        End If
    End Sub

    Private Sub cmdViewE_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdViewE.Click
        ' This local connection hides the shared MainCon and opens on TranStr. Customer, operator,
        ' product, subproduct and scheme tables are reached through MAINDB three-part names.
        Dim MainCon As New SqlConnection
        MainCon.ConnectionString = TranStr
        MainCon.Open()
        Dim SqlStr As String
        Dim DaNew As SqlDataAdapter
        Dim DsNew As DataSet
        Dim Params As New List(Of SqlParameter)
        ' ADVANCE sums the non-deleted Outstanding rows with project code 9 whose bill number is
        ' the order number, for the same customer. R rows add and other rows subtract, so R 500
        ' and I 200 give 300, and no rows give 0.
        SqlStr = "select (Select Top 1 Cusname from " & MAINDB & ".Dbo.Customer where cuscode=S.Cuscode) CusName,CONVERT(VARCHAR(10), RDATE, 103) TranDate,OrderNo,CONVERT(VARCHAR(10), OrderDate, 103) OrdDate,Sp.SubProName Veh_No,P.ProName VehicleName,S.RecIssNo,Passengers,StartPlace,EndPlace,CONVERT(VARCHAR(20), S.STARTTIME, 100) StartDateTime,CONVERT(VARCHAR(20), S.ENDTime, 100) EndDateTime,(Select Top 1 OperName from " & MAINDB & ".dbo.operator where oper_code=s.drivercode) DriverName,DriverMsg1,DriverMsg2,DriverMsg3,"
        SqlStr += "Sc.SchemeName,AcNonAc,Km,FreeHours,RatePerKm,Amount,ExAmtPerKm,ExAmtPerHrs,OilKm,DriverBata,Total,S.StartDate,S.EndDate,S.StartTime,S.EndTime,s.schemecode,CusCode,S.ProCode,S.SubCode,RefNo,S.YearControl,S.Branch,S.Remarks,Node_Id,CashCounterCode,DriverCode,RDate,(Select Top 1 Cell from " & MAINDB & ".Dbo.Customer where cuscode=S.Cuscode) Cell,(SELECT isnull(SUM(Case when reciss='R' then amount else -amount end),0) Amount from Outstanding where isnull(de,'')<>'Y' and projectcode=9 and BILLNO=S.ORDERNO AND CUSCODE=S.CUSCODE) ADVANCE,(Select Top 1 Cell from " & MAINDB & ".dbo.operator where oper_code=s.drivercode) DriverCell"
        ' The 40-column driver slip (DataProduct Ctrl+P) also prints the customer's address.
        For Each c As String In New String() {"DoorNo", "Add1", "Add2", "Add3", "Area", "City", "Phone"}
            SqlStr += ",(Select Top 1 " & c & " from " & MAINDB & ".Dbo.Customer where cuscode=S.Cuscode) " & UCase(c)
        Next
        SqlStr += " from TravelsOrder S "
        SqlStr += " inner join " & MAINDB & ".dbo.subproduct Sp on Sp.SubCode=S.SubCode and Sp.ProCode=S.Procode "
        SqlStr += " inner join " & MAINDB & ".dbo.Product P on P.ProCode=S.Procode "
        SqlStr += " inner join " & MAINDB & ".dbo.Scheme Sc on Sc.schemeCode=S.schemecode where isnull(s.de,'')<>'Y' "
        ' The type picks which date the From/To range filters: ORDER uses OrderDate, BOOKING uses
        ' RDate, START uses StartDate and END uses EndDate. Any other text applies no date filter,
        ' and the range includes both ends.
        If UCase(Trim(CboType.Text)) = "ORDER" Then
            SqlStr += " and OrderDate between '" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' "
        ElseIf UCase(Trim(CboType.Text)) = "BOOKING" Then
            SqlStr += " and RDate between '" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' "
        ElseIf UCase(Trim(CboType.Text)) = "START" Then
            SqlStr += " and S.StartDate between '" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' "
        ElseIf UCase(Trim(CboType.Text)) = "END" Then
            SqlStr += " and S.EndDate between '" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' "
        End If
        If Trim(CboCategoryE.Text) <> "" Then
            SqlStr += " and S.ProCode in(Select ProCode from " & MAINDB & ".Dbo.PRODUCT where Category=@Category) "
            ' The category is compared as text, as a parameter. Product, subproduct, driver,
            ' counter, party and scheme codes below are passed through Val into the SQL.
            Params.Add(New SqlParameter("@Category", Trim(Mid(Trim(CboCategoryE.Text), InStr(Trim(CboCategoryE.Text), "`") + 1))))
        End If
        If Trim(CboProductE.Text) <> "" Then
            ' With no backtick, InStr gives 0 and Mid starts at 1, so the whole text goes to Val.
            ' For example, "Car" becomes 0 and matches only code 0.
            SqlStr += " and S.ProCode =" & Val(Mid(Trim(CboProductE.Text), InStr(Trim(CboProductE.Text), "`") + 1)) & " "
        End If
        If Trim(CboSubProductE.Text) <> "" Then
            SqlStr += " and S.SubCode =" & Val(Mid(Trim(CboSubProductE.Text), InStr(Trim(CboSubProductE.Text), "`") + 1)) & " "
        End If
        If Trim(CboDriverE.Text) <> "" Then
            SqlStr += " and DriverCode =" & Val(Mid(Trim(CboDriverE.Text), InStr(Trim(CboDriverE.Text), "`") + 1)) & " "
        End If
        If Trim(CboPCounterE.Text) <> "" Then
            SqlStr += " and S.subcode in(select subcode from " & MAINDB & ".Dbo.SubProduct where PCounter=" & Val(Mid(Trim(CboPCounterE.Text), InStr(Trim(CboPCounterE.Text), "`") + 1)) & ") "
        End If
        If Trim(CboOrderNoE.Text) <> "" Then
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
        ' Only YES or NO filters on AcNonAc; any other text leaves both kinds in.
        If UCase(Trim(CboAcNonAcE.Text)) = "YES" Then
            SqlStr += " and AcNonAc='Y' "
        ElseIf UCase(Trim(CboAcNonAcE.Text)) = "NO" Then
            SqlStr += " and AcNonAc='N' "
        End If
        ' Delivered orders are always left out, whatever the other filters.
        SqlStr += " and isnull(Delivered,'')<>'Y' "
        If Trim(CmbPartyE.Text) <> "" Then
            SqlStr += " and cusCode =" & Val(Mid(Trim(CmbPartyE.Text), InStr(Trim(CmbPartyE.Text), "`") + 1)) & " "
        End If
        If Trim(CboSchemeE.Text) <> "" Then
            SqlStr += " and S.SchemeCode =" & Val(Mid(Trim(CboSchemeE.Text), InStr(Trim(CboSchemeE.Text), "`") + 1)) & " "
        End If
        SqlStr += " order by Rdate,RecIssNo "
        DaNew = New SqlDataAdapter(SqlStr, MainCon)
        DaNew.SelectCommand.Parameters.AddRange(Params.ToArray())
        DsNew = New DataSet
        ' The connection is disposed even when Fill throws, and the exception still reaches the
        ' caller.
        Try
            DaNew.Fill(DsNew, "SKTravelsOrderView" & Node_Id)
        Finally
            MainCon.Dispose()
        End Try
        With DataProduct
            With .ColumnHeadersDefaultCellStyle
                .Alignment = DataGridViewContentAlignment.TopLeft
                ' Header and cell fonts keep their family and style, at 10 pt bold.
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
            ' Clearing the binding first makes the grid take its columns from the new table rather
            ' than the previous one.
            .DataSource = Nothing
            .DataSource = DsNew.Tables("SKTravelsOrderView" & Node_Id)
            .Refresh()
            ' These indexes follow the select list: 0 is CusName, 17 is AcNonAc (hence 30 wide)
            ' and 26 is Total. Adding a column before DriverCode shifts every index.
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
            ' Columns 27 to 41, StartDate through DriverCode, are hidden. RDate, Cell, ADVANCE,
            ' DriverCell and the address columns from 42 onward keep their default width and stay
            ' visible.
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
            ' With no rows, FirstDisplayedScrollingRowIndex is not set, since index -1 would not
            ' be valid.
            If .RowCount() > 0 Then
                .FirstDisplayedScrollingRowIndex = .RowCount() - 1
            End If
            .Focus()
        End With
    End Sub
End Class
