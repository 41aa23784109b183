' Keyboard handlers for the financier and loan part of the vehicle loan form. F1 on CmbFinancier
' lists financiers as "NAME`CODE", and Enter parses the code back out to show that party's details
' in LstAddress. Enter on each loan field moves focus along a fixed chain, and TxtDue computes the
' interest and the instalment on the way. Places are collected into LstAdd, then an encoded
' operator password is checked in ENT, which starts the save. Every query shares MainForm.StrSql
' and MainForm.RSS, and R and NB are form-level state kept across calls.
Imports System
Imports System.Drawing.Image
Imports System.Data.SqlClient
Imports C1.Win.C1FlexGrid
Imports Microsoft.SqlServer.Management.Smo
Imports Microsoft.SqlServer.Management.Common
Partial Public Class FrmFinanceLoanMaster
    Inherits System.Windows.Forms.Form

    Private Sub CmbFinancier_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CmbFinancier.KeyDown
        If e.KeyCode = Keys.Enter Then
            ' The code is the text after the backtick, for example "RAJ FINANCE`42" gives 42. With
            ' no backtick, InStr returns 0 and the whole text is read, so a plain name gives 0 and
            ' is rejected.
            If Val(Trim(Mid(CmbFinancier.Text, InStr(Trim(CmbFinancier.Text), "`") + 1))) = 0 Then
                MsgBox("Invalid Financier") : Exit Sub
            End If
            Dim aa As Double

            aa = 1
            ' Sums a signed balance for this party from DPurchase. Entries with a blank
            ' ConvertString or WC add when RecIss is R, WR entries add when RecIss is I, and all
            ' others subtract. Weight only counts WC, WR and CW rows, and outgoing weight is
            ' divided by aa (1 here) and rounded to two places.
            MainForm.StrSql = New SqlCommand("select Sum(case isnull(ConvertString,'') when '' then (case when RecIss='R' then isnull(Amount,0) else -isnull(Amount,0) end) " & _
      "when 'WR' then (case when RecIss='I' then isnull(Amount,0) else -isnull(Amount,0) end) when 'WC' then (case when RecIss='R' then isnull(Amount,0) else -isnull(Amount,0) end) " & _
      "else 0 End) Amount," & _
      "Sum(case isnull(ConvertString,'') when 'WC' then (case when RecIss='R' then isnull(Pureweight,0) else -round(isnull(Pureweight,0)/" & Val(aa) & ",2) end) " & _
       "when 'WR' then (case when RecIss='R' then isnull(PureWeight,0) else -round(isnull(PureWeight,0)/" & Val(aa) & ",2) end) " & _
       "when 'CW' then (case when RecIss='R' then isnull(PureWeight,0) else -round(isnull(PureWeight,0)/" & Val(aa) & ",2) END)    else 0 End) Weight  " & _
        "from DPurchase where cuscode=" & Val(Trim(Mid(CmbFinancier.Text, InStr(Trim(CmbFinancier.Text), "`") + 1))), TranCon)
            ' State is Closed (0) or non-zero, so an open connection is closed first and every
            ' query starts on a freshly opened connection.
            If MainForm.StrSql.Connection.State Then MainForm.StrSql.Connection.Close()
            MainForm.StrSql.Connection.Open()
            MainForm.StrSql.ExecuteNonQuery()
            MainForm.RSS = MainForm.StrSql.ExecuteReader

            ' Party details come from the Customer table on MainCon, while the list and the
            ' balance above use TranCon.
            MainForm.StrSql = New SqlCommand("select * from Customer where cuscode=" & Val(Trim(Mid(CmbFinancier.Text, InStr(Trim(CmbFinancier.Text), "`") + 1))) & "", MainCon)
            If MainForm.StrSql.Connection.State Then MainForm.StrSql.Connection.Close()
            MainForm.StrSql.Connection.Open()
            MainForm.StrSql.ExecuteNonQuery()
            MainForm.RSS = MainForm.StrSql.ExecuteReader
            With LstAddress
                .Items.Clear()
                .Clear()
                Dim aDDRESS As String
                R = 0
                While MainForm.RSS.Read
                    ' Clear removes both columns and items on each row, so if several rows match
                    ' only the last customer's details remain, headed by its name as the single
                    ' column.
                    .Clear()
                    ' In VB, concatenating a DBNull with "" yields "", so each IIf turns a null
                    ' column into an empty string before it is tested.
                    .Columns.Add(IIf(MainForm.RSS.Item("cusname") & "" = "", "", MainForm.RSS.Item("cusname")), 500, HorizontalAlignment.Left)
                    aDDRESS = ""
                    aDDRESS = IIf(MainForm.RSS.Item("sof") & "" = "", "", MainForm.RSS.Item("sof"))
                    If Trim(aDDRESS) <> "" Then
                        .Items.Add(Trim(aDDRESS))
                    End If
                    aDDRESS = ""
                    aDDRESS = IIf(MainForm.RSS.Item("cof") & "" = "", "", MainForm.RSS.Item("cof"))
                    If Trim(aDDRESS) <> "" Then
                        .Items.Add(Trim(aDDRESS))
                    End If
                    aDDRESS = ""
                    aDDRESS = IIf(MainForm.RSS.Item("doorno") & "" = "", "", MainForm.RSS.Item("doorno"))
                    If Trim(aDDRESS) <> "" Then
                        .Items.Add(Trim(aDDRESS))
                    End If
                    aDDRESS = ""
                    aDDRESS = IIf(MainForm.RSS.Item("add1") & "" = "", "", MainForm.RSS.Item("add1"))
                    If Trim(aDDRESS) <> "" Then
                        .Items.Add(Trim(aDDRESS))
                    End If
                    aDDRESS = ""
                    aDDRESS = IIf(MainForm.RSS.Item("add2") & "" = "", "", MainForm.RSS.Item("add2"))
                    If Trim(aDDRESS) <> "" Then
                        .Items.Add(Trim(aDDRESS))
                    End If
                    aDDRESS = ""
                    aDDRESS = IIf(MainForm.RSS.Item("add3") & "" = "", "", MainForm.RSS.Item("add3"))
                    If Trim(aDDRESS) <> "" Then
                        .Items.Add(Trim(aDDRESS))
                    End If
                    aDDRESS = ""
                    aDDRESS = IIf(MainForm.RSS.Item("area") & "" = "", "", MainForm.RSS.Item("area"))
                    If Trim(aDDRESS) <> "" Then
                        .Items.Add(Trim(aDDRESS))
                    End If
                    aDDRESS = ""
                    ' City and pincode share one line, separated by three spaces. If both are
                    ' empty, Trim leaves "" and nothing is added, and if only the pincode is
                    ' present its leading spaces are trimmed off.
                    aDDRESS = IIf(MainForm.RSS.Item("city") & "" = "", "", MainForm.RSS.Item("city")) & "   " & IIf(MainForm.RSS.Item("pincode") & "" = "", "", MainForm.RSS.Item("pincode"))
                    If Trim(aDDRESS) <> "" Then
                        .Items.Add(Trim(aDDRESS))
                    End If
                    aDDRESS = ""
                    aDDRESS = IIf(MainForm.RSS.Item("phone") & "" = "", "", MainForm.RSS.Item("phone"))
                    If Trim(aDDRESS) <> "" Then
                        .Items.Add(Trim(aDDRESS))
                    End If
                    aDDRESS = ""
                    aDDRESS = IIf(MainForm.RSS.Item("cell") & "" = "", "", MainForm.RSS.Item("cell"))
                    If Trim(aDDRESS) <> "" Then
                        .Items.Add(Trim(aDDRESS))
                    End If
                    aDDRESS = ""
                    aDDRESS = IIf(MainForm.RSS.Item("PanNo") & "" = "", "", MainForm.RSS.Item("PanNo"))
                    If Trim(aDDRESS) <> "" Then
                        .Items.Add(Trim(aDDRESS))
                    End If
                    aDDRESS = ""
                    aDDRESS = IIf(MainForm.RSS.Item("TinNo") & "" = "", "", MainForm.RSS.Item("TinNo"))
                    If Trim(aDDRESS) <> "" Then
                        .Items.Add(Trim(aDDRESS))
                    End If
                    R = R + 1
                End While
                ' R counts matching customer rows. With none, focus stays on the combo so the user
                ' can pick again.
                If R = 0 Then
                    MsgBox("Financier Name Invalid") : Exit Sub
                End If
                DtpLoanStartDate.Focus()
            End With
        Else
            If e.KeyCode = Keys.F1 Then
                With CmbFinancier
                    .Items.Clear()
                    ' Lists only heads whose de flag is not Y, taking each name from the customer
                    ' table in the MAINDB database. Every entry is built as name, backtick, code,
                    ' the format the Enter branch parses.
                    MainForm.StrSql = New SqlCommand("select (select CusName from " & MAINDB & ".dbo.customer where cuscode =a.cuscode) CusName,CusCode from AcHeadMaster a where isnull(de,'')<>'Y' " & _
                                                 "Order By CusName", TranCon)
                    If MainForm.StrSql.Connection.State Then MainForm.StrSql.Connection.Close()
                    MainForm.StrSql.Connection.Open()
                    MainForm.StrSql.ExecuteNonQuery()
                    MainForm.RSS = MainForm.StrSql.ExecuteReader
                    R = 0
                    While MainForm.RSS.Read
                        .Items.Add(IIf(MainForm.RSS.Item("CusName") & "" = "", "", Trim(MainForm.RSS.Item("CusName") & "")) & "`" & IIf(MainForm.RSS.Item("CusCode") & "" = "", "", MainForm.RSS.Item("CusCode")))
                        R = R + 1
                    End While
                    ' The first entry is put into the text so that pressing Enter straight away
                    ' selects it.
                    If R > 0 Then
                        .Text = .Items.Item(0)
                        .Focus()
                    Else
                        MsgBox("Party Name Empty")
                    End If
                End With
            End If
        End If
    End Sub

    Private Sub CmbFinancier_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles CmbFinancier.KeyPress
        ' Uppercases every typed character, so names are entered in the same case as the listed
        ' ones.
        e.KeyChar = UCase(Chr(Asc(e.KeyChar)))
    End Sub

    Private Sub TxtFinAmount_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtFinAmount.Enter
        Call BackColorSk(sender, 1)
    End Sub

    Private Sub TxtFinAmount_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtFinAmount.KeyDown
        If e.KeyCode = Keys.Enter Then
            TxtDue.Focus()
        End If
    End Sub

    Private Sub TxtFinInterest_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtFinInterest.Enter
        Call BackColorSk(sender, 1)
    End Sub

    ''' <summary>
    ''' Enter moves through the loan fields in order: interest, amount, number of dues, due amount,
    ''' then TxtRegisterNo.
    ''' </summary>
    Private Sub TxtFinInterest_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtFinInterest.KeyDown
        If e.KeyCode = Keys.Enter Then
            TxtFinAmount.Focus()
        End If
    End Sub

    Private Sub TxtDue_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtDue.Enter
        Call BackColorSk(sender, 1)
    End Sub

    Private Sub TxtDue_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtDue.KeyDown
        If e.KeyCode = Keys.Enter Then
            ' A zero or blank due count skips both calculations, which avoids dividing by zero,
            ' but focus still moves on.
            If Val(TxtDue.Text) > 0 Then
                If Val(TxtFinInterest.Text) <> 0 Then
                    ' Simple interest over the term. For example, 120000 at 12 over 24 dues gives
                    ' 120000 × 0.12 / 12 × 24 = 28800, rounded to a whole number. With a zero
                    ' rate, whatever TxtIntAmt already holds is kept and used below.
                    TxtIntAmt.Text = Format(Val(Val(Val(TxtFinAmount.Text) * Val(Val(TxtFinInterest.Text) / 100)) / 12) * Val(TxtDue.Text), "0")

                End If
                ' Instalment is principal plus interest spread over the dues. Continuing the
                ' example, (120000 + 28800) / 24 = 6200.
                TxtDueAmount.Text = Format(Val(Val(TxtFinAmount.Text) + Val(TxtIntAmt.Text)) / Val(TxtDue.Text), "0")

            End If
            TxtDueAmount.Focus()
        End If
    End Sub

    Private Sub TxtDueAmount_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtDueAmount.Enter
      BackColorSk(sender, 1)
    End Sub

    Private Sub TxtDueAmount_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtDueAmount.KeyDown
        If e.KeyCode = Keys.Enter Then
            TxtRegisterNo.Focus()
        End If
    End Sub


    Private Sub CboPlace_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboPlace.Enter
        Call BackColorSk(sender, 1)
    End Sub

    Private Sub CboPlace_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CboPlace.KeyDown
        If e.KeyCode = Keys.Enter Then
            ' Enter adds the trimmed, uppercased text to LstAdd unless it is blank or matches an
            ' existing entry ignoring case, then clears the box for the next place.
            If Trim(CboPlace.Text) = "" Then Exit Sub
            With LstAdd
                Dim K As Integer
                For K = 0 To .Items.Count - 1
                    If UCase(Trim(.Items(K).Text)) = UCase(Trim(CboPlace.Text)) Then
                        MsgBox("Already Exist") : Exit Sub
                    End If
                Next K
                .Items.Add(UCase(Trim(CboPlace.Text)))
                CboPlace.Text = ""
            End With
        Else
            ' Escape ends place entry and moves to the password box.
            If e.KeyCode = Keys.Escape Then
                TxtUser_Pass.Text = ""
                TxtUser_Pass.Focus()
            Else
                If e.KeyCode = Keys.F1 Then
                    ' F1 replaces the choices with a fixed list of thirteen position names.
                    With CboPlace
                        .Items.Clear()
                        .Text = ""
                        .Items.Add("RIGHT FRONT")
                        .Items.Add("LEFT FRONT")
                        .Items.Add("RIGHT INNER FIRST AXLE")
                        .Items.Add("RIGHT OUTER FIRST AXLE")
                        .Items.Add("LEFT INNER FIRST AXLE")
                        .Items.Add("LEFT OUTER FIRST AXLE")
                        .Items.Add("RIGHT INNER SECOND AXLE")
                        .Items.Add("RIGHT OUTER SECOND AXLE")
                        .Items.Add("LEFT INNER SECOND AXLE")
                        .Items.Add("LEFT OUTER SECOND AXLE")
                        .Items.Add("RIGHT BACK")
                        .Items.Add("LEFT BACK")
                        .Items.Add("STEPNEY")
                    End With
                End If
            End If
        End If
    End Sub

    Private Sub CboActive_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboActive.Enter
        Call BackColorSk(sender, 1)
    End Sub

    Private Sub CboActive_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CboActive.KeyDown
        If e.KeyCode = Keys.Enter Then
            CboPlace.Focus()
            ' F4 opens the drop-down of the focused ComboBox, so the place list is shown on
            ' arrival.
            SendKeys.Send("{F4}")
        End If
    End Sub

    Private Sub TxtUser_Pass_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtUser_Pass.Enter
        Call BackColorSk(sender, 1)
    End Sub

    Private Sub TxtUser_Pass_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtUser_Pass.KeyDown
        Dim kp As String
        If e.KeyCode = Keys.Enter Then
            ' KeyDown does not suppress the typed characters, so on Enter the box is overwritten
            ' with the encoded string built in NB. NB is then reset so the next attempt starts
            ' empty.
            TxtUser_Pass.Text = NB
            Call ENT()
            NB = Nothing
        ElseIf e.KeyCode > 47 And e.KeyCode < 58 Then
            kp = e.KeyCode + 138 + 48
            NB = NB & Chr(kp)
        Else
            kp = e.KeyCode + 138
            NB = NB & Chr(kp)
        End If
    End Sub

    Private Sub ENT()
        ' VehUpStaff is reset first, so it stays 0 after a failed attempt.
        VehUpStaff = 0

        ' The encoded password is passed as a parameter, and only operators not marked retired (Y)
        ' and not set inactive (N) match.
        MainForm.StrSql = New SqlCommand("SELECT * FROM operator WHERE operpass=@operpass and isnull(retd,'')<>'Y' and isnull(active,'')<>'N' ", MainCon)
        MainForm.StrSql.Parameters.AddWithValue("@operpass", Trim(TxtUser_Pass.Text))
        If MainForm.StrSql.Connection.State Then MainForm.StrSql.Connection.Close()
        MainForm.StrSql.Connection.Open()
        MainForm.StrSql.ExecuteNonQuery()
        MainForm.RSS = MainForm.StrSql.ExecuteReader
        If MainForm.RSS.Read Then
            VehUpStaff = IIf(MainForm.RSS.Item("Oper_code") & "" = "", "", MainForm.RSS.Item("Oper_code"))

            LblSave.Enabled = True
            CmdSave.Enabled = True
            ' A match enables saving and immediately runs the save handler, so entering a valid
            ' password is what commits the record.
            CmdSave_Click(CmdSave, SKClick)
            Exit Sub
        End If
        MsgBox("Sorry Invalid Password/User ", MsgBoxStyle.Information + MsgBoxStyle.MsgBoxSetForeground, "LantaLor Message")
        TxtUser_Pass.Text = vbNullString
        TxtUser_Pass.Focus()
        ' Save stays disabled until a valid password is entered.
        LblSave.Enabled = False
        CmdSave.Enabled = False
    End Sub

    Private Sub LblAdd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles LblAdd.Click
        CmdAdd_Click(CmdAdd, e)
    End Sub
    ''' <summary>
    ''' Resets the entry fields. LstAdd gets back its single "Place Name" column because Clear also
    ''' drops columns, and each date picker is unchecked.
    ''' </summary>
    Private Sub cls()
        With LstAdd
            .Items.Clear()
            .Clear()
            .Columns.Add("Place Name", 550)
        End With
        TxtTotalFinance.Text = ""
        TxtRegisterNo.Text = ""
        TxtVehCode.Text = ""
        TxtVehicleNo.Text = ""
        TxtDue.Text = ""
        TxtDueAmount.Text = ""
        TxtFinAmount.Text = ""
        TxtFinInterest.Text = ""
        TxtInvoiceAmount.Text = ""
        TxtRatePerHrs.Text = ""
        TxtBillRatePerHrs.Text = ""
        TxtInvoiceNo.Text = ""
        TxtDepAmt.Text = ""
        TxtEngineNo.Text = ""
        TxtKeyNo.Text = ""
        TxtInsAmount.Text = ""
        TxtFirstDue.Text = ""
        TxtRoadTaxAmt.Text = ""
        TxtModel.Text = ""
        TxtChasisNo.Text = ""
        DtpInsDate.Checked = False
        DtpInsRemainder.Checked = False
        DtpPermitDate.Checked = False
        DtpPermitRemainder.Checked = False

        DtpAgreementDate.Checked = False

        DtpFCDate.Checked = False
        DtpFCRemainder.Checked = False

    End Sub
    ''' <summary>
    ''' EntMode 1 marks a new entry. The default picture file is loaded from SKCurDir before the
    ''' fields are cleared, and ChkOwn starts checked.
    ''' </summary>
    Private Sub CmdAdd_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmdAdd.Click
        EntMode = 1
        PhotoPicture.Load(IO.Path.Combine(SKCurDir, "lantalor.jpg"))
        cls()
        ChkOwn.Checked = True
        TxtVehicleNo.Focus()
    End Sub
    ''' <summary>
    ''' Clearing the form is the same as starting a new entry.
    ''' </summary>
    Private Sub LinkLblClear_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles LinkLblClear.Click
        CmdAdd_Click(CmdAdd, e)
    End Sub
End Class
