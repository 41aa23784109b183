' Handlers for a travel slip form. Picking a driver shows that operator's photo. The rate search
' grid fills the fare boxes in two ways: while DataFind is True each row entered is previewed
' through Details, and Enter commits the current row, clears DataFind and hides both grids.
' Details also binds the scheme's places to DataAdd and sets the start and end places. The advance
' panel totals earlier receipts and issues for an order, and the entered amount is added or
' subtracted to give the new balance.
Imports System.Data.SqlClient
Partial Public Class FrmTravelsSlip
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' The default picture loads first, so it stays when no operator row is found. The code is the
    ''' number after the first backtick: "RAVI`12" gives InStr 5, Mid from 6 gives "12" and Val
    ''' gives 12. With no backtick, InStr is 0, Mid returns the whole text and Val("RAVI") is 0.
    ''' </summary>
    Private Sub CboDriver_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboDriver.SelectedIndexChanged
        PhotoPicture1.Load(IO.Path.Combine(SKCurDir, "sksun.jpg"))
        Dim OperImage As String = SKPARAMCONTROL("OPERPICTPATH", "PARAMTEXT")
        Dim DRR As SqlDataReader
        DRR = SKDATA("Select * from Operator where Oper_code=" & Val(Mid(Trim(CboDriver.Text), InStr(Trim(CboDriver.Text), "`") + 1)) & " and isnull(de,'')<>'Y'", MainCon)
        If DRR.Read = True Then
            If Trim(DRR!pictpath & "") <> "" Then
                ' Dir$ returns an empty string when the file is absent, so a missing photo falls
                ' back to the default picture.
                If Dir$(OperImage & "\" & Trim(DRR!pictpath & "")) <> "" Then
                    PhotoPicture1.Load(OperImage & "\" & Trim(DRR!pictpath & ""))
                Else
                    PhotoPicture1.Load(IO.Path.Combine(SKCurDir, "sksun.jpg"))
                End If
            Else
                PhotoPicture1.Load(IO.Path.Combine(SKCurDir, "sksun.jpg"))
            End If
        End If
    End Sub
    ''' <summary>
    ''' Enter takes the grid's current row. The AC columns are used only when CboAcNonAc trims and
    ''' upper-cases to "YES". Clearing DataFind first makes DataSearch_RowEnter return at once from
    ''' here on. Unlike Details, this path neither recomputes TxtTotal nor loads places.
    ''' </summary>
    Private Sub DataSearch_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles DataSearch.KeyDown
        If e.KeyCode = Keys.Enter Then
            DataFind = False
            With DataSearch
                If UCase(Trim(CboAcNonAc.Text)) = "YES" Then
                    ' Concatenating "" turns a DBNull cell into empty text, which Val reads as 0.
                    ' A cell holding " 450.50" becomes 450.5.
                    TxtAmount.Text = Val(Trim(.Item("AmountAC", .CurrentRow.Index).Value & ""))
                    TxtDriverBata.Text = Val(Trim(.Item("DriverBata", .CurrentRow.Index).Value & ""))
                    TxtOilKM.Text = Val(Trim(.Item("OilKM", .CurrentRow.Index).Value & ""))
                    TxtRateKM.Text = Val(Trim(.Item("RatePerKMAc", .CurrentRow.Index).Value & ""))
                    TxtExAmtKM.Text = Val(Trim(.Item("ExAmtAcPerKM", .CurrentRow.Index).Value & ""))
                    TxtExAmtHrs.Text = Val(Trim(.Item("ExAmtAcPerHrs", .CurrentRow.Index).Value & ""))
                Else
                    TxtAmount.Text = Val(Trim(.Item("AmountNonAC", .CurrentRow.Index).Value & ""))
                    TxtDriverBata.Text = Val(Trim(.Item("DriverBata", .CurrentRow.Index).Value & ""))
                    TxtOilKM.Text = Val(Trim(.Item("OilKM", .CurrentRow.Index).Value & ""))
                    TxtRateKM.Text = Val(Trim(.Item("RatePerKMNonAc", .CurrentRow.Index).Value & ""))
                    TxtExAmtKM.Text = Val(Trim(.Item("ExAmtNonAcPerKM", .CurrentRow.Index).Value & ""))
                    TxtExAmtHrs.Text = Val(Trim(.Item("ExAmtNonAcPerHrs", .CurrentRow.Index).Value & ""))
                End If
                TxtWaitAmtHrs.Text = Val(Trim(.Item("WaitingAmtPerHrs", .CurrentRow.Index).Value & ""))
                TxtStartAmt.Text = Val(Trim(.Item("StartAmt", .CurrentRow.Index).Value & ""))
                TxtFreeHrs.Text = Val(Trim(.Item("FreeHours", .CurrentRow.Index).Value & ""))
                TxtKM.Text = Val(Trim(.Item("KM", .CurrentRow.Index).Value & ""))
                ' TxtTime is filled from FreeHours, the same column as TxtFreeHrs.
                TxtTime.Text = Val(Trim(.Item("FreeHours", .CurrentRow.Index).Value & ""))
                RateCode = Val(Trim(.Item("RateCode", .CurrentRow.Index).Value & ""))
                DataAdd.Visible = False
                .Visible = False
                End With
            CboStartPlace.Focus()
        ElseIf e.KeyCode = Keys.Escape Then
            ' Escape hides both grids, leaves the fare boxes as they are and returns to the AC
            ' selector.
            DataAdd.Visible = False
            DataSearch.Visible = False
            CboAcNonAc.Focus()
            Exit Sub
        End If
    End Sub
    Private Sub DataSearch_RowEnter(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DataSearch.RowEnter
        ' The preview runs only during a search. The last index is skipped; in a grid that allows
        ' added rows, that row is the blank new-row line.
        If DataFind = False Then Exit Sub
        If e.RowIndex = DataSearch.Rows.Count - 1 Then Exit Sub
        ' e.RowIndex is the row being entered, so Details reads every cell through RowSet rather
        ' than through CurrentRow.
        RowSet = e.RowIndex
        Call Details()
    End Sub
    ''' <summary>
    ''' Fills the fare boxes from row RowSet, then shows that scheme's places.
    ''' </summary>
    Private Sub Details()
        With DataSearch
            If UCase(Trim(CboAcNonAc.Text)) = "YES" Then
                TxtAmount.Text = Val(Trim(.Item("AmountAC", RowSet).Value & ""))
                TxtDriverBata.Text = Val(Trim(.Item("DriverBata", RowSet).Value & ""))
                TxtOilKM.Text = Val(Trim(.Item("OilKM", RowSet).Value & ""))
                TxtRateKM.Text = Val(Trim(.Item("RatePerKMAc", RowSet).Value & ""))
                TxtExAmtKM.Text = Val(Trim(.Item("ExAmtAcPerKM", RowSet).Value & ""))
                TxtExAmtHrs.Text = Val(Trim(.Item("ExAmtAcPerHrs", RowSet).Value & ""))

            Else
                TxtAmount.Text = Val(Trim(.Item("AmountNonAC", RowSet).Value & ""))
                TxtDriverBata.Text = Val(Trim(.Item("DriverBata", RowSet).Value & ""))
                TxtOilKM.Text = Val(Trim(.Item("OilKM", RowSet).Value & ""))
                TxtRateKM.Text = Val(Trim(.Item("RatePerKMNonAc", RowSet).Value & ""))
                TxtExAmtKM.Text = Val(Trim(.Item("ExAmtNonAcPerKM", RowSet).Value & ""))
                TxtExAmtHrs.Text = Val(Trim(.Item("ExAmtNonAcPerHrs", RowSet).Value & ""))

            End If
            TxtStartAmt.Text = Val(Trim(.Item("StartAmt", RowSet).Value & ""))
            TxtWaitAmtHrs.Text = Val(Trim(.Item("WaitingAmtPerHrs", RowSet).Value & ""))
            TxtFreeHrs.Text = Val(Trim(.Item("FreeHours", RowSet).Value & ""))
            TxtKM.Text = Val(Trim(.Item("KM", RowSet).Value & ""))
            TxtTime.Text = Val(Trim(.Item("FreeHours", RowSet).Value & ""))
            RateCode = Val(Trim(.Item("RateCode", RowSet).Value & ""))
            ' TxtHaltAmt is not set here, so its existing value is used. For example, 1200 + 300 +
            ' 100 + 0 gives 1600.
            TxtTotal.Text = Val(TxtAmount.Text) + Val(TxtDriverBata.Text) + Val(TxtStartAmt.Text) + Val(TxtHaltAmt.Text)
        End With
        Dim DRR As SqlDataReader
        ' A separate connection built from MainStr is opened only around Fill. The table name
        ' carries Node_Id.
        Dim con As New SqlConnection
        con.ConnectionString = MainStr
        con.Open()
        ' Places are filtered by the row's RateSchemeCode, while the start and end lookups below
        ' filter on SchemeCode.
        Dim dap1 As New SqlDataAdapter("Select * from RatePlaces where SchemeCode=" & Val(DataSearch.Item("RateSchemeCode", RowSet).Value) & " and isnull(de,'')<>'Y' order by Rno", con)
        Dim ds1 As New DataSet
        dap1.Fill(ds1, "SKTravelsRate1" & Node_Id)
        con.Close()
        With DataAdd.ColumnHeadersDefaultCellStyle
            .Alignment = DataGridViewContentAlignment.TopLeft
            .BackColor = ColorTranslator.FromOle(&H80FF80)
            .ForeColor = Color.Blue
            .Font = New Font(.Font.FontFamily(), 10, FontStyle.Bold Or .Font.Style)
        End With
        With DataAdd.DefaultCellStyle
            .Font = New Font(.Font.FontFamily(), 10, FontStyle.Bold Or .Font.Style)
            .BackColor = Color.Bisque
        End With
        With DataAdd
            .Visible = True
            .RowsDefaultCellStyle.BackColor = Color.PowderBlue
            .AlternatingRowsDefaultCellStyle.BackColor = Color.Beige
            ' The data source is set to Nothing before rebinding, so the grid picks up the new
            ' table's columns.
            .DataSource = Nothing
            .DataSource = ds1.Tables("SKTravelsRate1" & Node_Id)
            .Refresh()
            ' The first column is hidden.
            .Columns(0).Visible = False
            ' Column 1 is the first column still visible after column 0 is hidden.
            .Columns(1).Width = 300
        End With
        ' The same filter is run twice. Ascending Rno gives the first place as the start, and
        ' descending Rno gives the last place as the end. A scheme with one place puts the same
        ' text in both combos. If no row matches, the combo keeps its old text.
        DRR = SKDATA("Select top 1 Places from RatePlaces where procode=" & Val(Trim(DataSearch.Item("ProCode", RowSet).Value)) & " and SchemeCode=" & Val(DataSearch.Item("SchemeCode", RowSet).Value) & " and RateCode=" & Val(DataSearch.Item("RateCode", RowSet).Value) & " and isnull(de,'')<>'Y' order by Rno", MainCon)
        If DRR.Read = True Then
            CboStartPlace.Text = Trim(DRR!places & "")
        End If
        DRR = SKDATA("Select top 1 Places from RatePlaces where procode=" & Val(Trim(DataSearch.Item("ProCode", RowSet).Value)) & " and SchemeCode=" & Val(DataSearch.Item("SchemeCode", RowSet).Value) & " and RateCode=" & Val(DataSearch.Item("RateCode", RowSet).Value) & " and isnull(de,'')<>'Y' order by Rno desc", MainCon)
        If DRR.Read = True Then
            CboEndPlace.Text = Trim(DRR!places & "")
        End If
        DRR.Close()
    End Sub
    Private Sub DataAdd_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles DataAdd.KeyDown
        If e.KeyCode = Keys.Enter Then
            DataAdd.Visible = False
        End If
    End Sub
    Private Sub TxtStartAmt_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtStartAmt.KeyDown
        If e.KeyCode = Keys.Enter Then
            TxtKM.Focus()
        End If
    End Sub
    ''' <summary>
    ''' Nothing happens when the order number is blank. The date first takes the local clock and is
    ''' then replaced by the server's getdate, so the slip follows the database time.
    ''' </summary>
    Private Sub LblAdvance_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles LblAdvance.Click
        Dim DRR As SqlDataReader
        If Trim(CboOrderNo.Text) = "" Then Exit Sub
        DtpAdvDate.Value = Now.ToString("dd/MMM/yyyy")
        DRR = SKDATA("select getdate() RDate", MainCon)
        If DRR.Read = True Then
            DtpAdvDate.Value = Format(DRR!RDate, "dd/MMM/yyyy")
        End If
        With FrameAdvance
            .Visible = True
        End With
        ' The fields are cleared each time the panel opens, so the total starts from zero. RECEIPT
        ' is the preselected choice.
        TxtPrevious.Text = ""
        TxtCurrent.Text = ""
        TxtAdvBalance.Text = ""
        With CboRecIss
            .Items.Clear()
            .Items.Add("RECEIPT")
            .Items.Add("ISSUE")
            .Text = .Items(0)
        End With
        ' The order must exist and be neither deleted nor delivered, otherwise the message is
        ' shown. Single quotes are doubled so the order number stays one string literal.
        DRR = SKDATA("Select * from TravelsOrder where  isnull(de,'')<>'Y' and isnull(delivered,'')<>'Y' and OrderNo='" & Replace(Trim(CboOrderNo.Text), "'", "''") & "' order by OrderNo", TranCon)
        If DRR.Read = True Then
            ' Receipts count as positive and everything else as negative, and a null amount
            ' becomes 0. For example, receipts of 500 and 300 with an issue of 200 give a previous
            ' balance of 600.
            DRR = SKDATA("select isnull((Case when reciss='R' then amount else -amount end),0) Amount from Outstanding where isnull(de,'')<>'Y' and projectcode=9 and BILLNO='" & Replace(Trim(CboOrderNo.Text), "'", "''") & "'", TranCon)
            While DRR.Read
                TxtPrevious.Text = Val(TxtPrevious.Text) + Val(Trim(DRR!amount & ""))
            End While
            DRR.Close()
            CboRecIss.Focus()
        Else
            DRR.Close()
            MsgBox("Invalid Order No")
            Exit Sub
        End If
    End Sub
    Private Sub CboRecIss_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CboRecIss.KeyDown
        If e.KeyCode = Keys.Enter Then
            ' Only a blank choice is rejected. Typed text other than the two items passes through.
            If Trim(CboRecIss.Text) = "" Then
                MsgBox("Invalid Selection")
                Exit Sub
            Else
                TxtCurrent.Focus()
            End If
        End If
    End Sub
    Private Sub TxtCurrent_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtCurrent.KeyDown
        If e.KeyCode = Keys.Enter Then
            ' Val of non-numeric text is 0, so it is refused along with zero and negative amounts.
            If Val(TxtCurrent.Text) <= 0 Then
                MsgBox("Invalid Amount")
                Exit Sub
            Else
                TxtCurrent.Text = Format(Val(TxtCurrent.Text), "0.00")
            End If
            ' Any choice other than exactly "RECEIPT" subtracts. For example, previous 600 with an
            ' issue of 250 gives 350.00. The balance is only displayed here.
            If Trim(CboRecIss.Text) = "RECEIPT" Then
                TxtAdvBalance.Text = Format(Val(Val(TxtPrevious.Text) + Val(TxtCurrent.Text)), "0.00")
            Else
                TxtAdvBalance.Text = Format(Val(Val(TxtPrevious.Text) - Val(TxtCurrent.Text)), "0.00")
            End If

            TxtAdvBalance.Focus()
        End If
    End Sub


End Class
