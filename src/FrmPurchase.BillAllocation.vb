' Handles spreading an amount across bill rows in the Msf grid, and entering debit and credit
' amounts, on the purchase form. Column 6 of Msf holds each row's allocated amount, which is
' capped by column 5. Key handlers fill or clear that column, and after each change calc1 and
' calc2 add it up again into RecTotal, TxtPieces and TxtOutStandingAmt. An Enter in the grid, or a
' keystroke in column 6, is accepted only when the project code after the backtick in cboProject
' equals the row's column 9 code; otherwise the Project table supplies a name for the mismatch
' message. SkCheck formats text boxes by pattern and reports the result through SkChk.
Imports ADODB
Imports System.Data.SqlClient
Imports System.Math
Imports System.Drawing.Printing
Partial Public Class FrmPurchase
    Inherits System.Windows.Forms.Form

    Private Sub CboBank_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboBank.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub Msf_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Msf.Click

    End Sub

    ''' <summary>
    ''' Totals are recomputed each time the current cell changes, so the text boxes follow values
    ''' typed into column 6.
    ''' </summary>
    Private Sub Msf_EnterCell(sender As Object, e As EventArgs) Handles Msf.EnterCell
        Dim y As c1.Win.c1flexgrid.C1FlexGrid
        y = Msf
        calc2()
    End Sub

    Private Sub Msf_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Msf.KeyDown
        Dim y As c1.Win.c1flexgrid.C1FlexGrid
        Dim R As Integer
        y = Msf

        If e.KeyCode = Keys.Enter Then
            Dim N As SqlClient.SqlDataReader
            ' The code is the text after the first backtick, so "Site`12" gives 12. A row whose
            ' column 9 holds a different project blocks the fill, and that project's name is read
            ' from Project for the message.
            If Val(Trim(Mid(cboProject.Text, InStr(Trim(cboProject.Text), "`") + 1))) <> Val(y.Item(y.Row, 9)) Then
                N = conset.SKDATA("Select * from Project where ProjectCode=" & Val(y.Item(y.Row, 9)), conset.MainCon)
                If N.Read Then
                    MsgBox("Project Name Mismatch " & Trim(Mid(cboProject.Text, 1, InStr(Trim(cboProject.Text), "`") - 1)) & " - " & Trim(N("ProjectName") & ""))
                Else
                    MsgBox("Project Name Mismatch")
                End If
                N.Close()
                Exit Sub
            End If
            ' Enter fills the row's allocation with its full column 5 amount, so 1250 becomes
            ' "1250.00".
            y.Item(y.Row, 6) = Format(Val(y.Item(y.Row, 5)), "0.00")
            calc1()
            calc2()
        ElseIf e.KeyCode = Keys.R Then
            e.Handled = True
            ' R clears every row's allocation, and e.Handled stops further handling of the key;
            ' KeyPress also swallows the R character.
            For R = 1 To y.Rows.Count - 1
                y.Item(R, 6) = ""
            Next
            calc1()
            calc2()
        ElseIf e.KeyCode = Keys.Escape Then
            calc1()
            calc2()
            TxtPieces.Focus()

        ElseIf e.KeyCode = Keys.Add Then

        ElseIf e.KeyCode = Keys.Multiply Then
            calc1()
            calc2()
            TxtPieces.Focus()

        ElseIf e.KeyCode = Keys.V OrElse e.KeyCode = Keys.P Then

        ElseIf e.KeyCode = Keys.F1 Then
            ' F1 spreads one typed amount over the rows from the top, and each row takes its full
            ' column 5 amount until the remainder fits.
            TxtPieces.Text = Val(InputBox("Enter Amount"))
            Dim Am As Double
            Dim CC As Integer
            Am = Val(TxtPieces.Text)
            If Val(Am) = 0 Then
                MsgBox("Invalid Amount")
                Exit Sub
            End If
            ' Every allocation is reset first, so rows below the last one filled end at zero.
            For CC = 1 To y.Rows.Count - 1
                y.Item(CC, 6) = 0
            Next
            For R = 1 To y.Rows.Count - 1
                ' For example, 1500 over rows of 1000 and 800 puts 1000.00 in the first row,
                ' leaving 500, then 500.00 in the second row, and stops. If the amount exceeds the
                ' sum of column 5, every row is filled fully and the excess is not placed
                ' anywhere.
                If Am <= Val(Val(y.Item(R, 5))) Then
                    y.Item(R, 6) = Format(Val(Am), "0.00")
                    calc1()
                    calc2()
                    TxtPieces.Focus()
                    Exit Sub
                Else
                    y.Item(R, 6) = Format(Val(Val(y.Item(R, 5))), "0.00")
                    Am = Am - Val(y.Item(R, 6))
                End If
            Next
            calc1()
            calc2()
        End If
        y = Nothing
    End Sub

    Private Sub Msf_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Msf.KeyPress
        Dim y As c1.Win.c1flexgrid.C1FlexGrid

        ' In column 1, a row whose columns 3 and 4 are blank lets the key through without checks.
        If Msf.Col = 1 And Trim(Msf.Item(Msf.Row, 3) & "") = "" And Trim(Msf.Item(Msf.Row, 4) & "") = "" Then
            Exit Sub
        End If
        ' Only column 6 accepts typing. Keys in other columns, and the R, r and * command keys,
        ' are swallowed so they do not land in a cell.
        If Msf.Col <> 6 Or e.KeyChar = "R" Or e.KeyChar = "r" Or e.KeyChar = "*" Then
            e.Handled = True
        ElseIf Msf.Col = 6 Then
            Dim N As SqlClient.SqlDataReader
            y = Msf
            ' Same project check as in KeyDown; on a mismatch the typed character is suppressed.
            If Val(Trim(Mid(cboProject.Text, InStr(Trim(cboProject.Text), "`") + 1))) <> Val(y.Item(y.Row, 9)) Then
                N = conset.SKDATA("Select * from Project where ProjectCode=" & Val(y.Item(y.Row, 9)), conset.MainCon)
                If N.Read Then
                    MsgBox("Project Name Mismatch " & Trim(Mid(cboProject.Text, 1, InStr(Trim(cboProject.Text), "`") - 1)) & " - " & Trim(N("ProjectName") & ""))
                    e.Handled = True
                Else
                    MsgBox("Project Name Mismatch")
                    e.Handled = True
                End If
                N.Close()
                Exit Sub
            End If
            y = Nothing
        End If
    End Sub
    ''' <summary>
    ''' Sums column 6 over rows 1 onward and writes the same total into both TxtPieces and
    ''' TxtOutStandingAmt; a blank cell counts as 0 through Val.
    ''' </summary>
    Private Sub calc2()
        Dim X As Integer
        TxtPieces.Text = 0
        TxtOutStandingAmt.Text = 0
        With Msf
            For X = 1 To .Rows.Count - 1
                TxtPieces.Text = Val(TxtPieces.Text) + Val(.Item(X, 6))
                TxtOutStandingAmt.Text = Val(TxtOutStandingAmt.Text) + Val(.Item(X, 6))
            Next
        End With
    End Sub
    ''' <summary>
    ''' Keeps RecTotal equal to the same column 6 sum that calc2 shows; the key handlers call both,
    ''' calc1 first.
    ''' </summary>
    Private Sub calc1()
        Dim X As Integer
        RecTotal = 0
        With Msf
            For X = 1 To .Rows.Count - 1
                RecTotal = RecTotal + Val(.Item(X, 6))
            Next
        End With
    End Sub
    ''' <summary>
    ''' Each Enter handler calls BackColorSk with 1, and the matching Leave handler calls it with 0.
    ''' </summary>
    Private Sub CboDrCr_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboDrCr.Enter
        BackColorSk(sender, 1)
    End Sub

    Private Sub CboDrCr_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboDrCr.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub TxtCredit_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtCredit.Enter
        BackColorSk(sender, 1)
    End Sub

    ''' <summary>
    ''' Enter or Tab accepts only a positive credit and formats it to two decimals. It then clears
    ''' the debit so only one side holds a value, focuses CboDrCr and sends F4 to open its list.
    ''' </summary>
    Private Sub TxtCredit_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtCredit.KeyDown
        If e.KeyCode = Keys.Enter Or e.KeyCode = Keys.Tab Then
            If Val(TxtCredit.Text) > 0 Then
                Call SkCheck(sender, 6)
                TxtDebit.Text = ""
                CboDrCr.Focus()
                SendKeys.Send("{F4}")
            Else
                MsgBox("INVALID AMOUNT")
            End If
        End If
    End Sub

    Private Sub TxtCredit_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtCredit.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub TxtDebit_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtDebit.Enter
        BackColorSk(sender, 1)
    End Sub

    ''' <summary>
    ''' Works like the credit handler, but a zero or blank debit keeps focus here.
    ''' </summary>
    Private Sub TxtDebit_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtDebit.KeyDown
        If e.KeyCode = Keys.Enter Or e.KeyCode = Keys.Tab Then
            If Val(TxtDebit.Text) > 0 Then
                Call SkCheck(sender, 6)
                If Val(TxtDebit.Text) <> 0 Then
                    TxtCredit.Text = ""
                End If
                CboDrCr.Focus()
                SendKeys.Send("{F4}")
            Else
                MsgBox("Please Fill Amount")
                TxtDebit.Focus()
            End If
        End If
    End Sub

    Private Sub TxtDebit_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtDebit.Leave
        BackColorSk(sender, 0)
    End Sub
    ''' <summary>
    ''' Formats a control's Text according to Pattern and sets SkChk True when the value is
    ''' accepted. Pattern 0 requires non-empty text and uppercases it. Patterns 1 and 2 format to
    ''' two or three decimals and ask before accepting zero. Patterns 3, 5, 6 and 7 format to 0, 1,
    ''' 2 or 3 decimals, and pattern 4 uppercases. A Pattern outside 0 to 7 leaves SkChk False. Str
    ''' is late-bound, so any object with a Text property can be passed.
    ''' </summary>
    Private Sub SkCheck(ByVal Str As Object, ByVal Pattern As Integer)
        SkChk = False
        If Pattern = 0 Then
            If Trim(Str.Text) = "" Then
                MsgBox("Don't Allow Empty")
            Else
                Str.text = UCase(Trim(Str.text))
                SkChk = True
            End If
        ElseIf Pattern = 1 Then
            If Val(Str.Text) = 0 Then
                Str.text = Format(Val(Str.text), "0.00")
                ' DefaultButton2 makes No the default, so pressing Enter at the prompt leaves
                ' SkChk False and refuses the zero, though the text stays "0.00".
                If MsgBox("                 Allow Zero", MsgBoxStyle.DefaultButton2 + MsgBoxStyle.YesNo, "LANTALOR Message") = vbYes Then
                    SkChk = True
                End If
            Else
                Str.text = Format(Val(Str.text), "0.00")
                SkChk = True
            End If
        ElseIf Pattern = 2 Then
            If Val(Str.Text) = 0 Then
                Str.text = Format(Val(Str.text), "0.000")
                If MsgBox("                 Allow Zero", MsgBoxStyle.DefaultButton2 + MsgBoxStyle.YesNo, "LANTALOR Message") = vbYes Then
                    SkChk = True
                End If
            Else
                Str.text = Format(Val(Str.text), "0.000")
                SkChk = True
            End If
        ElseIf Pattern = 3 Then
            Str.text = Format(Val(Str.text), "0")
            SkChk = True
        ElseIf Pattern = 4 Then
            Str.text = UCase(Trim(Str.text))
            SkChk = True
        ElseIf Pattern = 5 Then
            Str.text = Format(Val(Str.text), "0.0")
            SkChk = True
        ElseIf Pattern = 6 Then
            ' For example, "12.5" becomes "12.50"; pattern 6 never rejects a value, and even a
            ' blank becomes "0.00".
            Str.text = Format(Val(Str.text), "0.00")
            SkChk = True
        ElseIf Pattern = 7 Then
            Str.text = Format(Val(Str.text), "0.000")
            SkChk = True
        End If
    End Sub

End Class
