' Lists vehicle rates in the DataProduct grid and lets the user remove a rate or load one back
' into the entry fields from that grid. CmdView_Click queries VehicleRateMaster, with optional
' scheme and product filters, and fills the grid. It then fills each row's Places column from
' RatePlaces. In the grid, Delete flags the current row's rate and reloads the list through
' CmdView_Click. Enter reads the matching rate back into the text boxes, lists its places and sets
' EntMode to 2. The combo boxes carry their codes as "Name`Code", and that format is both written
' and parsed here.
Partial Public Class FrmVehicleRateMaster
    Inherits System.Windows.Forms.Form

    Private Sub CmdView_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdView.Click
        Dim Mas As New SqlClient.SqlConnection
        Mas.ConnectionString = MainStr
        Mas.Open()

        Dim con As SqlClient.SqlDataAdapter
        Dim ds As DataSet
        Dim i As Integer
        Dim EnStr As String

        ' Places is selected as an empty placeholder and filled per row below. Only rows with
        ' project code 9 that are not flagged deleted are listed.
        EnStr = "Select (select top 1 ProName from Product where procode=s.procode) VehicleName,(select top 1 SchemeName from VehicleScheme where schemecode=s.schemecode) SchemeName,'' Places," & _
                "FreeHours,KM,AmountNonAc,AmountAC,ExAmtNonAcPerKM,ExAmtAcPerKM,ExAmtNonAcPerHrs,ExAmtAcPerHrs,OilKM,DriverBata," & _
                "RatePerKMNonAc,RatePerKMAc,Passengers,ProCode VehicleCode,SchemeCode,RateCode,WaitingAmtPerHrs,StartAmt,RateSchemeCode " & _
                "from VehicleRateMaster S where isnull(projectcode,0)=9 and isnull(de,'')<>'Y' "

        Dim drPlace As SqlClient.SqlDataReader
        ' Each filter is applied only when the user answers Yes and the combo box yields a code
        ' above zero.
        If MsgBox("Scheme Filter", MsgBoxStyle.YesNo, "R.Anand") = MsgBoxResult.Yes Then
            ' The code is the text after the backtick: for "Luxury`12" InStr gives 7, Mid from 8
            ' yields "12", and Val gives 12. With no backtick, InStr is 0 and Val of the whole
            ' name is 0, so no filter is added.
            If Val(Trim(Mid(Trim(CboScheme.Text), InStr(Trim(CboScheme.Text), "`") + 1))) > 0 Then
                EnStr = EnStr & " and s.schemecode=" & Val(Trim(Mid(Trim(CboScheme.Text), InStr(Trim(CboScheme.Text), "`") + 1)))
            End If
        End If
        If MsgBox("Product Filter", MsgBoxStyle.YesNo, "R.Anand") = MsgBoxResult.Yes Then
            If Val(Trim(Mid(Trim(CboProduct.Text), InStr(Trim(CboProduct.Text), "`") + 1))) > 0 Then
                EnStr = EnStr & " and s.procode=" & Val(Trim(Mid(Trim(CboProduct.Text), InStr(Trim(CboProduct.Text), "`") + 1)))
            End If
        End If

        ' The ORDER BY is appended after the optional filters so that it stays last in the
        ' statement.
        EnStr = EnStr & " order by VehicleName,Km,FreeHours "

        con = New SqlClient.SqlDataAdapter(EnStr, Mas)
        ds = New DataSet
        ' The table name carries Node_Id, and the grid binding below must use the same name.
        con.Fill(ds, "SKVehRateMaster" & Node_Id)
        Mas.Close()
        Mas.Dispose()


        With DataProduct
            .DataSource = Nothing
            ' Clearing the columns before rebinding means the columns are generated fresh from
            ' this query. The widths below apply by position to VehicleName, SchemeName and
            ' Places.
            .ColumnCount = 0
            .DataSource = ds.Tables("SKVehRateMaster" & Node_Id)
            .Columns(0).Width = 300
            .Columns(1).Width = 150
            .Columns(2).Width = 150

            ' Each row runs its own RatePlaces query keyed by RateSchemeCode. The places are
            ' uppercased and joined with commas, so "goa" and " pune " become "GOA,PUNE". A scheme
            ' with no places leaves the cell empty.
            For i = 0 To .RowCount - 1
                EnStr = ""
                drPlace = SKDATA("Select * from RatePlaces where isnull(De,'')<>'Y' and SchemeCode=" & Val(Trim(.Item("RateSchemeCode", i).Value & "")), MainCon)
                Do While drPlace.Read
                    If Trim(EnStr) <> "" Then EnStr = EnStr & ","
                    EnStr = EnStr & UCase(Trim(drPlace.Item("places") & ""))
                Loop
                drPlace.Close()
                .Item("Places", i).Value = Trim(EnStr)
            Next
            .Refresh()
            .Focus()
        End With
    End Sub

    Private Sub DataProduct_KeyDown(sender As Object, e As KeyEventArgs) Handles DataProduct.KeyDown
        If e.KeyCode = Keys.Delete Then
            With DataProduct
                Dim i As Integer = .CurrentRow.Index
                Dim Ent As String
                ' This is a soft delete that sets De to 'Y'. It matches the current row with the
                ' selected rate code, as the save's edit does, so only that rate is flagged.
                Ent = "Update VehicleRateMaster set De='Y',DeStaff=" & Val(upstaff) & ",dedated='" & Now.ToString("dd/MMM/yyyy") & "',DeTime='" & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "' where isnull(de,'')<>'Y' and RateCode=" & Val(Trim(.Item("RateCode", i).Value & ""))
                ' The list is reloaded only when SKCREATE reports True, so the grid shows the
                ' flagged row gone.
                If SKCREATE(Ent, MainCon) = True Then
                    MsgBox("Delete Success")
                    CmdView_Click(CmdView, SKClick)
                Else
                    MsgBox("Fail")
                End If
            End With

        ElseIf e.KeyCode = Keys.Enter Then
            With DataProduct
                Dim i As Integer = .CurrentRow.Index
                Dim dr As SqlClient.SqlDataReader
                Dim EnStr As String
                ' The Add handler runs before any field is filled, so the values loaded below are
                ' set after whatever it does.
                CmdAdd_Click(CmdAdd, SKClick)
                ' This lookup also matches RateCode and skips rows already flagged deleted.
                EnStr = "Select (Select Top 1 SchemeName from vehiclescheme where schemecode=v.schemecode) SchemeName,(Select Top 1 ProName from Product where Procode=V.Procode) ProName,* from VehicleRateMaster V where isnull(De,'')<>'Y' and Procode=" & Val(Trim(.Item("VehicleCode", i).Value & "")) & " and Schemecode=" & Val(Trim(.Item("SchemeCode", i).Value & "")) & " and KM=" & Val(Trim(.Item("KM", i).Value & "")) & " and RateCode=" & Val(Trim(.Item("RateCode", i).Value & ""))
                ' Only the first matching row is read. A RateCode of zero stops the load with a
                ' message.
                dr = SKDATA(EnStr, MainCon)
                If dr.Read = True Then
                    lblSubcode.Text = Val(Trim(dr.Item("RateCode") & ""))
                    TxtCode.Text = Val(lblSubcode.Text)
                    If Val(lblSubcode.Text) = 0 Then
                        dr.Close() : MsgBox("Invalid Rate Code") : Exit Sub
                    End If
                    ' The product and scheme combo boxes are rebuilt as "Name`Code", the same form
                    ' the view filters parse.
                    CboProduct.Text = Trim(dr.Item("proname") & "") & "`" & Val(Trim(dr.Item("Procode") & ""))
                    TxtPassengers.Text = Val(Trim(dr.Item("Passengers") & ""))
                    TxtToKM.Text = Format(Val(Trim(dr.Item("KM") & "")), "0.00")
                    TxtFreeHours.Text = Format(Val(Trim(dr.Item("FreeHours") & "")), "0.00")
                    TxtRateKMAc.Text = Format(Val(Trim(dr.Item("RatePerKMAc") & "")), "0.00")
                    TxtRateKMNonAc.Text = Format(Val(Trim(dr.Item("RatePerKMNonAc") & "")), "0.00")
                    TxtAmountAc.Text = Format(Val(Trim(dr.Item("AmountAC") & "")), "0.00")
                    TxtAmountNonAc.Text = Format(Val(Trim(dr.Item("AmountNonAC") & "")), "0.00")
                    TxtExcessAmtKMAc.Text = Format(Val(Trim(dr.Item("ExAmtAcPerKM") & "")), "0.00")
                    TxtExcessAmtKMNonAc.Text = Format(Val(Trim(dr.Item("ExAmtNonAcPerKM") & "")), "0.00")
                    TxtExcessAmtHrsAc.Text = Format(Val(Trim(dr.Item("ExAmtAcPerHrs") & "")), "0.00")
                    TxtExcessAmtHrsNonAc.Text = Format(Val(Trim(dr.Item("ExAmtNonAcPerHrs") & "")), "0.00")
                    TxtOilKM.Text = Format(Val(Trim(dr.Item("OilKM") & "")), "0.00")
                    TxtDriverBata.Text = Format(Val(Trim(dr.Item("DriverBata") & "")), "0.00")
                    TxtWaitHrs.Text = Format(Val(Trim(dr.Item("WaitingAmtPerHrs") & "")), "0.00")
                    CboScheme.Text = Trim(dr.Item("SchemeName") & "") & "`" & Val(Trim(dr.Item("SchemeCode") & ""))
                    ' For scheme code 2, the free-hours box shows StartAmt in place of FreeHours.
                    ' For example, a StartAmt of 150 displays as "150.00".
                    If Val(Trim(Mid(Trim(CboScheme.Text), InStr(Trim(CboScheme.Text), "`") + 1))) = 2 Then
                        TxtFreeHours.Text = Format(Val(Trim(dr.Item("StartAmt") & "")), "0.00")
                    End If
                    dr.Close()
                    ' The places list is reloaded from the row's RateSchemeCode, uppercased,
                    ' replacing any earlier entries.
                    dr = SKDATA("Select * from RatePlaces where isnull(De,'')<>'Y' and Schemecode=" & Val(Trim(.Item("RateSchemeCode", i).Value & "")), MainCon)
                    LstAdd.Items.Clear()
                    Do While dr.Read
                        LstAdd.Items.Add(UCase(Trim(dr.Item("places") & "")))
                        CboPlace.Text = Trim(dr.Item("SchemeName") & "") & "`" & Val(Trim(dr.Item("SchemeCode") & ""))
                    Loop
                    dr.Close()

                    ' EntMode is already 2 when the scheme key handler is invoked with E1.
                    EntMode = 2
                    CboScheme_KeyDown(CboScheme, E1)
                Else
                    dr.Close() : MsgBox("Invalid Record") : Exit Sub
                End If
            End With
        End If
    End Sub

    ''' <summary>
    ''' Forwards to the view handler with its own event args. It carries no Handles clause here.
    ''' </summary>
    Private Sub LblView_Click(sender As Object, e As EventArgs)
        CmdView_Click(CmdView, e)
    End Sub
    Private Sub CmdSave_Click(sender As Object, e As EventArgs) Handles CmdSave.Click

    End Sub

End Class
