' Keyboard handlers for the rate entry boxes on the vehicle rate form. Enter either moves focus to
' the next box or, for the hourly AC excess amount, may save. F2 runs a lookup against
' VehicleRateMaster and shows the result in the DataProduct grid. The query can be narrowed by the
' scheme and product combos and by the focused box's own value. After binding, each grid row's
' Places cell is filled from RatePlaces. The F2 blocks differ only in the column they filter on,
' so a change to the query or grid layout has to be repeated in each one.
Imports System.Data.SqlClient
Partial Public Class FrmVehicleRateMaster
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Enter depends on the scheme code parsed from CboScheme, which is the text after the
    ''' backtick. For example, "Outstation`2" has the backtick at position 11, Mid reads from 12 and
    ''' gives "2", and Val gives 2, so focus moves on. Any other code calls save() at once. Text
    ''' with no backtick makes InStr return 0, so Mid reads the whole text and Val usually gives 0,
    ''' which also saves.
    ''' </summary>
    Private Sub TxtExcessAmtHrsAc_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtExcessAmtHrsAc.KeyDown
        If e.KeyCode = Keys.Enter Then
            If Val(Trim(Mid(Trim(CboScheme.Text), InStr(Trim(CboScheme.Text), "`") + 1))) <> 2 Then
                save()
            Else
                ' Val normalizes the entry before leaving the box: "12.50x" becomes 12.5 and blank
                ' becomes 0.
                TxtExcessAmtHrsAc.Text = Val(TxtExcessAmtHrsAc.Text)
                TxtRateKMNonAc.Focus()

            End If

        ElseIf e.KeyCode = Keys.F2 Then
            ' The connection is opened here and closed right after the Fill. The per-row Places
            ' lookups further down use MainCon, not this connection.
            Dim Mycon As SqlConnection
            Dim Da As SqlDataAdapter
            Dim ds As DataSet
            Mycon = New SqlConnection
            Mycon.ConnectionString = MainStr
            Mycon.Open()
            Dim strSql As String = ""
            ' Names come from correlated subqueries with top 1, so a missing Product or
            ' VehicleScheme row gives NULL rather than dropping the rate. Places starts as an
            ' empty placeholder column for the per-row fill. isnull on projectcode and de makes
            ' NULLs count as 0 and as not 'Y'. The first three columns must stay VehicleName,
            ' SchemeName and Places because the widths below are set by index.
            strSql = "Select (select top 1 ProName from Product where procode=s.procode) VehicleName,(select top 1 SchemeName from VehicleScheme where schemecode=s.schemecode) SchemeName,'' Places,FreeHours,KM,AmountNonAc,AmountAC,ExAmtNonAcPerKM,ExAmtAcPerKM,ExAmtNonAcPerHrs,ExAmtAcPerHrs,OilKM,DriverBata,RatePerKMNonAc,RatePerKMAc,Passengers,ProCode VehicleCode,SchemeCode,RateCode,WaitingAmtPerHrs,StartAmt,RateSchemeCode from VehicleRateMaster S where isnull(projectcode,0)=9 and isnull(de,'')<>'Y' "
            ' Answering Yes adds the scheme filter only when the parsed code is above 0. Yes with
            ' an empty or code-less combo leaves the query unfiltered on scheme.
            If MsgBox("Scheme Filter", MsgBoxStyle.YesNo, "J.Doe") = MsgBoxResult.Yes Then
                If Val(Trim(Mid(Trim(CboScheme.Text), InStr(Trim(CboScheme.Text), "`") + 1))) > 0 Then
                    strSql = strSql & " and s.schemecode=" & Val(Trim(Mid(Trim(CboScheme.Text), InStr(Trim(CboScheme.Text), "`") + 1)))
                End If
            End If
            ' Same pattern as the scheme filter, with the code parsed from CboProduct after its
            ' backtick.
            If MsgBox("Product Filter", MsgBoxStyle.YesNo, "J.Doe") = MsgBoxResult.Yes Then
                If Val(Trim(Mid(Trim(CboProduct.Text), InStr(Trim(CboProduct.Text), "`") + 1))) > 0 Then
                    strSql = strSql & " and s.procode=" & Val(Trim(Mid(Trim(CboProduct.Text), InStr(Trim(CboProduct.Text), "`") + 1)))
                End If
            End If
            ' The box's own value filters only when positive, so blank or 0 lists every rate that
            ' passed the earlier filters.
            If Val(TxtExcessAmtHrsAc.Text) > 0 Then
                strSql = strSql & " and S.ExAmtAcPerHrs=" & Val(TxtExcessAmtHrsAc.Text)
            End If
            ' Rows are sorted by vehicle name, then KM, then free hours, so a vehicle's slabs
            ' appear together and in ascending order.
            strSql = strSql & " order by VehicleName,Km,FreeHours "
            Da = New SqlDataAdapter(strSql, Mycon)
            ds = New DataSet
            ' The table name carries the Node_Id suffix and is read back under the same name when
            ' the grid is bound.
            Da.Fill(ds, "SKVehRateMaster" & Node_Id)
            Mycon.Close()
            With DataProduct
                .DataSource = Nothing
                .ColumnCount = 0
                .DataSource = ds.Tables("SKVehRateMaster" & Node_Id)
                .Columns(0).Width = 300
                .Columns(1).Width = 150
                .Columns(2).Width = 150
                Dim Dr As SqlDataReader
                ' Each row gets its own RatePlaces query keyed by that row's RateSchemeCode, not
                ' its SchemeCode. A blank RateSchemeCode becomes Schemecode=0 through Val.
                For I = 0 To .RowCount - 1
                    strSql = ""
                    Dr = SKDATA("Select * from RatePlaces where isnull(De,'')<>'Y' and Schemecode=" & Val(Trim(.Item("RateSchemeCode", I).Value & "")), MainCon)
                    While (Dr.Read)
                        ' The comma goes in only once something has been collected, so places
                        ' "chennai" and " vellore " become "CHENNAI,VELLORE". A scheme with no
                        ' places leaves the cell empty.
                        If Trim(strSql) <> "" Then strSql = strSql & ","
                        strSql = strSql & UCase(Trim(Dr.Item("places") & ""))
                    End While
                    ' The reader is closed on every pass before the next row asks SKDATA for
                    ' another one.
                    Dr.Close()
                    ' Writing to the bound cell changes the DataSet table in memory only; nothing
                    ' here writes it back to the database.
                    .Item("Places", I).Value = Trim(strSql)
                Next
                .Refresh()
                .Focus()
            End With
        End If
    End Sub
    ''' <summary>
    ''' Every Enter handler here makes the same BackColorSk call with the focused box as sender and
    ''' 1 as the argument.
    ''' </summary>
    Private Sub TxtOilKM_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtOilKM.Enter
        BackColorSk(sender, 1)
    End Sub
    ''' <summary>
    ''' Enter moves to TxtDriverBata without normalizing the text. F2 runs the shared lookup
    ''' narrowed by OilKm.
    ''' </summary>
    Private Sub TxtOilKM_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtOilKM.KeyDown
        If e.KeyCode = Keys.Enter Then
            TxtDriverBata.Focus()
        ElseIf e.KeyCode = Keys.F2 Then
            Dim Mycon As SqlConnection
            Dim Da As SqlDataAdapter
            Dim ds As DataSet
            Mycon = New SqlConnection
            Mycon.ConnectionString = MainStr
            Mycon.Open()
            Dim strSql As String = ""
            strSql = "Select (select top 1 ProName from Product where procode=s.procode) VehicleName,(select top 1 SchemeName from VehicleScheme where schemecode=s.schemecode) SchemeName,'' Places,FreeHours,KM,AmountNonAc,AmountAC,ExAmtNonAcPerKM,ExAmtAcPerKM,ExAmtNonAcPerHrs,ExAmtAcPerHrs,OilKM,DriverBata,RatePerKMNonAc,RatePerKMAc,Passengers,ProCode VehicleCode,SchemeCode,RateCode,WaitingAmtPerHrs,StartAmt,RateSchemeCode from VehicleRateMaster S where isnull(projectcode,0)=9 and isnull(de,'')<>'Y' "
            If MsgBox("Scheme Filter", MsgBoxStyle.YesNo, "J.Doe") = MsgBoxResult.Yes Then
                If Val(Trim(Mid(Trim(CboScheme.Text), InStr(Trim(CboScheme.Text), "`") + 1))) > 0 Then
                    strSql = strSql & " and s.schemecode=" & Val(Trim(Mid(Trim(CboScheme.Text), InStr(Trim(CboScheme.Text), "`") + 1)))
                End If
            End If
            If MsgBox("Product Filter", MsgBoxStyle.YesNo, "J.Doe") = MsgBoxResult.Yes Then
                If Val(Trim(Mid(Trim(CboProduct.Text), InStr(Trim(CboProduct.Text), "`") + 1))) > 0 Then
                    strSql = strSql & " and s.procode=" & Val(Trim(Mid(Trim(CboProduct.Text), InStr(Trim(CboProduct.Text), "`") + 1)))
                End If
            End If
            ' The filter is on OilKm, using Val of the box, so text like "500km" filters on 500.
            If Val(TxtOilKM.Text) > 0 Then
                strSql = strSql & " and S.OilKm=" & Val(TxtOilKM.Text)
            End If
            strSql = strSql & " order by VehicleName,Km,FreeHours "
            Da = New SqlDataAdapter(strSql, Mycon)
            ds = New DataSet
            Da.Fill(ds, "SKVehRateMaster" & Node_Id)
            Mycon.Close()
            With DataProduct
                .DataSource = Nothing
                .ColumnCount = 0
                .DataSource = ds.Tables("SKVehRateMaster" & Node_Id)
                .Columns(0).Width = 300
                .Columns(1).Width = 150
                .Columns(2).Width = 150
                Dim Dr As SqlDataReader
                For I = 0 To .RowCount - 1
                    strSql = ""
                    Dr = SKDATA("Select * from RatePlaces where isnull(De,'')<>'Y' and Schemecode=" & Val(Trim(.Item("RateSchemeCode", I).Value & "")), MainCon)
                    While (Dr.Read)
                        If Trim(strSql) <> "" Then strSql = strSql & ","
                        strSql = strSql & UCase(Trim(Dr.Item("places") & ""))
                    End While
                    Dr.Close()
                    .Item("Places", I).Value = Trim(strSql)
                Next
                .Refresh()
                .Focus()
            End With
        End If
    End Sub
    Private Sub TxtAmountNonAc_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtAmountNonAc.Enter
        BackColorSk(sender, 1)
    End Sub
    ''' <summary>
    ''' Enter moves to TxtAmountAc and leaves the typed text as it is, unlike the excess amount
    ''' boxes. F2 runs the shared lookup narrowed by AmountNonAc.
    ''' </summary>
    Private Sub TxtAmountNonAc_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtAmountNonAc.KeyDown
        If e.KeyCode = Keys.Enter Then
            TxtAmountAc.Focus()
        ElseIf e.KeyCode = Keys.F2 Then
            Dim Mycon As SqlConnection
            Dim Da As SqlDataAdapter
            Dim ds As DataSet
            Mycon = New SqlConnection
            Mycon.ConnectionString = MainStr
            Mycon.Open()
            Dim strSql As String = ""
            strSql = "Select (select top 1 ProName from Product where procode=s.procode) VehicleName,(select top 1 SchemeName from VehicleScheme where schemecode=s.schemecode) SchemeName,'' Places,FreeHours,KM,AmountNonAc,AmountAC,ExAmtNonAcPerKM,ExAmtAcPerKM,ExAmtNonAcPerHrs,ExAmtAcPerHrs,OilKM,DriverBata,RatePerKMNonAc,RatePerKMAc,Passengers,ProCode VehicleCode,SchemeCode,RateCode,WaitingAmtPerHrs,StartAmt,RateSchemeCode from VehicleRateMaster S where isnull(projectcode,0)=9 and isnull(de,'')<>'Y' "
            If MsgBox("Scheme Filter", MsgBoxStyle.YesNo, "J.Doe") = MsgBoxResult.Yes Then
                If Val(Trim(Mid(Trim(CboScheme.Text), InStr(Trim(CboScheme.Text), "`") + 1))) > 0 Then
                    strSql = strSql & " and s.schemecode=" & Val(Trim(Mid(Trim(CboScheme.Text), InStr(Trim(CboScheme.Text), "`") + 1)))
                End If
            End If
            If MsgBox("Product Filter", MsgBoxStyle.YesNo, "J.Doe") = MsgBoxResult.Yes Then
                If Val(Trim(Mid(Trim(CboProduct.Text), InStr(Trim(CboProduct.Text), "`") + 1))) > 0 Then
                    strSql = strSql & " and s.procode=" & Val(Trim(Mid(Trim(CboProduct.Text), InStr(Trim(CboProduct.Text), "`") + 1)))
                End If
            End If
            ' An exact match on AmountNonAc, so 1500 will not match a stored 1500.5.
            If Val(TxtAmountNonAc.Text) > 0 Then
                strSql = strSql & " and S.AmountNonAc=" & Val(TxtAmountNonAc.Text)
            End If
            strSql = strSql & " order by VehicleName,Km,FreeHours "
            Da = New SqlDataAdapter(strSql, Mycon)
            ds = New DataSet
            Da.Fill(ds, "SKVehRateMaster" & Node_Id)
            Mycon.Close()
            With DataProduct
                .DataSource = Nothing
                .ColumnCount = 0
                .DataSource = ds.Tables("SKVehRateMaster" & Node_Id)
                .Columns(0).Width = 300
                .Columns(1).Width = 150
                .Columns(2).Width = 150
                Dim Dr As SqlDataReader
                For I = 0 To .RowCount - 1
                    strSql = ""
                    Dr = SKDATA("Select * from RatePlaces where isnull(De,'')<>'Y' and Schemecode=" & Val(Trim(.Item("RateSchemeCode", I).Value & "")), MainCon)
                    While (Dr.Read)
                        If Trim(strSql) <> "" Then strSql = strSql & ","
                        strSql = strSql & UCase(Trim(Dr.Item("places") & ""))
                    End While
                    Dr.Close()
                    .Item("Places", I).Value = Trim(strSql)
                Next
                .Refresh()
                .Focus()
            End With
        End If
    End Sub
    Private Sub TxtExcessAmtKMNonAc_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtExcessAmtKMNonAc.Enter
        BackColorSk(sender, 1)
    End Sub
    ''' <summary>
    ''' Enter first rewrites the box with Val of its text, so "8.0" is shown as 8, then moves to
    ''' TxtExcessAmtKMAc. F2 runs the shared lookup narrowed by ExAmtNonAcPerKM.
    ''' </summary>
    Private Sub TxtExcessAmtKMNonAc_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtExcessAmtKMNonAc.KeyDown
        If e.KeyCode = Keys.Enter Then
            TxtExcessAmtKMNonAc.Text = Val(TxtExcessAmtKMNonAc.Text)
            TxtExcessAmtKMAc.Focus()
        ElseIf e.KeyCode = Keys.F2 Then
            Dim Mycon As SqlConnection
            Dim Da As SqlDataAdapter
            Dim ds As DataSet
            Mycon = New SqlConnection
            Mycon.ConnectionString = MainStr
            Mycon.Open()
            Dim strSql As String = ""
            strSql = "Select (select top 1 ProName from Product where procode=s.procode) VehicleName,(select top 1 SchemeName from VehicleScheme where schemecode=s.schemecode) SchemeName,'' Places,FreeHours,KM,AmountNonAc,AmountAC,ExAmtNonAcPerKM,ExAmtAcPerKM,ExAmtNonAcPerHrs,ExAmtAcPerHrs,OilKM,DriverBata,RatePerKMNonAc,RatePerKMAc,Passengers,ProCode VehicleCode,SchemeCode,RateCode,WaitingAmtPerHrs,StartAmt,RateSchemeCode from VehicleRateMaster S where isnull(projectcode,0)=9 and isnull(de,'')<>'Y' "
            If MsgBox("Scheme Filter", MsgBoxStyle.YesNo, "J.Doe") = MsgBoxResult.Yes Then
                If Val(Trim(Mid(Trim(CboScheme.Text), InStr(Trim(CboScheme.Text), "`") + 1))) > 0 Then
                    strSql = strSql & " and s.schemecode=" & Val(Trim(Mid(Trim(CboScheme.Text), InStr(Trim(CboScheme.Text), "`") + 1)))
                End If
            End If
            If MsgBox("Product Filter", MsgBoxStyle.YesNo, "J.Doe") = MsgBoxResult.Yes Then
                If Val(Trim(Mid(Trim(CboProduct.Text), InStr(Trim(CboProduct.Text), "`") + 1))) > 0 Then
                    strSql = strSql & " and s.procode=" & Val(Trim(Mid(Trim(CboProduct.Text), InStr(Trim(CboProduct.Text), "`") + 1)))
                End If
            End If
            ' The filter is on the non-AC per-KM excess amount and is skipped when the box is
            ' blank or 0.
            If Val(TxtExcessAmtKMNonAc.Text) > 0 Then
                strSql = strSql & " and S.ExAmtNonAcPerKM=" & Val(TxtExcessAmtKMNonAc.Text)
            End If
            strSql = strSql & " order by VehicleName,Km,FreeHours "
            Da = New SqlDataAdapter(strSql, Mycon)
            ds = New DataSet
            Da.Fill(ds, "SKVehRateMaster" & Node_Id)
            ' Closing here is safe for the Places loop below because that loop goes through SKDATA
            ' and MainCon instead of this connection.
            Mycon.Close()
            With DataProduct
                .DataSource = Nothing
                .ColumnCount = 0
                .DataSource = ds.Tables("SKVehRateMaster" & Node_Id)
                .Columns(0).Width = 300
                .Columns(1).Width = 150
                .Columns(2).Width = 150
                Dim Dr As SqlDataReader
                For I = 0 To .RowCount - 1
                    strSql = ""
                    Dr = SKDATA("Select * from RatePlaces where isnull(De,'')<>'Y' and Schemecode=" & Val(Trim(.Item("RateSchemeCode", I).Value & "")), MainCon)
                    While (Dr.Read)
                        If Trim(strSql) <> "" Then strSql = strSql & ","
                        strSql = strSql & UCase(Trim(Dr.Item("places") & ""))
                    End While
                    Dr.Close()
                    ' The joined list replaces the empty Places placeholder that the query
                    ' returned for this row.
                    .Item("Places", I).Value = Trim(strSql)
                Next
                .Refresh()
                .Focus()
            End With
        End If
    End Sub
    ''' <summary>
    ''' Same Enter hook as the other boxes, with the same argument 1.
    ''' </summary>
    Private Sub TxtAmountAc_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtAmountAc.Enter
        BackColorSk(sender, 1)
    End Sub
End Class
