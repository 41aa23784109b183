' Keyboard-driven entry for a travel slip, where each Enter press moves focus to the next field in
' a fixed order: transaction date to product, AC combo to start place, end place, start date and
' end date, KM to time, rate, amount and extra amount, driver bata to oil KM and free hours, and
' advance to balance. The last Enter on balance calls Save. F1 fills lookups: the rate grid from
' the AC combo, and place names from the two place combos. Enter and Leave events highlight the
' active field through BackColorSk. Amount, hours and balance are derived in the handlers that run
' before focus moves on.
Imports System
Imports System.Data.SqlClient
Partial Public Class FrmTravelsSlip

    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Enter opens the rate grid only when no order number is chosen; otherwise it skips straight
    ''' to the start place. F1 always opens the grid.
    ''' </summary>
    Private Sub CboAcNonAc_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CboAcNonAc.KeyDown
        If e.KeyCode = Keys.Enter Then
            If Trim(CboOrderNo.Text) = "" Then
                Dim Rs1 As SqlClient.SqlConnection
                Rs1 = New SqlClient.SqlConnection
                Rs1.ConnectionString = MainStr
                Rs1.Open()
                ' Product and scheme codes are taken from the text after the backtick in each
                ' combo, so "Sedan `12" gives 12. With no backtick, InStr returns 0, Mid starts at
                ' 1 and Val reads the leading digits of the whole text, or 0. Rows marked de='Y'
                ' are left out and the rest are ordered by Rno.
                Dim Da1 As New SqlClient.SqlDataAdapter("Select * from VehicleRateMaster where procode=" & Val(Trim(Mid(CboProduct.Text, InStr(Trim(CboProduct.Text), "`") + 1))) & " and SchemeCode=" & Val(Trim(Mid(CboScheme.Text, InStr(Trim(CboScheme.Text), "`") + 1))) & " and isnull(de,'')<>'Y' order by Rno", Rs1)
                Dim Ds1 As New DataSet
                ' The table name carries Node_Id. The connection is disposed right after Fill
                ' because the DataSet keeps its own copy of the rows.
                Da1.Fill(Ds1, "SKTravelsRate" & Node_Id)
                Rs1.Dispose()

                With DataSearch.ColumnHeadersDefaultCellStyle
                    .Alignment = DataGridViewContentAlignment.TopLeft
                    .BackColor = System.Drawing.ColorTranslator.FromOle(&H80FF80)
                    .ForeColor = Color.Blue
                    .Font = New Font(.Font.FontFamily, 10, .Font.Style Or FontStyle.Bold, GraphicsUnit.Point)
                End With
                With DataSearch.DefaultCellStyle
                    .Font = New Font(.Font.FontFamily, 10, .Font.Style Or FontStyle.Bold, GraphicsUnit.Point)
                    .BackColor = Color.Bisque
                End With
                With DataSearch
                    .Visible = True : .Width = 424 : .Height = 203 : .RowsDefaultCellStyle.BackColor = Color.PowderBlue : .AlternatingRowsDefaultCellStyle.BackColor = Color.Beige
                    ' Clearing DataSource before rebinding makes the grid rebuild its columns from
                    ' the new table instead of keeping the old layout.
                    .DataSource = Nothing
                    .DataSource = Ds1.Tables("SKTravelsRate" & Node_Id)
                    ' Select * returns columns even when no rate matches, so Columns(0) exists on
                    ' an empty result.
                    .Refresh() : .Columns(0).Width = 70 : .Focus()
                End With
                ' DataFind is raised once the grid has been loaded and shown.
                DataFind = True
            Else
                CboStartPlace.Focus()
            End If
        ElseIf e.KeyCode = Keys.F1 Then
            ' Same load as the Enter path, but without the order-number check.
            Dim Rs1 As SqlClient.SqlConnection
            Rs1 = New SqlClient.SqlConnection
            Rs1.ConnectionString = MainStr
            Rs1.Open()
            Dim Da1 As New SqlClient.SqlDataAdapter("Select * from VehicleRateMaster where procode=" & Val(Trim(Mid(CboProduct.Text, InStr(Trim(CboProduct.Text), "`") + 1))) & " and SchemeCode=" & Val(Trim(Mid(CboScheme.Text, InStr(Trim(CboScheme.Text), "`") + 1))) & " and isnull(de,'')<>'Y' order by Rno", Rs1)
            Dim Ds1 As New DataSet
            Da1.Fill(Ds1, "SKTravelsRate" & Node_Id)
            Rs1.Dispose()
            With DataSearch.ColumnHeadersDefaultCellStyle
                .Alignment = DataGridViewContentAlignment.TopLeft
                .BackColor = System.Drawing.ColorTranslator.FromOle(&H80FF80)
                .ForeColor = Color.Blue
                .Font = New Font(.Font.FontFamily, 10, .Font.Style Or FontStyle.Bold, GraphicsUnit.Point)
            End With
            With DataSearch.DefaultCellStyle
                .Font = New Font(.Font.FontFamily, 10, .Font.Style Or FontStyle.Bold, GraphicsUnit.Point)
                .BackColor = Color.Bisque
            End With
            With DataSearch
                .Visible = True : .Width = 424 : .Height = 203 : .RowsDefaultCellStyle.BackColor = Color.PowderBlue : .AlternatingRowsDefaultCellStyle.BackColor = Color.Beige
                .DataSource = Nothing
                .DataSource = Ds1.Tables("SKTravelsRate" & Node_Id)
                .Refresh() : .Columns(0).Width = 70 : .Focus()
            End With
            DataFind = True
        End If
    End Sub
    Private Sub CboAcNonAc_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboAcNonAc.Leave
        ' Pattern 0 sets the colour back to white when focus leaves.
        BackColorSk(sender, 0)
    End Sub
    Private Sub CboAcNonAc_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboAcNonAc.SelectedIndexChanged
    End Sub
    Private Sub CboStartPlace_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboStartPlace.Enter
        BackColorSk(sender, 1)
    End Sub
    Private Sub CboStartPlace_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CboStartPlace.KeyDown
        If e.KeyCode = Keys.Enter Then
            CboEndPlace.Focus()
        ElseIf e.KeyCode = Keys.F1 Then
            ' UNION merges start and end places into one list of distinct names, so a town used in
            ' either column appears once. The combo returned by FillComboBoxNormal replaces the
            ' field.
            CboStartPlace = FillComboBoxNormal(CboStartPlace, "Select distinct StartPlace Name from TravelsOrder union Select distinct EndPlace Name from TravelsOrder Order By Name", TranCon, "")
        End If
    End Sub
    Private Sub CboEndPlace_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboEndPlace.Enter
        BackColorSk(sender, 1)
    End Sub
    Private Sub CboEndPlace_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CboEndPlace.KeyDown
        If e.KeyCode = Keys.Enter Then
            DtpStartDate.Focus()
        ElseIf e.KeyCode = Keys.F1 Then
            CboEndPlace = FillComboBoxNormal(CboEndPlace, "Select distinct StartPlace Name from TravelsOrder union Select distinct EndPlace Name from TravelsOrder Order By Name", TranCon, "")
        End If
    End Sub
    Private Sub DtpStartDate_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles DtpStartDate.KeyDown
        If e.KeyCode = Keys.Enter Then
            DtpEndDate.Focus()
        End If
    End Sub
    ''' <summary>
    ''' Converts the trip length into hours rounded up to the next half hour, using the tenths digit
    ''' of minutes/60.
    ''' </summary>
    Private Sub DtpEndDate_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles DtpEndDate.KeyDown
        Dim DiffHrsStr As String
        Dim Hrs As Double
        Dim Minutes As Double
        Dim Intt As Double
        Dim Dec As Double
        Dim ActualHrs As Double

        If e.KeyCode = Keys.Enter Then
            Hrs = DateDiff(DateInterval.Hour, DtpStartDate.Value, DtpEndDate.Value, FirstDayOfWeek.Sunday, FirstWeekOfYear.Jan1)
            Minutes = DateDiff(DateInterval.Minute, DtpStartDate.Value, DtpEndDate.Value, FirstDayOfWeek.Sunday, FirstWeekOfYear.Jan1)
            ' Worked cases: 120 min gives "2.0" and 2; 125 min gives "2.1" and 2.5; 150 min gives
            ' "2.5" and 2.5; 160 min gives "2.7" and 3. A tenths digit of 1 to 5 adds a half hour,
            ' and 6 to 9 adds a whole hour.
            DiffHrsStr = Format(Val(Minutes) / 60, "0.0")
            ' The part before the dot becomes the whole hours. The part after it is the single
            ' tenths digit, because the format keeps one decimal.
            Intt = Mid(Trim(DiffHrsStr), 1, InStr(Trim(DiffHrsStr), ".", CompareMethod.Text) - 1)
            Dec = Mid(Trim(DiffHrsStr), InStr(Trim(DiffHrsStr), ".", CompareMethod.Text) + 1)
            If Val(Dec) > 5 Then
                ActualHrs = Val(Intt) + 1
            ElseIf Val(Dec) > 0 Then
                ActualHrs = Val(Intt) + 0.5
            Else
                ActualHrs = Val(Intt)
            End If
            ' The Hrs value from DateDiff is not used; only the rounded ActualHrs reaches TxtTime.
            TxtTime.Text = Val(ActualHrs)
            ' Runs the free-hours key handler with E1 as its arguments, so anything it derives
            ' from the new time is refreshed before focus moves to the wait amount.
            TxtFreeHrs_KeyDown(TxtFreeHrs, E1)
            TxtWaitAmtHrs.Focus()
        End If
    End Sub
    Private Sub TxtKM_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtKM.Enter
        BackColorSk(sender, 1)
    End Sub
    Private Sub TxtKM_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtKM.KeyDown
        If e.KeyCode = Keys.Enter Then
            TxtTime.Focus()
        End If
    End Sub
    Private Sub TxtTime_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtTime.Enter
        BackColorSk(sender, 1)
    End Sub
    Private Sub TxtTime_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtTime.KeyDown
        If e.KeyCode = Keys.Enter Then
            TxtRateKM.Focus()
        End If
    End Sub
    Private Sub TxtRateKM_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtRateKM.Enter
        BackColorSk(sender, 1)
    End Sub
    Private Sub TxtRateKM_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtRateKM.KeyDown
        If e.KeyCode = Keys.Enter Then
            ' Amount is recomputed only for a positive rate; a zero or blank rate keeps whatever
            ' amount was typed. For example, 120 KM at 11.5 gives "1380.00".
            If Val(TxtRateKM.Text) > 0 Then
                TxtAmount.Text = Format(Val(TxtKM.Text) * Val(TxtRateKM.Text), "0.00")
            End If

            TxtAmount.Focus()
        End If
    End Sub

    Private Sub TxtAmount_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtAmount.Enter
        BackColorSk(sender, 1)
    End Sub
    Private Sub TxtAmount_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtAmount.KeyDown
        If e.KeyCode = Keys.Enter Then
            TxtExAmtKM.Focus()
        End If
    End Sub
    Private Sub TxtDriverBata_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtDriverBata.Enter
        BackColorSk(sender, 1)
    End Sub
    Private Sub TxtDriverBata_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtDriverBata.KeyDown
        If e.KeyCode = Keys.Enter Then
            TxtOilKM.Focus()
        End If
    End Sub
    Private Sub TxtOilKM_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtOilKM.Enter
        BackColorSk(sender, 1)
    End Sub
    Private Sub TxtOilKM_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtOilKM.KeyDown
        If e.KeyCode = Keys.Enter Then
            TxtFreeHrs.Focus()
        End If
    End Sub

    Private Sub TxtAdvance_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtAdvance.Enter
        BackColorSk(sender, 1)
    End Sub
    Private Sub TxtAdvance_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtAdvance.KeyDown
        If e.KeyCode = Keys.Enter Then
            ' Balance is the total minus the advance, for example 2500 and 1000 giving "1500.00".
            ' Blank fields count as 0 through Val.
            TxtBalance.Text = Format(Val(TxtTotal.Text) - Val(TxtAdvance.Text), "0.00")
            TxtBalance.Focus()
        Else
            ' Every key other than Enter is marked handled here.
            e.Handled = True
        End If
    End Sub
    ''' <summary>
    ''' The parameter is an Object, so backcolor is resolved late at run time and any control with
    ''' that property works. A pattern of 1 gives aqua, and any other value gives white.
    ''' </summary>
    Sub BackColorSk(ByVal Str As Object, ByVal Pattern As Integer)
        If Pattern = 1 Then Str.backcolor = System.Drawing.Color.Aqua Else Str.backcolor = System.Drawing.Color.White
    End Sub
    Private Sub DtpTranDate_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles DtpTranDate.KeyDown
        If e.KeyCode = Keys.Enter Then
            ' The check compares the full date-time against the server date shown on the main
            ' form. A later value keeps focus on the date, and the cursor does not advance to
            ' product.
            If Me.DtpTranDate.Value > My.Forms.MainForm.DtpServerDate.Value Then
                MsgBox("Not Accept Future Date ")
                Me.DtpTranDate.Focus() : Exit Sub
            End If
            CboProduct.Focus()
        End If
    End Sub
    Private Sub DtpTranDate_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles DtpTranDate.ValueChanged
    End Sub
    Private Sub CboCategory_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboCategory.Leave
        BackColorSk(sender, 0)
    End Sub
    Private Sub CboCategory_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboCategory.SelectedIndexChanged
    End Sub
    Private Sub TxtBalance_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtBalance.Enter
        BackColorSk(sender, 1)
    End Sub
    Private Sub TxtBalance_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtBalance.KeyDown
        If e.KeyCode = Keys.Enter Then
            ' Enter on the balance field saves the slip; this is the final step of the entry
            ' chain.
            Save()
        Else
            ' Every key other than Enter is marked handled here.
            e.Handled = True
        End If
    End Sub
End Class
