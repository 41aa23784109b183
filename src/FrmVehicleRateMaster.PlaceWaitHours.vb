' Handles events on the vehicle rate master form: loading the rate details for a chosen place
' scheme, and searching saved vehicle rates. Each combo box carries a numeric code after a
' backtick, and the handlers extract it with the same Mid/InStr/Val expression before building SQL
' text. Choosing a place fills the distance, hours, oil, driver and waiting boxes from the first
' matching RatePlaces row and lists every place in that scheme. Pressing F2 in the waiting-hours
' box fills the DataProduct grid, then adds a place list to each row. Most other handlers only
' call BackColorSk when a control gains or loses focus.
Imports System.Data.SqlClient
Partial Public Class FrmVehicleRateMaster
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Readers come from SKDATA over the shared MainCon, so each one is closed on both branches
    ''' before this handler ends.
    ''' </summary>
    Private Sub CboPlace_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CboPlace.SelectedIndexChanged
        Dim Drs As SqlDataReader = Nothing
        If Trim(CboPlace.Text) = "" Then Exit Sub
        ' The code is the text after the first backtick. For "Airport `12", Mid starts after the
        ' backtick and Val gives 12. With no backtick, InStr returns 0, so Mid returns the whole
        ' text. Val("Airport") is then 0 and the handler exits before querying.
        If Val(Trim(Mid(Trim(CboPlace.Text), InStr(Trim(CboPlace.Text), "`") + 1))) = 0 Then Exit Sub
        Drs = SKDATA("Select *  from RatePlaces V where isnull(De,'')<>'Y' and Schemecode=" & Val(Trim(Mid(Trim(CboPlace.Text), InStr(Trim(CboPlace.Text), "`") + 1))) & " and isnull(de,'')<>'Y' Order by Rno", MainCon)
        ' The list is cleared before reading, so it stays empty when the scheme has no live rows.
        LstAdd.Items.Clear()
        If Drs.Read = True Then
            ' Appending "" turns a DBNull column into an empty string. Val("") is 0, so a missing
            ' value shows as "0.00", and 5 shows as "5.00".
            TxtToKM.Text = Format(Val(Trim(Drs.Item("KM") & "")), "0.00")
            TxtFreeHours.Text = Format(Val(Trim(Drs.Item("FreeHours") & "")), "0.00")
            TxtOilKM.Text = Format(Val(Trim(Drs.Item("OilKM") & "")), "0.00")
            TxtDriverBata.Text = Format(Val(Trim(Drs.Item("DriverBata") & "")), "0.00")
            TxtWaitHrs.Text = Format(Val(Trim(Drs.Item("WaitingAmtPerHrs") & "")), "0.00")

            ' The first reader has already consumed row one, so the same query is run again to
            ' list every place, including the first, in Rno order.
            Drs = SKDATA("Select *  from RatePlaces V where isnull(De,'')<>'Y' and Schemecode=" & Val(Trim(Mid(Trim(CboPlace.Text), InStr(Trim(CboPlace.Text), "`") + 1))) & " and isnull(de,'')<>'Y' Order by Rno", MainCon)
            Do While Drs.Read = True
                LstAdd.Items.Add(UCase(Trim(Drs.Item("places") & "")))
            Loop
            Drs.Close()
        Else
            Drs.Close()
        End If
    End Sub
    Private Sub CboScheme_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboScheme.Leave
        BackColorSk(sender, 0)
    End Sub
    Private Sub CboScheme_SelectedIndexChanged(sender As Object, e As EventArgs) Handles CboScheme.SelectedIndexChanged
    End Sub

    Private Sub LstAdd_KeyDown(sender As Object, e As KeyEventArgs) Handles LstAdd.KeyDown
    End Sub

    Private Sub CboProduct_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboProduct.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub CboProduct_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CboProduct.SelectedIndexChanged

    End Sub

    Private Sub TxtRateKMAc_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtRateKMAc.Leave
        BackColorSk(sender, 0)
    End Sub
    Private Sub TxtRateKMAc_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtRateKMAc.TextChanged

    End Sub
    Private Sub TxtWaitHrs_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtWaitHrs.Enter
        BackColorSk(sender, 1)
    End Sub

    ''' <summary>
    ''' Enter only moves focus to the next field. F2 runs a search whose result replaces the grid
    ''' contents.
    ''' </summary>
    Private Sub TxtWaitHrs_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtWaitHrs.KeyDown
        Dim SQLConn As SqlConnection
        Dim SQLAdapter As SqlDataAdapter
        Dim Dset As DataSet
        If e.KeyCode = Keys.Enter Then
            TxtRateKMNonAc.Focus()
        ElseIf e.KeyCode = Keys.F2 Then
            SQLConn = New SqlConnection
            SQLConn.ConnectionString = MainStr
            SQLConn.Open()
            Dim Str As String = vbNullString
            ' Places is returned empty here and filled per row after binding. Only rows with
            ' projectcode 9 that are not marked De='Y' are included.
            Str = "Select (select top 1 ProName from Product where procode=s.procode) VehicleName,(select top 1 SchemeName from VehicleScheme where schemecode=s.schemecode) SchemeName,'' Places,FreeHours,KM,AmountNonAc,AmountAC,ExAmtNonAcPerKM,ExAmtAcPerKM,ExAmtNonAcPerHrs,ExAmtAcPerHrs,OilKM,DriverBata,RatePerKMNonAc,RatePerKMAc,Passengers,ProCode VehicleCode,SchemeCode,RateCode,WaitingAmtPerHrs,StartAmt,RateSchemeCode from VehicleRateMaster S where isnull(projectcode,0)=9 and isnull(de,'')<>'Y' "
            ' Each Yes answer adds a filter only when the matching combo yields a positive code. A
            ' Yes with no code leaves the query unfiltered for that field.
            If MsgBox("Scheme Filter", MsgBoxStyle.YesNo, "M.Rao") = MsgBoxResult.Yes Then
                If Val(Trim(Mid(Trim(CboScheme.Text), InStr(Trim(CboScheme.Text), "`") + 1))) > 0 Then
                    Str = Str & " and s.schemecode=" & Val(Trim(Mid(Trim(CboScheme.Text), InStr(Trim(CboScheme.Text), "`") + 1)))
                End If
            End If
            If MsgBox("Product Filter", MsgBoxStyle.YesNo, "M.Rao") = MsgBoxResult.Yes Then
                If Val(Trim(Mid(Trim(CboProduct.Text), InStr(Trim(CboProduct.Text), "`") + 1))) > 0 Then
                    Str = Str & " and s.procode=" & Val(Trim(Mid(Trim(CboProduct.Text), InStr(Trim(CboProduct.Text), "`") + 1)))
                End If
            End If
            ' A positive waiting amount in the box narrows the search to rates with exactly that
            ' value. A zero or blank box adds no filter.
            If Val(TxtWaitHrs.Text) > 0 Then
                Str = Str & " and S.WaitingAmtPerHrs=" & Val(TxtWaitHrs.Text)
            End If
            Str = Str & " order by VehicleName,Km,FreeHours "
            SQLAdapter = New SqlClient.SqlDataAdapter(Str, SQLConn)
            Dset = New DataSet
            ' The table name carries Node_Id, and the grid binds by that same name further down.
            SQLAdapter.Fill(Dset, "SKVehRateMaster" & Node_Id & "")
            SQLConn.Close()
            With DataProduct
                ' Clearing DataSource and ColumnCount drops the previous search's columns before
                ' rebinding. The widths below then apply to VehicleName, SchemeName and Places, in
                ' query order.
                .DataSource = Nothing
                .ColumnCount = 0
                .DataSource = Dset.Tables("SKVehRateMaster" & Node_Id & "")
                .Columns(0).Width = 300
                .Columns(1).Width = 150
                .Columns(2).Width = 150

                Dim Drs As SqlDataReader = Nothing
                Dim J As Integer = 0
                For J = 0 To .RowCount - 1
                    ' Str is reused as the place accumulator once the search SQL has been used for
                    ' Fill.
                    Str = ""
                    ' Each row looks up its places by RateSchemeCode. The reader is closed before
                    ' the next row's query runs on the same MainCon.
                    Drs = SKDATA("Select * from RatePlaces where isnull(De,'')<>'Y' and Schemecode=" & Val(Trim(.Item("RateSchemeCode", J).Value & "")) & "", MainCon)
                    Do While Drs.Read = True
                        ' A comma goes in only after the first place, so places "a" and "b" become
                        ' "A,B".
                        If Trim(Str) <> "" Then Str = Str & ","
                        Str = Str & UCase(Trim(Drs.Item("places") & ""))
                    Loop
                    Drs.Close()
                    .Item("Places", J).Value = Trim(Str)
                Next J
                .Refresh()
                .Focus()
            End With
        End If
    End Sub

    ''' <summary>
    ''' Leave handlers pass 0 to BackColorSk, while TxtWaitHrs_Enter passes 1.
    ''' </summary>
    Private Sub TxtAmountAc_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtAmountAc.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub TxtAmountNonAc_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtAmountNonAc.Leave
        BackColorSk(sender, 0)
    End Sub
    Private Sub TxtCode_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtCode.Leave
        BackColorSk(sender, 0)
    End Sub
    Private Sub TxtExcessAmtHrsAc_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtExcessAmtHrsAc.Leave
        BackColorSk(sender, 0)
    End Sub
    Private Sub TxtExcessAmtHrsNonAc_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtExcessAmtHrsNonAc.Leave
        BackColorSk(sender, 0)
    End Sub
    Private Sub TxtExcessAmtKMAc_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtExcessAmtKMAc.Leave
        BackColorSk(sender, 0)
    End Sub
    Private Sub TxtExcessAmtKMNonAc_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtExcessAmtKMNonAc.Leave
        BackColorSk(sender, 0)
    End Sub
    Private Sub TxtFreeHours_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtFreeHours.Leave
        BackColorSk(sender, 0)
    End Sub
    Private Sub TxtOilKM_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtOilKM.Leave
        BackColorSk(sender, 0)
    End Sub
    Private Sub TxtPassengers_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtPassengers.Leave
        BackColorSk(sender, 0)
    End Sub
    Private Sub TxtRateKMNonAc_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtRateKMNonAc.Leave
        BackColorSk(sender, 0)
    End Sub
    Private Sub TxtToKM_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtToKM.Leave
        BackColorSk(sender, 0)
    End Sub
    Private Sub TxtWaitHrs_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtWaitHrs.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub CmdEdit_Click(sender As System.Object, e As System.EventArgs) Handles CmdEdit.Click

    End Sub
End Class
