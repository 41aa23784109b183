' Handles keyboard entry for several rate fields on the vehicle rate form and for the package
' (place) picker. On Enter, a rate box moves focus to the next field; for the amount and rate
' boxes, its text is first reduced to a plain number. On F2, the box asks whether to filter by the
' selected scheme and product, loads matching non-deleted VehicleRateMaster rows with projectcode
' 9 into DataProduct, and fills each row's Places column from RatePlaces. The package combo
' reloads its list on F1. On Enter, it copies the first RatePlaces row of the chosen package into
' the KM, hours, oil, driver and waiting boxes and lists all its places in LstAdd. Combo entries
' carry their code after a backtick, and every filter parses that code with Val.
Imports System.Data.SqlClient
Imports System.Drawing.Color
Partial Public Class FrmVehicleRateMaster
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' On Enter, Val keeps only the leading number, so "1500.50 Rs" becomes "1500.5" and a blank
    ''' box becomes "0" before focus moves to TxtOilKM; on F2, a filtered list of rate rows opens in
    ''' DataProduct.
    ''' </summary>
    Private Sub TxtAmountAc_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtAmountAc.KeyDown

        ' Key code 13 is the Enter key.
        If e.KeyCode = 13 Then
            TxtAmountAc.Text = Val(TxtAmountAc.Text)
            TxtOilKM.Focus()
        Else
            If e.KeyCode = Keys.F2 Then
                Dim Cmd1 As SqlConnection
                Dim Da1 As SqlDataAdapter
                Dim Dt1 As DataSet
                Dim Strsql As String
                Dim I As Integer
                Dim RecSKS As SqlDataReader
                Dim DG As DataGridView

                ' This connection, built from MainStr, is opened only for the fill and closed
                ' right after it; the per-row place lookups further down go through MainCon
                ' instead.
                Cmd1 = New SqlConnection
                Cmd1.ConnectionString = MainStr
                Cmd1.Open()
                ' Places is selected as an empty string so the bound grid has a column to receive
                ' the joined place names later. VehicleName and SchemeName come from correlated
                ' TOP 1 lookups, so a code with no matching product or scheme shows null.
                Strsql = "Select (select top 1 ProName from Product where procode=s.procode) VehicleName,(select top 1 SchemeName from VehicleScheme where schemecode=s.schemecode) SchemeName,'' Places,FreeHours,KM,AmountNonAc,AmountAC,ExAmtNonAcPerKM,ExAmtAcPerKM,ExAmtNonAcPerHrs,ExAmtAcPerHrs,OilKM,DriverBata,RatePerKMNonAc,RatePerKMAc,Passengers,ProCode VehicleCode,SchemeCode,RateCode,WaitingAmtPerHrs,StartAmt,RateSchemeCode from VehicleRateMaster S where isnull(projectcode,0)=9 and isnull(de,'')<>'Y' "
                ' The scheme code is the text after the backtick: for "Outstation`12", InStr
                ' returns 11, Mid from 12 gives "12", and the filter adds schemecode=12. Without a
                ' backtick, InStr returns 0, Mid starts at 1, and Val of the name gives 0, so no
                ' filter is added even after answering Yes.
                If MsgBox("Scheme Filter", MsgBoxStyle.YesNo, "K.Ramesh") = MsgBoxResult.Yes Then
                    If Val(Trim(Mid(Trim(CboScheme.Text), InStr(Trim(CboScheme.Text), "`") + 1))) > 0 Then Strsql = Strsql & " and s.schemecode=" & Val(Trim(Mid(Trim(CboScheme.Text), InStr(Trim(CboScheme.Text), "`") + 1)))
                End If
                If MsgBox("Product Filter", MsgBoxStyle.YesNo, "K.Ramesh") = MsgBoxResult.Yes Then
                    If Val(Trim(Mid(Trim(CboProduct.Text), InStr(Trim(CboProduct.Text), "`") + 1))) > 0 Then Strsql = Strsql & " and s.procode=" & Val(Trim(Mid(Trim(CboProduct.Text), InStr(Trim(CboProduct.Text), "`") + 1)))
                End If
                ' A blank or zero amount adds no amount condition, so F2 on an empty box lists
                ' every row that passes the other filters.
                If Val(TxtAmountAc.Text) > 0 Then Strsql = Strsql & " and S.AmountAc=" & Val(TxtAmountAc.Text)
                Strsql = Strsql & " order by VehicleName,Km,FreeHours "
                Da1 = New SqlDataAdapter(Strsql, Cmd1)
                Dt1 = New DataSet
                ' The table name gets Node_Id appended, and the grid binds by that same name
                ' below, so the two must stay identical.
                Da1.Fill(Dt1, "SKVehRateMaster" & Node_Id)
                Cmd1.Close()
                DG = DataProduct
                DG.DataSource = Nothing
                DG.ColumnCount = 0
                DG.DataSource = Dt1.Tables("SKVehRateMaster" & Node_Id)
                ' Indexes 0 to 2 are VehicleName, SchemeName and Places, in the order of the
                ' select list.
                DG.Columns(0).Width = 300
                DG.Columns(1).Width = 150
                DG.Columns(2).Width = 150
                ' For each row, the RatePlaces names of its RateSchemeCode are uppercased and
                ' joined with commas; for example, "ooty" and "kodai" give "OOTY,KODAI". A scheme
                ' with no places leaves the cell empty, and a null code turns into "" through &
                ' "", which Val reads as 0.
                For I = 0 To DG.RowCount - 1
                    Strsql = ""
                    RecSKS = SKDATA("Select * from RatePlaces where isnull(De,'')<>'Y' and Schemecode=" & Val(Trim(DG.Item("RateSchemeCode", I).Value & "")), MainCon)
                    While RecSKS.Read
                        ' A comma is added only once something has been collected, so the list
                        ' never starts with one.
                        If Trim(Strsql) <> "" Then Strsql = Strsql & ","
                        Strsql = Strsql & UCase(Trim(RecSKS.Item("places") & ""))
                    End While
                    RecSKS.Close()
                    DG.Item("Places", I).Value = Trim(Strsql)
                Next
                DG.Refresh()
                DG.Focus()
                DG = Nothing

            End If
        End If
    End Sub

    Private Sub TxtExcessAmtHrsNonAc_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtExcessAmtHrsNonAc.Enter
        BackColorSk(sender, 1)
    End Sub

    ''' <summary>
    ''' This is the same F2 lookup as TxtAmountAc_KeyDown, matched on ExAmtNonAcPerHrs instead.
    ''' Enter here only moves focus to TxtExcessAmtHrsAc and leaves the text as typed.
    ''' </summary>
    Private Sub TxtExcessAmtHrsNonAc_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtExcessAmtHrsNonAc.KeyDown

        If e.KeyCode = 13 Then
            TxtExcessAmtHrsAc.Focus()
        Else
            If e.KeyCode = Keys.F2 Then
                Dim Cmd1 As SqlConnection
                Dim Da1 As SqlDataAdapter
                Dim Dt1 As DataSet
                Dim Strsql As String
                Dim I As Integer
                Dim RecSKS As SqlDataReader
                Dim DG As DataGridView

                Cmd1 = New SqlConnection
                Cmd1.ConnectionString = MainStr
                Cmd1.Open()
                Strsql = "Select (select top 1 ProName from Product where procode=s.procode) VehicleName,(select top 1 SchemeName from VehicleScheme where schemecode=s.schemecode) SchemeName,'' Places,FreeHours,KM,AmountNonAc,AmountAC,ExAmtNonAcPerKM,ExAmtAcPerKM,ExAmtNonAcPerHrs,ExAmtAcPerHrs,OilKM,DriverBata,RatePerKMNonAc,RatePerKMAc,Passengers,ProCode VehicleCode,SchemeCode,RateCode,WaitingAmtPerHrs,StartAmt,RateSchemeCode from VehicleRateMaster S where isnull(projectcode,0)=9 and isnull(de,'')<>'Y' "
                If MsgBox("Scheme Filter", MsgBoxStyle.YesNo, "K.Ramesh") = MsgBoxResult.Yes Then
                    If Val(Trim(Mid(Trim(CboScheme.Text), InStr(Trim(CboScheme.Text), "`") + 1))) > 0 Then Strsql = Strsql & " and s.schemecode=" & Val(Trim(Mid(Trim(CboScheme.Text), InStr(Trim(CboScheme.Text), "`") + 1)))
                End If
                If MsgBox("Product Filter", MsgBoxStyle.YesNo, "K.Ramesh") = MsgBoxResult.Yes Then
                    If Val(Trim(Mid(Trim(CboProduct.Text), InStr(Trim(CboProduct.Text), "`") + 1))) > 0 Then Strsql = Strsql & " and s.procode=" & Val(Trim(Mid(Trim(CboProduct.Text), InStr(Trim(CboProduct.Text), "`") + 1)))
                End If
                ' A blank or zero value adds no ExAmtNonAcPerHrs condition.
                If Val(TxtExcessAmtHrsNonAc.Text) > 0 Then Strsql = Strsql & " and S.ExAmtNonAcPerHrs=" & Val(TxtExcessAmtHrsNonAc.Text)
                Strsql = Strsql & " order by VehicleName,Km,FreeHours "
                Da1 = New SqlDataAdapter(Strsql, Cmd1)
                Dt1 = New DataSet
                Da1.Fill(Dt1, "SKVehRateMaster" & Node_Id)
                Cmd1.Close()
                DG = DataProduct
                DG.DataSource = Nothing
                DG.ColumnCount = 0
                DG.DataSource = Dt1.Tables("SKVehRateMaster" & Node_Id)
                DG.Columns(0).Width = 300
                DG.Columns(1).Width = 150
                DG.Columns(2).Width = 150
                For I = 0 To DG.RowCount - 1
                    Strsql = ""
                    RecSKS = SKDATA("Select * from RatePlaces where isnull(De,'')<>'Y' and Schemecode=" & Val(Trim(DG.Item("RateSchemeCode", I).Value & "")), MainCon)
                    While RecSKS.Read
                        If Trim(Strsql) <> "" Then Strsql = Strsql & ","
                        Strsql = Strsql & UCase(Trim(RecSKS.Item("places") & ""))
                    End While
                    RecSKS.Close()
                    DG.Item("Places", I).Value = Trim(Strsql)
                Next
                DG.Refresh()
                DG.Focus()
                DG = Nothing

            End If
        End If
    End Sub

    Private Sub TxtRateKMNonAc_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtRateKMNonAc.Enter
        BackColorSk(sender, 1)
    End Sub

    ''' <summary>
    ''' This is the same F2 lookup, matched on RatePerKMNonAc. Enter reduces the text to its numeric
    ''' value with Val before focus moves to TxtRateKMAc.
    ''' </summary>
    Private Sub TxtRateKMNonAc_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtRateKMNonAc.KeyDown

        If e.KeyCode = 13 Then
            TxtRateKMNonAc.Text = Val(TxtRateKMNonAc.Text)
            TxtRateKMAc.Focus()
        Else
            If e.KeyCode = Keys.F2 Then
                Dim Cmd1 As SqlConnection
                Dim Da1 As SqlDataAdapter
                Dim Dt1 As DataSet
                Dim Strsql As String
                Dim I As Integer
                Dim RecSKS As SqlDataReader
                Dim DG As DataGridView

                Cmd1 = New SqlConnection
                Cmd1.ConnectionString = MainStr
                Cmd1.Open()
                Strsql = "Select (select top 1 ProName from Product where procode=s.procode) VehicleName,(select top 1 SchemeName from VehicleScheme where schemecode=s.schemecode) SchemeName,'' Places,FreeHours,KM,AmountNonAc,AmountAC,ExAmtNonAcPerKM,ExAmtAcPerKM,ExAmtNonAcPerHrs,ExAmtAcPerHrs,OilKM,DriverBata,RatePerKMNonAc,RatePerKMAc,Passengers,ProCode VehicleCode,SchemeCode,RateCode,WaitingAmtPerHrs,StartAmt,RateSchemeCode from VehicleRateMaster S where isnull(projectcode,0)=9 and isnull(de,'')<>'Y' "
                If MsgBox("Scheme Filter", MsgBoxStyle.YesNo, "K.Ramesh") = MsgBoxResult.Yes Then
                    If Val(Trim(Mid(Trim(CboScheme.Text), InStr(Trim(CboScheme.Text), "`") + 1))) > 0 Then Strsql = Strsql & " and s.schemecode=" & Val(Trim(Mid(Trim(CboScheme.Text), InStr(Trim(CboScheme.Text), "`") + 1)))
                End If
                If MsgBox("Product Filter", MsgBoxStyle.YesNo, "K.Ramesh") = MsgBoxResult.Yes Then
                    If Val(Trim(Mid(Trim(CboProduct.Text), InStr(Trim(CboProduct.Text), "`") + 1))) > 0 Then Strsql = Strsql & " and s.procode=" & Val(Trim(Mid(Trim(CboProduct.Text), InStr(Trim(CboProduct.Text), "`") + 1)))
                End If
                ' A blank or zero value adds no RatePerKMNonAc condition.
                If Val(TxtRateKMNonAc.Text) > 0 Then Strsql = Strsql & " and S.RatePerKMNonAc=" & Val(TxtRateKMNonAc.Text)
                Strsql = Strsql & " order by VehicleName,Km,FreeHours "
                Da1 = New SqlDataAdapter(Strsql, Cmd1)
                Dt1 = New DataSet
                Da1.Fill(Dt1, "SKVehRateMaster" & Node_Id)
                Cmd1.Close()
                DG = DataProduct
                DG.DataSource = Nothing
                DG.ColumnCount = 0
                DG.DataSource = Dt1.Tables("SKVehRateMaster" & Node_Id)
                DG.Columns(0).Width = 300
                DG.Columns(1).Width = 150
                DG.Columns(2).Width = 150
                For I = 0 To DG.RowCount - 1
                    Strsql = ""
                    RecSKS = SKDATA("Select * from RatePlaces where isnull(De,'')<>'Y' and Schemecode=" & Val(Trim(DG.Item("RateSchemeCode", I).Value & "")), MainCon)
                    While RecSKS.Read
                        If Trim(Strsql) <> "" Then Strsql = Strsql & ","
                        Strsql = Strsql & UCase(Trim(RecSKS.Item("places") & ""))
                    End While
                    RecSKS.Close()
                    DG.Item("Places", I).Value = Trim(Strsql)
                Next
                DG.Refresh()
                DG.Focus()
                DG = Nothing

            End If
        End If
    End Sub

    ''' <summary>
    ''' When the selected scheme code parses to 4, typed characters are swallowed. The box can still
    ''' receive a value from code, as CboPlace_KeyDown does, but not from the keyboard.
    ''' </summary>
    Private Sub TxtDriverBata_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtDriverBata.KeyPress
        If Val(Mid(Trim(CboScheme.Text), InStr(Trim(CboScheme.Text), "`") + 1)) = 4 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' BackColorSk gets 0 on Leave, while the Enter handlers pass 1.
    ''' </summary>
    Private Sub TxtDriverBata_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtDriverBata.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub TxtDriverBata_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtDriverBata.TextChanged

    End Sub
    Private Sub CboPlace_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboPlace.Enter
        BackColorSk(sender, 1)
    End Sub

    ''' <summary>
    ''' Enter loads the chosen package from RatePlaces, and F1 refills the package list.
    ''' </summary>
    Private Sub CboPlace_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CboPlace.KeyDown
        If e.KeyCode = Keys.Enter Then
            ' Both a blank entry and one whose code after the backtick parses to 0 are rejected
            ' before any query runs.
            If Trim(CboPlace.Text) = "" Then MsgBox("Invalid Package") : Exit Sub
            If Val(Trim(Mid(Trim(CboPlace.Text), InStr(Trim(CboPlace.Text), "`") + 1))) = 0 Then MsgBox("Invalid Package") : Exit Sub
            Dim Rec As SqlDataReader
            ' Rows are ordered by Rno, so the first row read supplies the package's default
            ' figures.
            Rec = SKDATA("Select *  from RatePlaces V where isnull(De,'')<>'Y' and Schemecode=" & Val(Trim(Mid(Trim(CboPlace.Text), InStr(Trim(CboPlace.Text), "`") + 1))) & " and isnull(de,'')<>'Y' Order by Rno", MainCon)
            LstAdd.Items.Clear()
            If Rec.Read = True Then


                ' Each value is shown with two decimals: 8.5 becomes "8.50", and a null column
                ' becomes "" and then 0, shown as "0.00".
                TxtToKM.Text = Format(Val(Trim(Rec.Item("KM") & "")), "0.00")
                TxtFreeHours.Text = Format(Val(Trim(Rec.Item("FreeHours") & "")), "0.00")
                TxtOilKM.Text = Format(Val(Trim(Rec.Item("OilKM") & "")), "0.00")
                TxtDriverBata.Text = Format(Val(Trim(Rec.Item("DriverBata") & "")), "0.00")
                TxtWaitHrs.Text = Format(Val(Trim(Rec.Item("WaitingAmtPerHrs") & "")), "0.00")


                ' The query runs again because the first reader has already moved past row one;
                ' starting over lets the loop add every place, the first included, to LstAdd.
                Rec = SKDATA("Select *  from RatePlaces V where isnull(De,'')<>'Y' and Schemecode=" & Val(Trim(Mid(Trim(CboPlace.Text), InStr(Trim(CboPlace.Text), "`") + 1))) & " and isnull(de,'')<>'Y' Order by Rno", MainCon)

                While Rec.Read
                    LstAdd.Items.Add(UCase(Trim(Rec.Item("places") & "")))
                End While
                Rec.Close()
                TxtFreeHours.Focus()
            Else
                ' With no matching rows, the rate boxes keep their previous values and LstAdd
                ' stays empty, since it was cleared before the read.
                Rec.Close()
                MsgBox("Invalid Record")
            End If
        Else
            ' Key code 112 is F1. It reloads the combo with distinct scheme name and code pairs
            ' from non-deleted RatePlaces rows, and the combo returned by FillComboBox1 is
            ' assigned back to CboPlace.
            If e.KeyCode = 112 Then
                CboPlace = FillComboBox1(CboPlace, "Select distinct SchemeName Name,SchemeCode Code from RatePlaces where isnull(De,'')<>'Y' Order by Name", MainCon, "", 1)

            End If
        End If
    End Sub

    Private Sub CboPlace_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboPlace.Leave
        BackColorSk(sender, 0)
    End Sub

End Class
