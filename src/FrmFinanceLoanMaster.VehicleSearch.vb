' Lets the user find a vehicle and record loan figures for it. The category, product and
' vehicle-number boxes are filled one after another, each Enter moving focus on. The first two
' narrow the product list, and the vehicle-number box queries Subproduct joined to
' FinanceLoanMaster into the DataProduct grid. The loan amount boxes work out the next value on
' Enter, ending in a call to CmdSave_Click. CboFind writes the chosen status, remarks and date for
' the grid's current row. Every combo code is taken from the text after the first backtick, so
' "Loads`LOADS" gives "LOADS", and text without a backtick is used whole.
Option Strict Off
Option Explicit On
Imports ALNOZA.conset
Partial Public Class FrmFinanceLoanMaster
    Inherits System.Windows.Forms.Form

    Private Sub CboCategoryV_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CboCategoryV.KeyDown
        Dim RdPurOr As SqlClient.SqlDataReader
        If e.KeyCode = Keys.F1 Then
            ' F1 reloads the category list with active vehicle categories, limited to the two
            ' codes LOADS and TRANS, so later product lists stay inside these two.
            CboCategoryV = FillComboBox1(CboCategoryV, "select CategoryName Name,CategoryCode Code from Category where isnull(Active,'')<>'N' and isnull(vehicle,'')='Y' AND CATEGORYCODE IN('LOADS','TRANS') order by CategoryName", MainCon, "ALL", 0)

        ElseIf e.KeyCode = Keys.Enter Then
            ' A blank or "ALL" category lists products of both categories. Any other text must
            ' match an existing Category code before its products are listed.
            If Trim(CboCategoryV.Text) = "" Or UCase(Trim(CboCategoryV.Text)) = "ALL" Then
                CboProductV = FillComboBox1(CboProductV, "select ProName Name,ProCode Code from Product where isnull(Active,'')<>'N'  and category in('LOADS','TRANS') order by Name", MainCon, "ALL", 1)
            Else
                ' Single quotes are doubled so the code stays a valid SQL string literal. With
                ' "Loads`LOADS", InStr finds the backtick at 6, so Mid starts at 7 and gives
                ' "LOADS".
                RdPurOr = SKDATA("Select * from Category where Categorycode='" & Replace(Trim(Mid$(CboCategoryV.Text, InStr(Trim(CboCategoryV.Text), "`") + 1)), "'", "''") & "'", MainCon)
                ' If no category row is found, the message is shown and focus stays here. The
                ' product list is left as it was.
                If RdPurOr.Read = False Then
                    MsgBox("Invalid Vehicle CboCategory ")
                    Exit Sub
                End If
                CboProductV = FillComboBox1(CboProductV, "select ProName Name,ProCode Code from Product where isnull(Active,'')<>'N'  and category='" & Replace(Trim(Mid$(Trim(CboCategoryV.Text), InStr(Trim(CboCategoryV.Text), "`") + 1)), "'", "''") & "' order by Name", MainCon, "ALL", 1)
            End If
            CboProductV.Focus()
        End If

    End Sub

    Private Sub CboCategoryV_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboCategoryV.Leave
        BackColorSk(sender, 0)
    End Sub
    Private Sub CboProductV_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboProductV.Enter
        BackColorSk(sender, 1)
    End Sub

    Private Sub CboProductV_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CboProductV.KeyDown
        Dim RdPurOr As SqlClient.SqlDataReader
        Dim RdPur As SqlClient.SqlDataReader

        If e.KeyCode = Keys.Enter Then
            ' Val of the code after the backtick is 0 for blank, "ALL" or non-numeric text. That
            ' case is accepted as "no product" and focus moves on without a lookup.
            If Val(Trim(Mid$(CboProductV.Text, InStr(Trim(CboProductV.Text), "`") + 1))) = 0 Then
            Else
                ' Val makes the code numeric, so it is added to the query as a bare number.
                ' "Truck`12" looks up procode 12.
                RdPurOr = SKDATA("Select * from Product where procode=" & Val(Trim(Mid$(CboProductV.Text, InStr(Trim(CboProductV.Text), "`") + 1))) & "", MainCon)
                If RdPurOr.Read = False Then
                    MsgBox("Invalid Vehicle Name")
                    Exit Sub
                End If
            End If
            TxtVehNoV.Focus()


        ElseIf e.KeyCode = Keys.F1 Then
            ' F1 here rebuilds the product list by the same category rules as Enter on
            ' CboCategoryV. So the list follows whatever category is now typed, even if the
            ' category box was never confirmed.
            If Trim(CboCategoryV.Text) = "" Or UCase(Trim(CboCategoryV.Text)) = "ALL" Then
                CboProductV = FillComboBox1(CboProductV, "select ProName Name,ProCode Code from Product where isnull(Active,'')<>'N'  and category in('LOADS','TRANS') order by Name", MainCon, "ALL", 1)
            Else
                RdPur = SKDATA("Select * from Category where Categorycode='" & Replace(Trim(Mid$(CboCategoryV.Text, InStr(Trim(CboCategoryV.Text), "`") + 1)), "'", "''") & "'", MainCon)
                If RdPur.Read = False Then
                    MsgBox("Invalid Vehicle CboCategory ")
                    Exit Sub
                End If
                CboProductV = FillComboBox1(CboProductV, "select ProName Name,ProCode Code from Product where isnull(Active,'')<>'N'  and category='" & Replace(Trim(Mid$(Trim(CboCategoryV.Text), InStr(Trim(CboCategoryV.Text), "`") + 1)), "'", "''") & "' order by Name", MainCon, "ALL", 1)
            End If

        End If
    End Sub
    Private Sub CboProductV_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboProductV.Leave
        BackColorSk(sender, 0)
    End Sub
    Private Sub TxtVehNoV_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtVehNoV.Enter
        BackColorSk(sender, 1)
    End Sub

    Private Sub TxtVehNoV_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtVehNoV.KeyDown
        If e.KeyCode = Keys.Enter Then
            Dim MyCon As New SqlClient.SqlConnection
            MyCon.ConnectionString = MainStr
            MyCon.Open()
            Dim MyCmd As New SqlClient.SqlCommand
            ' The inner join keeps only vehicles with a FinanceLoanMaster row not marked De='Y'.
            ' The first six columns must stay in this order, because the grid shows or hides them
            ' by index: Code, VehicleNo, S, VehicleType, HSN, VehName.
            Dim sql As String = "Select S.SubCode Code,SubProName VehicleNo,'' S,(Select Top 1 Category from PCounter where category=S.category) VehicleType,(Select Top 1 Proname from Product where Procode=S.Procode) HSN,(Select Top 1 Division from Division where Divisioncode=S.Divisioncode) VehName,S.Active,Category,PCounter,S.Procode,S.Rno,PCounter,Passengers,PurchaseDate,InvoiceNo,InvoiceAmt,VendorCode,FinancierCode,FinanceAmt,FinanceInterest,DueMonth,DueAmount,VehiclePictPath,OwnerCode,EngineNo,ChasisNo,KeyNo,FirstDueAmt,OilChangeKM,Model,InsurenceAmt,InsurenceDate,InsurenceRemainder,FCDate,FCRemainder,PermitDate,PermitRemainder,AgreementDate,InsuranceCode,FCAmt,PermitAmt,RoadTaxAmt,RoadTaxDate,RoadTaxRemainder,V.RegisterNo,FinanceIntAmt,InsuranceCode,RatePerHrs,V.VehicleImage,V.BillRatePerHrs,V.DepreciationAmt,V.InitialPer,V.InitialAmt,V.FirstDueDate,S.Taged OWN,(Select Top 1 CusName from Customer where Cuscode=(select top 1 ownercode from FinanceLoanMaster where subcode=S.subcode)) OwnerName,LoanStartDate,LoanEndDate from Subproduct S inner join FinanceLoanMaster V on V.Subcode=S.SubCode and V.ProCode=S.ProCode where isnull(S.Subcode,0)<>0 and isnull(V.De,'')<>'Y' "
            ' With ChkActive ticked, sub-products marked inactive ('N') are left out. A null
            ' Active counts as active.
            If ChkActive.Checked = True Then sql = sql & " and isnull(s.active,'')<>'N' "
            If Trim(CboCategoryV.Text) <> "" And UCase(Trim(CboCategoryV.Text)) <> "ALL" Then
                sql = sql & " and s.category=@Category "
                ' The category goes in as a parameter. Unlike CboCategoryV_KeyDown, it is not
                ' checked against the Category table first.
                MyCmd.Parameters.AddWithValue("@Category", Trim(Mid$(CboCategoryV.Text, InStr(Trim(CboCategoryV.Text), "`") + 1)))
            End If
            ' Val runs twice on the same text so the test and the appended value agree. A code of
            ' 0 adds no product filter.
            If Val(Trim(Mid$(CboProductV.Text, InStr(Trim(CboProductV.Text), "`") + 1))) > 0 Then sql = sql & " and s.Procode=" & Val(Trim(Mid$(CboProductV.Text, InStr(Trim(CboProductV.Text), "`") + 1))) & " "
            If Trim(TxtVehNoV.Text) <> "" Then
                sql = sql & " and s.SubProname like @VehNo "
                ' A trailing % makes this a prefix match, so typing "TN 01" finds every vehicle
                ' number starting with it.
                MyCmd.Parameters.AddWithValue("@VehNo", Trim(TxtVehNoV.Text) & "%")
            End If
            ' Only this Enter search limits rows to pdepartmentcode 2. The TextChanged search has
            ' no such filter.
            sql = sql & " and S.pdepartmentcode=2 "
            sql = sql & " order by SubProName"

            MyCmd.CommandText = sql
            MyCmd.Connection = MyCon
            Dim MyAdopter As New SqlClient.SqlDataAdapter(MyCmd)
            Dim MyDs As New DataSet
            ' The table name carries Node_Id, and the same name is used again below to bind and to
            ' find the VehicleImage ordinal.
            MyAdopter.Fill(MyDs, "SKVehMaster" & Node_Id)
            MyCon.Close()
            With DataProduct
                .AlternatingRowsDefaultCellStyle.BackColor = Color.PowderBlue
                .Visible = True
                .Top = 57
                .Height = 561
                .Width = 1000
                .Left = 3
                ' DataSource is cleared and ColumnCount set to 0 before rebinding. Columns are
                ' then rebuilt from this query and not kept from the TextChanged query, whose
                ' column set differs.
                .DataSource = Nothing
                .ColumnCount = 0
                .Width = 1000
                .DataSource = MyDs.Tables("SKVehMaster" & Node_Id)
                If Not .Columns.Contains("VehicleImage") Then .Columns.Insert(MyDs.Tables("SKVehMaster" & Node_Id).Columns("VehicleImage").Ordinal, New DataGridViewImageColumn With {.Name = "VehicleImage", .DataPropertyName = "VehicleImage"}) ' the image column .NET makes for the byte() field (Mono makes none)
                .Columns(0).Visible = False
                .Columns(1).Width = 300
                .Columns(2).Visible = False
                .Columns(3).Visible = False
                .Columns(4).Visible = False
                .Columns(5).Width = 400
                ' Columns from index 6 on are hidden, so only VehicleNo and VehName show. The
                ' hidden columns stay bound, and Code is still read by name when CboFind updates
                ' the current row.
                For i As Integer = 6 To .ColumnCount - 1
                    .Columns(i).Visible = False
                Next
                .Columns(.ColumnCount - 4).Width = 300
                .Refresh()
                ' Focus goes to the grid so the user can pick a row straight after pressing Enter.
                .Focus()
            End With
        End If
    End Sub
    Private Sub TxtVehNoV_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtVehNoV.Leave
        BackColorSk(sender, 0)
    End Sub
    Private Sub TxtVehNoV_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtVehNoV.TextChanged
        Dim MyCon As New SqlClient.SqlConnection
        MyCon.ConnectionString = MainStr
        MyCon.Open()
        Dim MyCmd As New SqlClient.SqlCommand
        ' This runs on every keystroke with a new connection each time. The left join also lists
        ' vehicles with no loan row, and their loan columns come back null. It has no De or
        ' department filter and adds CategoryName, VehicleName and the SalSurScrab columns. The
        ' date uses style 103 (dd/mm/yyyy).
        Dim sql As String = "Select S.SubCode Code,SubProName VehicleNo,'' S,(Select Top 1 Category from PCounter where category=S.category) VehicleType,(Select Top 1 CategoryName from Category where categorycode=S.category) CategoryName,(Select Top 1 Proname from Product where Procode=S.Procode) VehicleName,S.Active,Category,PCounter,S.Procode,S.Rno,PCounter,Passengers,PurchaseDate,InvoiceNo,InvoiceAmt,VendorCode,FinancierCode,FinanceAmt,FinanceInterest,DueMonth,DueAmount,VehiclePictPath,OwnerCode,EngineNo,ChasisNo,KeyNo,FirstDueAmt,OilChangeKM,Model,InsurenceAmt,InsurenceDate,InsurenceRemainder,FCDate,FCRemainder,PermitDate,PermitRemainder,AgreementDate,InsuranceCode,FCAmt,PermitAmt,RoadTaxAmt,RoadTaxDate,RoadTaxRemainder,V.RegisterNo,FinanceIntAmt,InsuranceCode,RatePerHrs,V.VehicleImage,V.BillRatePerHrs,V.DepreciationAmt,V.InitialPer,V.InitialAmt,V.FirstDueDate,S.Taged OWN,(Select Top 1 CusName from Customer where Cuscode=(select top 1 ownercode from FinanceLoanMaster where subcode=S.subcode)) OwnerName,V.SalSurScrab,convert(varchar,V.SalSurScrabDate,103) SalSurScrabDate,V.SalSurScrabRemarks  from Subproduct S left join FinanceLoanMaster V on V.Subcode=S.SubCode and V.ProCode=S.ProCode where isnull(S.SubCode,0)<>0 "
        If Trim(CboCategoryV.Text) <> "" And UCase(Trim(CboCategoryV.Text)) <> "ALL" Then
            sql = sql & " and s.category=@Category "
            MyCmd.Parameters.AddWithValue("@Category", Trim(Mid$(CboCategoryV.Text, InStr(Trim(CboCategoryV.Text), "`") + 1)))
        End If
        If ChkActive.Checked = True Then sql = sql & " and isnull(s.active,'')<>'N' "
        ' The same rules as the Enter search apply: a product code of 0 or one that isn't a number
        ' adds no filter.
        If Val(Trim(Mid$(CboProductV.Text, InStr(Trim(CboProductV.Text), "`") + 1))) > 0 Then sql = sql & " and s.Procode=" & Val(Trim(Mid$(CboProductV.Text, InStr(Trim(CboProductV.Text), "`") + 1))) & " "
        If Trim(TxtVehNoV.Text) <> "" Then
            sql = sql & " and s.SubProname like @VehNo "
            MyCmd.Parameters.AddWithValue("@VehNo", Trim(TxtVehNoV.Text) & "%")
        End If
        sql = sql & " order by SubProName"

        MyCmd.CommandText = sql
        MyCmd.Connection = MyCon
        Dim MyAdopter As New SqlClient.SqlDataAdapter(MyCmd)
        Dim MyDs As New DataSet
        MyAdopter.Fill(MyDs, "SKVehMaster" & Node_Id)
        MyCon.Close()
        With DataProduct
            .AlternatingRowsDefaultCellStyle.BackColor = Color.PowderBlue
            .Visible = True
            .Top = 57
            .Height = 561
            .Width = 1000
            .Left = 3
            .DataSource = Nothing
            .ColumnCount = 0
            .Width = 1000
            .DataSource = MyDs.Tables("SKVehMaster" & Node_Id)
            ' Widths are set by position, so they match this SELECT's column order (Code,
            ' VehicleNo, S, VehicleType, CategoryName, VehicleName, Active). They must change if
            ' that list is reordered.
            .Columns(0).Width = 50
            .Columns(1).Width = 300
            .Columns(2).Width = .Columns(2).MinimumWidth ' the least width (.NET takes 0 as it; Mono refuses it)
            .Columns(3).Width = 250
            .Columns(4).Visible = False
            .Columns(5).Width = 200
            .Columns(6).Width = 40
            ' Counting back from the end (SalSurScrabRemarks, SalSurScrabDate, SalSurScrab),
            ' ColumnCount - 4 is OwnerName in this query.
            .Columns(.ColumnCount - 4).Width = 300
            .Refresh()
        End With
    End Sub
    Private Sub DtpAgreementDate_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles DtpAgreementDate.ValueChanged
    End Sub
    Private Sub TxtInitialPer_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtInitialPer.Enter
        BackColorSk(sender, 1)
    End Sub
    Private Sub TxtInitialPer_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtInitialPer.KeyDown
        If e.KeyCode = Keys.Enter Then
            If Val(TxtInitialPer.Text) > 0 Then
                ' The initial amount is invoice × percent / 100, rounded to a whole number by the
                ' "0" format. Invoice 250000 at 20 gives 50000, and 12.5 of 99999 gives 12499.875,
                ' shown as "12500". A zero or blank percent clears the amount.
                TxtInitialAmount.Text = Format(Val(Val(TxtInvoiceAmount.Text) * Val(TxtInitialPer.Text)) / 100, "0")
            Else
                TxtInitialAmount.Text = ""
            End If
            TxtInitialAmount.Focus()
        End If
    End Sub
    Private Sub TxtInitialPer_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtInitialPer.Leave
        BackColorSk(sender, 0)
    End Sub
    Private Sub TxtInitialPer_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtInitialPer.TextChanged
    End Sub
    Private Sub TxtInitialAmount_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtInitialAmount.Enter
        BackColorSk(sender, 1)
    End Sub
    Private Sub TxtInitialAmount_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtInitialAmount.KeyDown
        If e.KeyCode = Keys.Enter Then
            ' Finance amount = invoice − initial, so 250000 − 50000 = 200000. A blank initial
            ' amount reads as 0 through Val, and the whole invoice is financed.
            TxtFinAmount.Text = Val(TxtInvoiceAmount.Text) - Val(TxtInitialAmount.Text)
            TxtFinAmount.Focus()
        End If
    End Sub
    Private Sub TxtInitialAmount_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtInitialAmount.Leave
        BackColorSk(sender, 0)
    End Sub
    Private Sub TxtInitialAmount_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtInitialAmount.TextChanged
    End Sub
    Private Sub TxtFinAmount_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtFinAmount.TextChanged
    End Sub
    Private Sub TxtDue_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtDue.TextChanged
    End Sub
    Private Sub TxtIntAmt_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtIntAmt.TextChanged
    End Sub
    Private Sub TxtTotalFinance_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtTotalFinance.Enter
        BackColorSk(sender, 1)
    End Sub
    Private Sub TxtTotalFinance_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtTotalFinance.KeyDown
        If e.KeyCode = Keys.Enter Then
            ' Enter on the total is the last step of data entry. The record is marked active and
            ' the user code is read from the main form's label. Only a positive code enables
            ' saving and calls CmdSave_Click directly, with SKClick as its event args.
            CboActive.Text = "YES"
            VehUpStaff = Val(frmSKSUNMAIN.lblusercode.Text)
            If Val(VehUpStaff) > 0 Then
                LblSave.Enabled = True
                CmdSave.Enabled = True
                CmdSave_Click(CmdSave, SKClick)
            Else
                MsgBox("Sorry Invalid Password/User ", MsgBoxStyle.Information + MsgBoxStyle.MsgBoxSetForeground, "LantaLor Message")
                LblSave.Enabled = False
                ' Without a valid user code, both save controls are turned off and focus stays on
                ' the total, so the user cannot move on past it by Enter.
                CmdSave.Enabled = False
                TxtTotalFinance.Focus()
            End If
        End If
    End Sub
    Private Sub TxtTotalFinance_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtTotalFinance.Leave
        BackColorSk(sender, 0)
    End Sub
    Private Sub TxtTotalFinance_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtTotalFinance.TextChanged
    End Sub
    Private Sub TxtFirstDue_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtFirstDue.TextChanged
    End Sub
    ''' <summary>
    ''' Despite its name, this handler is bound to DtpLoanStartDate and moves focus to the loan end
    ''' date.
    ''' </summary>
    Private Sub DtpFirstDueDate_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles DtpLoanStartDate.KeyDown
        If e.KeyCode = Keys.Enter Then
            DtpLoanEndDate.Focus()
        End If
    End Sub
    Private Sub DtpFirstDueDate_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles DtpLoanStartDate.ValueChanged
    End Sub
    Private Sub ChkOwn_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles ChkOwn.Enter
        BackColorSk(sender, 1)
    End Sub
    Private Sub ChkOwn_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles ChkOwn.KeyDown
        If e.KeyCode = Keys.Enter Then CmbParty.Focus()
    End Sub
    Private Sub ChkOwn_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles ChkOwn.Leave
        ' Leaving ChkOwn passes 2 to BackColorSk, where the other Leave handlers here pass 0.
        BackColorSk(sender, 2)
    End Sub
    Private Sub CboFind_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboFind.Enter
        BackColorSk(sender, 1)
        ' Sending F4 opens the combo's drop-down as soon as it gets focus.
        SendKeys.Send("{f4}")
    End Sub
    Private Sub CboFind_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CboFind.KeyDown
        ' Escape clears FindResult and hides the panel without writing anything.
        If e.KeyCode = Keys.Escape Then
            FindResult = ""
            PanelFind.Visible = False
        ElseIf e.KeyCode = Keys.Enter Then
            PanelFind.Visible = False
            Dim CAPTION As String = ""
            Dim remarks As String = ""
            Dim SDATE As String = ""

            CAPTION = CboFind.Text

            Do
                ' The prompt repeats until the trimmed remarks fit in 100 characters, with the
                ' last entry offered as the default. Cancel returns an empty string, which is
                ' accepted.
                remarks = InputBox("Enter The " & CAPTION & " Remarks With in 100 Characters", "T.Ravi", Trim(remarks))
                If Len(Trim(remarks)) > 100 Then MsgBox("100 Characters Allowed Only") Else Exit Do
            Loop

            SDATE = Now().ToString("dd/MMM/yyyy")
            Do
                ' FrmMsgBox is driven by the shared MsgMessage, MsgTitle and MsgShow values and
                ' answers through MsgReturn. MsgReturn is cleared before each show, so an empty
                ' value afterwards means no date came back, and the loop asks again.
                MsgReturn = ""
                MsgMessage = "ENTER " & CAPTION & " DATE"
                MsgTitle = "T.Ravi"
                ' The picker is preset to today. The formatted string becomes a Date through the
                ' implicit conversion that Option Strict Off allows.
                FrmMsgBox.DtpFrDate.Value = Now().ToString("dd/MMM/yyyy")

                MsgShow = "4"
                FrmMsgBox.ShowDialog()
                If Trim(MsgReturn) = "" Then MsgBox("Invalid Date") Else Exit Do
            Loop
            SDATE = Trim(MsgReturn)
            ' The update needs a current grid row, since its Code cell gives the SubCode. Adding
            ' "" turns a null cell into text, so Val gives 0 there. Transfered is cleared in the
            ' same statement that stores the status, date and remarks.
            If SKCREATE("Update FinanceLoanMaster set Transfered='',SalSurScrab='" & Replace(CAPTION, "'", "''") & "',SalSurScrabDate='" & Replace(SDATE, "'", "''") & "',SalSurScrabRemarks='" & Replace(remarks, "'", "''") & "' where SubCode=" & Val(Trim(DataProduct.Item("Code", DataProduct.CurrentRow.Index).Value & "")), MainCon) = True Then
                MsgBox("Update Success")
                ' Cells are set by column name, only when the grid was filled by the
                ' TextChanged query. The row shows the new values without querying again.
                If DataProduct.Columns.Contains("SalSurScrab") Then
                    DataProduct.Item("SalSurScrab", DataProduct.CurrentRow.Index).Value = CAPTION
                    DataProduct.Item("SalSurScrabDate", DataProduct.CurrentRow.Index).Value = SDATE
                    DataProduct.Item("SalSurScrabRemarks", DataProduct.CurrentRow.Index).Value = remarks
                End If

            Else
                ' On failure the grid is left unchanged and the panel stays hidden, so the user
                ' must open the find panel again to retry.
                MsgBox("Failed Kindly ReTry")
            End If
        End If
    End Sub
    Private Sub CboFind_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboFind.Leave
        BackColorSk(sender, 0)
    End Sub

End Class
