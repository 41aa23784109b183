' Prints a receipt for one VehicleExpenses entry and handles several input events on the
' diesel-oil expenses form. RecPrint reads the entry's keys from DOPPrint.txt and builds the
' receipt query into the PrnStrStr field. It then either sends a job to a Windows printer, or
' writes printer control codes and text to DOP.txt and runs DOP.Bat, which types that file to the
' Prn device. The vehicle combo handlers look up vehicle details and a running KM. CmdDelete fills
' the grid with deleted entries in a date range, and the Enter/Leave handlers switch field
' highlighting through BackColorSk.
Imports System.Data.Sqlclient
Imports System.IO.Ports
Imports System.ComponentModel.ComponentResourceManager
Imports ADODB
Partial Public Class DieselOilExpenses
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Holds the receipt query built by RecPrint; as a form-level field it stays readable by other
    ''' members after RecPrint returns, including on the laser branch, which exits before the query
    ''' is run here.
    ''' </summary>
    Dim PrnStrStr As String
    Private Sub RecPrint()
        ' Any error from here on jumps to PrintError, which closes file 1, reports the error and
        ' skips DOP.Bat. A normal dot-matrix run also falls through into that label and runs the
        ' batch; the laser branch skips it.
        On Error GoTo PrintError

        Dim id As Integer
        Dim AcNo As String
        ' RefNo and RecIssno are Doubles filled from text, so a non-numeric value raises a
        ' conversion error that jumps to PrintError.
        Dim RefNo, RecIssno As Double
        Dim Can As SqlDataReader
        Dim BDate As DateTime
        Dim PRDate As DateTime
        FileOpen(1, conset.SKCurDir & "\DOPPrint.txt", OpenMode.Input, OpenAccess.Read, OpenShare.Default, Len(1))
        id = 0
        Dim YControl As String = ""

        ' Only the first five lines of DOPPrint.txt are used, in fixed order: RefNo, RecIssno,
        ' AcNo, YearControl and bill date; any further lines are read and ignored. Each value is
        ' the text after the first colon, e.g. "RefNo:125" gives InStr 6, so Mid starts at 7 and
        ' returns "125". A line with no colon yields the whole line, because InStr returns 0.
        Do While Not EOF(1)
            id = id + 1
            ap = LineInput(1)
            If id = 1 Then
                RefNo = Mid(ap, InStr(1, ap, ":") + 1)
            ElseIf id = 2 Then
                RecIssno = Mid(ap, InStr(1, ap, ":") + 1)
            ElseIf id = 3 Then
                AcNo = Mid(ap, InStr(1, ap, ":") + 1)

            ElseIf id = 4 Then
                YControl = Mid(ap, InStr(1, ap, ":") + 1)
            ElseIf id = 5 Then
                BDate = Mid(ap, InStr(1, ap, ":") + 1)
                ' Formatting BDate and assigning the string back to a DateTime drops any time
                ' part, so PRDate holds midnight of the bill date for the rdate match.
                PRDate = BDate.ToString("dd/MMM/yyyy")
            End If

        Loop
        FileClose(1)

        ' Selects only non-deleted rows (De not 'Y') matching the reference number, receipt
        ' number, year control and date read above. The driver, customer, vehicle number and
        ' vehicle name come from lookup subqueries against MAINDB, and single quotes in YControl
        ' are doubled before they go into the string literal.
        PrnStrStr = "Select DOP,(select top 1 OperName from " & MAINDB & ".Dbo.Operator where cuscode=O.DriverCode) DriverName,Cuscode,RDate,convert(varchar, Rdate, 103) RecDate,BillDate,LTR Qty,Rate,Amount,CurrFix KM,FullTank,RecIss,(Select Top 1 CusName from " & MAINDB & ".Dbo.Customer where cuscode=o.cuscode) CusName,RecIssno,ChqNo,ChqDate,YearControl,RefNo,CashCounterCode,Branch,Node_Id,Remarks,Remark1,(Select Top 1 SubProName from " & MAINDB & ".Dbo.SubProduct where Subcode=o.subcode) VehicleNo,(select top 1 ProName from " & MAINDB & ".Dbo.Product where Procode=(Select Top 1 ProCode from " & MAINDB & ".Dbo.SubProduct where Subcode=o.subcode)) VehicleName,De,maintaincode from VehicleExpenses O where isnull(de,'')<>'Y' and refno=" & Val(RefNo) & " and RecIssNo=" & Val(RecIssno) & " and yearcontrol='" & Replace(Trim(YControl), "'", "''") & "' and rdate='" & PRDate.ToString("dd/MMM/yyyy") & "'"

        ' Yes uses the printer picked in SKPrintDialog with one copy and returns at once, so the
        ' reader below is never opened and DOP.Bat is not run for laser output.
        If MsgBox("Do You Want Lazer Print", MsgBoxStyle.Question + MsgBoxStyle.YesNo, "M.Arun") = MsgBoxResult.Yes Then
            SKPrint.PrinterSettings.PrinterName = SKPrintDialog.PrinterSettings.PrinterName
            SKPrint.PrinterSettings.Copies = 1
            SKPrint.Print()
            Exit Sub
        End If

        Can = conset.SKDATA(PrnStrStr, TranCon)

        ' DOP.txt is overwritten on every dot-matrix print; it is the file the batch copies to the
        ' printer.
        FileOpen(1, conset.SKCurDir & "\DOP.txt", OpenMode.Output, OpenAccess.Write, OpenShare.Default, Len(1))

        ' Chr(18) cancels condensed mode in ESC/P, so the receipt starts at normal pitch. ESC W 1
        ' and ESC W 0 below turn double-width printing on and off around each emphasised line.
        PrintLine(1, Chr(18))

        PrintLine(1, Chr(27) & "W" & Chr(1) & Trim(com) & Chr(27) & "W" & Chr(0))

        PrintLine(1, Trim(add1))
        PrintLine(1, Trim(add2))
        PrintLine(1, Trim(area))
        PrintLine(1, Trim(city))
        PrintLine(1, "")

        PrintLine(1, "---------------------------------------")
        Dim PrnCap As String
        ' The heading depends only on the trimmed, upper-cased company code. The nine listed codes
        ' print "PETROL / DIESEL INDENT", and any other code prints "DOP EXPENSES".
        If UCase(Trim(compcode)) = "ANNAI" Or UCase(Trim(compcode)) = "HOANN" Or UCase(Trim(compcode)) = "KOVIL" Or UCase(Trim(compcode)) = "CPRPP" Or UCase(Trim(compcode)) = "CPRVK" Or UCase(Trim(compcode)) = "CPRPK" Or UCase(Trim(compcode)) = "CPRRP" Or UCase(Trim(compcode)) = "CPRSK" Or UCase(Trim(compcode)) = "CPRSY" Then
            PrnCap = "PETROL / DIESEL INDENT"
        Else
            PrnCap = "DOP EXPENSES"
        End If
        PrintLine(1, Chr(27) & "W" & Chr(1) & Trim(PrnCap) & Chr(27) & "W" & Chr(0))
        PrintLine(1, "---------------------------------------")

        ' R counts rows read, so the date, number, driver and vehicle header is printed only for
        ' the first row, even when the entry has several item rows.
        R = 0
        Dim PRemarks As String = ""
        Do While Can.Read

            If R = 0 Then
                PrintLine(1, Chr(27) & "W" & Chr(1) & "DATE       : " & Format(Can("RDate"), "dd/MMM/yyyy") & Chr(27) & "W" & Chr(0))
                ' The number prints as receipt no / year control - branch; RecIssNo 42,
                ' YearControl "X" and Branch "3" give "42/X-3". Val drops any non-numeric part of
                ' the branch.
                PrintLine(1, Chr(27) & "W" & Chr(1) & "NO         : " & Val(Can("RecIssNo") & "") & "/" & Trim(Can("YearControl") & "") & "-" & Val(Trim(Can("Branch") & "")) & Chr(27) & "W" & Chr(0))
                PrintLine(1, "")
                PrintLine(1, Chr(27) & "W" & Chr(1) & "NAME       : " & Trim(Can("DriverName") & "") & Chr(27) & "W" & Chr(0))
                PrintLine(1, Chr(27) & "W" & Chr(1) & "VEHICLE NO : " & Trim(Can("VehicleNo") & "") & Chr(27) & "W" & Chr(0))
                PrintLine(1, Chr(27) & "W" & Chr(1) & "VEHIC NAME : " & Trim(Can("VehicleName") & "") & Chr(27) & "W" & Chr(0))
                ' Remarks come from the first row only and are printed once after the loop. If no
                ' rows match, the header is skipped but an empty REMARKS line is still written.
                PRemarks = Trim(Can("Remarks") & "")

            End If

            ' PETROL, OIL and DIESEL lines get a " Ltr" suffix; any other item prints its quantity
            ' alone. LSet pads or cuts the item name to 11 characters, so its colon lines up with
            ' the 11-character labels of the header.
            If UCase(Trim(Can("DOP") & "")) = "PETROL" Or UCase(Trim(Can("DOP") & "")) = "OIL" Or UCase(Trim(Can("DOP") & "")) = "DIESEL" Then
                PrintLine(1, Chr(27) & "W" & Chr(1) & LSet(Trim(Can("DOP") & ""), 11) & ": " & Val(Can("Qty") & "") & " Ltr" & Chr(27) & "W" & Chr(0))
            Else
                PrintLine(1, Chr(27) & "W" & Chr(1) & LSet(Trim(Can("DOP") & ""), 11) & ": " & Val(Can("Qty") & "") & Chr(27) & "W" & Chr(0))
            End If
            R = R + 1
        Loop

        PrintLine(1, Chr(27) & "W" & Chr(1) & "REMARKS    : " & Trim(PRemarks) & Chr(27) & "W" & Chr(0))

        PrintLine(1, "")

        PrintLine(1, "---------------------------------------")

        PrintLine(1, "")
        PrintLine(1, "")
        PrintLine(1, "")
        PrintLine(1, Chr(27) & "W" & Chr(1) & "SIGNATURE" & Space(15) & "DATE" & Chr(27) & "W" & Chr(0))
        ' Seventeen blank lines advance the paper after the signature line.
        For LineNo As Integer = 1 To 17
            PrintLine(1, "")
        Next

        ' Chr(15) switches the printer to condensed mode, leaving that state set for the next job.
        PrintLine(1, Chr(15))
        PrintLine(1, Chr(27) & "i")

PrintError:
        FileClose(1)
        If Err.Number <> 0 Then
            MsgBox(Err.Description, MsgBoxStyle.Critical)
            Exit Sub
        End If
        ' The batch is created only when it is missing, so an existing DOP.Bat is run as it
        ' stands. Shell returns without waiting for the batch to finish.
        If Dir(conset.SKCurDir & "\DOP.Bat", FileAttribute.Normal) = "" Then
            FileOpen(1, conset.SKCurDir & "\DOP.Bat", OpenMode.Output, OpenAccess.Write, OpenShare.Default, Len(1))
            PrintLine(1, "type """ & conset.SKCurDir & "\DOP.txt""" & ">Prn")
            PrintLine(1, "Exit")
            FileClose(1)
        End If
        Shell("""" & conset.SKCurDir & "\DOP.Bat""", AppWinStyle.MinimizedFocus)
    End Sub


    Private Sub DataGrid_CellContentClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DataGrid.CellContentClick


    End Sub


    ''' <summary>
    ''' Leave handlers pass 0 and Enter handlers pass 1 to BackColorSk, so a field's colour is set
    ''' on entry and reset on exit.
    ''' </summary>
    Private Sub CboBank_Leave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CboBank.Leave
        BackColorSk(sender, 0)

    End Sub


    Private Sub CboBank_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CboBank.SelectedIndexChanged

    End Sub


    Private Sub CboSubProName_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CboSubProName.Enter
        BackColorSk(sender, 1)
    End Sub

    Private Sub CboSubProName_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CboSubProName.KeyDown
        Dim Can As SqlDataReader
        If e.KeyCode = Keys.Enter Then
            ' The database name is "SRR82" plus the last four characters of the trimmed TRANDB.
            ' The vehicle code is the text after the backtick in CboSubProduct, e.g. "ABC `57"
            ' gives 57. With no backtick, Val reads the whole text. The query has no ORDER BY, so
            ' the server decides which matching row supplies RunningKM.
            Can = conset.SKDATA("Select * from SRR82" & Mid(Trim(TRANDB), Len(Trim(TRANDB)) - 3) & ".Dbo.VehicleExpenses where SubCode=" & Val(Trim(Mid(CboSubProduct.Text, InStr(Trim(CboSubProduct.Text), "`") + 1))) & " and isnull(De,'')<>'Y' ", TranCon)
            If Can.Read Then
                TxtKM.Text = Val(Can("RunningKM") & "")
            End If

            TxtKM.Focus()
        ElseIf e.KeyCode = Keys.F1 Then
            ' F1 reloads the vehicle list from SubProduct, leaving out rows marked inactive.
            CboSubProName = FillComboBox1(CboSubProName, "Select distinct SubProName Name,SubCode Code from SubProduct Where Pdepartmentcode=4 and isnull(Active,'')<>'N' order by name", MainCon, "", 1)
        End If
    End Sub


    Private Sub TxtSerialNo_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtSerialNo.Enter
        BackColorSk(sender, 1)
    End Sub


    Private Sub TxtSerialNo_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtSerialNo.KeyDown
        If e.KeyCode = Keys.Enter Then
            ' Enter goes to the next-due date picker when Label5 reads "DATE"; otherwise it goes
            ' to the KM box.
            If UCase(Trim(Label5.Text)) = "DATE" Then
                DtpNextDueDate.Focus()
            Else
                TxtKM.Focus()
            End If

        End If
    End Sub


    Private Sub TxtRate_Leave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtRate.Leave
        BackColorSk(sender, 0)
    End Sub


    Private Sub CboCashCounter_Leave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CboCashCounter.Leave
        BackColorSk(sender, 0)
    End Sub


    Private Sub CboBranch_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CboBranch.Enter
        BackColorSk(sender, 1)
    End Sub


    Private Sub CboBranch_Leave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CboBranch.Leave
        BackColorSk(sender, 0)
    End Sub


    Private Sub CboSubProName_Leave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CboSubProName.Leave
        BackColorSk(sender, 0)
    End Sub


    Private Sub CboSubProduct_Leave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CboSubProduct.Leave
        BackColorSk(sender, 0)
    End Sub


    Private Sub CboTank_Leave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CboTank.Leave
        BackColorSk(sender, 0)
    End Sub


    Private Sub TxtBillNo_Leave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtBillNo.Leave
        BackColorSk(sender, 0)
    End Sub


    Private Sub TxtChqNo_Leave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtChqNo.Leave
        BackColorSk(sender, 0)
    End Sub


    Private Sub TxtLtr_Leave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtLtr.Leave
        BackColorSk(sender, 0)
    End Sub


    Private Sub TxtNextDue_Leave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtNextDue.Leave
        BackColorSk(sender, 0)
    End Sub


    Private Sub TxtSerialNo_Leave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtSerialNo.Leave
        BackColorSk(sender, 0)
    End Sub


    Private Sub TxtTranAmount_Leave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtTranAmount.Leave
        BackColorSk(sender, 0)
    End Sub


    Private Sub CmdDelete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdDelete.Click
        ' Uses its own connection on TranStr, opened here and closed once the DataSet is filled,
        ' separate from TranCon.
        Dim Dcon As New SqlConnection
        Dcon.ConnectionString = TranStr
        Dcon.Open()
        Dim drive As SqlDataAdapter
        Dim Dset As DataSet
        Dim MQry As String
        ' Lists deleted entries (De = 'Y') in the chosen date range, with the deleting staff name
        ' and reason, ordered by date and receipt number. The grid settings below address columns
        ' by position in this select list, so adding or reordering columns here shifts which ones
        ' are hidden or sized.
        MQry = "Select Cuscode,RDate,(Select Top 1 OperName from " & MAINDB & ".Dbo.Operator where Oper_Code=o.destaff) DeleteStaffName,DelReason,convert(varchar, Rdate, 103) RecDate,BillDate,LTR Qty,Rate,Amount,CurrFix KM,FullTank,RecIss,(Select Top 1 CusName from " & MAINDB & ".Dbo.Customer where cuscode=o.cuscode) CusName,RecIssno,ChqNo,ChqDate,YearControl,RefNo,CashCounterCode,Branch,Node_Id,Remarks,Remark1,(Select Top 1 SubProName from " & MAINDB & ".Dbo.SubProduct where Subcode=o.subcode) VehicleNo,De,maintaincode from VehicleExpenses O where isnull(de,'')='Y' and Rdate between '" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' "
        MQry = MQry & " order by Rdate,RecIssNo "

        drive = New SqlDataAdapter(MQry, Dcon)
        Dset = New DataSet
        drive.Fill(Dset, "SKDOPEXP" & Node_Id)
        Dcon.Close()
        With DataGrid.ColumnHeadersDefaultCellStyle
            .Alignment = DataGridViewContentAlignment.TopLeft
            .Font = New Font(.Font.FontFamily, 10, .Font.Style Or FontStyle.Bold, GraphicsUnit.Point)
        End With

        With DataGrid.DefaultCellStyle
            .Font = New Font(.Font.FontFamily, 10, .Font.Style Or FontStyle.Bold, GraphicsUnit.Point)
        End With

        With DataGrid
            ' Clearing the binding first makes the grid rebuild its columns from the new table
            ' rather than keep the previous layout.
            .DataSource = Nothing
            .RowsDefaultCellStyle.BackColor = Color.PowderBlue
            .AlternatingRowsDefaultCellStyle.BackColor = Color.Beige
            .DataSource = Dset.Tables("SKDOPEXP" & Node_Id)
            .Refresh()
            ' Positions 0, 1, 11, 16 and 17 are Cuscode, RDate, RecIss, YearControl and RefNo,
            ' which are hidden. The staff name, reason and customer name get the widest columns.
            .Columns(0).Visible = False
            .Columns(1).Visible = False
            .Columns(2).Width = 150
            .Columns(3).Width = 200
            .Columns(4).Width = 100
            .Columns(5).Width = 100
            .Columns(6).Width = 100
            .Columns(7).Width = 100
            .Columns(8).Width = 100
            .Columns(9).Width = 100
            .Columns(10).Width = 50
            .Columns(11).Visible = False
            .Columns(12).Width = 250
            .Columns(13).Width = 75
            .Columns(14).Width = 100
            .Columns(15).Width = 100
            .Columns(16).Visible = False
            .Columns(17).Visible = False
            .Refresh()
        End With


    End Sub


    Private Sub CboSubProduct_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CboSubProduct.SelectedIndexChanged
        ' The labels are cleared first, so a code with no SubProduct row leaves them blank instead
        ' of showing the previous vehicle.
        LblVehicleCategory.Text = ""
        LblVehicleCounter.Text = ""
        LblVehicleName.Text = ""
        Dim Can As SqlDataReader
        ' The vehicle code is parsed from the text after the backtick, as in the KeyDown handler.
        ' Category, counter and product name come from lookup subqueries on MainCon.
        Can = SKDATA("Select (select top 1 Category from Category where CategoryCode=S.Category) VehCategory,(select top 1 Counter from PCounter where CounterCode=S.PCounter) VehCounter,(select top 1 ProName from Product where Procode=S.ProCode) VehName,* from SubProduct s where SubCode=" & Val(Trim(Mid(CboSubProduct.Text, InStr(Trim(CboSubProduct.Text), "`") + 1))) & "", MainCon)
        If Can.Read Then
            LblVehicleCategory.Text = Trim(Can("VehCategory") & "")
            LblVehicleCounter.Text = Trim(Can("VehCounter") & "")
            LblVehicleName.Text = Trim(Can("VehName") & "")
        End If
    End Sub


    Private Sub Msf_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Msf.Click

    End Sub
End Class
