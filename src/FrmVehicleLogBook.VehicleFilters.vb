' Partial form class that cascades the sub name, division and sub product filter combos for the
' vehicle log book. Enter walks the user through the fields in order: sub name, division, sub
' product, party, from date, to date, then runs the view. F1 reloads a combo's list from the
' database, and a blank or "ALL" value anywhere means "don't filter on this field". Focused combos
' are highlighted through BackColorSk. Double-clicking the report grid either opens the load book
' form on the chosen bill (column 1) or marks and highlights the clicked row.
Partial Public Class FrmVehicleLogBook
    Inherits System.Windows.Forms.Form

    Dim ViewDate As Boolean

    Private Sub CmbParty_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CmbParty.KeyDown
        ' Enter moves on to the from-date picker. F1 reloads the party list with DRIVER-category
        ' customers, skipping rows whose de flag is 'Y'.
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

    Private Sub CboSubName_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CboSubName.KeyDown
        If e.KeyCode = Keys.Enter Then
            ' Each filter test here and below trims the text and compares it case-insensitively.
            ' Blank, "all" or " All " all count as no sub name filter.
            If Trim(CboSubName.Text) <> "" And UCase(Trim(CboSubName.Text)) <> "ALL" Then
                ' Replace doubles any single quote, so a name such as O'Neil stays inside the SQL
                ' string literal. Only divisions with an active sub product (Active not 'N') in
                ' department 2 for that sub name are listed.
                CboDivision = FillComboBoxNormal(CboDivision, "Select Distinct Division Name from Division where DivisionCode in(Select DivisionCode from SubProduct where isnull(Active,'')<>'N' and PDepartmentCode=2 and isnull(SubShName,'')='" & Replace(Trim(CboSubName.Text), "'", "''") & "')  Order by Name", MainCon, "")
                ' When exactly one division matches, it is chosen automatically. The same Enter
                ' key event is passed to CboDivision_KeyDown, so the cascade can run on through
                ' sub product to the party combo without stopping.
                If CboDivision.Items.Count = 1 Then
                    CboDivision.Text = CboDivision.Items.Item(0)
                    CboDivision_KeyDown(CboDivision, e)
                    ' Returns early so that the division combo does not take focus and drop open
                    ' after the forwarded handler has already moved focus further on.
                    Exit Sub
                End If
            Else
                ' With no sub name filter, every division that has an active department-2 sub
                ' product is listed, and "ALL" is passed as the fourth argument.
                CboDivision = FillComboBoxNormal(CboDivision, "Select Distinct Division Name from Division where DivisionCode in(Select DivisionCode from SubProduct where isnull(Active,'')<>'N' and PDepartmentCode=2) Order by Name", MainCon, "ALL")
            End If
            CboDivision.Focus()
            ' Sending F4 to the combo that now has focus opens its drop-down list, so the user can
            ' pick from the list straight away.
            SendKeys.Send("{F4}")
        ElseIf e.KeyCode = Keys.F1 Then
            CboSubName = FillComboBoxNormal(CboSubName, "Select Distinct SubShName Name from SubProduct where isnull(Active,'')<>'N' and PDepartmentCode=2 Order by Name", MainCon, "ALL")
        End If
    End Sub

    Private Sub CboSubName_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboSubName.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub CboSubName_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboSubName.SelectedIndexChanged
        ' Repeats the division lookup from the Enter path but never moves focus. The sub product
        ' list is refilled only when that lookup leaves exactly one division.
        If Trim(CboSubName.Text) <> "" And UCase(Trim(CboSubName.Text)) <> "ALL" Then
            CboDivision = FillComboBoxNormal(CboDivision, "Select Distinct Division Name from Division where DivisionCode in(Select DivisionCode from SubProduct where isnull(Active,'')<>'N' and PDepartmentCode=2 and isnull(SubShName,'')='" & Replace(Trim(CboSubName.Text), "'", "''") & "')  Order by Name", MainCon, "")
            If CboDivision.Items.Count = 1 Then
                CboDivision.Text = CboDivision.Items.Item(0)
                If Trim(CboDivision.Text) <> "" And UCase(Trim(CboDivision.Text)) <> "ALL" Then
                    If Trim(CboSubName.Text) <> "" And UCase(Trim(CboSubName.Text)) <> "ALL" Then
                        ' The sub product list is narrowed by both sub name and division. The
                        ' division code comes from "top 1", so if several Division rows share a
                        ' name, only one of their codes is used.
                        CboSubProduct = FillComboBoxNormal(CboSubProduct, "Select Distinct SubProName Name from SubProduct where isnull(Active,'')<>'N' and PDepartmentCode=2 and isnull(SubShName,'')='" & Replace(Trim(CboSubName.Text), "'", "''") & "' and DivisionCode in(select top 1 DivisionCode from Division where Division='" & Replace(Trim(CboDivision.Text), "'", "''") & "') Order by Name", MainCon, "")
                        ' A single matching sub product is selected automatically. With several
                        ' matches, the text is left as it was.
                        If CboSubProduct.Items.Count = 1 Then
                            CboSubProduct.Text = CboSubProduct.Items.Item(0)
                        Else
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
            Else
            End If
        Else
            ' Clearing the sub name or choosing ALL restores the unfiltered division list.
            CboDivision = FillComboBoxNormal(CboDivision, "Select Distinct Division Name from Division where DivisionCode in(Select DivisionCode from SubProduct where isnull(Active,'')<>'N' and PDepartmentCode=2) Order by Name", MainCon, "ALL")
        End If
    End Sub

    ''' <summary>
    ''' Sets the back colour through a late-bound call, so any control with a BackColor property can
    ''' be passed. Pattern 1 gives yellow (used on Enter), 2 gives transparent, and any other value
    ''' gives white (the Leave handlers pass 0).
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
    Private Sub CboDivision_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CboDivision.KeyDown
        If e.KeyCode = Keys.Enter Then
            ' Four query shapes are possible, depending on which of division and sub name are real
            ' filters. For example, division "X" with sub name "ALL" filters the sub products by
            ' division only.
            If Trim(CboDivision.Text) <> "" And UCase(Trim(CboDivision.Text)) <> "ALL" Then
                If Trim(CboSubName.Text) <> "" And UCase(Trim(CboSubName.Text)) <> "ALL" Then
                    CboSubProduct = FillComboBoxNormal(CboSubProduct, "Select Distinct SubProName Name from SubProduct where isnull(Active,'')<>'N' and PDepartmentCode=2 and isnull(SubShName,'')='" & Replace(Trim(CboSubName.Text), "'", "''") & "' and DivisionCode in(select top 1 DivisionCode from Division where Division='" & Replace(Trim(CboDivision.Text), "'", "''") & "') Order by Name", MainCon, "")
                    ' As with divisions, a single sub product is selected and Enter is forwarded,
                    ' which moves focus to the party combo.
                    If CboSubProduct.Items.Count = 1 Then
                        CboSubProduct.Text = CboSubProduct.Items.Item(0)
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
            SendKeys.Send("{F4}")
        ElseIf e.KeyCode = Keys.F1 Then
            If Trim(CboSubName.Text) <> "" And UCase(Trim(CboSubName.Text)) <> "ALL" Then
                ' F1 rebuilds the division list, narrowed by sub name when one is set, with "ALL"
                ' passed as the fourth argument.
                CboDivision = FillComboBoxNormal(CboDivision, "Select Distinct Division Name from Division Name where DivisionCode in(Select DivisionCode from SubProduct where isnull(Active,'')<>'N' and PDepartmentCode=2 and isnull(SubShName,'')='" & Replace(Trim(CboSubName.Text), "'", "''") & "')  Order by Name", MainCon, "ALL")
            Else
                CboDivision = FillComboBoxNormal(CboDivision, "Select Distinct Division Name from Division Name where DivisionCode in(Select DivisionCode from SubProduct where isnull(Active,'')<>'N' and PDepartmentCode=2) Order by Name", MainCon, "ALL")
            End If
        End If
    End Sub

    Private Sub CboDivision_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboDivision.Leave
        BackColorSk(sender, 0)
    End Sub
    Private Sub CboDivision_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboDivision.SelectedIndexChanged

    End Sub

    Private Sub CboSubProduct_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboSubProduct.Enter
        BackColorSk(sender, 1)
    End Sub

    Private Sub CboSubProduct_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CboSubProduct.KeyDown
        If e.KeyCode = Keys.Enter Then
            ' Enter on sub product hands on to the party combo, the next step in the entry order.
            CmbParty.Focus()
        ElseIf e.KeyCode = Keys.F1 Then
            ' F1 rebuilds the sub product list with the same four-way choice of filters as the
            ' division Enter handler.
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

    Private Sub CboSubProduct_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboSubProduct.SelectedIndexChanged

    End Sub

    Private Sub DtpFrDate_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles DtpFrDate.KeyDown
        If e.KeyCode = Keys.Enter Then
            ' The to-date picker is the next field after the from date.
            DtpToDate.Focus()
        End If
    End Sub

    Private Sub DtpToDate_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles DtpToDate.KeyDown
        If e.KeyCode = Keys.Enter Then
            CmdView.Focus()
            ' Enter on the to date runs the report by calling the View button's click handler
            ' directly, with SKClick as the event arguments.
            CmdView_Click(CmdView, SKClick)
        End If
    End Sub

    Private Sub CmdExit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdExit.Click
        ' Exit minimises the form instead of closing it, so its filters and grid keep their
        ' values. The main form's picture is shown and ViewSet is called.
        MainForm.Picture1.Visible = True
        Me.WindowState = FormWindowState.Minimized
        MainForm.ViewSet()
    End Sub

    Private Sub MsfReport_DoubleClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MsfReport.DoubleClick
        ' Only a double-click in column 1 opens the bill. A double-click in any other column runs
        ' the row-marking branch instead.
        If MsfReport.Col = 1 Then
            ' ReturnSet is assigned before the menu handler is called, so it is already set while
            ' that handler runs.
            ReturnSet = "VEHICLELOGBOOK"
            MainForm.MnuLoadBook_Click(MainForm.MnuLoadBook, SKClick)
            ' ViewDate on the load book stays False while its grid is rebound and laid out. It is
            ' set to True only just before FillDatas runs.
            FrmLoadBook.ViewDate = False
            Dim con As New SqlClient.SqlConnection
            Dim sql$ = ""
            con.ConnectionString = TranStr

            con.Open()
            ' Returns one row per bill, grouping sales lines by bill, ref, year, issue number,
            ' date and customer and summing their totals. Rows whose de flag is 'Y' are left out.
            ' Customer name and cell number are looked up from the Customer table in the MAINDB
            ' database.
            sql = "select BillNo,RecIssNo BillNos,RDate,Convert(varchar,RDate,103) BillDate,(Select top 1 CusName From " & MAINDB & ".Dbo.Customer where CusCode=D.TCusCode) Customername,(Select top 1 Cell From " & MAINDB & ".Dbo.Customer where CusCode=D.TCusCode) Cell,Tcuscode,sum(Total) Total,RefNo,YearControl from Sales D where isnull(de,'')<>'Y' and RefNo=@RefNo and RecIssNo=@RecIssNo and BillNo=@BillNo and YearControl=@YearControl and Rdate between @FrDate and @ToDate group by BillNo,RefNo,YearControl,RecIssNo,RDate,Tcuscode  order by RDate,RecIssNo"

            Dim DaR As New SqlClient.SqlDataAdapter(sql, con)
            ' Key values are read from the clicked row: column 16 gives the ref number, 14 the
            ' issue number, 22 the bill number, 15 the year control and 13 the date. Val turns a
            ' non-numeric cell into 0.
            DaR.SelectCommand.Parameters.AddWithValue("@RefNo", Val(MsfReport.Item(MsfReport.Row, 16) & ""))
            DaR.SelectCommand.Parameters.AddWithValue("@RecIssNo", Val(MsfReport.Item(MsfReport.Row, 14) & ""))
            DaR.SelectCommand.Parameters.AddWithValue("@BillNo", Trim(MsfReport.Item(MsfReport.Row, 22) & ""))
            DaR.SelectCommand.Parameters.AddWithValue("@YearControl", Trim(MsfReport.Item(MsfReport.Row, 15) & ""))
            ' Both range bounds come from the same date cell, so the BETWEEN covers that single
            ' day, for example 05/Mar/2020 to 05/Mar/2020.
            DaR.SelectCommand.Parameters.AddWithValue("@FrDate", Format(MsfReport.Item(MsfReport.Row, 13), "dd/MMM/yyyy"))
            DaR.SelectCommand.Parameters.AddWithValue("@ToDate", Format(MsfReport.Item(MsfReport.Row, 13), "dd/MMM/yyyy"))
            Dim DsR As New DataSet
            ' The table name includes Node_Id. The same name is built again when the table is read
            ' back for binding.
            DaR.Fill(DsR, "SKOrdV" & Node_Id)
            ' The connection is released once Fill returns, and the rows stay in the DataSet.
            con.Dispose()
            With FrmLoadBook.MsfView
                ' Clearing DataSource first makes the grid drop its old binding before it is bound
                ' to the new table.
                .DataSource = Nothing
                .DataSource = DsR.Tables("SKOrdV" & Node_Id)
                .Refresh()
                .Height = 515
                .Width = 565
                ' Some result columns are hidden and others are given fixed widths to fit the
                ' 565-pixel-wide grid.
                .Cols(0).Visible = False
                .Cols(1).Width = 75
                .Cols(2).Visible = False
                .Cols(3).Width = 75
                .Cols(4).Width = 200
                .Cols(5).Width = 90
                .Cols(6).Visible = False
                .Cols(7).Width = 100
                .Cols(8).Visible = False
                .Cols(9).Visible = False
                FrmLoadBook.ViewDate = True
                .Focus()
                FrmLoadBook.FillDatas()
            End With
        Else
            Dim rw As Integer = MsfReport.Row

            Dim stn1 As C1.Win.C1FlexGrid.CellStyle = Nothing
            ' Styles.Add registers named cell styles on the grid, one yellow and one white.
            stn1 = MsfReport.Styles.Add("Yellow")
            stn1.BackColor = Color.Yellow

            Dim stnw As C1.Win.C1FlexGrid.CellStyle = Nothing
            stnw = MsfReport.Styles.Add("White")
            stnw.BackColor = Color.White

            ' Row 0 is the header, and the last row is not visited. With Rows.Count = 10, rows 1
            ' to 8 are processed and row 9 is left as it is.
            For i As Integer = 1 To MsfReport.Rows.Count - 2
                If i = MsfReport.Row Then
                    ' Column 12 holds the marker. Within the visited range, only the
                    ' double-clicked row gets "Y" and yellow, and every other row is cleared to
                    ' blank and white.
                    MsfReport.Item(i, 12) = "Y"
                    MsfReport.Rows(i).Style = stn1
                Else
                    MsfReport.Item(i, 12) = ""
                    MsfReport.Rows(i).Style = stnw
                End If
            Next
        End If
    End Sub
End Class
