Imports System.Data.SqlClient
Imports System.Management
Imports ALNOZA.conset
Imports CrystalDecisions.CrystalReports.Engine
Imports C1.Win.C1FlexGrid

Partial Public Class FrmTravelsSlip
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Loads the chosen travel order into the slip and fills the advance paid against it. The
    ''' E-prefixed fields and ERecIssNo are reset first, so a blank or unknown order number leaves
    ''' them at zero or empty rather than holding the previous order's keys.
    ''' </summary>
    Private Sub CboOrderNo_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboOrderNo.SelectedIndexChanged

        ERefNo = 0
        EYearNo = ""
        EBranch = 0
        ENode_Id = ""
        ECashCounterCode = ""
        Dim Dr As SqlDataReader
        ERecIssNo = 0
        If Trim(CboOrderNo.Text) <> "" Then
            ' The order row comes from TranCon. The customer, product, sub-product, scheme and
            ' driver names come from master tables reached through the MAINDB database prefix.
            ' Rows flagged deleted (de='Y') or delivered are excluded, so such orders fall through
            ' to "Invalid Order No".
            cls()
            Dr = SKDATA("Select (select top 1 CusName from " & MAINDB & ".Dbo.Customer where cuscode=O.cuscode) CusName,(select top 1 SubProName from " & MAINDB & ".Dbo.Subproduct where subcode=O.SubCode and procode=O.Procode) SubProName,(select top 1 ProName from " & MAINDB & ".Dbo.Product where Procode=O.ProCode) ProName,(select top 1 SchemeName from " & MAINDB & ".Dbo.VehicleScheme where schemecode=O.SchemeCode) SchemeName,(Select Top 1 OperName from " & MAINDB & ".Dbo.Operator where Oper_Code=O.DriverCode) DriverName, * from TravelsOrder O where  isnull(de,'')<>'Y' and isnull(delivered,'')<>'Y' and OrderNo='" + Replace(Trim(CboOrderNo.Text), "'", "''") + "' order by OrderNo", TranCon)
            If Dr.Read Then
                DtpTranDate.Value = Format(Dr!RDate, "dd/MMM/yyyy")
                DtpOrderDate.Value = Format(Dr!OrderDate, "dd/MMM/yyyy")
                ' Coded combos hold text as "Name`Code", and other handlers recover the code after
                ' the backtick. Val turns a null code into 0, giving for example "Ravi`0".
                CmbParty.Text = Trim(Dr!cusName & "") & "`" & Val(Dr!cuscode & "")
                CboProduct.Text = Trim(Dr!ProName & "") & "`" & Val(Dr!procode & "")
                CboSubProduct.Text = Trim(Dr!SubProName & "") & "`" & Val(Dr!subcode & "")
                TxtDriverMsg1.Text = Trim(Dr!DriverMsg1 & "")
                TxtDriverMsg2.Text = Trim(Dr!DriverMsg2 & "")
                TxtDriverMsg3.Text = Trim(Dr!DriverMsg3 & "")
                CboStartPlace.Text = Trim(Dr!StartPlace & "")
                CboEndPlace.Text = Trim(Dr!EndPlace & "")
                DtpStartDate.Value = Format(Dr!Starttime, "dd/MMM/yyyy   hh : mm tt")
                DtpEndDate.Value = Format(Dr!Endtime, "dd/MMM/yyyy   hh : mm tt")
                ERefNo = Val(Dr!RefNo & "")
                EYearNo = Trim(Dr!YearControl & "")
                EBranch = Val(Dr!Branch & "")
                ENode_Id = Trim(Dr!Node_Id & "")
                ECashCounterCode = Trim(Dr!CashCounterCode & "")
                TxtPassengers.Text = Trim(Dr!Passengers & "")
                TxtOilKM.Text = Trim(Dr!OilKM & "")
                TxtWaitAmtHrs.Text = Trim(Dr!WaitingAmtPerHrs & "")
                TxtDriverBata.Text = Trim(Dr!DriverBata & "")
                CboScheme.Text = Trim(Dr!schemeName & "") & "`" & Val(Trim(Dr!SchemeCode & ""))
                TxtKM.Text = Trim(Dr!KM & "")
                TxtRateKM.Text = Trim(Dr!RatePerKM & "")
                TxtAmount.Text = Trim(Dr!Amount & "")
                TxtStartAmt.Text = Trim(Dr!StartAmt & "")
                TxtFreeHrs.Text = Trim(Dr!FreeHours & "")
                TxtExAmtKM.Text = Trim(Dr!ExAmtPerKM & "")
                TxtExAmtHrs.Text = Trim(Dr!ExAmtPerHrs & "")
                TxtTotal.Text = Trim(Dr!Total & "")
                TxtHaltAmt.Text = Trim(Dr!Halt & "")
                ' RateCode is kept in a form-level variable, not in a control.
                RateCode = Val(Trim(Dr!RateCode & ""))
                CboAcNonAc.Text = "NO"
                ' Only a stored 'Y' (any case) shows YES; every other value, including null, shows
                ' NO.
                If UCase(Trim(Dr!AcNonAc & "")) = "Y" Then CboAcNonAc.Text = "YES"
                ERecIssNo = Val(Trim(Dr!recIssNo & ""))
                ' The driver combo is filled only when both a name and a nonzero code exist, so an
                ' order with no driver keeps whatever cls() left in the combo.
                If Trim(Dr!drivername & "") <> "" And Val(Trim(Dr!drivercode & "")) <> 0 Then
                    CboDriver.Text = Trim(Dr!Drivername) & "`" & Val(Trim(Dr!drivercode))
                End If
                ' Sums the order's advance from Outstanding rows for project 9 whose BILLNO
                ' matches the order number. Receipts ('R') add and every other type subtracts:
                ' receipts of 500 and 200 with one issue of 100 give 600.
                Dr = SKDATA("select isnull((Case when reciss='R' then amount else -amount end),0) Amount from Outstanding where isnull(de,'')<>'Y' and projectcode=9 and BILLNO='" + Replace(Trim(CboOrderNo.Text), "'", "''") + "'", TranCon)
                TxtAdvance.Text = ""
                Do While Dr.Read
                    ' Val of an empty TextBox is 0, so the running total starts cleanly at the
                    ' first row.
                    TxtAdvance.Text = Val(TxtAdvance.Text) + Val(Trim(Dr!amount & ""))
                Loop
                Dr.Close()
            Else
                MsgBox("Invalid Order No")
            End If
        Else
        End If
    End Sub

    Private Sub CboDriver_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboDriver.Enter
        BackColorSk(sender, 1)
    End Sub

    ''' <summary>
    ''' Enter validates the driver and shows their photo, then moves on. F1 reloads the list with
    ''' non-retired, non-deleted operators whose type is DRIVER.
    ''' </summary>
    Private Sub CboDriver_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CboDriver.KeyDown

        Dim Dr As SqlDataReader
        Dim OperDir As String
        If e.KeyCode = Keys.Enter Then
            ' Without a backtick there is no code to look up, so a typed name that was not picked
            ' from the list is rejected.
            If InStr(Trim(CboDriver.Text), "`") <= 0 Then MsgBox("Invalid Driver") : Exit Sub
            ' The default image is shown first, so the picture box never keeps the previous
            ' driver's photo when this driver has no usable picture.
            PhotoPicture1.Load(IO.Path.Combine(SKCurDir, "sksun.jpg"))
            OperDir = SKPARAMCONTROL("OPERPICTPATH", "PARAMTEXT")
            Dr = SKDATA("Select * from Operator where Oper_code=" & Val(Mid(Trim(CboDriver.Text), InStr(Trim(CboDriver.Text), "`") + 1)) & " and isnull(de,'')<>'Y'", MainCon)
            If Dr.Read Then
                If Trim(Dr!pictpath & "") <> "" Then
                    ' The stored picture name is relative to the OPERPICTPATH parameter folder. It
                    ' is loaded only if Dir finds the file; a missing file falls back to the
                    ' default image.
                    If Dir(OperDir & "\" & Trim(Dr!pictpath & ""), FileAttribute.Normal) <> "" Then
                        PhotoPicture1.Load(OperDir & "\" & Trim(Dr!pictpath & ""))
                    Else
                        PhotoPicture1.Load(IO.Path.Combine(SKCurDir, "sksun.jpg"))
                    End If
                Else
                    PhotoPicture1.Load(IO.Path.Combine(SKCurDir, "sksun.jpg"))
                End If
            End If

            ' A new slip (no order number) continues to product entry; a loaded order skips to the
            ' driver messages because the rest is already filled.
            If Trim(CboOrderNo.Text) = "" Then
                CboProduct.Focus()
            Else
                TxtDriverMsg1.Focus()
            End If
        ElseIf e.KeyCode = Keys.F1 Then
            CboDriver = FillComboBox1(CboDriver, "select OperName Name,Oper_Code Code from Operator where isnull(Retd,'')<>'Y' and isnull(de,'')<>'Y' and isnull(OperType,'')='DRIVER' order by opername", MainCon, "", 1)
        End If
    End Sub

    Private Sub Save1()
    End Sub

    Private Sub TxtAdvance_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtAdvance.KeyPress
        ' Marking every keypress handled keeps the advance read-only to typing, since its value is
        ' computed from Outstanding when an order is chosen.
        e.Handled = True
    End Sub

    Private Sub CboCategoryE_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboCategoryE.Enter
        BackColorSk(sender, 1)
    End Sub

    ''' <summary>
    ''' F1 lists active categories that own at least one active product linked to project 9.
    ''' </summary>
    Private Sub CboCategoryE_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CboCategoryE.KeyDown

        Dim Dr As SqlDataReader

        If e.KeyCode = Keys.F1 Then
            CboCategoryE = FillComboBox1(CboCategoryE, "select CategoryName Name,CategoryCode Code from Category where isnull(Active,'')<>'N' and isnull(categorycode,'') in(select distinct category from Product where isnull(active,'')<>'N' and procode in(select Procode from Linkproduct where isnull(Projectcode,0)=9)) order by Name", MainCon, "", 0)
        ElseIf e.KeyCode = Keys.Enter Then
            ' A blank code skips validation and moves on. A text without a backtick makes InStr
            ' return 0, so Mid takes the whole text as the code. With "Cars`C01", InStr gives 5
            ' and Mid from 6 yields "C01".
            If Trim(Mid(CboCategoryE.Text, InStr(Trim(CboCategoryE.Text), "`") + 1)) = "" Then
            Else
                Dr = SKDATA("Select * from Category where Categorycode='" & Replace(Trim(Mid(CboCategoryE.Text, InStr(Trim(CboCategoryE.Text), "`") + 1)), "'", "''") & "'", MainCon)
                If Dr.Read Then
                Else
                    ' A code with no Category row keeps focus here instead of moving to the
                    ' counter.
                    MsgBox("Invalid Vehicle CboCategory ")
                    Exit Sub
                End If
            End If
            CboPCounterE.Focus()
        End If
    End Sub

    Private Sub CboPCounterE_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboPCounterE.Enter
        BackColorSk(sender, 1)
    End Sub

    ''' <summary>
    ''' The counter step is also where the product list is prepared. On Enter, the products are
    ''' reloaded for the category currently in CboCategoryE, so category must be chosen before
    ''' counter for the product list to match.
    ''' </summary>
    Private Sub CboPCounterE_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CboPCounterE.KeyDown

        Dim Dr As SqlDataReader

        If e.KeyCode = Keys.F1 Then
            CboPCounterE = FillComboBox1(CboPCounterE, "select Counter Name,counterCode Code from Pcounter where  projectcode=9 and isnull(Active,'')<>'N'  order by Name", MainCon, "", 1)
        ElseIf e.KeyCode = Keys.Enter Then
            ' A zero code (blank, no backtick, or non-numeric) skips the lookup but still refills
            ' the product list below.
            If Val(Trim(Mid(CboPCounterE.Text, InStr(Trim(CboPCounterE.Text), "`") + 1))) = 0 Then
            Else
                Dr = SKDATA("Select * from Pcounter where countercode=" & Val(Trim(Mid(CboPCounterE.Text, InStr(Trim(CboPCounterE.Text), "`") + 1))), MainCon)
                If Dr.Read Then
                Else
                    MsgBox("Invalid Vehicle Type")
                    Exit Sub
                End If
            End If
            CboProductE = FillComboBox1(CboProductE, "select ProName Name,ProCode Code from Product where isnull(Active,'')<>'N'  and procode in(select Procode from Linkproduct where isnull(Projectcode,0)=9) and category='" & Replace(Trim(Mid(Trim(CboCategoryE.Text), InStr(Trim(CboCategoryE.Text), "`") + 1)), "'", "''") & "' order by Name", MainCon, "", 1)
            CboProductE.Focus()
        End If
    End Sub

    Private Sub CboProductE_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboProductE.Enter
        BackColorSk(sender, 1)
    End Sub

    ''' <summary>
    ''' Enter validates the product and loads only its sub-products. F1 rebuilds the product list
    ''' with the same category filter as the counter step.
    ''' </summary>
    Private Sub CboProductE_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CboProductE.KeyDown
        Dim Dr As SqlDataReader
        If e.KeyCode = Keys.Enter Then
            ' With a zero code, no lookup or sub-product reload happens, and the sub-product combo
            ' keeps whatever list it had.
            If Val(Trim(Mid(CboProductE.Text, InStr(Trim(CboProductE.Text), "`") + 1))) = 0 Then
            Else
                Dr = SKDATA("Select * from Product where procode=" & Val(Trim(Mid(CboProductE.Text, InStr(Trim(CboProductE.Text), "`") + 1))), MainCon)
                If Dr.Read Then
                Else
                    MsgBox("Invalid Vehicle Name") : Exit Sub
                End If
                CboSubProductE = FillComboBox1(CboSubProductE, "Select SubProName Name,SubCode Code from SubProduct where procode=" & Val(Trim(Mid(CboProductE.Text, InStr(Trim(CboProductE.Text), "`") + 1))), MainCon, "", 1)
            End If
            ' Focus moves on here for both the zero-code case and a valid product. An invalid
            ' product exits before this.
            CboSubProductE.Focus()
        ElseIf e.KeyCode = Keys.F1 Then
            CboProductE = FillComboBox1(CboProductE, "select ProName Name,ProCode Code from Product where isnull(Active,'')<>'N'  and procode in(select Procode from Linkproduct where isnull(Projectcode,0)=9) and category='" & Replace(Trim(Mid(Trim(CboCategoryE.Text), InStr(Trim(CboCategoryE.Text), "`") + 1)), "'", "''") & "' order by Name", MainCon, "", 1)
        End If
    End Sub

    Private Sub CboSubProductE_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboSubProductE.Enter
        BackColorSk(sender, 1)
    End Sub

    Private Sub CboSubProductE_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CboSubProductE.KeyDown
        Dim Dr As SqlDataReader
        If e.KeyCode = Keys.F1 Then
            ' F1 lists active sub-products of every project-9 product, not just those of the
            ' product selected above.
            CboSubProductE = FillComboBox1(CboSubProductE, "Select SubProName Name,SubCode Code from SubProduct where isnull(active,'')<>'N'  and procode in(select Procode from Linkproduct where isnull(Projectcode,0)=9) Order By Name", MainCon, "", 1)
        ElseIf e.KeyCode = Keys.Enter Then
            ' The lookup is by sub-code alone, so any existing sub-product passes even if it
            ' belongs to another product.
            Dr = SKDATA("Select (select top 1 VehiclePictPath from vehiclemaster where subcode=s.subcode) VehiclePictPath,* from SubProduct s where SubCode=" & Val(Trim(Mid(CboSubProductE.Text, InStr(Trim(CboSubProductE.Text), "`") + 1))) & "", MainCon)
            If Dr.Read Then
            Else
                MsgBox("Invalid Vehicle")
                Exit Sub
            End If

            CboSchemeE.Focus()
        End If
    End Sub

    Private Sub CboSchemeE_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboSchemeE.Enter
        BackColorSk(sender, 1)
    End Sub

    Private Sub CboSchemeE_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CboSchemeE.KeyDown
        If e.KeyCode = Keys.F1 Then
            ' Schemes are listed in their configured SchemeOrder rather than by name.
            CboSchemeE = FillComboBox1(CboSchemeE, "Select SchemeName Name,SchemeCode Code from VehicleScheme where isnull(active,'')<>'N' Order by SchemeOrder", MainCon, "", 1)
        ElseIf e.KeyCode = Keys.Enter Then
            CboStartPlaceE.Focus()
        End If
    End Sub

    Private Sub CboStartPlaceE_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboStartPlaceE.Enter
        BackColorSk(sender, 1)
    End Sub

    ''' <summary>
    ''' Place combos hold plain names with no backtick code. F1 offers every place already used as a
    ''' start or end on any travel order.
    ''' </summary>
    Private Sub CboStartPlaceE_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CboStartPlaceE.KeyDown
        If e.KeyCode = Keys.Enter Then
            CboEndPlaceE.Focus()
        ElseIf e.KeyCode = Keys.F1 Then
            ' UNION removes places that appear both as start and end, so each name is listed once.
            CboStartPlaceE = FillComboBoxNormal(CboStartPlaceE, "Select distinct StartPlace Name from TravelsOrder union Select distinct EndPlace Name from TravelsOrder Order By Name", TranCon, "")
        End If
    End Sub

    Private Sub CboEndPlaceE_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboEndPlaceE.Enter
        BackColorSk(sender, 1)
    End Sub

    Private Sub CboEndPlaceE_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CboEndPlaceE.KeyDown
        If e.KeyCode = Keys.Enter Then
            CmbPartyE.Focus()
        ElseIf e.KeyCode = Keys.F1 Then
            ' Same place list as the start place, so either end of a trip can be chosen from any
            ' known place.
            CboEndPlaceE = FillComboBoxNormal(CboEndPlaceE, "Select distinct StartPlace Name from TravelsOrder union Select distinct EndPlace Name from TravelsOrder Order By Name", TranCon, "")
        End If
    End Sub

    ''' <summary>
    ''' Party entry gets the same BackColorSk(sender, 1) treatment on entry as the other slip
    ''' fields.
    ''' </summary>
    Private Sub CmbPartyE_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmbPartyE.Enter
        BackColorSk(sender, 1)
    End Sub

End Class
