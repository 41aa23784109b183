' Supports picking a travel rate and filling the order's fare fields. While DataFind is True,
' moving through DataSearch rows calls Details, which previews a row into the text boxes and shows
' its places in DataAdd. Enter in DataSearch commits the current row, and Escape hides both grids.
' CboAcNonAc decides whether AC or non-AC columns are read. The remaining handlers move focus
' between fields, print or export the Msf grid, and load a driver photo.
Imports System.Drawing.Drawing2D
Imports System.Data.SqlClient
Imports Microsoft.VisualBasic.PowerPacks
Imports C1.Win.C1FlexGrid


Partial Public Class FrmTravelsOrder
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Enter copies the current row into the fare fields, like Details does, but it leaves TxtTotal
    ''' alone. TxtTotal is recomputed in Details and when Enter is pressed in TxtHaltAmt.
    ''' </summary>
    Private Sub DataSearch_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles DataSearch.KeyDown
        If e.KeyCode = Keys.Enter Then
            ' Cleared first so that RowEnter stops calling Details while this row is being
            ' committed.
            DataFind = False
            With DataSearch
                ' The match ignores case and surrounding spaces, so " yes " selects the AC
                ' columns. Any other text, including blank, selects the non-AC columns.
                If UCase(Trim(CboAcNonAc.Text)) = "YES" Then
                    ' Adding "" turns a DBNull cell into an empty string, and Val of that gives 0.
                    ' Val also keeps only the leading number, so "12.5 Rs" becomes 12.5.
                    TxtAmount.Text = Val(Trim(.Item("AmountAc", .CurrentRow.Index).Value & ""))
                    TxtDriverBata.Text = Val(Trim(.Item("DriverBata", .CurrentRow.Index).Value & ""))
                    TxtOilKM.Text = Val(Trim(.Item("OilKm", .CurrentRow.Index).Value & ""))
                    TxtRateKM.Text = Val(Trim(.Item("RatePerKMAc", .CurrentRow.Index).Value & ""))
                    TxtExAmtKM.Text = Val(Trim(.Item("ExAmtAcPerKM", .CurrentRow.Index).Value & ""))
                    TxtExAmtHrs.Text = Val(Trim(.Item("ExAmtAcPerHrs", .CurrentRow.Index).Value & ""))
                Else
                    TxtAmount.Text = Val(Trim(.Item("AmountNonAc", .CurrentRow.Index).Value & ""))
                    TxtDriverBata.Text = Val(Trim(.Item("DriverBata", .CurrentRow.Index).Value & ""))
                    TxtOilKM.Text = Val(Trim(.Item("OilKm", .CurrentRow.Index).Value & ""))
                    TxtRateKM.Text = Val(Trim(.Item("RatePerKMNonAc", .CurrentRow.Index).Value & ""))
                    TxtExAmtKM.Text = Val(Trim(.Item("ExAmtNonAcPerKM", .CurrentRow.Index).Value & ""))
                    TxtExAmtHrs.Text = Val(Trim(.Item("ExAmtNonAcPerHrs", .CurrentRow.Index).Value & ""))
                End If
                TxtStartAmt.Text = Val(Trim(.Item("StartAmt", .CurrentRow.Index).Value & ""))
                TxtWaitAmtHrs.Text = Val(Trim(.Item("WaitingAmtPerHrs", .CurrentRow.Index).Value & ""))
                TxtFreeHrs.Text = Val(Trim(.Item("FreeHours", .CurrentRow.Index).Value & ""))
                TxtKM.Text = Val(Trim(.Item("KM", .CurrentRow.Index).Value & ""))
                ' TxtTime is filled from FreeHours too, so it starts equal to TxtFreeHrs.
                TxtTime.Text = Val(Trim(.Item("FreeHours", .CurrentRow.Index).Value & ""))
                RateCode = Val(Trim(.Item("RateCode", .CurrentRow.Index).Value & ""))
                ' A RateCode of 0 comes from a blank or non-numeric cell. The fields above have
                ' already been overwritten by then, and DataFind stays False.
                If Val(RateCode) = 0 Then
                    MsgBox("Invalid Selection")
                    Exit Sub
                End If
                DataAdd.Visible = False
                .Visible = False
                CboStartPlace.Focus()
            End With
        ElseIf e.KeyCode = Keys.Escape Then
            ' Escape hides the grids but keeps whatever values the fields already hold.
            DataAdd.Visible = False
            DataSearch.Visible = False
            CboAcNonAc.Focus()
        End If
    End Sub

    Private Sub DataSearch_RowEnter(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DataSearch.RowEnter
        ' Previews run only while DataFind is True. DataSearch_KeyDown sets it False on Enter.
        If DataFind = False Then Exit Sub
        ' The last grid row is skipped, for example the new-row placeholder when adding rows is
        ' enabled.
        If e.RowIndex = DataSearch.Rows.Count - 1 Then Exit Sub
        ' Details reads the row index from the shared RowSet, so RowSet must be set before the
        ' call.
        RowSet = e.RowIndex
        Details()
    End Sub

    ''' <summary>
    ''' Fills the fare fields from row RowSet, sums the total, and loads the RatePlaces rows of that
    ''' row's RateSchemeCode into DataAdd. The first and last places become the start and end
    ''' places.
    ''' </summary>
    Private Sub Details()
        With DataSearch
            If UCase(Trim(CboAcNonAc.Text)) = "YES" Then
                TxtAmount.Text = Val(Trim(.Item("AmountAc", RowSet).Value & ""))
                TxtDriverBata.Text = Val(Trim(.Item("DriverBata", RowSet).Value & ""))
                TxtOilKM.Text = Val(Trim(.Item("OilKm", RowSet).Value & ""))
                TxtRateKM.Text = Val(Trim(.Item("RatePerKMAc", RowSet).Value & ""))
                TxtExAmtKM.Text = Val(Trim(.Item("ExAmtAcPerKM", RowSet).Value & ""))
                TxtExAmtHrs.Text = Val(Trim(.Item("ExAmtAcPerHrs", RowSet).Value & ""))
            Else
                TxtAmount.Text = Val(Trim(.Item("AmountNonAc", RowSet).Value & ""))
                TxtDriverBata.Text = Val(Trim(.Item("DriverBata", RowSet).Value & ""))
                TxtOilKM.Text = Val(Trim(.Item("OilKm", RowSet).Value & ""))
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
            ' The sum is Amount, DriverBata, StartAmt and whatever is already in TxtHaltAmt. For
            ' example, 1500 + 300 + 100 + 0 gives 1900.
            TxtTotal.Text = Val(TxtAmount.Text) + Val(TxtDriverBata.Text) + Val(TxtStartAmt.Text) + Val(TxtHaltAmt.Text)
        End With
        Dim SqlConn As New SqlClient.SqlConnection
        SqlConn.ConnectionString = MainStr
        SqlConn.Open()
        ' Val makes the scheme code a number before it is joined into the SQL. Rows marked de='Y'
        ' are excluded, and the rest are ordered by Rno.
        Dim SqlAdapter As New SqlClient.SqlDataAdapter("Select * from RatePlaces where SchemeCode=" & Val(DataSearch.Item("RateSchemeCode", RowSet).Value & "") & " and isnull(de,'')<>'Y' order by Rno", SqlConn)
        Dim Ds As New DataSet
        ' The table name carries Node_Id, and the same name is used again when binding DataAdd.
        SqlAdapter.Fill(Ds, "SKTravelsRate1" & Node_Id)
        SqlConn.Close()
        ' The style object comes from the grid itself, so the edits below change DataAdd's headers
        ' directly. Setting the variable to Nothing only drops the local reference.
        Dim ObjStyle As DataGridViewCellStyle = DataAdd.ColumnHeadersDefaultCellStyle
        ObjStyle.Alignment = DataGridViewContentAlignment.TopLeft
        ObjStyle.BackColor = ColorTranslator.FromOle(RGB(128, 255, 128))
        ObjStyle.ForeColor = Color.Blue
        ' A new 10-point font is built with the current family and style, with bold added.
        ObjStyle.Font = New Font(ObjStyle.Font.FontFamily, 10, ObjStyle.Font.Style Or FontStyle.Bold, GraphicsUnit.Point)
        ObjStyle = Nothing
        Dim ObjStyle1 As DataGridViewCellStyle = DataAdd.DefaultCellStyle
        ObjStyle1.Font = New Font(ObjStyle1.Font.FontFamily, 10, ObjStyle1.Font.Style Or FontStyle.Bold, GraphicsUnit.Point)
        ObjStyle1.BackColor = Color.Bisque
        ObjStyle1 = Nothing
        With DataAdd
            .Visible = True
            .Height = 189
            .RowsDefaultCellStyle.BackColor = Color.PowderBlue
            .AlternatingRowsDefaultCellStyle.BackColor = Color.Beige
            .DataSource = Nothing
            .DataSource = Ds.Tables("SKTravelsRate1" & Node_Id)
            .Refresh()
            ' The first column is hidden.
            .Columns(0).Visible = False
            .Columns(1).Width = 300
        End With
        Dim RsData As SqlDataReader
        ' This query and the next use the same filter, sorted ascending and then descending by
        ' Rno. The start place gets the lowest Rno and the end place the highest. With no rows,
        ' both combos keep their old text.
        RsData = SKdata("Select top 1 Places from RatePlaces where SchemeCode=" & Val(DataSearch.Item("RateSchemeCode", RowSet).Value & "") & " and isnull(de,'')<>'Y' order by Rno", MainCon)
        If RsData.Read Then CboStartPlace.Text = Trim(RsData.Item("places") & "")
        RsData = SKdata("Select top 1 Places from RatePlaces where SchemeCode=" & Val(DataSearch.Item("RateSchemeCode", RowSet).Value & "") & " and isnull(de,'')<>'Y' order by Rno desc", MainCon)
        If RsData.Read Then CboEndPlace.Text = Trim(RsData.Item("places") & "")
        RsData.Close()
    End Sub
    Private Sub DataAdd_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles DataAdd.KeyDown
        ' Enter only hides DataAdd and does not change any field.
        If e.KeyCode = Keys.Enter Then DataAdd.Visible = False
    End Sub

    Private Sub TxtWaitAmtHrs_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtWaitAmtHrs.KeyDown
        ' Enter moves focus in a chain: TxtWaitAmtHrs, then TxtStartAmt, then TxtKM.
        If e.KeyCode = Keys.Enter Then TxtStartAmt.Focus()
    End Sub

    Private Sub TxtStartAmt_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtStartAmt.KeyDown
        If e.KeyCode = Keys.Enter Then TxtKM.Focus()
    End Sub

    Private Sub Msf_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Msf.KeyDown
        ' Escape hides the grid, Ctrl+P opens a print preview, and F4 exports to Excel.
        If e.KeyCode = Keys.Escape Then
            Msf.Visible = False
        ElseIf e.KeyCode = Keys.P And e.Modifiers = Keys.Control Then
            ' The title is the CboSubProduct text before its backtick, or the whole text without one.
            Msf.PrintGrid(Trim(Split(Trim(CboSubProduct.Text), "`")(0)), PrintGridFlags.ShowPreviewDialog, Trim(Split(Trim(CboSubProduct.Text), "`")(0)) & " Free Time Report - " & Format(DtpOrderDate.Value, "dd/MMM/yyyy"), "")
        ElseIf e.KeyCode = Keys.F4 Then
            ' If the dialog is cancelled, FILENAME stays empty and the check below stops the
            ' export.
            Dim SaveFileDialog As New SaveFileDialog
            Dim FILENAME As String = ""
            SaveFileDialog.Filter = "(*.xls)|*.xls"
            If SaveFileDialog.ShowDialog() = DialogResult.OK Then
                FILENAME = SaveFileDialog.FileName
                SaveFileDialog.Dispose()
            End If
            If Trim(FILENAME) = "" Then
                MsgBox("InValid File") : Exit Sub
            End If
            ' The grid is written with its fixed (header) cells included, before Excel itself is
            ' looked for.
            Msf.SaveExcel(FILENAME, Trim(Split(Trim(CboSubProduct.Text), "`")(0)) & " Free Time Report " & Format(DtpOrderDate.Value, "dd/MMM/yyyy"), FileFlags.IncludeFixedCells)
            Dim oXL As Object
            ' A Nothing result from NewExcel is treated as Excel being unavailable. The saved file
            ' is then left unopened.
            oXL = NewExcel()
            If oXL Is Nothing Then
                MsgBox("It appears that Excel is not installed on this machine. This operation requires MS Excel to be installed on this machine.", MsgBoxStyle.Critical)
                Exit Sub
            End If
            ' Excel is opened through late binding on the Object, and it is shown with the new
            ' workbook.
            oXL.Workbooks.Open(FILENAME)
            oXL.Visible = True
        End If
    End Sub

    Private Sub TxtTotal_TextChanged(ByVal sender As Object, ByVal e As EventArgs) Handles TxtTotal.TextChanged

    End Sub

    Private Sub TxtFreeHrs_TextChanged(ByVal sender As Object, ByVal e As EventArgs) Handles TxtFreeHrs.TextChanged

    End Sub

    Private Sub TxtHaltAmt_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtHaltAmt.Enter
        ' Paired with the Leave handler, which calls BackColorSk with 0 when focus leaves.
        BackColorSk(sender, 1)
    End Sub
    Private Sub TxtHaltAmt_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtHaltAmt.KeyDown
        If e.KeyCode = Keys.Enter Then
            ' Recomputed with the same formula as Details, so a changed halt amount is reflected
            ' in the total.
            TxtTotal.Text = Val(TxtAmount.Text) + Val(TxtDriverBata.Text) + Val(TxtStartAmt.Text) + Val(TxtHaltAmt.Text)
            TxtAdvance.Focus()
        End If
    End Sub
    Private Sub TxtHaltAmt_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtHaltAmt.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub Label35_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Label35.Click

    End Sub
    Private Sub CboDriver_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboDriver.Enter
        BackColorSk(sender, 1)
    End Sub
    Private Sub CboDriver_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CboDriver.KeyDown
        ' Enter needs a driver text that contains a backtick. The number after it is the
        ' Oper_code, so "Ravi`12" looks up operator 12.
        If e.KeyCode = Keys.Enter Then
            If InStr(Trim(CboDriver.Text), "`") <= 0 Then
                MsgBox("Invalid Driver") : Exit Sub
            End If
            ' The default image is loaded first, so the photo resets even when no operator row is
            ' found.
            PhotoPicture1.Load(IO.Path.Combine(SKCurDir, "sksun.jpg"))
            Dim OPERPICTPATH As String = ""
            OPERPICTPATH = SKPARAMCONTROL("OPERPICTPATH", "PARAMTEXT")
            Dim Str As String = "Select * from Operator where Oper_code=" & Val(Mid(Trim(CboDriver.Text), InStr(Trim(CboDriver.Text), "`") + 1)) & " and isnull(de,'')<>'Y'"
            Dim Rs As SqlDataReader = SKdata(Str, MainCon)
            If Rs.Read Then
                If Trim(Rs.Item("pictpath") & "") <> "" Then
                    ' Dir returns an empty string when the file is missing, which falls back to
                    ' the default image.
                    If Dir(OPERPICTPATH & "\" & Trim(Rs.Item("pictpath") & "")) <> "" Then
                        PhotoPicture1.Load(OPERPICTPATH & "\" & Trim(Rs.Item("pictpath") & ""))
                    Else
                        PhotoPicture1.Load(IO.Path.Combine(SKCurDir, "sksun.jpg"))
                    End If
                Else
                    PhotoPicture1.Load(IO.Path.Combine(SKCurDir, "sksun.jpg"))
                End If
            End If
            TxtDriverMsg1.Focus()
        ElseIf e.KeyCode = Keys.F1 Then
            ' F1 reloads the combo with drivers that are not retired and not deleted, sorted by
            ' name.
            CboDriver = FillComboBox1(CboDriver, "select OperName Name,Oper_Code Code from Operator where isnull(Retd,'')<>'Y' and isnull(de,'')<>'Y' and isnull(OperType,'')='DRIVER' order by opername", MainCon, "", 1)
        End If
    End Sub
    Private Sub CboDriver_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboDriver.Leave
        BackColorSk(sender, 0)
    End Sub
    Private Sub CboDriver_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboDriver.SelectedIndexChanged

    End Sub

    Private Sub CboStartPlace_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboStartPlace.SelectedIndexChanged

    End Sub
End Class
