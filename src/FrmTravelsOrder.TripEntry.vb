' Drives keyboard entry of a vehicle trip order. Each field's Enter event highlights it through
' BackColorSk, and pressing Enter moves focus to the next field, so the chain of Focus calls sets
' the entry order and ends with TxtBalance calling Save. Choosing a sub product shows its vehicle
' picture and lists the free time gaps between its existing orders. The start and end dates are
' checked against booked orders, and the end date turns the trip length into billable hours. Combo
' items carry a numeric code after a backtick, which every query pulls out with Mid, InStr and
' Val.
Partial Public Class FrmTravelsOrder
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' The code is the text after the first backtick, read by Val, so "Car`12" gives 12. With no
    ''' backtick InStr returns 0, Mid starts at 1 and Val reads any leading digits of the whole
    ''' text.
    ''' </summary>
    Private Sub CboSubProduct_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CboSubProduct.SelectedIndexChanged
        Dim Dr As SqlClient.SqlDataReader
        Dim PictPath As String
        Dim StrTim As String

        ' The picture folder comes from a parameter and is joined to the stored file name below.
        PictPath = SKPARAMCONTROL("VEHICLEPICTPATH", "PARAMTEXT")
        Dr = SKDATA("Select (select top 1 VehiclePictPath from vehiclemaster where subcode=s.subcode) VehiclePictPath,* from SubProduct s where SubCode=" & Val(Trim(Mid(Trim(CboSubProduct.Text), InStr(Trim(CboSubProduct.Text), "`") + 1))) & "", MainCon)
        ' An unknown code shows the default picture and a message, and leaves the free-time grid
        ' as it was.
        If Dr.Read = False Then
            PhotoPicture.Load(IO.Path.Combine(SKCurDir, "sksun.jpg"))
            MsgBox("Invalid Vehicle")
            Exit Sub
        End If
        ' PictSavname is not declared here, so the file name outlives this handler; "& """ turns a
        ' DB null into an empty string.
        PictSavname = Trim(Dr("VehiclePictPath") & "")
        ' Dir returns an empty string when the file is missing, so a missing or blank name falls
        ' back to the default picture.
        If PictSavname <> "" AndAlso Dir(PictPath & "\" & PictSavname) <> "" Then
            PhotoPicture.Load(PictPath & "\" & PictSavname)
        Else
            PhotoPicture.Load(IO.Path.Combine(SKCurDir, "sksun.jpg"))
        End If

        ' Row 0 holds the headers, and each later row is one free interval between consecutive
        ' orders of this vehicle.
        With Msf
            .Visible = True
            .Clear()
            .Rows.Count = 1
            .Cols.Count = 2
            .Cols(0).Width = 225
            .Cols(1).Width = 225
            .Row = .Rows.Count - 1
            .Item(.Row, 0) = "Free Time From"
            .Item(.Row, 1) = "Free Time To"
            Dim StTime As String
            Dim EndTime As String
            StTime = ""
            ' The first gap starts at midnight of the order date. The text must match the
            ' "dd/mm/yyyy h:mmAM" shape the query builds, because gaps are found by comparing
            ' strings.
            EndTime = Format(DtpOrderDate.Value, "dd\/MM\/yyyy") & " 12:00AM"
            StrTim = ""
            ' This returns non-deleted orders of this sub product that start on or after the order
            ' date, oldest first. It uses TranCon while the lookup above uses MainCon. Style 103
            ' gives the date, and the last seven characters of style 100, trimmed, give a time
            ' like "9:30AM".
            Dr = SKDATA("Select CONVERT(VARCHAR(10), StartTime, 103) +  ' ' +  LTrim(Right(CONVERT(VARCHAR(20), StartTime, 100),7))StartTime1,CONVERT(VARCHAR(10), EndTime, 103) +  ' ' +  LTrim(Right(CONVERT(VARCHAR(20), EndTime, 100),7)) EndTime,StartTime from TravelsOrder where isnull(de,'')<>'Y' and SubCode=" & Val(Trim(Mid(CboSubProduct.Text, InStr(Trim(CboSubProduct.Text), "`") + 1))) & " and StartTime>='" & Format(DtpOrderDate.Value, "dd/MMM/yyyy") & "' Order by StartTime", TranCon)
            Do While Dr.Read
                StTime = Trim(Dr("starttime1") & "")
                ' A row is added only when the previous order's end text differs from this order's
                ' start text, so back-to-back orders leave no gap. For orders 10:00AM–12:00PM and
                ' 12:00PM–3:00PM, one row 12:00AM→10:00AM is added here, and the closing row
                ' starts at 3:00PM.
                If Trim(EndTime) <> Trim(StTime) And Trim(EndTime) <> "" Then
                    .Rows.Count = .Rows.Count + 1
                    .Row = .Rows.Count - 1
                    .Item(.Row, 0) = Trim(EndTime)
                    .Item(.Row, 1) = Trim(StTime)

                End If
                EndTime = Trim(Dr("endtime") & "")
            Loop
            ' The last row is open-ended and starts at the last order's end. With no orders it
            ' starts at midnight of the order date.
            .Rows.Count = .Rows.Count + 1
            .Row = .Rows.Count - 1
            .Item(.Row, 0) = Trim(EndTime)
            .Item(.Row, 1) = ""

        End With
    End Sub

    Private Sub TxtDriverMsg1_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtDriverMsg1.Enter
        BackColorSk(sender, 1)
    End Sub

    Private Sub TxtDriverMsg1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtDriverMsg1.KeyDown
        If e.KeyCode = Keys.Enter Then
            TxtDriverMsg2.Focus()
        End If
    End Sub

    Private Sub TxtDriverMsg2_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtDriverMsg2.Enter
        BackColorSk(sender, 1)
    End Sub

    Private Sub TxtDriverMsg2_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtDriverMsg2.KeyDown
        If e.KeyCode = Keys.Enter Then
            TxtDriverMsg3.Focus()
        End If
    End Sub

    Private Sub TxtDriverMsg3_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtDriverMsg3.Enter
        BackColorSk(sender, 1)
    End Sub

    Private Sub TxtDriverMsg3_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtDriverMsg3.KeyDown
        If e.KeyCode = Keys.Enter Then
            CboScheme.Focus()
        End If
    End Sub

    Private Sub CboScheme_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboScheme.Enter
        BackColorSk(sender, 1)
    End Sub

    ''' <summary>
    ''' F1 reloads the list with schemes not marked inactive, in SchemeOrder, and the returned combo
    ''' replaces the field.
    ''' </summary>
    Private Sub CboScheme_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CboScheme.KeyDown
        If e.KeyCode = Keys.F1 Then
            CboScheme = FillComboBox1(CboScheme, "Select SchemeName Name,SchemeCode Code from VehicleScheme where isnull(active,'')<>'N' Order by SchemeOrder", MainCon, "", 1)
        End If
        If e.KeyCode = Keys.Enter Then
            CboAcNonAc.Focus()
        End If
    End Sub

    Private Sub CboAcNonAc_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboAcNonAc.Enter
        BackColorSk(sender, 1)
    End Sub

    ''' <summary>
    ''' Enter loads the rate rows for the chosen product and scheme codes into the DataSearch grid.
    ''' Any other key does nothing.
    ''' </summary>
    Private Sub CboAcNonAc_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CboAcNonAc.KeyDown
        If e.KeyCode = Keys.Enter Then
            Dim Con As New SqlClient.SqlConnection
            Con.ConnectionString = MainStr
            Con.Open()
            ' A separate connection on MainStr is opened only for this fill and disposed right
            ' after. The grid binds to the DataSet, not to the connection.
            Dim adp As New SqlClient.SqlDataAdapter("Select AmountAc,AmountNonAc,DriverBata,OilKm,RatePerKMAc,RatePerKMNonAc,ExAmtAcPerKM,ExAmtNonAcPerKM,ExAmtAcPerHrs,ExAmtNonAcPerHrs,StartAmt,WaitingAmtPerHrs,FreeHours,KM,RateCode,RateSchemeCode,ProCode,SchemeCode from VehicleRateMaster where procode=" & Val(Trim(Mid(CboProduct.Text, InStr(Trim(CboProduct.Text), "`") + 1))) & " and SchemeCode=" & Val(Trim(Mid(CboScheme.Text, InStr(Trim(CboScheme.Text), "`") + 1))) & " and isnull(de,'')<>'Y' order by Rno", Con)
            Dim ds As New DataSet
            ' The table name has Node_Id appended, and the same name is used below to find the
            ' table for binding.
            adp.Fill(ds, "SKTravelsRate" & Node_Id)
            Con.Dispose()
            Dim dsDataGrid As Windows.Forms.DataGridViewCellStyle
            dsDataGrid = DataSearch.ColumnHeadersDefaultCellStyle ' Get the Column Header Style.
            With dsDataGrid
                .Alignment = Windows.Forms.DataGridViewContentAlignment.TopLeft   ' Change the Alignment of Header.
                .BackColor = ColorTranslator.FromOle(&H80FF80)  ' Change the Backcolor of Grid Column Header.
                .ForeColor = Color.Blue                         ' Change the Forecolor of Grid Header Text.
                .Font = New System.Drawing.Font(.Font.FontFamily, 10, .Font.Style Or FontStyle.Bold, GraphicsUnit.Point)  ' Change the Gid Header Column Font.
            End With
            With Me.DataSearch
                With .DefaultCellStyle
                    .Font = New System.Drawing.Font(.Font.FontFamily, 10, .Font.Style Or FontStyle.Bold, GraphicsUnit.Point)  ' Set the New Font to Datagrid Data.
                    .BackColor = Color.Bisque
                End With
            End With
            With DataSearch
                .Width = 424
                .Height = 203
                .Visible = True
                .RowsDefaultCellStyle.BackColor = Color.PowderBlue
                .AlternatingRowsDefaultCellStyle.BackColor = Color.Beige
                ' Setting DataSource to Nothing first makes the grid drop the old columns before
                ' binding the new table.
                .DataSource = Nothing
                .DataSource = ds.Tables("SKTravelsRate" & Node_Id)
                .Refresh()
                .Columns(0).Width = 70
                .Focus()
            End With
            ' DataFind is set only after the rate grid is shown and has focus.
            DataFind = True
        End If
    End Sub

    Private Sub CboAcNonAc_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboAcNonAc.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub CboAcNonAc_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboAcNonAc.SelectedIndexChanged

    End Sub

    Private Sub CboStartPlace_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboStartPlace.Enter
        BackColorSk(sender, 1)
    End Sub

    ''' <summary>
    ''' Enter is checked before F1, and F1 reloads the combo with distinct place names from
    ''' non-deleted RatePlaces rows.
    ''' </summary>
    Private Sub CboStartPlace_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CboStartPlace.KeyDown
        If e.KeyCode = Keys.Enter Then
            CboEndPlace.Focus()
        End If
        If e.KeyCode = Keys.F1 Then
            CboStartPlace = FillComboBoxNormal(CboStartPlace, "Select distinct Places Name from RatePlaces where isnull(de,'')<>'Y' Order By Name", MainCon, "")
        End If
    End Sub

    Private Sub CboEndPlace_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboEndPlace.Enter
        BackColorSk(sender, 1)
    End Sub

    Private Sub CboEndPlace_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CboEndPlace.KeyDown
        If e.KeyCode = Keys.Enter Then
            DtpStartDate.Focus()
        End If
        If e.KeyCode = Keys.F1 Then
            CboEndPlace = FillComboBoxNormal(CboEndPlace, "Select distinct Places Name from RatePlaces where isnull(de,'')<>'Y' Order By Name", MainCon, "")
        End If

    End Sub

    ''' <summary>
    ''' Enter checks whether the start moment falls inside any non-deleted order of this sub
    ''' product. If so, focus stays here and the booking cannot go on from this field.
    ''' </summary>
    Private Sub DtpStartDate_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles DtpStartDate.KeyDown
        Dim Dr As SqlClient.SqlDataReader
        Dim Ssql As String
        If e.KeyCode = Keys.Enter Then
            ' The date goes into the SQL as text in "dd/MMM/yyyy hh:mm tt" form, and BETWEEN
            ' counts both ends, so a start equal to an existing end counts as booked.
            Ssql = "Select * from TravelsOrder where isnull(de,'')<>'Y' and subcode =" & Val(Mid(CboSubProduct.Text, InStr(Trim(CboSubProduct.Text), "`") + 1)) & " and '" & Format(DtpStartDate.Value, "dd/MMM/yyyy hh:mm tt") & "' between StartTime and EndTime"
            Dr = SKDATA(Ssql, TranCon)
            If Dr.Read Then
                MsgBox("This Date Already Booked  Kindly Check")
                Exit Sub
            End If
            DtpEndDate.Focus()
        End If
    End Sub

    ''' <summary>
    ''' This runs the same overlap check for the end moment, but a Yes answer lets entry go on; No
    ''' is the default button.
    ''' </summary>
    Private Sub DtpEndDate_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles DtpEndDate.KeyDown
        Dim Dr As SqlClient.SqlDataReader
        Dim Ssql As String
        Dim timediff As Double
        Dim timediff_Min As Double
        Dim tmehrs, get_Min, Func_Time As Double
        Dim StrTim As String
        If e.KeyCode = Keys.Enter Then
            Ssql = "Select * from TravelsOrder where isnull(de,'')<>'Y' and subcode =" & Val(Mid(CboSubProduct.Text, InStr(Trim(CboSubProduct.Text), "`") + 1)) & " and '" & Format(DtpEndDate.Value, "dd/MMM/yyyy hh:mm tt") & "' between StartTime and EndTime"
            Dr = SKDATA(Ssql, TranCon)
            If Dr.Read Then
                If MsgBox("This Date Already Booked  Kindly Check Are You Allow", MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, "R.Anand") = MsgBoxResult.No Then
                    Exit Sub
                End If
            End If

            timediff = DateDiff(DateInterval.Hour, DtpStartDate.Value, DtpEndDate.Value)
            timediff_Min = DateDiff(DateInterval.Minute, DtpStartDate.Value, DtpEndDate.Value)
            ' Minutes are turned into hours with one decimal and split at the point. A digit above
            ' 5 rounds up to the next hour, 1 to 5 adds half an hour, and 0 keeps the whole hours.
            ' For example, 200 min gives 3.3 and then 3.5; 220 min gives 3.7 and then 4; 180 min
            ' gives 3.0 and stays 3.
            StrTim = Format(Val(timediff_Min) / 60, "0.0")
            tmehrs = Mid(Trim(StrTim), 1, InStr(Trim(StrTim), ".", CompareMethod.Text) - 1)
            get_Min = Mid(Trim(StrTim), InStr(Trim(StrTim), ".", CompareMethod.Text) + 1)
            If Val(get_Min) > 5 Then
                Func_Time = Val(tmehrs) + 1
            ElseIf Val(get_Min) > 0 Then
                Func_Time = Val(tmehrs) + 0.5
            Else
                Func_Time = Val(tmehrs)
            End If
            TxtTime.Text = Val(Func_Time)
            ' The TxtFreeHrs key handler runs with E1 after TxtTime gets the new hours, so it
            ' works on the updated value. Focus then goes to TxtWaitAmtHrs, not TxtFreeHrs.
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

    ''' <summary>
    ''' The amount is worked out only when the rate is positive, for example 120 km at 12 gives
    ''' 1440.00. A zero or blank rate keeps any amount already typed.
    ''' </summary>
    Private Sub TxtRateKM_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtRateKM.KeyDown
        If e.KeyCode = Keys.Enter Then
            If Val(TxtRateKM.Text) > 0 Then
                TxtAmount.Text = Format(Val(TxtKM.Text) * Val(TxtRateKM.Text), "0.00")
            End If
            TxtAmount.Focus()
        End If

    End Sub

    Private Sub TxtAmount_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtAmount.Enter
        BackColorSk(sender, 1)
    End Sub

    ''' <summary>
    ''' Enter moves on to TxtExAmtKM and exits before the Handled line. Every other key is marked
    ''' handled.
    ''' </summary>
    Private Sub TxtAmount_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtAmount.KeyDown

        If e.KeyCode = Keys.Enter Then
            TxtExAmtKM.Focus()
            Exit Sub
        End If
        e.Handled = True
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

    ''' <summary>
    ''' The balance is total minus advance, for example 2000 − 500 gives 1500.00. Blank fields count
    ''' as 0 through Val.
    ''' </summary>
    Private Sub TxtAdvance_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtAdvance.KeyDown
        If e.KeyCode = Keys.Enter Then
            TxtBalance.Text = Format(Val(TxtTotal.Text) - Val(TxtAdvance.Text), "0.00")
            TxtBalance.Focus()
        End If
    End Sub
    ''' <summary>
    ''' The control comes in as Object, so backcolor is resolved at run time by late binding. Enter
    ''' handlers pass 1 for aqua and Leave handlers pass 0, and any value other than 1 gives white.
    ''' </summary>
    Public Sub BackColorSk(ByVal Str As Object, ByVal Pattern As Integer)
        If Pattern = 1 Then
            Str.backcolor = Color.Aqua
        Else
            Str.backcolor = Color.White
        End If
    End Sub

    ''' <summary>
    ''' A transaction date later than the server date on MainForm is refused and focus stays on the
    ''' picker. An equal date is accepted.
    ''' </summary>
    Private Sub DtpTranDate_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles DtpTranDate.KeyDown
        If e.KeyCode = Keys.Enter Then
            If DtpTranDate.Value > MainForm.DtpServerDate.Value Then
                MsgBox("Not Accept Future Date ")
                DtpTranDate.Focus()
                Exit Sub
            End If
            CboProduct.Focus()
        End If
    End Sub


    Private Sub DtpTranDate_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DtpTranDate.ValueChanged

    End Sub

    Private Sub CboCategory_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboCategory.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub CboCategory_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboCategory.SelectedIndexChanged

    End Sub

    Private Sub TxtBalance_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtBalance.Enter
        BackColorSk(sender, 1)
    End Sub

    ''' <summary>
    ''' Enter is the last step of the entry chain and calls Save. Every other key is marked handled.
    ''' </summary>
    Private Sub TxtBalance_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtBalance.KeyDown
        If e.KeyCode = Keys.Enter Then
            Save()
            Exit Sub
        End If
        e.Handled = True
    End Sub
End Class
