' Builds a loan instalment report for the financier, sub product and agreement number chosen on
' the form, and shows it in the Msf grid. The pickers are chained by Enter: the agreement number
' narrows the sub product list, the sub product narrows the party list, and choosing a party loads
' that customer's details into LstName and moves focus to the interest rate box, whose Enter runs
' CmdView_Click. CmdView_Click reads loan totals from FinanceLoanMaster over MainCon and copies
' due instalments from FINANCEOUTSTANDING into a work table named with Node_Id over TranCon. It
' then matches each due instalment with its payments to work out days, interest, remaining
' amounts, a running balance and totals. The exit button only minimizes the form, while closing it
' clears VFrmLoanReport.
Imports System.Data
Imports System.Data.SqlClient
''' <summary>
''' Codes are read from combo text by taking what follows the first backtick and applying Val, so
''' "ABC`125" gives 125. Text with no backtick gives Val of the whole text, so a plain name yields
''' 0, which the handlers treat as nothing chosen.
''' </summary>
Public Class FrmLoanReport
    Dim RecTotal As Double
    ''' <summary>
    ''' The party handlers count the customer rows they read into this field, and CmdView_Click
    ''' reuses it as its row index over Dt.
    ''' </summary>
    Dim R As Integer
    Dim SkChk As Boolean
    Dim DefaultWt As Double
    Dim StrColumn As String
    Dim StrInsert As String
    Dim TRANS As SqlTransaction
    Dim MAINS As SqlTransaction

    Dim EntMode As Integer
    Dim EReceiptNo As Long
    Dim EYearNo As String
    Dim ERefNo As Double
    Dim ViewState As Boolean
    Dim StrAgainstCode As Double
    Dim StrProjectCode As Integer
    ''' <summary>
    ''' Each activation applies the same fixed 1024 x 768 size at the top-left corner as Load does,
    ''' and keeps KeyPreview on so the form's KeyDown sees keys first.
    ''' </summary>
    Private Sub FrmLoanReport_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Activated
        Me.Width = 1024
        Me.Height = 768
        Me.Left = 0
        Me.Top = 0
        Me.KeyPreview = True
    End Sub

    ''' <summary>
    ''' Shows MainForm's picture again, clears VFrmLoanReport and calls MainForm.ViewSet; a minimize
    ''' through CmdExit does none of this except the picture and ViewSet calls.
    ''' </summary>
    Private Sub FrmLoanReport_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        MainForm.Picture1.Visible = True
        VFrmLoanReport = False
        MainForm.ViewSet()
    End Sub

    ''' <summary>
    ''' Ctrl+M acts like the exit button; this works from any control because KeyPreview is set.
    ''' </summary>
    Private Sub FrmLoanReport_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        If e.KeyCode = Keys.M And e.Modifiers = Keys.Control Then CmdExit_Click(CmdExit, SKClick)
    End Sub

    Private Sub FrmLoanReport_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.Width = 1024
        Me.Height = 768
        Me.Left = 0
        Me.Top = 0
        Me.KeyPreview = True

        ' Lists only customers with at least one bill whose receipts minus other entries is above
        ' zero, ignoring rows marked de='Y'; a bill with 5000 under R and 3000 under other entries
        ' leaves 2000, so its customer is listed.
        CmbParty = FillComboBox1(CmbParty, "select CusName Name,CusCode Code from Customer where Cuscode in(Select distinct CusCode from " & TRANDB & ".Dbo.FinanceOutStanding  where isnull(de,'')<>'Y' group by BillNo,CusCode having  sum(case when reciss='R' then Amount else -Amount End)>0) Order by CusName", MainCon, "", 1)
        SkTimer.Enabled = True
    End Sub

    ''' <summary>
    ''' Minimizes rather than closes, so FormClosed does not run and VFrmLoanReport keeps its value.
    ''' </summary>
    Private Sub CmdExit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdExit.Click
        MainForm.Picture1.Visible = True
        Me.WindowState = FormWindowState.Minimized
        MainForm.ViewSet()
    End Sub

    Private Sub CmbParty_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmbParty.Enter
        ViewState = False
        BackColorSk(sender, 1)

    End Sub

    Private Sub CmbParty_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CmbParty.KeyDown
        If e.KeyCode = Keys.Enter Then
            ' With no code after the backtick, nothing is loaded, but focus still moves to the
            ' interest box below.
            If Val(Trim(Mid(CmbParty.Text, InStr(Trim(CmbParty.Text), "`") + 1))) <> 0 Then
                With LstName
                    ' Items.Clear followed by Clear also drops the old column header, so only the
                    ' new customer's name heads the list.
                    .Items.Clear()
                    .Clear()
                    Dim RecGemmas As SqlDataReader
                    RecGemmas = SKDATA("select * from Customer where cuscode=" & Val(Trim(Mid(CmbParty.Text, InStr(Trim(CmbParty.Text), "`") + 1))) & "", MainCon)
                    R = 0
                    While RecGemmas.Read
                        ' Clearing inside the loop means that if several customer rows share the
                        ' code, only the last row's details stay, while R still counts every row.
                        .Clear()
                        ' The customer name becomes the single 500-wide column header; the lines
                        ' below are added as items under it.
                        .Columns.Add(IIf(RecGemmas("cusname") & "" = "", "", RecGemmas("cusname")), 500, HorizontalAlignment.Left)
                        Dim Strcadd As String = ""
                        ' Each field becomes its own line only when it is not blank after
                        ' trimming, so missing parts of an address leave no empty lines.
                        Strcadd = IIf(RecGemmas("sof") & "" = "", "", RecGemmas("sof"))
                        If Trim(Strcadd) <> "" Then .Items.Add(Trim(Strcadd))
                        Strcadd = ""
                        Strcadd = IIf(RecGemmas("cof") & "" = "", "", RecGemmas("cof"))
                        If Trim(Strcadd) <> "" Then .Items.Add(Trim(Strcadd))
                        Strcadd = ""
                        Strcadd = IIf(RecGemmas("doorno") & "" = "", "", RecGemmas("doorno"))
                        If Trim(Strcadd) <> "" Then .Items.Add(Trim(Strcadd))
                        Strcadd = ""
                        Strcadd = IIf(RecGemmas("add1") & "" = "", "", RecGemmas("add1"))
                        If Trim(Strcadd) <> "" Then .Items.Add(Trim(Strcadd))
                        Strcadd = ""
                        Strcadd = IIf(RecGemmas("add2") & "" = "", "", RecGemmas("add2"))
                        If Trim(Strcadd) <> "" Then .Items.Add(Trim(Strcadd))
                        Strcadd = ""
                        Strcadd = IIf(RecGemmas("add3") & "" = "", "", RecGemmas("add3"))
                        If Trim(Strcadd) <> "" Then .Items.Add(Trim(Strcadd))
                        Strcadd = ""
                        Strcadd = IIf(RecGemmas("area") & "" = "", "", RecGemmas("area"))
                        If Trim(Strcadd) <> "" Then .Items.Add(Trim(Strcadd))
                        Strcadd = ""
                        ' City and pincode share one line with three spaces between; "Chennai"
                        ' with no pincode trims to "Chennai", and both empty trims to "" and is
                        ' skipped.
                        Strcadd = IIf(RecGemmas("city") & "" = "", "", RecGemmas("city")) & "   " & IIf(RecGemmas("pincode") & "" = "", "", RecGemmas("pincode"))
                        If Trim(Strcadd) <> "" Then .Items.Add(Trim(Strcadd))
                        Strcadd = ""
                        Strcadd = IIf(RecGemmas("phone") & "" = "", "", RecGemmas("phone"))
                        If Trim(Strcadd) <> "" Then .Items.Add(Trim(Strcadd))
                        Strcadd = ""
                        Strcadd = IIf(RecGemmas("cell") & "" = "", "", RecGemmas("cell"))
                        If Trim(Strcadd) <> "" Then .Items.Add(Trim(Strcadd))
                        Strcadd = ""
                        Strcadd = IIf(RecGemmas("PanNo") & "" = "", "", RecGemmas("PanNo"))
                        If Trim(Strcadd) <> "" Then .Items.Add("Pan No : " & Trim(Strcadd))

                        Strcadd = ""
                        Strcadd = IIf(RecGemmas("TinNo") & "" = "", "", RecGemmas("TinNo"))
                        If Trim(Strcadd) <> "" Then .Items.Add("Tin No : " & Trim(Strcadd))
                        Strcadd = ""
                        ' Bank name and account number share a line, e.g. "XYZ Bank  A/c No 1234";
                        ' an account number alone still gives "A/c No 1234" after trimming.
                        Strcadd = IIf(RecGemmas("BankName") & "" = "", "", RecGemmas("BankName")) & IIf(RecGemmas("BankAcNo") & "" = "", "", "  A/c No " & RecGemmas("BankAcNo"))
                        If Trim(Strcadd) <> "" Then .Items.Add(Trim(Strcadd))
                        Strcadd = ""
                        Strcadd = IIf(RecGemmas("IFSCCODE") & "" = "", "", ("IFSC : " & RecGemmas("IFSCCODE")))
                        If Trim(Strcadd) <> "" Then .Items.Add(Trim(Strcadd))
                        Strcadd = ""

                        R += 1
                    End While
                    ' R stays 0 only when no Customer row has this code.
                    If R = 0 Then MsgBox("Party Name Invalid")
                    RecGemmas.Close()
                End With
            End If
            ' Focus moves on even after an invalid or empty party, so the user can still set the
            ' rate and view.
            TxtInterestPer.Focus()
        Else
            If e.KeyCode = Keys.F1 Then
                ' F1 refills the party list with financiers from FinanceLoanMaster, limited to the
                ' chosen sub product when its code is above zero.
                If Val(Trim(Mid(CboSubProduct.Text, InStr(Trim(CboSubProduct.Text), "`") + 1))) > 0 Then
                    CmbParty = FillComboBox1(CmbParty, "select CusName Name,CusCode Code from Customer where Cuscode in(Select distinct FinancierCode from FinanceLoanMaster where isnull(de,'')<>'Y' and subcode=" & Val(Trim(Mid(CboSubProduct.Text, InStr(Trim(CboSubProduct.Text), "`") + 1))) & ") Order by CusName", MainCon, "", 1)
                Else
                    CmbParty = FillComboBox1(CmbParty, "select CusName Name,CusCode Code from Customer where Cuscode in(Select distinct FinancierCode from FinanceLoanMaster where isnull(de,'')<>'Y') Order by CusName", MainCon, "", 1)
                End If
            End If
        End If
    End Sub

    Private Sub CmbParty_Leave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmbParty.Leave
        BackColorSk(sender, 0)
    End Sub
    ''' <summary>
    ''' Sets backcolor through late binding on the Object parameter, so any control with that
    ''' property works; Pattern 1 gives aqua for focus, anything else gives white.
    ''' </summary>
    Public Sub BackColorSk(ByVal Str As Object, ByVal Pattern As Integer)
        If Pattern = 1 Then
            Str.backcolor = Color.Aqua
        Else
            Str.backcolor = Color.White
        End If
    End Sub

    Private Sub CmbParty_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmbParty.SelectedIndexChanged
        ' Does the same customer loading as the Enter key in CmbParty_KeyDown, but without moving
        ' focus.
        If Val(Trim(Mid(CmbParty.Text, InStr(Trim(CmbParty.Text), "`") + 1))) = 0 Then Exit Sub
        With LstName
            .Items.Clear()
            .Clear()
            Dim RecGemmas As SqlDataReader
            RecGemmas = SKDATA("select * from Customer where cuscode=" & Val(Trim(Mid(CmbParty.Text, InStr(Trim(CmbParty.Text), "`") + 1))) & "", MainCon)
            R = 0
            While RecGemmas.Read
                .Clear()
                .Columns.Add(IIf(RecGemmas("cusname") & "" = "", "", RecGemmas("cusname")), 500, HorizontalAlignment.Left)
                Dim Strcadd As String = ""
                Strcadd = IIf(RecGemmas("sof") & "" = "", "", RecGemmas("sof"))
                If Trim(Strcadd) <> "" Then .Items.Add(Trim(Strcadd))
                Strcadd = ""
                Strcadd = IIf(RecGemmas("cof") & "" = "", "", RecGemmas("cof"))
                If Trim(Strcadd) <> "" Then .Items.Add(Trim(Strcadd))
                Strcadd = ""
                Strcadd = IIf(RecGemmas("doorno") & "" = "", "", RecGemmas("doorno"))
                If Trim(Strcadd) <> "" Then .Items.Add(Trim(Strcadd))
                Strcadd = ""
                Strcadd = IIf(RecGemmas("add1") & "" = "", "", RecGemmas("add1"))
                If Trim(Strcadd) <> "" Then .Items.Add(Trim(Strcadd))
                Strcadd = ""
                Strcadd = IIf(RecGemmas("add2") & "" = "", "", RecGemmas("add2"))
                If Trim(Strcadd) <> "" Then .Items.Add(Trim(Strcadd))
                Strcadd = ""
                Strcadd = IIf(RecGemmas("add3") & "" = "", "", RecGemmas("add3"))
                If Trim(Strcadd) <> "" Then .Items.Add(Trim(Strcadd))
                Strcadd = ""
                Strcadd = IIf(RecGemmas("area") & "" = "", "", RecGemmas("area"))
                If Trim(Strcadd) <> "" Then .Items.Add(Trim(Strcadd))
                Strcadd = ""
                Strcadd = IIf(RecGemmas("city") & "" = "", "", RecGemmas("city")) & "   " & IIf(RecGemmas("pincode") & "" = "", "", RecGemmas("pincode"))
                If Trim(Strcadd) <> "" Then .Items.Add(Trim(Strcadd))
                Strcadd = ""
                Strcadd = IIf(RecGemmas("phone") & "" = "", "", RecGemmas("phone"))
                If Trim(Strcadd) <> "" Then .Items.Add(Trim(Strcadd))
                Strcadd = ""
                Strcadd = IIf(RecGemmas("cell") & "" = "", "", RecGemmas("cell"))
                If Trim(Strcadd) <> "" Then .Items.Add(Trim(Strcadd))
                Strcadd = ""
                Strcadd = IIf(RecGemmas("PanNo") & "" = "", "", RecGemmas("PanNo"))
                If Trim(Strcadd) <> "" Then .Items.Add("Pan No : " & Trim(Strcadd))

                Strcadd = ""
                Strcadd = IIf(RecGemmas("TinNo") & "" = "", "", RecGemmas("TinNo"))
                If Trim(Strcadd) <> "" Then .Items.Add("Tin No : " & Trim(Strcadd))
                Strcadd = ""
                Strcadd = IIf(RecGemmas("BankName") & "" = "", "", RecGemmas("BankName")) & IIf(RecGemmas("BankAcNo") & "" = "", "", "  A/c No " & RecGemmas("BankAcNo"))
                If Trim(Strcadd) <> "" Then .Items.Add(Trim(Strcadd))
                Strcadd = ""
                Strcadd = IIf(RecGemmas("IFSCCODE") & "" = "", "", ("IFSC : " & RecGemmas("IFSCCODE")))
                If Trim(Strcadd) <> "" Then .Items.Add(Trim(Strcadd))
                Strcadd = ""

                R += 1
            End While
            If R = 0 Then MsgBox("Party Name Invalid")
            RecGemmas.Close()
        End With
    End Sub

    Private Sub CboAgreementNo_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboAgreementNo.Enter
        BackColorSk(sender, 1)
        ' Sending F4 opens the drop-down as soon as the box gets focus.
        SendKeys.Send("{F4}")
    End Sub

    Private Sub CboAgreementNo_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CboAgreementNo.KeyDown
        If e.KeyCode = Keys.Enter Then
            ' An empty agreement number lists every active sub product that has a loan; otherwise
            ' only sub products of loans with that RegisterNo, with single quotes doubled for the
            ' SQL literal.
            If Trim(CboAgreementNo.Text) = "" Then
                CboSubProduct = FillComboBox1(CboSubProduct, "Select SubProName Name,SubCode Code from SubProduct where isnull(active,'')<>'N' and subcode in(select subcode from FinanceLoanMaster) Order By Name", MainCon, "", 1)
            Else
                CboSubProduct = FillComboBox1(CboSubProduct, "Select SubProName Name,SubCode Code from SubProduct where isnull(active,'')<>'N' and subcode in(select subcode from FinanceLoanMaster where RegisterNo='" & Replace(Trim(CboAgreementNo.Text), "'", "''") & "') Order By Name", MainCon, "", 1)
            End If
            CboSubProduct.Focus()
        ElseIf e.KeyCode = Keys.F1 Then
            ' F1 lists distinct RegisterNo values of active loans; this box holds no backtick
            ' code, so its whole trimmed text is used as the agreement number elsewhere.
            CboAgreementNo = FillComboBoxNormal(CboAgreementNo, "select distinct RegisterNo Name from FinanceLoanMaster where isnull(Active,'')<>'N'  Order by RegisterNo", MainCon, "")
        End If
    End Sub

    Private Sub CboAgreementNo_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboAgreementNo.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub CboSubProduct_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboSubProduct.Enter
        BackColorSk(sender, 1)
    End Sub

    Private Sub CboSubProduct_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CboSubProduct.KeyDown
        If e.KeyCode = Keys.F1 Then
            If Trim(CboAgreementNo.Text) = "" Then
                CboSubProduct = FillComboBox1(CboSubProduct, "Select SubProName Name,SubCode Code from SubProduct where isnull(active,'')<>'N' and subcode in(select subcode from FinanceLoanMaster) Order By Name", MainCon, "", 1)
            Else
                CboSubProduct = FillComboBox1(CboSubProduct, "Select SubProName Name,SubCode Code from SubProduct where isnull(active,'')<>'N' and subcode in(select subcode from FinanceLoanMaster where RegisterNo='" & Replace(Trim(CboAgreementNo.Text), "'", "''") & "') Order By Name", MainCon, "", 1)
            End If
        ElseIf e.KeyCode = Keys.Enter Then
            ' A chosen sub product must have at least one FinanceLoanMaster row; otherwise the
            ' message is shown and the party list is left unchanged.
            If Val(Trim(Mid(CboSubProduct.Text, InStr(Trim(CboSubProduct.Text), "`") + 1))) > 0 Then
                Dim RecGemmas As SqlDataReader
                RecGemmas = SKDATA("Select * from FinanceLoanMaster s where SubCode=" & Val(Trim(Mid(CboSubProduct.Text, InStr(Trim(CboSubProduct.Text), "`") + 1))) & "", MainCon)
                If RecGemmas.Read = False Then
                    RecGemmas.Close()
                    MsgBox("Invalid Vehicle")
                    Exit Sub
                End If
                RecGemmas.Close()
                CmbParty = FillComboBox1(CmbParty, "select CusName Name,CusCode Code from Customer where Cuscode in(Select distinct FinancierCode from FinanceLoanMaster where isnull(de,'')<>'Y' and subcode=" & Val(Trim(Mid(CboSubProduct.Text, InStr(Trim(CboSubProduct.Text), "`") + 1))) & ") Order by CusName", MainCon, "", 1)
            Else
                ' With no sub product, all financiers are listed, and "ALL" is passed where the
                ' other calls pass "".
                CmbParty = FillComboBox1(CmbParty, "select CusName Name,CusCode Code from Customer where Cuscode in(Select distinct FinancierCode from FinanceLoanMaster where isnull(de,'')<>'Y') Order by CusName", MainCon, "ALL", 1)
            End If
            ' With exactly one party, it is selected and the same Enter key event is handed to
            ' CmbParty_KeyDown, which loads its details and focuses the interest box.
            If CmbParty.Items.Count = 1 Then
                CmbParty.Text = CmbParty.Items(0)
                CmbParty_KeyDown(CmbParty, e)
            Else
                CmbParty.Focus()
            End If
        End If
    End Sub

    Private Sub CboSubProduct_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboSubProduct.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub CboAgreementNo_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CboAgreementNo.SelectedIndexChanged
    End Sub

    Private Sub CboSubProduct_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CboSubProduct.SelectedIndexChanged
    End Sub

    Private Sub CmdView_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdView.Click

        ' Every view rebuilds the grid from just the header row; columns 6 and 9 are hidden but
        ' hold a due date and the agreement number that later steps read back.
        With Msf
            .Clear()
            .Rows.Count = 1
            .Cols.Count = 10
            .Row = .Rows.Count - 1
            Msf(.Row, 0) = "INST.NO"
            Msf(.Row, 1) = "INST.AMT"
            Msf(.Row, 2) = "INST.DATE"
            Msf(.Row, 3) = "PAID.AMT"
            Msf(.Row, 4) = "PAID.DATE"
            Msf(.Row, 5) = "REMAIN.AMT"
            Msf(.Row, 6) = "REMAIN.DATE"
            Msf(.Row, 7) = "DAYS"
            Msf(.Row, 8) = "INT.AMOUNT"
            Msf(.Row, 9) = "AGREEMENTNO"
            .Cols(0).Width = 90
            .Cols(1).Width = 125
            .Cols(2).Width = 125
            .Cols(3).Width = 125
            .Cols(4).Width = 125
            .Cols(5).Width = 125
            .Cols(6).Visible = False
            .Cols(7).Width = 125
            .Cols(8).Width = 125
            .Cols(9).Visible = False

            Dim TotLoanAmt As Double = 0
            Dim IntAmt As Double = 0
            ' Row 1 holds the opening total for the same party, sub product and agreement filters
            ' that the summary query at the end uses.
            Dim TText As String = "SELECT sum(isnull(FinanceAmt,0)) Fin_Amt,Sum(isnull(FinanceIntAmt,0)) Fin_Int_Amt FROM FinanceLoanMaster WHERE ISNULL(Active,'')<>'N' and isnull(de,'')<>'Y' "
            If Val(Trim(Mid(CmbParty.Text, InStr(Trim(CmbParty.Text), "`") + 1))) > 0 Then
                TText &= " and FINANCIERCODE=" & Val(Trim(Mid(CmbParty.Text, InStr(Trim(CmbParty.Text), "`") + 1))) & " "
            End If
            If Val(Trim(Mid(CboSubProduct.Text, InStr(Trim(CboSubProduct.Text), "`") + 1))) > 0 Then
                TText &= " AND SUBCODE=" & Val(Trim(Mid(CboSubProduct.Text, InStr(Trim(CboSubProduct.Text), "`") + 1))) & " "
            End If
            If Trim(CboAgreementNo.Text) <> "" Then
                TText &= " AND REGISTERNO='" & Replace(Trim(CboAgreementNo.Text), "'", "''") & "' "
            End If
            Dim RecGemmas As SqlDataReader
            RecGemmas = SKDATA(TText, MainCon)
            If RecGemmas.Read Then
                .Rows.Count = .Rows.Count + 1
                .Row = .Rows.Count - 1
                ' Loan amount plus finance interest, e.g. 100000 and 18000 give 118000, written
                ' under REMAIN.AMT; a NULL sum becomes "" and Val turns it into 0.
                TotLoanAmt = Val((RecGemmas("Fin_Amt") & "")) + Val(RecGemmas("Fin_Int_Amt") & "")
                Msf(.Row, 5) = TotLoanAmt
            End If
            RecGemmas.Close()
            ' Copies only due entries (RECISS='R') into a table named SKFINREP followed by
            ' Node_Id; party and agreement filters go through SUBCODE lookups in FinanceLoanMaster
            ' in MAINDB because they are not matched on the outstanding rows directly.
            TText = "SELECT * into SKFINREP" & Trim(Node_Id) & " FROM FINANCEOUTSTANDING D WHERE ISNULL(DE,'')<>'Y' AND RECISS='R'"
            If Val(Trim(Mid(CmbParty.Text, InStr(Trim(CmbParty.Text), "`") + 1))) > 0 Then
                TText &= " AND SUBCODE IN(SELECT SUBCODE FROM " & MAINDB & ".DBO.FinanceLoanMaster WHERE FINANCIERCODE=" & Val(Trim(Mid(CmbParty.Text, InStr(Trim(CmbParty.Text), "`") + 1))) & ")"
            End If
            If Val(Trim(Mid(CboSubProduct.Text, InStr(Trim(CboSubProduct.Text), "`") + 1))) > 0 Then
                TText &= " AND SUBCODE=" & Val(Trim(Mid(CboSubProduct.Text, InStr(Trim(CboSubProduct.Text), "`") + 1))) & " "
            End If
            If Trim(CboAgreementNo.Text) <> "" Then
                TText &= " AND SUBCODE IN(SELECT SUBCODE FROM " & MAINDB & ".DBO.FinanceLoanMaster WHERE REGISTERNO='" & Replace(Trim(CboAgreementNo.Text), "'", "''") & "')"
            End If
            TText &= " ORDER BY RDate"
            ' SELECT INTO creates its target table, so the SKCLEAR call on the same table name
            ' comes before SKCREATE.
            SKCLEAR("SKFINREP" & Trim(Node_Id), TranCon)
            SKCREATE(TText, TranCon)
            ' One grid row per agreement, due date and instalment number, with amounts summed, in
            ' agreement then date order.
            TText = "Select RDate,sum(Amount) Amount,Inst_No,AgreementNo from SKFINREP" & Trim(Node_Id) & " group by AgreementNo,RDate,Inst_No order by AgreementNo,RDate"
            RecGemmas = SKDATA("select * from bcontrol", TranCon)
            RecGemmas.Close()
            Dim Dt As New DataTable
            Dim Da As New SqlClient.SqlDataAdapter(TText, TranCon)
            Dim Dr As New SqlClient.SqlCommandBuilder(Da)
            Da.Fill(Dt)
            R = 0
            Dim PaidAmt As Double, SRAMT As Double, SPAMT As Double
            While R < Dt.Rows.Count
                PaidAmt = 0
                .Rows.Count = .Rows.Count + 1
                .Row = .Rows.Count - 1
                ' Amounts are formatted with "0", so they are rounded to whole numbers before any
                ' later sums read them back with Val.
                Msf(.Row, 0) = Val((Dt.Rows(R)("Inst_No") & ""))
                Msf(.Row, 1) = Format(Val((Dt.Rows(R)("Amount") & "")), "0")
                Msf(.Row, 2) = Format(Dt.Rows(R)("RDate"), "dd/MMM/yyyy")
                Msf(.Row, 9) = Trim((Dt.Rows(R)("AgreementNo") & ""))
                ' SR keeps the instalment's own row so its amount, due date and agreement can be
                ' read while extra payment rows are added below it.
                Dim SR As Integer = .Row, I As Integer = 0
                ' Payments are the RecIss='I' entries for the same agreement and instalment
                ' number, summed per payment date.
                TText = "select sum(Amount) Amount,RDate from FinanceOutstanding where isnull(de,'')<>'Y' and AgreementNo='" & Replace(Trim(Msf(SR, 9)), "'", "''") & "' and RecIss='I' and Inst_No=" & Val(Msf(SR, 0)) & " group by RDate Order by Rdate"
                RecGemmas = SKDATA(TText, TranCon)
                Do While RecGemmas.Read
                    ' The first payment fills the instalment's own row; each further payment gets
                    ' a new row with only paid amount, date, days and interest.
                    If I > 0 Then
                        .Rows.Count = .Rows.Count + 1
                        .Row = .Rows.Count - 1
                    End If
                    Msf(.Row, 3) = Format(Val((RecGemmas("Amount") & "")), "0")
                    Msf(.Row, 4) = Format(RecGemmas("RDate"), "dd/MMM/yyyy")


                    Dim TTDate As Date
                    Dim TTDate1 As Date
                    TTDate = CType(Trim(Msf(SR, 2)), Date)
                    TTDate1 = CType(Trim(Msf(.Row, 4)), Date)
                    ' DAYS is due date minus payment date: due 10/Jan, paid 05/Jan gives DateDiff
                    ' -5, times -1 gives 5, so it is positive only for payment before the due
                    ' date.
                    Msf(.Row, 7) = DateDiff(DateInterval.Day, TTDate, TTDate1) * -1
                    If Val(Msf(.Row, 7)) > 0 And Val(TxtInterestPer.Text) > 0 Then
                        ' Interest is base times rate / 100 / 365 times days, with base the paid
                        ' amount or, when that is 0, the instalment amount; 1000 at 12 for 5 days
                        ' gives 1.64, formatted as "2".
                        Msf(.Row, 8) = Format(Val(Val(Val(IIf(Val((Msf(.Row, 3))) = 0, Val(Msf(SR, 1)), Val(Msf(.Row, 3))) * Val(TxtInterestPer.Text)) / 100) / 365) * Val(Msf(.Row, 7)), "0")
                        IntAmt = Val(IntAmt) + Val(Msf(.Row, 8))
                    End If
                    PaidAmt = Val(PaidAmt) + Val(Msf(.Row, 3))
                    I += 1
                Loop
                RecGemmas.Close()
                SRAMT = Val(SRAMT) + Val(Msf(SR, 1))
                SPAMT = Val(SPAMT) + Val(PaidAmt)
                ' When payments exist but do not match the instalment, a remainder row is added;
                ' 1000 due with 600 paid gives 400, with the due date kept in hidden column 6.
                If (Val(Msf(SR, 1)) <> Val(PaidAmt)) And I > 0 Then
                    .Rows.Count = .Rows.Count + 1
                    .Row = .Rows.Count - 1
                    Msf(.Row, 5) = Val(Msf(SR, 1)) - Val(PaidAmt)
                    Msf(.Row, 6) = Trim(Msf(SR, 2))
                End If
                R += 1
            End While
            ' RunBal starts at the row 1 opening total, which also stays in row 1 since that row
            ' has no paid amount to subtract.
            Dim RunBal As Double = TotLoanAmt
            For SR As Integer = 1 To .Rows.Count - 1
                ' DAYS is still blank only on instalment rows the first loop gave no payment, so
                ' these are measured against today.
                If Val(Msf(SR, 0)) > 0 And Trim(Msf(SR, 7)) = "" Then
                    Dim TTDate As Date
                    Dim TTDate1 As Date
                    TTDate = CType(Trim(Msf(SR, 2)), Date)
                    If Trim(Msf(SR, 4)) <> "" Then
                        TTDate1 = CType(Trim(Msf(SR, 4)), Date)
                        Msf(SR, 7) = DateDiff(DateInterval.Day, TTDate, TTDate1) * -1
                    Else
                        ' An unpaid instalment due in 10 days gets DAYS 10 and interest on its
                        ' full amount; one already overdue gets a negative count and no interest.
                        TTDate1 = Now.ToString("dd/MMM/yyyy")
                        Msf(SR, 7) = DateDiff(DateInterval.Day, TTDate, TTDate1) * -1
                    End If
                    If Val(Msf(SR, 7)) > 0 And Val(TxtInterestPer.Text) > 0 Then
                        Msf(SR, 8) = Format(Val(Val(Val(IIf(Val(Msf(SR, 3)) = 0, Val(Msf(SR, 1)), Val(Msf(SR, 3))) * Val(TxtInterestPer.Text)) / 100) / 365) * Val(Msf(SR, 7)), "0")
                        IntAmt = Val(IntAmt) + Val(Msf(SR, 8))
                    End If
                ElseIf Trim(Msf(SR, 0)) = "" And Trim(Msf(SR, 1)) = "" And Trim(Msf(SR, 2)) = "" And Trim(Msf(SR, 3)) = "" And Trim(Msf(SR, 4)) = "" And Val(Msf(SR, 5)) <> 0 Then
                    If Trim(Msf(SR, 6)) <> "" Then
                        Dim TTDate As Date
                        Dim TTDate1 As Date
                        TTDate = CType(Trim(Msf(SR, 6)), Date)
                        ' Today's date is written into PAID.DATE here, so the remainder row shows
                        ' the date its days were counted to; interest uses the remaining amount as
                        ' base.
                        If Trim(Msf(SR, 4)) = "" Then Msf(SR, 4) = Now.ToString("dd/MMM/yyyy")
                        TTDate1 = CType(Trim(Msf(SR, 4)), Date)
                        Msf(SR, 7) = DateDiff(DateInterval.Day, TTDate, TTDate1) * -1
                        If Val(Msf(SR, 7)) > 0 And Val(TxtInterestPer.Text) > 0 Then
                            Msf(SR, 8) = Format(Val(Val(Val(IIf(Val(Msf(SR, 5)) = 0, Val(Msf(SR, 1)), Val(Msf(SR, 5))) * Val(TxtInterestPer.Text)) / 100) / 365) * Val(Msf(SR, 7)), "0")
                            IntAmt = Val(IntAmt) + Val(Msf(SR, 8))
                        End If
                    End If
                End If
                ' The running balance starts from the opening total in row 1 and subtracts every
                ' paid amount, including extra payment rows. It is shown on instalment rows.
                RunBal = Val(RunBal) - Val(Msf(SR, 3) & "")
                If Val(Msf(SR, 0)) > 0 Then Msf(SR, 5) = RunBal
            Next
            ' The total row sums instalment, paid and interest columns over every row above it;
            ' row 1 and remainder rows add nothing to column 1 because it is blank there.
            .Rows.Count = .Rows.Count + 1
            .Row = .Rows.Count - 1
            For SR As Integer = 1 To .Rows.Count - 2
                Msf(.Row, 0) = "TOTAL"
                Msf(.Row, 1) = Val(Msf(.Row, 1)) + Val(Msf(SR, 1))
                Msf(.Row, 3) = Val(Msf(.Row, 3)) + Val(Msf(SR, 3))
                Msf(.Row, 8) = Val(Msf(.Row, 8)) + Val(Msf(SR, 8))
                ' Rewritten on every pass, so only the final value stays: total instalments minus
                ' total paid, e.g. 5000 minus 3200 gives 1800.
                Msf(.Row, 5) = Val(Msf(.Row, 1) & "") - Val(Msf(.Row, 3) & "")
            Next


            ' Only the total row, the last row at this point, is coloured yellow across all
            ' columns.
            With .Styles.Add("Yellow")
                .BackColor = Color.Yellow
            End With
            For SR As Integer = 0 To .Cols.Count - 1
                .SetCellStyle(.Rows.Count - 1, SR, .Styles("Yellow"))
            Next

            ' This query, like the one for row 1, excludes rows marked de='Y'.
            TText = "SELECT sum(isnull(FinanceAmt,0)) Fin_Amt,Sum(isnull(FinanceIntAmt,0)) Fin_Int_Amt FROM FinanceLoanMaster WHERE ISNULL(Active,'')<>'N' and isnull(de,'')<>'Y' "
            If Val(Trim(Mid(CmbParty.Text, InStr(Trim(CmbParty.Text), "`") + 1))) > 0 Then
                TText &= " and FINANCIERCODE=" & Val(Trim(Mid(CmbParty.Text, InStr(Trim(CmbParty.Text), "`") + 1))) & " "
            End If
            If Val(Trim(Mid(CboSubProduct.Text, InStr(Trim(CboSubProduct.Text), "`") + 1))) > 0 Then
                TText &= " AND SUBCODE=" & Val(Trim(Mid(CboSubProduct.Text, InStr(Trim(CboSubProduct.Text), "`") + 1))) & " "
            End If
            If Trim(CboAgreementNo.Text) <> "" Then
                TText &= " AND REGISTERNO='" & Replace(Trim(CboAgreementNo.Text), "'", "''") & "' "
            End If
            ' Adding two rows leaves one blank row before the caption row.
            .Rows.Count = .Rows.Count + 2
            .Row = .Rows.Count - 1
            Msf(.Row, 0) = "BALANCE AMOUNT PAYABLES AS ON " & Now.ToString("dd/MMM/yyyy")
            Msf(.Row, 1) = "BALANCE AMOUNT PAYABLES AS ON " & Now.ToString("dd/MMM/yyyy")
            Msf(.Row, 2) = "BALANCE AMOUNT PAYABLES AS ON " & Now.ToString("dd/MMM/yyyy")
            Msf(.Row, 3) = "BALANCE AMOUNT PAYABLES AS ON " & Now.ToString("dd/MMM/yyyy")
            Msf(.Row, 4) = "BALANCE AMOUNT PAYABLES AS ON " & Now.ToString("dd/MMM/yyyy")
            Msf(.Row, 5) = "BALANCE AMOUNT PAYABLES AS ON " & Now.ToString("dd/MMM/yyyy")
            Msf(.Row, 6) = "BALANCE AMOUNT PAYABLES AS ON " & Now.ToString("dd/MMM/yyyy")
            Msf(.Row, 7) = "BALANCE AMOUNT PAYABLES AS ON " & Now.ToString("dd/MMM/yyyy")
            Msf(.Row, 8) = "BALANCE AMOUNT PAYABLES AS ON " & Now.ToString("dd/MMM/yyyy")
            Msf(.Row, 9) = "BALANCE AMOUNT PAYABLES AS ON " & Now.ToString("dd/MMM/yyyy")
            ' The caption is written into all ten cells so that, with free merging allowed on this
            ' row, the equal cells show as one wide caption.
            .AllowMerging = C1.Win.C1FlexGrid.AllowMergingEnum.Free
            .Rows(.Row).AllowMerging = True
            ' An aggregate without GROUP BY returns one row even when nothing matches, so the
            ' three summary rows below are always added, with 0 sums in that case.
            RecGemmas = SKDATA(TText, MainCon)
            If RecGemmas.Read Then
                .Rows.Count = .Rows.Count + 1
                .Row = .Rows.Count - 1
                Msf(.Row, 2) = "DUE AMOUNT"
                ' DUE AMOUNT is the sum of instalment amounts minus the sum of payments from the
                ' first loop, with LOAN beside it from FinanceLoanMaster.
                Msf(.Row, 3) = Val(SRAMT) - Val(SPAMT)
                Msf(.Row, 7) = "LOAN"
                Msf(.Row, 8) = Val(RecGemmas("Fin_Amt") & "")
                .Rows.Count = .Rows.Count + 1
                .Row = .Rows.Count - 1
                Msf(.Row, 2) = "INT.AMOUNT"
                Msf(.Row, 3) = Val(IntAmt)
                Msf(.Row, 7) = "Fin.Cha."
                Msf(.Row, 8) = Val(RecGemmas("Fin_Int_Amt") & "")
                .Rows.Count = .Rows.Count + 1
                .Row = .Rows.Count - 1
                Msf(.Row, 2) = "TOTAL"
                ' The left TOTAL adds interest to the due amount; the right TOTAL adds finance
                ' interest to the loan amount, matching the row 1 figure.
                Msf(.Row, 3) = Val((Val(SRAMT) - Val(SPAMT))) + Val(IntAmt)
                Msf(.Row, 7) = "TOTAL"
                Msf(.Row, 8) = Val(RecGemmas("Fin_Amt") & "") + Val(RecGemmas("Fin_Int_Amt") & "")
            End If
            RecGemmas.Close()

        End With
    End Sub

    Private Sub TxtInterestPer_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtInterestPer.Enter
        BackColorSk(sender, 1)
    End Sub

    Private Sub TxtInterestPer_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtInterestPer.KeyDown
        ' Enter in the rate box runs the report; a rate of 0 or non-numeric text leaves every
        ' interest cell blank.
        If e.KeyCode = Keys.Enter Then CmdView_Click(CmdView, SKClick)
    End Sub

    Private Sub TxtInterestPer_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtInterestPer.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub TxtInterestPer_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtInterestPer.TextChanged

    End Sub
End Class
