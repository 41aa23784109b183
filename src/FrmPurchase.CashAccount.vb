' Handles keys pressed in the cash-account combo box of the purchase form. On Enter, it first
' reloads the sub-product list. It then resolves the typed cash head, either from the numeric code
' after a backtick in the box text or by a DealerSeal lookup. For a valid head, it works out the
' head's balance up to the form date and fills the address list from the customer record. Every
' query reuses the shared MainForm.StrSql command and MainForm.RSS reader, so each step closes and
' reopens the connection before it runs. F1 reloads the full cash list.
Imports System.Data.SqlClient
Imports System.Math
Imports System.Runtime.InteropServices

Partial Public Class FrmPurchase
    Inherits System.Windows.Forms.Form

#Region "CASH DESCRIPTION"
    ''' <summary>
    ''' On Enter, the box text is read as "Name`Code": Val of the part after the backtick gives the
    ''' code, and a text without a code gives 0. For example, "CASH IN HAND`105" yields 105. On F1
    ''' the unfiltered cash list is reloaded instead.
    ''' </summary>
    Private Sub CboBank_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CboBank.KeyDown
        If e.KeyCode = Keys.Enter Then
            ' The sub-product list is loaded before the cash head is checked, so it is refilled
            ' even when the cash name then proves invalid. For these two company codes, the list
            ' is limited to customers whose category is ACCOUNTS.
            If UCase(Trim(compcode)) = "GIRIS" Or UCase(Trim(compcode)) = "YERCD" Then
                CboSubProduct = FillComboBox1(CboSubProduct, "select B.CUSNAME Name ,A.CusCode Code from AcHeadMaster  A  with (nolock) " & _
                                               "INNER JOIN " & MAINDB & ".dbo.customer B  with (nolock) ON B.cuscode =a.cuscode  " & _
                                                "AND ISNULL(B.CATEGORY,'')='ACCOUNTS' where isnull(A.de,'')<>'Y' AND ISNULL(B.DE,'')<>'Y' Order By B.CusName", TranCon, "", 1)
            Else
                ' For other companies, every account head that is not deleted is listed. When the
                ' branch code parsed from CboBranch is non-zero, the list is narrowed to heads
                ' linked to that branch in LinkAcHead whose Active flag is not 'N'.
                CboSubProduct = FillComboBox1(CboSubProduct, "select (select CusName from " & MAINDB & ".dbo.customer where cuscode =a.cuscode) Name,CusCode Code from AcHeadMaster A  with (nolock) where isnull(de,'')<>'Y' " & _
                                            IIf(Val(Trim(Mid(CboBranch.Text, InStr(Trim(CboBranch.Text), "`") + 1))) = 0, "", " and CusCode in(Select Distinct Cuscode from " & MAINDB & ".dbo.LinkAcHead where isnull(Active,'')<>'N' and isnull(CusCode,0)<>0 and isnull(Branch,0)=" & Val(Trim(Mid(CboBranch.Text, InStr(Trim(CboBranch.Text), "`") + 1))) & ")") & "   Order By CusName", TranCon, "", 1)
            End If
            ' A zero code means the user typed a name or search value rather than picking a coded
            ' entry.
            If Val(Trim(Mid(CboBank.Text, InStr(Trim(CboBank.Text), "`") + 1))) = 0 Then
                If Trim(CboBank.Text) <> "" Then
                    ' The typed text, with single quotes doubled, is matched exactly against
                    ' DealerSeal, and only heads whose subgroup starts with CASH are included.
                    CboBank = FillComboBox1(CboBank, "select B.CUSNAME NAME,A.CusCode CODE from AcHeadMaster  A  with (nolock) INNER JOIN " & MAINDB & ".dbo.customer B  with (nolock) " & _
                                                     "ON B.cuscode =a.cuscode  where isnull(A.de,'')<>'Y' AND ISNULL(B.DE,'')<>'Y'  " & _
                                                     "AND ISNULL(A.AcSubGroup,'') like 'CASH%' and isnull(A.DealerSeal,'')='" & Replace(Trim(CboBank.Text), "'", "''") & "' Order By B.CusName", TranCon, "", 1)

                    ' With one match, the text is set to that entry and the handler runs again
                    ' with E1, so the coded entry can take the balance path.
                    If CboBank.Items.Count = 1 Then
                        CboBank.Text = CboBank.Items(0)
                        CboBank_KeyDown(CboBank, E1)
                    ElseIf CboBank.Items.Count > 1 Then
                        ' With several matches, focus stays here so the user can pick one.
                        CboBank.Focus()
                    Else
                        MsgBox("CASH NAME INVALID")
                    End If
                Else
                    MsgBox("CASH NAME INVALID")
                End If
            Else
                ' A coded entry is checked against heads whose subgroup starts with CASH and that
                ' are not deleted on either side of the join.
                MainForm.StrSql = New SqlClient.SqlCommand("select B.CUSNAME,A.CusCode from AcHeadMaster  A  with (nolock) INNER JOIN " & MAINDB & ".dbo.customer B " & _
                                                           "with (nolock)  ON B.cuscode =a.cuscode where isnull(A.de,'')<>'Y' AND ISNULL(B.DE,'')<>'Y'  " & _
                                                           "AND ISNULL(A.ACSUBGROUP,'') like 'CASH%' and a.cuscode=" & Val(Trim(Mid(CboBank.Text, InStr(Trim(CboBank.Text), "`") + 1))) & " Order By B.CusName", TranCon)
                ' The shared command may still hold an open connection from an earlier query, so
                ' it is closed before it is reopened.
                If MainForm.StrSql.Connection.State <> ConnectionState.Closed Then MainForm.StrSql.Connection.Close()
                MainForm.StrSql.Connection.Open()
                MainForm.StrSql.ExecuteNonQuery()
                MainForm.RSS = MainForm.StrSql.ExecuteReader()
                ' Both balance fields are blanked first, so they stay empty if no matching cash
                ' head is found.
                TxtBOpAmt.Text = ""
                TxtBCrDr.Text = ""

                ' When no cash head matches, nothing more happens and no message is shown.
                If MainForm.RSS.Read() = False Then

                Else
                    TxtBOpAmt.Text = ""
                    ' SKCLEAR gets the same per-node table name before SKCREATE runs the SELECT
                    ' ... INTO. On SQL Server, SELECT ... INTO fails if its target table already
                    ' exists.
                    SKCLEAR("SKOP" & Trim(Node_Id), TranCon)
                    Dim AmtStr As String
                    AmtStr = "select Sum(case isnull(ConvertString,'') when '' then (case when RecIss='R' then isnull(Amount,0) else -isnull(Amount,0) end) " & _
                            "when 'WR' then (case when RecIss='I' then isnull(Amount,0) else -isnull(Amount,0) end) " & _
                            "when 'WC' then (case when RecIss='R' then isnull(Amount,0) else -isnull(Amount,0) end) else 0 End) Amount,Sum(case isnull(ConvertString,'') " & _
                            "when 'WC' then (case when RecIss='R' then isnull(Pureweight,0) else -isnull(Pureweight,0) end) " & _
                            "when 'WR' then (case when RecIss='R' then isnull(PureWeight,0) else -isnull(PureWeight,0) end) else 0 End) Weight into SKOP" & Trim(Node_Id) & " from DPurchase " & _
                            "with (nolock) where  isnull(de,'')<>'Y' and cuscode=" & Val(Trim(Mid(CboBank.Text, InStr(Trim(CboBank.Text), "`") + 1))) & " AND BRANCH=" & Val(Trim(Mid(CboBranch.Text, InStr(Trim(CboBranch.Text), "`") + 1))) & _
                            " AND ProjectCode=" & Val(Trim(Mid(cboProject.Text, InStr(Trim(cboProject.Text), "`") + 1))) & "  and RDate<='" & Format(DtpDate.Value, "dd/MMM/yyyy") & "' "
                    ' Opening balances use the same sign rules but have no date filter, so they
                    ' always count.
                    AmtStr = AmtStr & " union all select Sum(case isnull(ConvertString,'') when '' then (case when RecIss='R' then isnull(Amount,0) else -isnull(Amount,0) end) " & _
                                                            "when 'WR' then (case when RecIss='I' then isnull(Amount,0) else -isnull(Amount,0) end) " & _
                                                            "when 'WC' then (case when RecIss='R' then isnull(Amount,0) else -isnull(Amount,0) end) else 0 End) Amount,Sum(case isnull(ConvertString,'') " & _
                                                            "when 'WC' then (case when RecIss='R' then isnull(Pureweight,0) else -isnull(Pureweight,0) end) " & _
                                                            "when 'WR' then (case when RecIss='R' then isnull(PureWeight,0) else -isnull(PureWeight,0) end) else 0 End) Weight  from OpeningBal  with (nolock) where isnull(de,'')<>'Y' and cuscode=" & Val(Trim(Mid(CboBank.Text, InStr(Trim(CboBank.Text), "`") + 1))) & " AND BRANCH=" & Val(Trim(Mid(CboBranch.Text, InStr(Trim(CboBranch.Text), "`") + 1))) & _
                                                            " AND ProjectCode=" & Val(Trim(Mid(cboProject.Text, InStr(Trim(cboProject.Text), "`") + 1))) & " "
                    ' Collection rows add the amount for R and subtract it otherwise, up to the
                    ' form date, and give zero weight.
                    AmtStr = AmtStr & " union all select Sum(case when RecIss='R' then isnull(Amount,0) else -isnull(Amount,0) end) Amount,0 Weight  from Collection  with (nolock) where isnull(de,'')<>'Y' and cuscode=" & Val(Trim(Mid(CboBank.Text, InStr(Trim(CboBank.Text), "`") + 1))) & " AND BRANCH=" & Val(Trim(Mid(CboBranch.Text, InStr(Trim(CboBranch.Text), "`") + 1))) & _
                                                            " AND ProjectCode=" & Val(Trim(Mid(cboProject.Text, InStr(Trim(cboProject.Text), "`") + 1))) & "  and RDate<='" & Format(DtpDate.Value, "dd/MMM/yyyy") & "' "
                    SKCREATE(AmtStr, TranCon)
                    ' The three partial sums held in the scratch table are added into one amount
                    ' and one weight; only the amount is shown.
                    MainForm.StrSql = New SqlClient.SqlCommand("select Sum(isnull(Amount,0)) Amount,Sum(isnull(weight,0)) Weight  from SKOP" & Trim(Node_Id) & "  with (nolock) ", TranCon)

                    If MainForm.StrSql.Connection.State <> ConnectionState.Closed Then MainForm.StrSql.Connection.Close()
                    MainForm.StrSql.Connection.Open()
                    MainForm.RSS = MainForm.StrSql.ExecuteReader()
                    If MainForm.RSS.Read() = True Then
                        ' A NULL total leaves the amount blank, which the zero test below then
                        ' treats as no balance.
                        If MainForm.RSS("Amount") Is DBNull.Value = False Then
                            TxtBOpAmt.Text = Format(MainForm.RSS("Amount"), "0.00")
                        End If
                    End If
                    ' A positive total is shown as CR and a negative one as its absolute value
                    ' with DR. For example, 1500 - 200 - 2000 gives -700, shown as 700.00 DR. A
                    ' zero total blanks both fields.
                    If Val(TxtBOpAmt.Text) = 0 Then
                        TxtBCrDr.Text = ""
                        TxtBOpAmt.Text = ""
                    Else
                        If Val(TxtBOpAmt.Text) > 0 Then
                            TxtBCrDr.Text = "CR"
                        Else
                            TxtBOpAmt.Text = Format(Val(TxtBOpAmt.Text) * -1, "0.00")
                            TxtBCrDr.Text = "DR"
                        End If
                    End If

                    ' The customer details come from the main database via MainCon, and the first
                    ' subgroup for the code is taken from the account-head table in TRANDB.
                    MainForm.StrSql = New SqlClient.SqlCommand("select (Select top 1 AcSubGroup from " & TRANDB & ".Dbo.AcheadMaster with (nolock)  where cuscode=D.Cuscode) AcGroup,* from Customer D  with (nolock) where cuscode=" & Val(Trim(Mid(CboBank.Text, InStr(Trim(CboBank.Text), "`") + 1))) & "", MainCon)
                    If MainForm.StrSql.Connection.State <> ConnectionState.Closed Then MainForm.StrSql.Connection.Close()
                    MainForm.StrSql.Connection.Open()
                    MainForm.RSS = MainForm.StrSql.ExecuteReader()
                    Dim LstView As ListView
                    LstView = LstAddress
                    ' Clear also removes the columns, so the list is rebuilt with a single column
                    ' headed by the customer name.
                    LstView.Items.Clear()
                    LstView.Clear()
                    Dim VARCNT As Integer = 0
                    Dim VARLIS As String
                    ' The list is cleared on each row, so if several customer rows match, only the
                    ' last one's details remain.
                    Do While MainForm.RSS.Read
                        LstView.Clear()
                        ' The column header is the customer name, 500 pixels wide; the lines below
                        ' are added only when their field is not blank.
                        LstView.Columns.Add(IIf(MainForm.RSS!cusname & "" = "", "", MainForm.RSS!cusname), 500, HorizontalAlignment.Left)
                        VARLIS = ""
                        VARLIS = IIf(MainForm.RSS!AcGroup & "" = "", "", MainForm.RSS!AcGroup)
                        If Trim(VARLIS) <> "" Then LstView.Items.Add(Trim(VARLIS))
                        VARLIS = ""
                        VARLIS = IIf(MainForm.RSS!sof & "" = "", "", MainForm.RSS!sof)
                        If Trim(VARLIS) <> "" Then LstView.Items.Add(Trim(VARLIS))
                        VARLIS = ""
                        VARLIS = IIf(MainForm.RSS!cof & "" = "", "", MainForm.RSS!cof)
                        If Trim(VARLIS) <> "" Then LstView.Items.Add(Trim(VARLIS))
                        VARLIS = ""
                        VARLIS = IIf(MainForm.RSS!doorno & "" = "", "", MainForm.RSS!doorno)
                        If Trim(VARLIS) <> "" Then LstView.Items.Add(Trim(VARLIS))
                        VARLIS = ""
                        VARLIS = IIf(MainForm.RSS!add1 & "" = "", "", MainForm.RSS!add1)
                        If Trim(VARLIS) <> "" Then LstView.Items.Add(Trim(VARLIS))
                        VARLIS = ""
                        VARLIS = IIf(MainForm.RSS!add2 & "" = "", "", MainForm.RSS!add2)
                        If Trim(VARLIS) <> "" Then LstView.Items.Add(Trim(VARLIS))
                        VARLIS = ""
                        VARLIS = IIf(MainForm.RSS!add3 & "" = "", "", MainForm.RSS!add3)
                        If Trim(VARLIS) <> "" Then LstView.Items.Add(Trim(VARLIS))
                        VARLIS = ""
                        VARLIS = IIf(MainForm.RSS!area & "" = "", "", MainForm.RSS!area)
                        If Trim(VARLIS) <> "" Then LstView.Items.Add(Trim(VARLIS))
                        VARLIS = ""
                        ' City and pincode share one line, joined by spaces.
                        VARLIS = IIf(MainForm.RSS!city & "" = "", "", MainForm.RSS!city) & "   " & IIf(MainForm.RSS!pincode & "" = "", "", MainForm.RSS!pincode)
                        If Trim(VARLIS) <> "" Then LstView.Items.Add(Trim(VARLIS))
                        VARLIS = ""
                        VARLIS = IIf(MainForm.RSS!phone & "" = "", "", MainForm.RSS!phone)
                        If Trim(VARLIS) <> "" Then LstView.Items.Add(Trim(VARLIS))
                        VARLIS = ""
                        VARLIS = IIf(MainForm.RSS!cell & "" = "", "", MainForm.RSS!cell)
                        If Trim(VARLIS) <> "" Then LstView.Items.Add(Trim(VARLIS))
                        VARLIS = ""
                        VARLIS = IIf(MainForm.RSS!PanNo & "" = "", "", MainForm.RSS!PanNo)
                        If Trim(VARLIS) <> "" Then LstView.Items.Add("Pan No : " & Trim(VARLIS))
                        VARLIS = ""
                        VARLIS = IIf(MainForm.RSS!TinNo & "" = "", "", MainForm.RSS!TinNo)
                        If Trim(VARLIS) <> "" Then LstView.Items.Add("Tin No : " & Trim(VARLIS))
                        VARLIS = ""
                        ' The bank name and account number share one line, and the account-number
                        ' part appears only when it is present.
                        VARLIS = IIf(MainForm.RSS!BankName & "" = "", "", MainForm.RSS!BankName) & IIf(MainForm.RSS!BankAcNo & "" = "", "", "  A/c No " & MainForm.RSS!BankAcNo)
                        If Trim(VARLIS) <> "" Then LstView.Items.Add(Trim(VARLIS))
                        VARLIS = ""
                        VARLIS = IIf(MainForm.RSS!IFSCCODE & "" = "", "", "IFSC : " & MainForm.RSS!IFSCCODE)
                        If Trim(VARLIS) <> "" Then LstView.Items.Add(Trim(VARLIS))
                        VARLIS = ""
                        VARLIS = IIf(MainForm.RSS!contactperson & "" = "", "", "Contact   : " & MainForm.RSS!contactperson)
                        If Trim(VARLIS) <> "" Then LstView.Items.Add(Trim(VARLIS))
                        VARLIS = ""
                        VARLIS = IIf(MainForm.RSS!contactpersoncell & "" = "", "", "ContactNo : " & MainForm.RSS!contactpersoncell)
                        If Trim(VARLIS) <> "" Then LstView.Items.Add(Trim(VARLIS))
                        ' VARCNT counts customer rows, so it can tell whether the code matched any
                        ' customer.
                        VARCNT = VARCNT + 1
                    Loop
                    ' With no customer record, the routine stops before focus moves on, but the
                    ' balance already shown stays.
                    If VARCNT = 0 Then
                        MsgBox("CASH Name Invalid")
                        Exit Sub
                    End If
                    LstView = Nothing
                    ' Focus moves to the sub-product box, and F4 opens its drop-down list.
                    CboSubProduct.Focus()
                    SendKeys.Send("{F4}")
                End If
            End If
        ElseIf e.KeyCode = Keys.F1 Then
            ' F1 lists every non-deleted cash head without the DealerSeal filter, so the user can
            ' browse all cash accounts.
            CboBank = FillComboBox1(CboBank, "select B.CUSNAME NAME,A.CusCode CODE from AcHeadMaster  A " & _
                                             "INNER JOIN " & MAINDB & ".dbo.customer B ON B.cuscode =a.cuscode " & _
                                             " where isnull(A.de,'')<>'Y' AND ISNULL(B.DE,'')<>'Y'  " & _
                                             "AND ISNULL(A.AcSubGroup,'') like 'CASH%' Order By B.CusName", TranCon, "", 1)
        End If
    End Sub
#End Region


End Class
