' Looks up and edits vehicle rate records from the rate-entry text boxes. Pressing Enter in a box
' normalizes it or moves focus on, except in the AC per-km rate box, where Enter calls save().
' Pressing F2 in any of the four boxes queries the VehicleRateMaster rows with project code 9 and
' shows them in the DataProduct grid. Each F2 search uses the same base select, narrowed by the
' scheme and product combos after two yes/no prompts, and then by the pressed box's value when it
' is above zero. After the fill, the grid is rebound and each row's Places cell is built from a
' second query per row against RatePlaces over MainCon.
Imports System.Data.SqlClient
Partial Public Class FrmVehicleRateMaster
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Enter calls save() straight away, without first normalizing the text with Val as the other
    ''' boxes do. F2 narrows the search on RatePerKMAc.
    ''' </summary>
    Private Sub TxtRateKMAC_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtRateKMAc.KeyDown
        If e.KeyCode = Keys.Enter Then
            save()
        ElseIf e.KeyCode = Keys.F2 Then
            ' This connection, built from MainStr, is used only for the adapter fill. The per-row
            ' place lookups further down go through MainCon instead.
            Dim Con As New SqlConnection
            Con.ConnectionString = MainStr
            Con.Open()
            Dim Da As SqlDataAdapter
            Dim Ds As DataSet
            Dim SSQL As String
            ' Places is selected as an empty string so the grid has a column that the loop below
            ' can write into. Rows whose de flag is 'Y' are left out, and isnull makes a NULL flag
            ' count as not 'Y'. Each name subquery takes the top 1 match, so a duplicate code
            ' shows one of the names and a missing code leaves the cell NULL.
            SSQL = "Select (select top 1 ProName from Product where procode=s.procode) VehicleName,(select top 1 SchemeName from VehicleScheme where schemecode=s.schemecode) SchemeName,'' Places,FreeHours,KM,AmountNonAc,AmountAC,ExAmtNonAcPerKM,ExAmtAcPerKM,ExAmtNonAcPerHrs,ExAmtAcPerHrs,OilKM,DriverBata,RatePerKMNonAc,RatePerKMAc,Passengers,ProCode VehicleCode,SchemeCode,RateCode,WaitingAmtPerHrs,StartAmt,RateSchemeCode from VehicleRateMaster S where isnull(projectcode,0)=9 and isnull(de,'')<>'Y' "
            ' The prompts come in a fixed order, scheme and then product. Answering No skips that
            ' filter completely.
            If MsgBox("Scheme Filter", MsgBoxStyle.YesNo, "A.Rajan") = MsgBoxResult.Yes Then
                ' The code is the text after the first backtick in the combo text. For "City `3",
                ' InStr returns 6, Mid from 7 gives "3" and Val gives 3. With no backtick, InStr
                ' returns 0, so Mid starts at 1 and Val reads the whole text. That gives 0 unless
                ' the text begins with digits, and the filter is then skipped.
                If Val(Microsoft.VisualBasic.Trim(Mid(Microsoft.VisualBasic.Trim(CboScheme.Text), Microsoft.VisualBasic.InStr(Microsoft.VisualBasic.Trim(CboScheme.Text), "`") + 1))) > 0 Then
                    SSQL = SSQL & " and s.schemecode=" & Val(Microsoft.VisualBasic.Trim(Mid(Microsoft.VisualBasic.Trim(CboScheme.Text), Microsoft.VisualBasic.InStr(Microsoft.VisualBasic.Trim(CboScheme.Text), "`") + 1)))
                End If
            End If
            ' Uses the same backtick parse as the scheme filter, applied to CboProduct. A product
            ' code of 0 or one that can't be read adds no condition.
            If MsgBox("Product Filter", MsgBoxStyle.YesNo, "A.Rajan") = MsgBoxResult.Yes Then
                If Val(Microsoft.VisualBasic.Trim(Mid(Microsoft.VisualBasic.Trim(CboProduct.Text), Microsoft.VisualBasic.InStr(Microsoft.VisualBasic.Trim(CboProduct.Text), "`") + 1))) > 0 Then
                    SSQL = SSQL & " and s.procode=" & Val(Microsoft.VisualBasic.Trim(Mid(Microsoft.VisualBasic.Trim(CboProduct.Text), Microsoft.VisualBasic.InStr(Microsoft.VisualBasic.Trim(CboProduct.Text), "`") + 1)))
                End If
            End If
            ' A blank, zero or non-numeric box adds no condition, so F2 on an empty box lists
            ' every rate that passes the filters above.
            If Val(TxtRateKMAc.Text) > 0 Then
                SSQL = SSQL & " and S.RatePerKMAc=" & Val(TxtRateKMAc.Text)
            End If
            ' VehicleName is the alias of the subquery, and SQL Server accepts select-list aliases
            ' in ORDER BY.
            SSQL = SSQL & " order by VehicleName,Km,FreeHours "
            Da = New SqlDataAdapter(SSQL, Con)
            Ds = New DataSet
            ' Finally closes the connection even when Fill throws. The exception still leaves the
            ' handler, and the grid keeps its previous contents.
            Try
                Da.Fill(Ds, "SKVehRateMaster" & Node_Id)
            Finally
                Con.Close()
            End Try
            With DataProduct
                ' Clearing DataSource and then ColumnCount removes the old columns, so the
                ' generated columns follow this query's select order. The widths below depend on
                ' that order: VehicleName, SchemeName, Places.
                .DataSource = Nothing
                .ColumnCount = 0

                .DataSource = Ds.Tables("SKVehRateMaster" & Node_Id)

                .Columns(0).Width = 300
                .Columns(1).Width = 150
                .Columns(2).Width = 150
                Dim locdr As SqlDataReader
                Dim Place As String
                ' Runs one RatePlaces query per grid row, keyed on that row's RateSchemeCode. An
                ' empty code passes through Val as 0.
                For i = 0 To .RowCount - 1
                    Place = ""
                    locdr = SKDATA("Select * from RatePlaces where isnull(De,'')<>'Y' and Schemecode=" & Val(Trim(.Item("RateSchemeCode", i).Value & "")), MainCon)
                    While locdr.Read
                        ' The comma is added only once Place already holds text. For example,
                        ' places "Chennai" and " madurai " become "CHENNAI,MADURAI".
                        If Trim(Place) <> "" Then
                            Place = Place & ","
                        End If
                        Place = Place & UCase(Trim(locdr.Item("places") & ""))
                    End While
                    ' Closing the reader before the next iteration matters because the next SKDATA
                    ' call reuses MainCon, and a SqlConnection without multiple active result sets
                    ' allows only one open reader.
                    locdr.Close()
                    .Item("Places", i).Value = Trim(Place)
                Next
                .Refresh()
                ' Focus ends on the result grid instead of the text box where F2 was pressed.
                .Focus()
            End With
        End If
    End Sub

    ''' <summary>
    ''' Same entry hook as the other Enter handlers here: BackColorSk receives the box and 1.
    ''' </summary>
    Private Sub TxtExcessAmtKMAc_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtExcessAmtKMAc.Enter
        BackColorSk(sender, 1)
    End Sub
    ''' <summary>
    ''' Enter rewrites the box with its numeric value and moves to TxtExcessAmtHrsNonAc. F2 narrows
    ''' the search on ExAmtAcPerKM.
    ''' </summary>
    Private Sub TxtExcessAmtKMAC_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtExcessAmtKMAc.KeyDown
        If e.KeyCode = Keys.Enter Then
            ' Val keeps only the leading number, so "12.5abc" is stored back as "12.5" and "abc"
            ' becomes "0".
            TxtExcessAmtKMAc.Text = Val(TxtExcessAmtKMAc.Text)
            TxtExcessAmtHrsNonAc.Focus()
        ElseIf e.KeyCode = Keys.F2 Then
            Dim Con As New SqlConnection
            Con.ConnectionString = MainStr
            Con.Open()
            Dim Da As SqlDataAdapter
            Dim Ds As DataSet
            Dim SSQL As String
            SSQL = "Select (select top 1 ProName from Product where procode=s.procode) VehicleName,(select top 1 SchemeName from VehicleScheme where schemecode=s.schemecode) SchemeName,'' Places,FreeHours,KM,AmountNonAc,AmountAC,ExAmtNonAcPerKM,ExAmtAcPerKM,ExAmtNonAcPerHrs,ExAmtAcPerHrs,OilKM,DriverBata,RatePerKMNonAc,RatePerKMAc,Passengers,ProCode VehicleCode,SchemeCode,RateCode,WaitingAmtPerHrs,StartAmt,RateSchemeCode from VehicleRateMaster S where isnull(projectcode,0)=9 and isnull(de,'')<>'Y' "
            If MsgBox("Scheme Filter", MsgBoxStyle.YesNo, "A.Rajan") = MsgBoxResult.Yes Then
                If Val(Microsoft.VisualBasic.Trim(Mid(Microsoft.VisualBasic.Trim(CboScheme.Text), Microsoft.VisualBasic.InStr(Microsoft.VisualBasic.Trim(CboScheme.Text), "`") + 1))) > 0 Then
                    SSQL = SSQL & " and s.schemecode=" & Val(Microsoft.VisualBasic.Trim(Mid(Microsoft.VisualBasic.Trim(CboScheme.Text), Microsoft.VisualBasic.InStr(Microsoft.VisualBasic.Trim(CboScheme.Text), "`") + 1)))
                End If
            End If
            If MsgBox("Product Filter", MsgBoxStyle.YesNo, "A.Rajan") = MsgBoxResult.Yes Then
                If Val(Microsoft.VisualBasic.Trim(Mid(Microsoft.VisualBasic.Trim(CboProduct.Text), Microsoft.VisualBasic.InStr(Microsoft.VisualBasic.Trim(CboProduct.Text), "`") + 1))) > 0 Then
                    SSQL = SSQL & " and s.procode=" & Val(Microsoft.VisualBasic.Trim(Mid(Microsoft.VisualBasic.Trim(CboProduct.Text), Microsoft.VisualBasic.InStr(Microsoft.VisualBasic.Trim(CboProduct.Text), "`") + 1)))
                End If
            End If
            ' A stored excess rate of 0 can't be searched for, because the filter applies only to
            ' values above zero.
            If Val(TxtExcessAmtKMAc.Text) > 0 Then
                SSQL = SSQL & " and S.ExAmtAcPerKM=" & Val(TxtExcessAmtKMAc.Text)
            End If
            SSQL = SSQL & " order by VehicleName,Km,FreeHours "
            Da = New SqlDataAdapter(SSQL, Con)
            Ds = New DataSet
            Try
                ' The table name carries Node_Id, so the grid is bound through that same composed
                ' name a few lines down.
                Da.Fill(Ds, "SKVehRateMaster" & Node_Id)
            Finally
                Con.Close()
            End Try
            With DataProduct
                .DataSource = Nothing
                .ColumnCount = 0

                .DataSource = Ds.Tables("SKVehRateMaster" & Node_Id)

                .Columns(0).Width = 300
                .Columns(1).Width = 150
                .Columns(2).Width = 150
                Dim locdr As SqlDataReader
                Dim Place As String
                ' As in the other handlers, every row's Places value comes from its own lookup, so
                ' the number of queries grows with the number of rows returned.
                For i = 0 To .RowCount - 1
                    Place = ""
                    locdr = SKDATA("Select * from RatePlaces where isnull(De,'')<>'Y' and Schemecode=" & Val(Trim(.Item("RateSchemeCode", i).Value & "")), MainCon)
                    While locdr.Read
                        If Trim(Place) <> "" Then
                            Place = Place & ","
                        End If
                        Place = Place & UCase(Trim(locdr.Item("places") & ""))
                    End While
                    locdr.Close()
                    .Item("Places", i).Value = Trim(Place)
                Next
                .Refresh()
                .Focus()
            End With
        End If
    End Sub
    Private Sub TxtToKM_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtToKM.Enter
        BackColorSk(sender, 1)
    End Sub

    ''' <summary>
    ''' Enter normalizes the kilometre value and chooses the next box from the scheme code. F2
    ''' narrows the search on KM.
    ''' </summary>
    Private Sub TxtToKM_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtToKM.KeyDown
        If e.KeyCode = Keys.Enter Then
            TxtToKM.Text = Val(TxtToKM.Text)
            'OilKM
            If Val(Microsoft.VisualBasic.Trim(Mid(Microsoft.VisualBasic.Trim(CboScheme.Text), Microsoft.VisualBasic.InStr(Microsoft.VisualBasic.Trim(CboScheme.Text), "`") + 1))) = 2 Then
                TxtOilKM.Focus()
            Else
                TxtAmountNonAc.Focus()
            End If
        ElseIf e.KeyCode = Keys.F2 Then
            Dim Con As New SqlConnection
            Con.ConnectionString = MainStr
            Con.Open()
            Dim Da As SqlDataAdapter
            Dim Ds As DataSet
            Dim SSQL As String
            SSQL = "Select (select top 1 ProName from Product where procode=s.procode) VehicleName,(select top 1 SchemeName from VehicleScheme where schemecode=s.schemecode) SchemeName,'' Places,FreeHours,KM,AmountNonAc,AmountAC,ExAmtNonAcPerKM,ExAmtAcPerKM,ExAmtNonAcPerHrs,ExAmtAcPerHrs,OilKM,DriverBata,RatePerKMNonAc,RatePerKMAc,Passengers,ProCode VehicleCode,SchemeCode,RateCode,WaitingAmtPerHrs,StartAmt,RateSchemeCode from VehicleRateMaster S where isnull(projectcode,0)=9 and isnull(de,'')<>'Y' "
            If MsgBox("Scheme Filter", MsgBoxStyle.YesNo, "A.Rajan") = MsgBoxResult.Yes Then
                If Val(Microsoft.VisualBasic.Trim(Mid(Microsoft.VisualBasic.Trim(CboScheme.Text), Microsoft.VisualBasic.InStr(Microsoft.VisualBasic.Trim(CboScheme.Text), "`") + 1))) > 0 Then
                    SSQL = SSQL & " and s.schemecode=" & Val(Microsoft.VisualBasic.Trim(Mid(Microsoft.VisualBasic.Trim(CboScheme.Text), Microsoft.VisualBasic.InStr(Microsoft.VisualBasic.Trim(CboScheme.Text), "`") + 1)))
                End If
            End If
            If MsgBox("Product Filter", MsgBoxStyle.YesNo, "A.Rajan") = MsgBoxResult.Yes Then
                If Val(Microsoft.VisualBasic.Trim(Mid(Microsoft.VisualBasic.Trim(CboProduct.Text), Microsoft.VisualBasic.InStr(Microsoft.VisualBasic.Trim(CboProduct.Text), "`") + 1))) > 0 Then
                    SSQL = SSQL & " and s.procode=" & Val(Microsoft.VisualBasic.Trim(Mid(Microsoft.VisualBasic.Trim(CboProduct.Text), Microsoft.VisualBasic.InStr(Microsoft.VisualBasic.Trim(CboProduct.Text), "`") + 1)))
                End If
            End If
            If Val(TxtToKM.Text) > 0 Then
                ' This is an exact match on KM, so "100.0" finds rows stored as 100 but not rows
                ' stored as 100.5.
                SSQL = SSQL & " and S.KM=" & Val(TxtToKM.Text)
            End If
            SSQL = SSQL & " order by VehicleName,Km,FreeHours "
            Da = New SqlDataAdapter(SSQL, Con)
            Ds = New DataSet
            Try
                Da.Fill(Ds, "SKVehRateMaster" & Node_Id)
            Finally
                Con.Close()
            End Try
            With DataProduct
                .DataSource = Nothing
                .ColumnCount = 0

                .DataSource = Ds.Tables("SKVehRateMaster" & Node_Id)

                .Columns(0).Width = 300
                .Columns(1).Width = 150
                .Columns(2).Width = 150
                Dim locdr As SqlDataReader
                Dim Place As String
                For i = 0 To .RowCount - 1
                    Place = ""
                    ' Item reads by column name, so this lookup still works if the select list is
                    ' reordered. The width settings above, which go by index, would not.
                    locdr = SKDATA("Select * from RatePlaces where isnull(De,'')<>'Y' and Schemecode=" & Val(Trim(.Item("RateSchemeCode", i).Value & "")), MainCon)
                    While locdr.Read
                        If Trim(Place) <> "" Then
                            Place = Place & ","
                        End If
                        Place = Place & UCase(Trim(locdr.Item("places") & ""))
                    End While
                    locdr.Close()
                    .Item("Places", i).Value = Trim(Place)
                Next
                .Refresh()
                .Focus()
            End With
        End If
    End Sub

    ''' <summary>
    ''' Highlights the free-hours box on entry through the same BackColorSk call.
    ''' </summary>
    Private Sub TxtFreeHours_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtFreeHours.Enter
        BackColorSk(sender, 1)
    End Sub

    ''' <summary>
    ''' Enter only moves focus to TxtToKM and does not rewrite the box with Val. Non-numeric text
    ''' therefore stays until F2 or save reads it. F2 narrows the search on FreeHours.
    ''' </summary>
    Private Sub TxtFreeHours_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtFreeHours.KeyDown
        If e.KeyCode = Keys.Enter Then
            TxtToKM.Focus()
        ElseIf e.KeyCode = Keys.F2 Then
            Dim Con As New SqlConnection
            Con.ConnectionString = MainStr
            Con.Open()
            Dim Da As SqlDataAdapter
            Dim Ds As DataSet
            Dim SSQL As String
            SSQL = "Select (select top 1 ProName from Product where procode=s.procode) VehicleName,(select top 1 SchemeName from VehicleScheme where schemecode=s.schemecode) SchemeName,'' Places,FreeHours,KM,AmountNonAc,AmountAC,ExAmtNonAcPerKM,ExAmtAcPerKM,ExAmtNonAcPerHrs,ExAmtAcPerHrs,OilKM,DriverBata,RatePerKMNonAc,RatePerKMAc,Passengers,ProCode VehicleCode,SchemeCode,RateCode,WaitingAmtPerHrs,StartAmt,RateSchemeCode from VehicleRateMaster S where isnull(projectcode,0)=9 and isnull(de,'')<>'Y' "
            If MsgBox("Scheme Filter", MsgBoxStyle.YesNo, "A.Rajan") = MsgBoxResult.Yes Then
                If Val(Microsoft.VisualBasic.Trim(Mid(Microsoft.VisualBasic.Trim(CboScheme.Text), Microsoft.VisualBasic.InStr(Microsoft.VisualBasic.Trim(CboScheme.Text), "`") + 1))) > 0 Then
                    SSQL = SSQL & " and s.schemecode=" & Val(Microsoft.VisualBasic.Trim(Mid(Microsoft.VisualBasic.Trim(CboScheme.Text), Microsoft.VisualBasic.InStr(Microsoft.VisualBasic.Trim(CboScheme.Text), "`") + 1)))
                End If
            End If
            If MsgBox("Product Filter", MsgBoxStyle.YesNo, "A.Rajan") = MsgBoxResult.Yes Then
                If Val(Microsoft.VisualBasic.Trim(Mid(Microsoft.VisualBasic.Trim(CboProduct.Text), Microsoft.VisualBasic.InStr(Microsoft.VisualBasic.Trim(CboProduct.Text), "`") + 1))) > 0 Then
                    SSQL = SSQL & " and s.procode=" & Val(Microsoft.VisualBasic.Trim(Mid(Microsoft.VisualBasic.Trim(CboProduct.Text), Microsoft.VisualBasic.InStr(Microsoft.VisualBasic.Trim(CboProduct.Text), "`") + 1)))
                End If
            End If
            If Val(TxtFreeHours.Text) > 0 Then
                ' Val turns "4h" into 4, so the search matches FreeHours equal to 4.
                SSQL = SSQL & " and S.FreeHours=" & Val(TxtFreeHours.Text)
            End If
            SSQL = SSQL & " order by VehicleName,Km,FreeHours "
            Da = New SqlDataAdapter(SSQL, Con)
            Ds = New DataSet
            Try
                Da.Fill(Ds, "SKVehRateMaster" & Node_Id)
            Finally
                Con.Close()
            End Try
            With DataProduct
                .DataSource = Nothing
                .ColumnCount = 0

                .DataSource = Ds.Tables("SKVehRateMaster" & Node_Id)

                .Columns(0).Width = 300
                .Columns(1).Width = 150
                .Columns(2).Width = 150
                Dim locdr As SqlDataReader
                Dim Place As String
                For i = 0 To .RowCount - 1
                    Place = ""
                    locdr = SKDATA("Select * from RatePlaces where isnull(De,'')<>'Y' and Schemecode=" & Val(Trim(.Item("RateSchemeCode", i).Value & "")), MainCon)
                    While locdr.Read
                        If Trim(Place) <> "" Then
                            Place = Place & ","
                        End If
                        Place = Place & UCase(Trim(locdr.Item("places") & ""))
                    End While
                    locdr.Close()
                    ' The joined text is trimmed before it is stored, so a row with no active
                    ' RatePlaces entries shows an empty Places cell.
                    .Item("Places", i).Value = Trim(Place)
                Next
                .Refresh()
                .Focus()
            End With
        End If
    End Sub

    ''' <summary>
    ''' This box has only the entry hook here. Its Enter and F2 keys are not handled in this part of
    ''' the form.
    ''' </summary>
    Private Sub TxtExcessAmtHrsAc_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtExcessAmtHrsAc.Enter
        BackColorSk(sender, 1)
    End Sub

End Class
