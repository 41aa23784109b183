' Lets the DataProduct grid of vehicle finance records be driven from the keyboard. Escape hides
' the FrameView panel. Enter copies the current row into the edit controls and puts the form into
' edit mode. P prints either a report built from the rows marked in column "S" or a direct print
' job. S and R set up or clear the sales/surrender/scrap/workshop status. A, U and Space mark or
' unmark rows, and those marks become the SubCode filter that P uses. Lookups run as SKDATA
' readers on MainCon, and report data is staged in the table SKVehMasters before RepPurchase reads
' it.
Partial Public Class FrmFinanceLoanMaster
    Inherits System.Windows.Forms.Form

    Private Sub DataProduct_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles DataProduct.KeyDown
        Dim i As Integer
        Dim RF As SqlClient.SqlDataReader
        If e.KeyCode = Keys.Escape Then
            FrameView.Visible = False
        ElseIf e.KeyCode = Keys.Enter Then
            ' CmdAdd_Click runs before any field is filled. Whatever it sets in these controls is
            ' replaced by the row values written below, and EntMode is set to 2 only at the end.
            CmdAdd_Click(CmdAdd, SKClick)
            With DataProduct

                i = .CurrentRow.Index

                ' Category is the only lookup compared as a quoted string, so single quotes in the
                ' code are doubled. The other lookups pass the cell through Val and compare as
                ' numbers.
                RF = SKDATA("select * from Category where categorycode='" & Replace(Trim(.Item("Category", i).Value), "'", "''") & "'", MainCon)
                If RF.Read Then
                    ' Combo text is built as name, a backquote, then code. For example, name
                    ' "Trucks" with code 5 gives "Trucks`5", and an empty name gives "`5". If no
                    ' category row matches, the combo keeps its previous text.
                    CboCategory.Text = IIf(RF.Item("CategoryName") & "" = "", "", Trim(RF.Item("CategoryName") & "")) & "`" & IIf(RF.Item("CategoryCode") & "" = "", "", RF.Item("CategoryCode"))
                End If

                RF = SKDATA("select * from PCounter where countercode=" & Val(Trim(.Item("PCounter", i).Value & "")) & "", MainCon)
                ' Val turns a non-numeric Procode cell into 0, or into its leading digits, so
                ' "12A" becomes 12. The lookup then falls back to product 0 or to a partial code.
                RF = SKDATA("select * from Product where Procode=" & Val(Trim(.Item("Procode", i).Value & "")) & "", MainCon)
                If RF.Read Then
                    CboProduct.Text = IIf(RF.Item("ProName") & "" = "", "", Trim(RF.Item("ProName") & "")) & "`" & IIf(RF.Item("ProCode") & "" = "", "", RF.Item("ProCode"))
                End If

                ' Vendor, financier, owner and insurance company all come from the Customer table
                ' by cuscode. Each is shown in the same "name`code" form as category and product.
                RF = SKDATA("select * from Customer where cuscode=" & Val(Trim(.Item("VendorCode", i).Value & "")) & "", MainCon)

                If RF.Read Then
                    CmbParty.Text = IIf(RF.Item("CusName") & "" = "", "", Trim(RF.Item("CusName") & "")) & "`" & IIf(RF.Item("CusCode") & "" = "", "", RF.Item("CusCode"))
                End If

                RF = SKDATA("select * from Customer where cuscode=" & Val(Trim(.Item("FinancierCode", i).Value & "")) & "", MainCon)

                If RF.Read Then
                    CmbFinancier.Text = IIf(RF.Item("CusName") & "" = "", "", Trim(RF.Item("CusName") & "")) & "`" & IIf(RF.Item("CusCode") & "" = "", "", RF.Item("CusCode"))
                End If

                RF = SKDATA("select * from Customer where cuscode=" & Val(Trim(.Item("OwnerCode", i).Value & "")) & "", MainCon)

                If RF.Read Then
                    cmbOwner.Text = IIf(RF.Item("CusName") & "" = "", "", Trim(RF.Item("CusName") & "")) & "`" & IIf(RF.Item("CusCode") & "" = "", "", RF.Item("CusCode"))
                End If

                RF = SKDATA("select * from Customer where cuscode=" & Val(Trim(.Item("InsuranceCode", i).Value & "")) & "", MainCon)

                If RF.Read Then
                    CboInsuranceCompany.Text = IIf(RF.Item("CusName") & "" = "", "", Trim(RF.Item("CusName") & "")) & "`" & IIf(RF.Item("CusCode") & "" = "", "", RF.Item("CusCode"))
                End If

                ' Appending "" turns a DBNull cell into an empty string before Trim, so empty
                ' database values clear the text boxes instead of raising an error.
                TxtRegisterNo.Text = Trim(.Item("RegisterNo", i).Value & "")

                TxtVehicleNo.Text = Trim(.Item("VehicleNo", i).Value & "")
                TxtFinAmount.Text = Trim(.Item("FinanceAmt", i).Value & "")
                TxtFinInterest.Text = Trim(.Item("FinanceInterest", i).Value & "")
                TxtIntAmt.Text = Trim(.Item("FinanceIntAmt", i).Value & "")
                TxtDue.Text = Trim(.Item("DueMonth", i).Value & "")
                TxtFirstDue.Text = Trim(.Item("FirstDueAmt", i).Value & "")
                TxtDueAmount.Text = Trim(.Item("DueAmount", i).Value & "")

                TxtInvoiceAmount.Text = Trim(.Item("InvoiceAmt", i).Value & "")
                TxtRatePerHrs.Text = Trim(.Item("RatePerHrs", i).Value & "")
                TxtBillRatePerHrs.Text = Trim(.Item("BillRatePerHrs", i).Value & "")
                TxtInvoiceNo.Text = Trim(.Item("InvoiceNo", i).Value & "")
                TxtDepAmt.Text = Trim(.Item("DepreciationAmt", i).Value & "")

                TxtEngineNo.Text = Trim(.Item("EngineNo", i).Value & "")
                TxtChasisNo.Text = Trim(.Item("ChasisNo", i).Value & "")
                TxtKeyNo.Text = Trim(.Item("KeyNo", i).Value & "")
                TxtRoadTaxAmt.Text = Trim(.Item("RoadTaxAmt", i).Value & "")
                TxtFcAmt.Text = Trim(.Item("FCAmt", i).Value & "")
                TxtPermitAmt.Text = Trim(.Item("PermitAmt", i).Value & "")
                TxtModel.Text = Trim(.Item("Model", i).Value & "")
                TxtInsAmount.Text = Trim(.Item("InsurenceAmt", i).Value & "")

                ' Own starts checked, and only an "OWN" value of "N" in either case unchecks it. A
                ' blank or any other value counts as owned.
                ChkOwn.Checked = True
                If UCase(Trim(.Item("OWN", i).Value & "")) = "N" Then
                    ChkOwn.Checked = False
                End If

                ' The date fields that have an optional checkbox are unchecked when the cell is
                ' empty. Otherwise the value is formatted as a dd/MMM/yyyy string and converted
                ' back to a date on assignment. The same pattern repeats for insurance, FC, road
                ' tax, permit, agreement and purchase dates.
                If Trim(.Item("InsurenceDate", i).Value & "") = "" Then
                    DtpInsDate.Checked = False
                Else
                    DtpInsDate.Checked = True
                    DtpInsDate.Value = Format(.Item("InsurenceDate", i).Value, "dd/MMM/yyyy")
                End If

                If Trim(.Item("InsurenceRemainder", i).Value & "") = "" Then
                    DtpInsRemainder.Checked = False
                Else
                    DtpInsRemainder.Checked = True
                    DtpInsRemainder.Value = Format(.Item("InsurenceRemainder", i).Value, "dd/MMM/yyyy")
                End If

                If Trim(.Item("FCDate", i).Value & "") = "" Then
                    DtpFCDate.Checked = False
                Else
                    DtpFCDate.Checked = True
                    DtpFCDate.Value = Format(.Item("FCDate", i).Value, "dd/MMM/yyyy")
                End If

                If Trim(.Item("FCRemainder", i).Value & "") = "" Then
                    DtpFCRemainder.Checked = False
                Else
                    DtpFCRemainder.Checked = True
                    DtpFCRemainder.Value = Format(.Item("FCRemainder", i).Value, "dd/MMM/yyyy")
                End If

                If Trim(.Item("RoadTaxDate", i).Value & "") = "" Then
                    DtpRoadTax.Checked = False
                Else
                    DtpRoadTax.Checked = True
                    DtpRoadTax.Value = Format(.Item("RoadTaxDate", i).Value, "dd/MMM/yyyy")
                End If

                If Trim(.Item("RoadTaxRemainder", i).Value & "") = "" Then
                    DtpRoadTaxRemainder.Checked = False
                Else
                    DtpRoadTaxRemainder.Checked = True
                    DtpRoadTaxRemainder.Value = Format(.Item("RoadTaxRemainder", i).Value, "dd/MMM/yyyy")
                End If

                If Trim(.Item("PermitDate", i).Value & "") = "" Then
                    DtpPermitDate.Checked = False
                Else
                    DtpPermitDate.Checked = True
                    DtpPermitDate.Value = Format(.Item("PermitDate", i).Value, "dd/MMM/yyyy")
                End If

                If Trim(.Item("PermitRemainder", i).Value & "") = "" Then
                    DtpPermitRemainder.Checked = False
                Else
                    DtpPermitRemainder.Checked = True
                    DtpPermitRemainder.Value = Format(.Item("PermitRemainder", i).Value, "dd/MMM/yyyy")
                End If

                If Trim(.Item("AgreementDate", i).Value & "") = "" Then
                    DtpAgreementDate.Checked = False
                Else
                    DtpAgreementDate.Checked = True
                    DtpAgreementDate.Value = Format(.Item("AgreementDate", i).Value, "dd/MMM/yyyy")
                End If

                If Trim(.Item("PurchaseDate", i).Value & "") = "" Then
                    DtpPurchaseDate.Checked = False
                Else
                    DtpPurchaseDate.Checked = True
                    DtpPurchaseDate.Value = Format(.Item("PurchaseDate", i).Value, "dd/MMM/yyyy")
                End If

                ' Loan start, loan end and first due date have no checkbox handling. An empty cell
                ' leaves these pickers at whatever value they already held.
                If Not Trim(.Item("LoanStartDate", i).Value & "") = "" Then
                    DtpLoanStartDate.Value = Format(.Item("LoanStartDate", i).Value, "dd/MMM/yyyy")
                End If

                If Not Trim(.Item("LoanEndDate", i).Value & "") = "" Then
                    DtpLoanEndDate.Value = Format(.Item("LoanEndDate", i).Value, "dd/MMM/yyyy")
                End If

                If Not Trim(.Item("FirstDueDate", i).Value & "") = "" Then
                    DtpEMIDate.Value = Format(.Item("FirstDueDate", i).Value, "dd/MMM/yyyy")
                End If

                ' Val makes these numeric, so an empty initial amount or percentage shows as "0"
                ' rather than blank.
                TxtInitialAmount.Text = Val(Trim(.Item("InitialAmt", i).Value & ""))
                TxtInitialPer.Text = Val(Trim(.Item("InitialPer", i).Value & ""))

                ' The code is kept twice: as raw text in TxtVehCode, and as a number in
                ' lblSubcode, which the tyre-position query below reads back.
                TxtVehCode.Text = Trim(.Item("Code", i).Value & "")
                lblSubcode.Text = Val(Trim(.Item("Code", i).Value & ""))
                ' Active defaults to the combo's first item. Only an exact uppercase "N" selects
                ' the second item, unlike OWN, which ignores case.
                CboActive.Text = CboActive.Items(0)

                If Trim(.Item("Active", i).Value & "") = "N" Then
                    CboActive.Text = CboActive.Items(1)
                End If

                ' A stored image is decoded from its bytes, saved as a JPEG named after Node_Id in
                ' SKCurDir, disposed, and then loaded back into PhotoPicture from that file. Rows
                ' without an image load sksun.jpg from the same folder.
                If Not (.Item("VehicleImage", i).Value) Is DBNull.Value Then
                    Dim AddressData As Byte() = .Item("VehicleImage", i).Value

                    Dim ms As New System.IO.MemoryStream(AddressData, False)
                    Dim img As Drawing.Image
                    img = Drawing.Image.FromStream(ms)
                    img.Save(IO.Path.Combine(SKCurDir, Node_Id & ".jpg"), System.Drawing.Imaging.ImageFormat.Jpeg)
                    img.Dispose()
                    PhotoPicture.Load(IO.Path.Combine(SKCurDir, Node_Id & ".jpg"))
                Else
                    PhotoPicture.Load(IO.Path.Combine(SKCurDir, "sksun.jpg"))
                End If

                ' ListView.Clear removes the columns as well as the items, so the single "Place
                ' Name" column is added again here. Without that step, repeated Enter presses
                ' would stack duplicate columns.
                With LstAdd
                    .Items.Clear()
                    .Clear()
                    .Columns.Add("Place Name", 550)
                End With

                ' Lists the tyre positions for this sub code. Rows whose active flag is 'N' or
                ' whose de flag is 'Y' are left out, and isnull keeps rows where those flags are
                ' null.
                RF = SKDATA("select * from tyreposition where isnull(active,'')<>'N' and isnull(de,'')<>'Y' and subcode=" & Val(lblSubcode.Text), MainCon)
                While RF.Read
                    LstAdd.Items.Add(UCase(Trim(RF.Item("tyreposition") & "")))
                End While
                ' Total finance is the interest amount plus the finance amount, with Val treating
                ' blanks as 0. For example, 7500 + 50000 gives 57500.
                TxtTotalFinance.Text = Val(TxtIntAmt.Text) + Val(TxtFinAmount.Text)
                FrameView.Visible = False

                ' EntMode 2 is set only after every field is loaded, then focus moves to the first
                ' edit control.
                EntMode = 2
                CboCategory.Focus()

            End With
        ElseIf e.KeyCode = Keys.P Then
            ' Yes builds the report from the database, and No falls through to the direct print
            ' job below.
            If MsgBox("Vehicle Purchase Details Print", MsgBoxStyle.Question + MsgBoxStyle.YesNo, "J.Sample") = MsgBoxResult.Yes Then
                With DataProduct
                    Dim Str As String, Item As String
                    Str = ""
                    Item = ""
                    ' The loop stops one short of Rows.Count, so the last grid row is never
                    ' checked. The A and U keys use the same bound.
                    For Row As Integer = 0 To .Rows.Count - 2
                        ' Codes of marked rows are joined with commas. For example, marks on codes
                        ' 4 and 9 give "4,9", which becomes " and isnull(S.SubCode,0) in(4,9) ".
                        ' With no marks, no filter is added and every active subproduct is
                        ' reported.
                        If UCase(Trim(.Item("S", Row).Value & "")) = "Y" Then
                            If Not Trim(Item) = "" Then
                                Item = Item & ","
                            End If
                            Item = Item & Val(Trim(.Item("Code", Row).Value & ""))
                        End If
                    Next
                    If Not Trim(Item) = "" Then
                        Item = " and isnull(S.SubCode,0) in(" & Item & ") "
                    End If

                    ' SELECT ... INTO creates SKVehMasters from the query, so the table name must
                    ' be free when it runs, and SKCLEAR is called on that name first. The left
                    ' join to FinanceLoanMaster keeps subproducts that have no loan record, with
                    ' null loan columns. The left join to TyrePosition can yield one row per tyre
                    ' position for the same sub code.
                    Str = "Select distinct 1 Sno,(Select Top 1 CategoryName from Category where categorycode=S.category) CategoryName,(Select Top 1 Proname from Product where Procode=S.Procode) VehicleName,PurchaseDate,"
                    Str = Str & " SubProName VehicleNo,S.Taged OWN,(Select Top 1 CusName from Customer where CusCode=V.VendorCode) VendorName,InvoiceNo,InvoiceAmt,KeyNo,Model,RatePerHrs,EngineNo,ChasisNo,V.BillRatePerHrs,V.DepreciationAmt,"
                    Str = Str & " (Select Top 1 CusName from Customer where Cuscode=V.ownercode) OwnerName,(Select Top 1 CusName from Customer where CusCode=V.InsuranceCode) InsuranceCompany,InsurenceDate,InsurenceRemainder,InsurenceAmt,RoadTaxDate,"
                    Str = Str & " RoadTaxRemainder,RoadTaxAmt,FCDate,FCRemainder,FCAmt,PermitDate,PermitRemainder,PermitAmt,(Select Top 1 CusName from Customer where CusCode=V.FinancierCode) Financier,V.RegisterNo AgreementNo,AgreementDate,V.InitialPer,"
                    Str = Str & " V.InitialAmt,FinanceAmt,FinanceInterest,DueMonth,FinanceIntAmt,ISNULL(FinanceIntAmt,0)+ISNULL(FinanceAmt,0) TotalFinance,FirstDueAmt,V.FirstDueDate,DueAmount,S.Active,T.TyrePosition,S.SubCode,V.SalSurScrab,"
                    Str = Str & " convert(varchar,V.SalSurScrabDate,103) SalSurScrabDate,V.SalSurScrabRemarks  into SKVehMasters from Subproduct S "
                    Str = Str & " left join FinanceLoanMaster V on V.Subcode=S.SubCode and V.ProCode=S.ProCode "
                    Str = Str & " Left Join TyrePosition T on T.SubCode=S.SubCode and ISNULL(T.Active,'')<>'N'"
                    Str = Str & " where isnull(s.active,'')<>'N' "
                    Str = Str & Item
                    Str = Str & " Order by SubCode "
                    SKCLEAR("SKVehMasters", MainCon)
                    ' SKCREATE reports success as a Boolean. On failure the report is never
                    ' opened, and the staged table is left as SKCLEAR left it.
                    If Not SKCREATE(Str, MainCon) Then
                        MsgBox("Create Error Kindly ReTry")
                        Exit Sub
                    End If
                    ' BranchIssueFilter is set before RepPurchase opens. The report is closed and
                    ' reshown, its labels are set, and then its CmdReport_Click handler is invoked
                    ' directly with E1 to build the output.
                    BranchIssueFilter = "FinanceLoanMaster"
                    RepPurchase.Close()
                    RepPurchase.Show()
                    RepPurchase.LblHead.Text = UCase(Trim(COM))
                    RepPurchase.LblReportName.Text = "VEHICLE MASTER"
                    RepPurchase.LblSite.Text = ""
                    RepPurchase.LblMeterial.Text = ""
                    RepPurchase.LblVehicle.Text = ""
                    RepPurchase.LblDate.Text = ""
                    RepPurchase.CmdReport_Click(RepPurchase.CmdReport, E1)
                End With
            Else
                ' PagNo and Currow are reset to zero before Print, and one copy goes to the
                ' printer picked in the dialog. A cancelled dialog prints nothing.
                PagNo = 0
                If SKPrintDialog.ShowDialog() = System.Windows.Forms.DialogResult.OK Then
                    SKPrint.PrinterSettings.PrinterName = SKPrintDialog.PrinterSettings.PrinterName
                    SKPrint.PrinterSettings.Copies = 1
                    Currow = 0
                    SKPrint.Print()
                End If
            End If
        ElseIf e.KeyCode = Keys.S Then
            ' OkOnly has the value 0 and adds nothing to the style. DefaultButton2 makes No the
            ' default, so an accidental Enter does not confirm.
            If MsgBox("Are You Update Sales/Surrender/Scrab/WorkShop Details", MsgBoxStyle.YesNo + MsgBoxStyle.OkOnly + MsgBoxStyle.Critical + MsgBoxStyle.DefaultButton2, "J.Sample") = MsgBoxResult.Yes Then
                PanelFind.Visible = True
                ' The choice list is the four fixed values from a constant union query. PanelFind
                ' is shown with focus in CboFind, and the update itself happens from there.
                CboFind = FillComboBoxNormal(CboFind, "select 'SALES' Name Union All Select 'SURRENDER' Name union all Select 'SCRAPED' Name Union All Select 'WORKSHOP' Name", MainCon, "")
                CboFind.Focus()
            End If
        ElseIf e.KeyCode = Keys.R Then
            If MsgBox("Are You Release Sales/Surrender/Scrab/WorkShop Details", MsgBoxStyle.YesNo + MsgBoxStyle.OkOnly + MsgBoxStyle.Critical + MsgBoxStyle.DefaultButton2, "J.Sample") = MsgBoxResult.Yes Then
                ' Release clears Transfered, SalSurScrab, SalSurScrabDate and SalSurScrabRemarks
                ' for the current row's sub code. The result message depends only on SKCREATE's
                ' Boolean.
                If SKCREATE("Update FinanceLoanMaster set Transfered='',SalSurScrab='',SalSurScrabDate=null,SalSurScrabRemarks='' where SubCode=" & Val(Trim(DataProduct.Item("Code", DataProduct.CurrentRow.Index).Value & "")), MainCon) Then
                    MsgBox("Update Success")
                Else
                    MsgBox("Failed Kindly ReTry")
                End If
            End If
        ElseIf e.KeyCode = Keys.A Then
            ' A marks rows with "Y", U blanks the mark, and Space toggles it on the current row.
            ' The P branch reads the mark regardless of case.
            With DataProduct
                For Row As Integer = 0 To .Rows.Count - 2
                    .Item("S", Row).Value = "Y"
                Next
            End With
        ElseIf e.KeyCode = Keys.U Then
            With DataProduct
                For Row As Integer = 0 To .Rows.Count - 2
                    .Item("S", Row).Value = ""
                Next
            End With
        ElseIf e.KeyCode = Keys.Space Then
            With DataProduct
                If UCase(Trim(.Item("S", .CurrentRow.Index).Value & "")) = "Y" Then
                    .Item("S", .CurrentRow.Index).Value = ""
                Else
                    .Item("S", .CurrentRow.Index).Value = "Y"
                End If
            End With
        End If
    End Sub

End Class
