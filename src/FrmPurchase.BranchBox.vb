' Handles keyboard flow, field highlighting and validation for the purchase entry form, plus a
' timer check that ends the program when MainForm's from-date is later than its to-date. Enter in
' each field moves focus to the next one or calls the next field's KeyDown handler directly, so
' pressing Enter steps from branch to bank and from remarks to petty cash, and finally reaches
' chkSave. chkSave checks the material name and quantity before calling SAV. The Enter and Leave
' handlers call BackColorSk to highlight the active control and to write a hint to LblHelp.
Partial Public Class FrmPurchase
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Runs on each SkTimer tick. The timer is disabled before the message box so that further
    ''' ticks do not open more message boxes while it is showing. End then stops the whole
    ''' application.
    ''' </summary>
    Private Sub SkTimer_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SkTimer.Tick
        If MainForm.DtpFrDate.Value > MainForm.DtpToDate.Value Then
            SkTimer.Enabled = False
            MsgBox("License Expired")
            End
        End If
    End Sub


    Private Sub TxtRemarks_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtRemarks.Enter
        BackColorSk((sender), 1)
        LblHelp.Text = "ENTER THE REMARKS  [ENTER] SAVE"
    End Sub

    Private Sub TxtRemarks_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtRemarks.KeyDown
        If e.KeyCode = Keys.Enter Then
            ' For the GIRIS and YERCD company codes, Enter only moves to the petty cash checkbox,
            ' so the user needs a second Enter there to save. For every other code, Enter here
            ' saves at once.
            If UCase(Trim(compcode)) = "GIRIS" Or UCase(Trim(compcode)) = "YERCD" Then
                ChkPettyCash.Focus()
            Else
                ChkPettyCash_KeyDown(ChkPettyCash, e)
            End If
        End If
    End Sub

    Private Sub TxtRemarks_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtRemarks.Leave
        BackColorSk((sender), 0)
    End Sub

    Private Sub TxtRemarks_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtRemarks.TextChanged

    End Sub

    Private Sub ChkPettyCash_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles ChkPettyCash.KeyDown
        If e.KeyCode = Keys.Enter Then
            chkSave()
        End If
    End Sub
    ''' <summary>
    ''' Validates the entry and then calls SAV. CboSubProduct must name a SubProduct row that is not
    ''' marked inactive and has Sales set to Y. TxtPieces must also give a non-zero value:
    ''' Val("abc") and Val("") are both 0, so either is rejected.
    ''' </summary>
    Private Sub chkSave()
        MainForm.StrSql = New SqlClient.SqlCommand("select * from SubProduct where ISNULL(Active,'')<>'N' AND ISNULL(Sales,'')='Y' and SubProName=@SubProName", MainCon)
        MainForm.StrSql.Parameters.AddWithValue("@SubProName", Trim(CboSubProduct.Text))
        ' A non-zero State counts as True, so an already open connection is closed first and then
        ' reopened below.
        If MainForm.StrSql.Connection.State Then
            MainForm.StrSql.Connection.Close()
        End If
        MainForm.StrSql.Connection.Open()
        MainForm.StrSql.ExecuteNonQuery()
        MainForm.RSS = MainForm.StrSql.ExecuteReader
        If MainForm.RSS.Read = False Then
            MsgBox("Meterial Name Invalid", MsgBoxStyle.DefaultButton1)
            CboSubProduct.Focus()
            Exit Sub
        End If
        If Val(TxtPieces.Text) = 0 Then
            MsgBox("Invalid Qty", MsgBoxStyle.DefaultButton1)
            Exit Sub
        End If
        Call SAV()
    End Sub
    ''' <summary>
    ''' The parameter is an Object, so backcolor is resolved at run time through late binding. A
    ''' Pattern of 1 highlights the control in aqua, and any other value resets it to white.
    ''' </summary>
    Sub BackColorSk(ByVal Str As Object, ByVal Pattern As Integer)
        If Pattern = 1 Then
            Str.backcolor = Color.Aqua
        Else
            Str.backcolor = Color.White
        End If
    End Sub

    Private Sub CboBranch_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboBranch.Enter
        BackColorSk((sender), 1)
        LblHelp.Text = "SELECT THE BRANCH"
    End Sub


    Private Sub CboBranch_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CboBranch.KeyDown
        If e.KeyCode = Keys.Enter Then
            If EntMode = 1 Then
                Dim Rs As SqlClient.SqlDataReader
                ' Takes the branch code from the text after the backtick in the combo text. For
                ' example, "Main`12" gives InStr 5, so Mid starts at 6 and Val gives 12. Text
                ' without a backtick gives InStr 0, so the whole text is passed to Val.
                Rs = SKDATA("Select * from " & TRANDB & ".Dbo.BranchBControl where BranchCodes=" & Val(Trim(Mid(CboBranch.Text, InStr(Trim(CboBranch.Text), "`") + 1))), MainCon)
                If Rs.Read Then
                    If Not Rs.Item("SuperMarketPurNo") Is System.DBNull.Value Then
                        ' Proposes the next purchase number for the branch, so a stored value of
                        ' 41 shows 42. A NULL value leaves the box unchanged.
                        TxtRecIssNo.Text = Rs!SuperMarketPurNo + 1
                    End If
                End If
                If Not Rs.IsClosed Then Rs.Close()
                ' With exactly one bank, that bank is chosen and the Enter key is passed on to the
                ' bank handler. Otherwise the bank combo gets focus, and F4 opens its drop-down
                ' list.
                If CboBank.Items.Count = 1 Then
                    CboBank.Text = CboBank.Items.Item(0)
                    CboBank_KeyDown(CboBank, e)
                Else
                    CboBank.Focus()
                    SendKeys.Send("{F4}")
                End If
            Else
                CboBank.Focus()
            End If
        ElseIf e.KeyCode = Keys.F1 Then
            If UCase(Trim(compcode)) = "SRR09" Or UCase(Trim(compcode)) = "SRR15" Then
                CboBranch = FillComboBox1(CboBranch, "select Branch Name,BranchCode Code from Branch where isnull(Active,'')<>'N' ", MainCon, "", 1)
                CboBranch.Focus()
                SendKeys.Send("{F4}")
            Else
                ' When DEFAULTBRANCHCODE is 0, every active branch is listed by name. Otherwise
                ' the default branch gets Rno 0 and sorts ahead of the other branches, which get
                ' Rno 1. For example, a value of 3 puts branch 3 first.
                CboBranch = FillComboBox(CboBranch, IIf(Val(Trim(SKPARAMCONTROL("DEFAULTBRANCHCODE", "PARAMLONG"))) = 0, "select Branch Name,BranchCode Code,0 Rno from Branch where isnull(active,'')<>'N' order by Branch", "select Branch Name,BranchCode Code,0 Rno from Branch where isnull(active,'')<>'N' and branchcode in(" & Val(Trim(SKPARAMCONTROL("DEFAULTBRANCHCODE", "PARAMLONG"))) & ") union select Branch Name,BranchCode Code,1 Rno from Branch where isnull(active,'')<>'N' and branchcode not in(" & Val(Trim(SKPARAMCONTROL("DEFAULTBRANCHCODE", "PARAMLONG"))) & ") order by rno"), MainCon, "")
                ' With several branches the user picks one from the list. A single branch is
                ' filled in automatically, and an empty list shows a message.
                If CboBranch.Items.Count > 1 Then
                    Exit Sub
                ElseIf CboBranch.Items.Count = 1 Then
                    CboBranch.Text = CboBranch.Items.Item(0)
                Else
                    MsgBox("Please Create Branch")
                End If
            End If

        Else

        End If

    End Sub

    Private Sub CboBranch_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboBranch.Leave
        BackColorSk((sender), 0)
    End Sub
    Private Sub CboCashCounter_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboCashCounter.Leave
        BackColorSk((sender), 0)
    End Sub
    Private Sub CboNode_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboNode.Leave
        BackColorSk((sender), 0)
    End Sub
    Private Sub cboProject_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboProject.Leave
        BackColorSk((sender), 0)
    End Sub
    Private Sub CboTranType_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboTranType.Leave
        BackColorSk((sender), 0)
    End Sub

    Private Sub TxtTotal_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtTotal.Leave
        BackColorSk((sender), 0)
    End Sub

    Private Sub DtpToDate_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles DtpToDate.KeyDown
        If e.KeyCode = Keys.Enter Then
            ' Enter on the to-date runs the same code as clicking the View button, with SKClick
            ' passed as the event arguments.
            CmdView_Click(CmdView, SKClick)
            Exit Sub
        End If
    End Sub

    Private Sub DtpToDate_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub

    Private Sub DtpFrDate_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles DtpFrDate.KeyDown
        If e.KeyCode = Keys.Enter Then
            DtpToDate.Focus()
            Exit Sub
        End If
    End Sub

    Private Sub CmdAdd_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmdAdd.Enter
        LblHelp.Text = "[ENTER] NEW ENTRY [CLICK] NEW ENTRY"
    End Sub
    Private Sub CboReverse_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboReverse.Enter
        BackColorSk((sender), 1)
        LblHelp.Text = "[F1] REFRESH  [F4] SHRINK/EXPAND"
    End Sub

    Private Sub CboReverse_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CboReverse.KeyDown
        If e.KeyCode = Keys.Enter Then
            ChkPettyCash_KeyDown(ChkPettyCash, e)
        ElseIf e.KeyCode = Keys.F1 Then
            ' F1 fills the list with every active branch except the default one, and uses CompCode
            ' rather than BranchCode as the code column.
            CboReverse = FillComboBox(CboReverse, "select Branch Name,CompCode Code,1 Rno from Branch where isnull(active,'')<>'N' and branchcode not in(" & Val(Trim(SKPARAMCONTROL("DEFAULTBRANCHCODE", "PARAMLONG"))) & ") order by rno", MainCon, "")
        End If
    End Sub
    Private Sub CboReverse_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboReverse.Leave
        BackColorSk((sender), 0)
    End Sub

    Private Sub CboBank_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboBank.Enter
        BackColorSk((sender), 1)
    End Sub
End Class
