' Builds a per-vehicle fuel consumption report in the Msf grid for one fuel type, one date range
' and optional product, sub-product and category filters. PetrolOilConsumption builds a query over
' VehicleExpenses, then reads each fill-up into a row that chains its start odometer from the row
' above. It works out mileage between consecutive full-tank readings of the same vehicle. It ends
' with a highlighted totals row.
Imports C1.Win.C1FlexGrid

Partial Public Class FrmVehicleProfitLoss
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Each call clears and rebuilds the grid. The yellow band rows and the hidden Cum.KM column
    ''' rely on the row order the query returns.
    ''' </summary>
    Private Sub PetrolOilConsumption()
        Dim Mcn As New SqlClient.SqlConnection
        Mcn.ConnectionString = TranStr
        Mcn.Open()
        Dim MTotalFuell As Double
        Dim MTotalKm As Double
        ' StrPDG selects the DOP value to match. When neither Petrol nor Gas is checked, it falls
        ' back to DIESEL.
        If RadioPetrol.Checked = True Then
            StrPDG = "PETROL"
        ElseIf RadioGas.Checked = True Then
            StrPDG = "GAS"
        Else
            StrPDG = "DIESEL"
        End If
        Dim MR As SqlClient.SqlDataReader
        Dim StrQ As String = ""
        Dim MLastProduct As String
        ' The KM column carries the odometer reading only for full-tank fills and 0 otherwise, so
        ' later steps can tell full-tank rows apart from partial fills.
        StrQ = " select (select top 1 subproname from " & MAINDB & ".Dbo.SubProduct where Subcode=D.SubCode) PName,SubCode,RDate,CurrFix,Ltr Pieces,(case when FullTank='Y' Then CURRFIX else 0 end) KM from VehicleExpenses D where isnull(De,'')<>'Y' and RDate  Between '" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' and DOP='" & Trim(StrPDG) & "' "
        ' The combo texts hold a code after a backtick. A filter is added only when that code
        ' parses to a positive number, or for category to non-blank text.
        If Val(Trim(Mid(CboSubProduct.Text, InStr(Trim(CboSubProduct.Text), "`") + 1))) > 0 Then StrQ = StrQ & " and D.Subcode =" & Val(Trim(Mid(CboSubProduct.Text, InStr(Trim(CboSubProduct.Text), "`") + 1))) & " "
        If Val(Trim(Mid(CboProduct.Text, InStr(Trim(CboProduct.Text), "`") + 1))) > 0 Then StrQ = StrQ & " and D.Subcode in(select subcode from " & MAINDB & ".Dbo.SubProduct where Procode=" & Val(Trim(Mid(CboProduct.Text, InStr(Trim(CboProduct.Text), "`") + 1))) & ") "
        If Trim(Mid(CboCategory.Text, InStr(Trim(CboCategory.Text), "`") + 1)) <> "" Then StrQ = StrQ & " and D.Subcode in(select subcode from " & MAINDB & ".Dbo.SubProduct where Procode in(select Procode from  " & MAINDB & ".Dbo.Product where category='" & Replace(Trim(Mid(CboCategory.Text, InStr(Trim(CboCategory.Text), "`") + 1)), "'", "''") & "')) "
        ' Ordering by vehicle name, then odometer, keeps each vehicle's readings rising. The
        ' start/end chaining below depends on this order.
        StrQ = StrQ & " order by PName,CurrFix,RDate "
        MR = SKDATA(StrQ, TranCon)
        ' Ten columns are set up. Columns 1, 2 and 6 hold helper values and are hidden.
        With Msf
            .DataSource = Nothing
            .Clear()
            .Rows.Count = 1
            .Cols.Count = 10
            .Row = .Rows.Count - 1
            .Item(.Row, 0) = "Date"
            .Item(.Row, 3) = "StartKM"
            .Item(.Row, 4) = "EndKM"
            .Item(.Row, 5) = "Tot.KM"
            .Item(.Row, 6) = "Cum.KM"
            .Item(.Row, 7) = Trim(StrPDG)
            .Item(.Row, 8) = "FULLTANKKM"
            .Item(.Row, 9) = "KM/FUEL"
            .Cols(1).Visible = False
            .Cols(2).Visible = False
            .Cols(6).Visible = False
            Dim CS As CellStyle = Nothing
            CS = .Styles.Add("Yellow")
            CS.BackColor = Color.Yellow
            Dim NCS As CellStyle = Nothing
            NCS = .Styles.Add("Cyan")
            NCS.BackColor = Color.Cyan
            MTotalFuell = 0
            MTotalKm = 0
            Dim BKM As Double
            Dim BFKM As Double
            ' This placeholder cannot equal a real upper-cased name, so the first record always
            ' opens a band row.
            MLastProduct = "fdfdfdgfgf"
            Dim MLastProductKMRowIndex As Integer
            MLastProductKMRowIndex = 1
            Dim j, I As Integer

            Do While MR.Read = True
                ' A new vehicle opens a merged yellow band. Its cells all hold the name and it
                ' becomes the mileage anchor row.
                If UCase(Trim(MLastProduct)) <> UCase(Trim(MR!PName & "")) Then
                    .Rows.Count = .Rows.Count + 1 : .Row = .Rows.Count - 1
                    .Item(.Row, 0) = ""
                    .Item(.Row, 1) = UCase(Trim(MR!PName & ""))
                    .Item(.Row, 2) = UCase(Trim(MR!PName & ""))
                    .Item(.Row, 3) = UCase(Trim(MR!PName & ""))
                    .Item(.Row, 4) = UCase(Trim(MR!PName & ""))
                    .Item(.Row, 5) = UCase(Trim(MR!PName & ""))
                    .Item(.Row, 6) = UCase(Trim(MR!PName & ""))
                    .Item(.Row, 7) = UCase(Trim(MR!PName & ""))
                    .Item(.Row, 8) = UCase(Trim(MR!PName & ""))
                    .Item(.Row, 9) = UCase(Trim(MR!PName & ""))
                    For j = 0 To .Cols.Count - 1
                        .SetCellStyle(.Row, j, CS)
                    Next
                    .AllowMerging = AllowMergingEnum.Free
                    .Rows(.Row).AllowMerging = True
                    .Rows(.Row).TextAlign = TextAlignEnum.CenterCenter
                    MLastProduct = UCase(Trim(MR!PName & ""))
                    MLastProductKMRowIndex = .Row
                End If
                .Rows.Count = .Rows.Count + 1 : .Row = .Rows.Count - 1
                .Item(.Row, 0) = Format(MR!RDate, "dd/MMM/yyyy")
                .Item(.Row, 1) = ""
                .Item(.Row, 2) = ""
                .Item(.Row, 3) = Format(Val(.Item(.Row - 1, 4)), "0.00")
                .Item(.Row, 4) = Format(Val(MR!CurrFix & ""), "0.00")
                If Val(.Item(.Row, 3)) = 0 Then .Item(.Row, 3) = Format(Val(.Item(.Row, 4)), "0.00")
                ' For example, with a previous EndKM of 1200.00 and CurrFix of 1350.00, Tot.KM is
                ' 150.00.
                .Item(.Row, 5) = Format(Val(.Item(.Row, 4)) - Val(.Item(.Row, 3)), "0.00")
                .Item(.Row, 6) = Format(Val(.Item(.Row, 5)) + Val(.Item(.Row - 1, 6)), "0.00")
                .Item(.Row, 7) = Format(Val(MR!Pieces & ""), "0.00")
                .Item(.Row, 8) = IIf(Val(MR!KM & "") = 0, "", Format(Val(MR!KM & ""), "0.00"))
                ' A full-tank row is paired with the previous full-tank row of the same vehicle.
                ' The band row's text gives 0 in column 8, so the first full tank only becomes the
                ' anchor.
                If Val(.Item(.Row, 8)) <> 0 Then
                    If Val(.Item(MLastProductKMRowIndex, 8)) <> 0 Then
                        ' Fuel is summed from the row after the anchor through this row. For
                        ' example, fills of 15 and 25 litres between readings 10000 and 10400 give
                        ' 400/40 = 10.00.
                        For I = MLastProductKMRowIndex + 1 To .Row
                            BKM = Val(.Item(I, 7)) + BKM
                        Next
                        BFKM = Val(.Item(.Row, 8)) - Val(.Item(MLastProductKMRowIndex, 8))
                        If BKM <> 0 And BFKM <> 0 Then
                            BKM = Format(BFKM / BKM, "0.00")
                        End If
                        .Item(.Row, 9) = Format(Val(BKM & ""), "0.00")
                    End If
                    ' The accumulators are reset and this row becomes the anchor for the next
                    ' full-tank interval.
                    BKM = 0
                    BFKM = 0
                    MLastProductKMRowIndex = .Row
                End If
            Loop
            MR.Close()
            Mcn.Close()
            ' The totals row sums Tot.KM, fuel and KM/FUEL across all rows above it, band rows
            ' included.
            .Rows.Count = .Rows.Count + 1 : .Row = .Rows.Count - 1
            Dim Q As Integer
            Q = 0
            For j = 1 To .Rows.Count - 2
                .Item(.Row, 1) = "Total"
                .Item(.Row, 5) = Format(Val(.Item(.Row, 5)) + Val(.Item(j, 5)), "0.00")
                .Item(.Row, 7) = Format(Val(.Item(.Row, 7)) + Val(.Item(j, 7)), "0.00")
                .Item(.Row, 9) = Format(Val(.Item(.Row, 9)) + Val(.Item(j, 9)), "0.00")
                If Val(.Item(j, 9)) <> 0 Then Q = Q + 1
            Next
            ' KM/FUEL is averaged over only the Q rows that carry a ratio. Column 8 instead holds
            ' the overall distance divided by fuel, for example 600/50 = 12.00.
            If Q > 0 Then .Item(.Row, 9) = Format(Val(.Item(.Row, 9)) / Q, "0.00")
            If Val(.Item(.Row, 7)) <> 0 And Val(.Item(.Row, 5)) <> 0 Then
                .Item(.Row, 8) = Format(Val(.Item(.Row, 5)) / Val(.Item(.Row, 7)), "0.00")
            End If
            ' The totals row is coloured cyan to set it apart from the yellow vehicle bands.
            For j = 0 To .Cols.Count - 1
                .SetCellStyle(.Row, j, NCS)
            Next
        End With

    End Sub


End Class
