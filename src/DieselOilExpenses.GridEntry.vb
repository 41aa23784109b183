' Handles keyboard-driven entry of vehicle fuel and maintenance expenses on the DieselOilExpenses
' form. Combo texts take the form "name`code", and the numeric code after the backtick is read
' with Val wherever a key is needed. Enter-key handlers move focus through a fixed chain of
' fields. Enter handlers highlight the focused control with BackColorSk(sender, 1), and Leave
' handlers reset it with 0. Pressing Enter on the remarks box validates the form, appends one row
' to the Msf grid and calls Calc, then either keeps going for another entry or clears the fields
' and calls Save.
Imports System.Data.OleDb
Imports System.Data.SqlClient
Imports System.Math
Imports CrystalDecisions.Shared
Imports CrystalDecisions.CrystalReports.Engine
Imports System.Drawing.Printing
Imports System.DateTime
Partial Public Class DieselOilExpenses
    Inherits System.Windows.Forms.Form


    ''' <summary>
    ''' Shows the selected party's name and address in LstName. The code comes from the text after
    ''' the backtick: "RAMAN`42" gives InStr = 6, Mid from 7 = "42", Val = 42. Text with no backtick
    ''' yields Val of the whole name, usually 0, which exits before any query runs.
    ''' </summary>
    Private Sub CmbParty_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmbParty.SelectedIndexChanged
        Dim C As Double
        Dim Str As String = ""
        If Val(Microsoft.VisualBasic.Trim(Mid(CmbParty.Text, InStr(Trim(CmbParty.Text), "`") + 1))) = 0 Then Exit Sub
        PICTPATH = SKPARAMCONTROL("PICTUREPATH", "PARAMTEXT")
        C = 1
        MainForm.StrSql = New SqlClient.SqlCommand("select * from Customer where cuscode=" & Val(Microsoft.VisualBasic.Trim(Mid(CmbParty.Text, InStr(Trim(CmbParty.Text), "`") + 1))) & "", MainCon)
        ' A nonzero State means the shared connection is still open, so it is closed first;
        ' otherwise Open would throw.
        If MainForm.StrSql.Connection.State Then MainForm.StrSql.Connection.Close()
        MainForm.StrSql.Connection.Open()
        MainForm.StrSql.ExecuteNonQuery()
        ' The rows shown come from this reader. The query is numeric-only because the code is
        ' passed through Val before being concatenated.
        MainForm.RSS = MainForm.StrSql.ExecuteReader
        With LstName
            .Items.Clear()
            .Clear()
            R = 0
            ' The list is cleared at the start of every row, so if several customers share the
            ' code only the last one's details remain. The name becomes the single 500-pixel
            ' column header, and each non-blank field becomes one item.
            Do Until MainForm.RSS.Read() = False
                .Clear()
                .Columns.Add(IIf(MainForm.RSS("cusname") & "" = "", "", MainForm.RSS("cusname")), 500, HorizontalAlignment.Left)
                Str = ""
                Str = IIf(MainForm.RSS("sof") & "" = "", "", MainForm.RSS("sof"))
                If Trim(Str) <> "" Then .Items.Add(Trim(Str))
                Str = ""
                Str = IIf(MainForm.RSS("cof") & "" = "", "", MainForm.RSS("cof"))
                If Trim(Str) <> "" Then .Items.Add(Trim(Str))
                Str = ""
                Str = IIf(MainForm.RSS("doorno") & "" = "", "", MainForm.RSS("doorno"))
                If Trim(Str) <> "" Then .Items.Add(Trim(Str))
                Str = ""
                Str = IIf(MainForm.RSS("add1") & "" = "", "", MainForm.RSS("add1"))
                If Trim(Str) <> "" Then .Items.Add(Trim(Str))
                Str = ""
                Str = IIf(MainForm.RSS("add2") & "" = "", "", MainForm.RSS("add2"))
                If Trim(Str) <> "" Then .Items.Add(Trim(Str))
                Str = ""
                Str = IIf(MainForm.RSS("add3") & "" = "", "", MainForm.RSS("add3"))
                If Trim(Str) <> "" Then .Items.Add(Trim(Str))
                Str = ""
                Str = IIf(MainForm.RSS("area") & "" = "", "", MainForm.RSS("area"))
                If Trim(Str) <> "" Then .Items.Add(Trim(Str))
                Str = ""
                ' City and pincode share one line separated by three spaces. If both are blank,
                ' Trim reduces the line to "" and it is skipped.
                Str = IIf(MainForm.RSS("city") & "" = "", "", MainForm.RSS("city")) & "   " & IIf(MainForm.RSS("pincode") & "" = "", "", MainForm.RSS("pincode"))
                If Trim(Str) <> "" Then .Items.Add(Trim(Str))
                Str = ""
                Str = IIf(MainForm.RSS("phone") & "" = "", "", MainForm.RSS("phone"))
                If Trim(Str) <> "" Then .Items.Add(Trim(Str))
                Str = ""
                Str = IIf(MainForm.RSS("cell") & "" = "", "", MainForm.RSS("cell"))
                If Trim(Str) <> "" Then .Items.Add(Trim(Str))
                Str = ""
                Str = IIf(MainForm.RSS("PanNo") & "" = "", "", MainForm.RSS("PanNo"))
                If Trim(Str) <> "" Then .Items.Add(Trim(Str))
                Str = ""
                Str = IIf(MainForm.RSS("TinNo") & "" = "", "", MainForm.RSS("TinNo"))
                If Trim(Str) <> "" Then .Items.Add(Trim(Str))
                R = R + 1
            Loop
            ' R counts the rows read, so zero rows means the code matched no customer.
            If R = 0 Then MsgBox("Party Name Invalid")
        End With
    End Sub


    Private Sub CboColl_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboColl.Enter
        BackColorSk(sender, 1)
    End Sub

    Private Sub CboColl_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CboColl.KeyDown
        ' The focus chain runs CboColl → CmbParty1, CboBank → TxtChqNo → DtpChqdate → CboDriver,
        ' DtpNextDueDate → TxtKM → TxtLtr, and TxtNextDue → CboTank → TxtRemarks.
        If e.KeyCode = Keys.Enter Then CmbParty1.Focus()

    End Sub

    Private Sub TxtChqNo_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtChqNo.Enter
        BackColorSk(sender, 1)
    End Sub

    Private Sub TxtChqNo_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtChqNo.KeyDown
        If e.KeyCode = Keys.Enter Then DtpChqdate.Focus()
    End Sub

    Private Sub DtpChqdate_ImeModeChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles DtpChqdate.ImeModeChanged

    End Sub

    Private Sub DtpChqdate_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles DtpChqdate.KeyDown
        If e.KeyCode = Keys.Enter Then CboDriver.Focus()

    End Sub

    Private Sub CboBank_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboBank.Enter
        BackColorSk(sender, 1)
    End Sub
    Private Sub CboBank_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CboBank.KeyDown
        If e.KeyCode = Keys.Enter Then TxtChqNo.Focus()
    End Sub

    Private Sub TxtKM_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtKM.Enter
        BackColorSk(sender, 1)
    End Sub

    Private Sub TxtKM_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtKM.KeyDown
        If e.KeyCode = Keys.Enter Then
            ' A zero or non-numeric kilometre reading keeps focus here instead of moving on to
            ' litres.
            If Val(TxtKM.Text) = 0 Then MsgBox("Invalid Kilo Meter") : Exit Sub
            TxtLtr.Focus()
        End If

    End Sub

    Private Sub TxtRemarks_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtRemarks.Enter
        BackColorSk(sender, 1)
    End Sub

    ''' <summary>
    ''' Enter commits the current entry to the grid, F1 loads earlier remarks as suggestions, and
    ''' Escape saves without adding the entry. Validation stops at the first failure and, where
    ''' possible, returns focus to the offending field.
    ''' </summary>
    Private Sub TxtRemarks_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtRemarks.KeyDown
        If e.KeyCode = Keys.Enter Then
            If Val(TxtKM.Text) = 0 Then MsgBox("Invalid Kilo Meter") : TxtKM.Focus() : Exit Sub
            If Val(TxtAmount.Text) = 0 Then MsgBox("Invalid Amount") : Exit Sub
            If Val(Microsoft.VisualBasic.Trim(Mid(CboSubProduct.Text, InStr(Trim(CboSubProduct.Text), "`") + 1))) <= 0 Then MsgBox("Invalid Vehicle") : CboSubProduct.Focus() : Exit Sub
            If Val(Microsoft.VisualBasic.Trim(Mid(Trim(CmbParty.Text), InStr(Trim(CmbParty.Text), "`") + 1))) <= 0 Then MsgBox("Invalid Account") : CmbParty.Focus() : Exit Sub
            If Val(Microsoft.VisualBasic.Trim(Mid(CmbParty1.Text, InStr(Trim(CmbParty1.Text), "`") + 1))) <= 0 Then MsgBox("Invalid Account") : CmbParty1.Focus() : Exit Sub
            If Trim(CboDOP.Text) = "" Then MsgBox("Invalid DOP") : Exit Sub
            With Msf
                ' Row 0 is the header. Every existing row's vehicle code (column 2) must equal the
                ' selected vehicle, so one grid, and therefore one save, covers only one vehicle.
                For i As Integer = 1 To .Rows.Count - 1
                    If Val(Microsoft.VisualBasic.Trim(Mid(CboSubProduct.Text, InStr(Trim(CboSubProduct.Text), "`") + 1))) <> Val(.Item(i, 2) & "") Then
                        MsgBox("Vehicle Mismatch Kindly Ckeck Grid")
                        Exit Sub
                    End If
                Next
                ' The grid grows by one row, and column 0 holds that row's own index as a serial
                ' number.
                .Rows.Count = .Rows.Count + 1
                .Row = .Rows.Count - 1
                .Item(.Row, 0) = .Row
                ' The name part sits before the backtick. With no backtick, InStr - 1 = -1,
                ' Math.Max turns it into 0, and Mid(..., 1, 0) stores an empty name instead of
                ' failing.
                .Item(.Row, 1) = Microsoft.VisualBasic.Trim(Mid(CboSubProduct.Text, 1, Math.Max(InStr(Trim(CboSubProduct.Text), "`") - 1, 0)))
                .Item(.Row, 2) = Val(Microsoft.VisualBasic.Trim(Mid(CboSubProduct.Text, InStr(Trim(CboSubProduct.Text), "`") + 1)))
                .Item(.Row, 3) = Microsoft.VisualBasic.Trim(Mid(Trim(Me.CmbParty.Text), 1, Math.Max(InStr(Trim(Me.CmbParty.Text), "`") - 1, 0)))
                .Item(.Row, 4) = Val(Microsoft.VisualBasic.Trim(Mid(Trim(Me.CmbParty.Text), InStr(Trim(Me.CmbParty.Text), "`") + 1)))
                .Item(.Row, 5) = Trim(CboDOP.Text)
                .Item(.Row, 6) = Val(TxtRate.Text)
                .Item(.Row, 7) = Val(TxtLtr.Text)
                .Item(.Row, 8) = Val(TxtAmount.Text)
                ' Unlike the vehicle and party names, a sub-product text without a backtick is
                ' stored whole as the name.
                .Item(.Row, 9) = Microsoft.VisualBasic.Trim(If(InStr(Trim(CboSubProName.Text), "`") > 0, Mid(CboSubProName.Text, 1, InStr(Trim(CboSubProName.Text), "`") - 1), CboSubProName.Text))
                .Item(.Row, 10) = Trim(CboMaintain.Text)
                .Item(.Row, 11) = Trim(TxtSerialNo.Text)
                .Item(.Row, 12) = Val(TxtKM.Text)
                .Item(.Row, 13) = Val(TxtNextDue.Text)
                ' Only the exact text "FULL" marks a full tank as "Y"; anything else, including
                ' blank or different casing, stores "N".
                If CboTank.Text = "FULL" Then
                    .Item(.Row, 14) = "Y"
                Else
                    .Item(.Row, 14) = "N"
                End If
                .Item(.Row, 15) = Trim(TxtRemarks.Text)
                ' Dates are stored as text in dd/MMM/yyyy form, for example 05/Mar/2024.
                .Item(.Row, 16) = Format((DtpPrevious.Value), "dd/MMM/yyyy")
                .Item(.Row, 17) = MaintainCode
                .Item(.Row, 18) = UCase(Microsoft.VisualBasic.Trim(Label5.Text))
                ' The due date is stored only when Label5 reads DATE in any case. Otherwise column
                ' 19 holds the literal text "Null".
                If UCase(Microsoft.VisualBasic.Trim(Label5.Text)) = "DATE" Then
                    .Item(.Row, 19) = Format((DtpNextDueDate.Value), "dd/MMM/yyyy")
                Else
                    .Item(.Row, 19) = "Null"
                End If
                ' Column 20 holds the sub-product code after the backtick, which is 0 when there
                ' is none.
                .Item(.Row, 20) = Val(Microsoft.VisualBasic.Trim(Mid(CboSubProName.Text, InStr(Trim(CboSubProName.Text), "`") + 1)))
                ' Calc runs after the new row is in place so that totals include it.
                Calc()
            End With
            ' No is the default button, so pressing Enter again ends the batch and saves. Yes
            ' clears only the amount fields and remembers the kilometre reading in StrKM, so the
            ' next item for the same vehicle starts from the sub-product field.
            If MsgBox("Do You Want Another Entry", MsgBoxStyle.Question + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, "P.Raman") = vbYes Then
                StrKM = TxtKM.Text
                TxtAmount.Text = ""
                TxtRate.Text = ""
                TxtLtr.Text = ""
                CboSubProName.Focus()
            Else
                ' The kilometre reading, remarks, due details and serial number are cleared before
                ' Save, so the next batch starts empty.
                StrKM = ""
                TxtAmount.Text = ""
                TxtRemarks.Text = ""
                TxtRate.Text = ""
                TxtLtr.Text = ""
                Label5.Text = ""
                TxtNextDue.Text = ""
                TxtSerialNo.Text = ""
                Save()
            End If
        ElseIf e.KeyCode = Keys.F1 Then
            ' Suggestions are the distinct remarks from vehicle expense rows whose de flag is not
            ' "Y"; a null flag counts as not "Y".
            TxtRemarks = FillComboBoxNormal(TxtRemarks, "Select distinct Remarks from VehicleExpenses where isnull(de,'')<>'Y' order by Remarks", TranCon, "")
        ElseIf e.KeyCode = Keys.Escape Then
            ' Escape saves the rows already in the grid; the entry still in the input fields is
            ' not added.
            Save()
        End If

    End Sub

    Private Sub CboMaintain_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboMaintain.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub CboMaintain_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CboMaintain.SelectedIndexChanged

    End Sub

    Private Sub TxtKM_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtKM.Leave
        BackColorSk(sender, 0)

    End Sub

    Private Sub TxtKM_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtKM.TextChanged


    End Sub

    Private Sub DtpNextDueDate_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles DtpNextDueDate.KeyDown
        If e.KeyCode = Keys.Enter Then TxtKM.Focus()
    End Sub

    Private Sub DtpNextDueDate_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DtpNextDueDate.ValueChanged

    End Sub

    Private Sub TxtNextDue_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtNextDue.Enter
        BackColorSk(sender, 1)
    End Sub

    Private Sub TxtNextDue_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtNextDue.KeyDown
        If e.KeyCode = Keys.Enter Then CboTank.Focus()
    End Sub

    Private Sub CboTank_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboTank.Enter
        BackColorSk(sender, 1)
    End Sub

    Private Sub CboTank_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CboTank.KeyDown
        If e.KeyCode = Keys.Enter Then TxtRemarks.Focus()
    End Sub



End Class
