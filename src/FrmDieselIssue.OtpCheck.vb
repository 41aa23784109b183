' Adds a one-time-code check for a diesel issue, along with handlers for the bill-number box, the
' view panel and its grid. OTPGen builds a text from the party, quantity, rate, amount, remarks
' and grid rows, and stores it in SMSTable with a random six-digit code for a mobile number chosen
' by company code. It then asks for the code until one matches a row already marked as sent.
' Pressing Delete on the view grid soft-deletes the chosen record in VehicleExpenses and
' Collection and clears adjustments that point to it.
Imports ADODB
Imports System.Data.SqlClient
Partial Public Class FrmDieselIssue
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Returns True only after the typed code matches a stored message; PortFlag starts the PortNo
    ''' tag that links the queued row to this request.
    ''' </summary>
    Private Function OTPGen(ByVal PortFlag As String) As Boolean
        Dim OTP As String
        Dim rsData As SqlClient.SqlDataReader
        Dim PortNo As String
        Dim StrData As String
        Dim RNum As Integer
        Dim CellNo As String
        Dim Msg As String
        Dim SqlMessage As String
        Dim OtpBytes(3) As Byte
        ' The four listed company codes pick the first mobile number; every other code picks the
        ' second.
        Dim STF As Boolean = UCase(Trim(compcode)) = "SRR80" Or UCase(Trim(compcode)) = "SRR81" Or UCase(Trim(compcode)) = "SRR82" Or UCase(Trim(compcode)) = "SRRAP"
        OTPGen = False
        OTP = ""
        If STF Then
            CellNo = "9000000001"
        Else : CellNo = "9000000002"
        End If
        If Trim(CellNo) = "" Then
            MsgBox("Invalid Cell No") : Exit Function
        End If
        Using Rng As System.Security.Cryptography.RandomNumberGenerator = System.Security.Cryptography.RandomNumberGenerator.Create()
            Rng.GetBytes(OtpBytes)
        End Using
        ' Four random bytes read as an unsigned integer are reduced mod 1000000 and zero-padded to
        ' six digits, e.g. 1234567 gives "234567" and 42 gives "000042".
        OTP = (BitConverter.ToUInt32(OtpBytes, 0) Mod 1000000UI).ToString("000000")
        PortNo = ""
        If Trim(OTP) = "" Then
            MsgBox("Kindly ReTry.") : Exit Function
        End If
        PortNo = PortFlag
        ' PortNo ends in a timestamp to the second, so the lookups below match only rows tagged
        ' with the same flag in that same second.
        PortNo += Now.ToString("ddMMyyyyHH:mm:ss")
        ' Uses the party text up to its first backtick, then the amounts and remarks, then the
        ' upload time.
        StrMessage = "Diesel Distribution " & Trim(Mid(CmbParty.Text, 1, InStr(CmbParty.Text, "`") - 1)) & Val(TxtQty.Text) & " Ltr @ " & Val(TxtRate.Text) & " = " & Val(TxtAmount.Text) & " " & Trim(TxtRemarks.Text) & " UpTime : " & Now.ToString("dd/MMM/yyyy hh:mm:tt")
        With MsfReport
            For RNum = 1 To .Rows.Count - 1
                ' Starts at row 1, skipping row 0, and adds column 5 and column 3 of each row as
                ' "name = qty Ltr".
                StrMessage = StrMessage & " " & Trim(.Item(RNum, 5) & "") & " = " & Trim(.Item(RNum, 3) & "") & " Ltr"
            Next
        End With
        ' Doubles single quotes so the text can sit inside SQL literals; the LIKE checks and the
        ' final exact match both use this escaped form.
        SqlMessage = Replace(StrMessage, "'", "''")
        ' A matching row that is not yet sent means a code is already queued, so the user is told
        ' to wait and the result stays False.
        rsData = SKDATA("Select * from SMSTable where Mobile='" & Trim(CellNo) & "' and isnull(Send,'')<>'Y' and PortNo='" & Trim(PortNo) & "' and Message like '" & SqlMessage & "%' and insertDate='" & Format(DtpDate.Value, "dd/MMM/yyyy") & "'", MainCon)
        If rsData.Read Then
            MsgBox("Wait Code Send to Mobile Shortly...") : Exit Function
        End If
        ' A matching sent row asks whether to resend: Yes queues a new code, and No goes straight
        ' to the prompt and checks against the earlier row.
        rsData = SKDATA("Select * from SMSTable where Mobile='" & Trim(CellNo) & "' and isnull(Send,'')='Y' and PortNo='" & Trim(PortNo) & "'  and Message like '" & SqlMessage & "%' and insertDate='" & Format(DtpDate.Value, "dd/MMM/yyyy") & "'", MainCon)
        If rsData.Read Then
            If MsgBox("Already Send OTP Are You ReSend OTP", MsgBoxStyle.Critical + MsgBoxStyle.YesNo, "M.Rivers") = vbYes Then
                GoTo CreateOTP
            Else
                GoTo SkipCode
            End If
        End If
CreateOTP:

        ' Appending "S" to the PortNo of older rows for this mobile stops them matching the final
        ' check, so only the newly inserted code can be accepted.
        If Not SKCREATE("UpDate SMSTable Set PortNo='" & Trim(PortNo) & "S' where Mobile='" & Trim(CellNo) & "' and PortNo='" & Trim(PortNo) & "' ", MainCon) Then
            MsgBox("Update Error Kindly ReTry") : Exit Function
        End If
        StrColumn = "Message"
        ' The stored text is the message, two spaces, "[OTP]", a space and the code; the check
        ' query rebuilds exactly this string.
        StrData = "'" & SqlMessage & "  [OTP] " & Trim(OTP) & "'"
        StrColumn = StrColumn & ",INSERTDATE"
        StrData = StrData & ",'" & Format(DtpDate.Value, "dd/MMM/yyyy") & "'"
        StrColumn = StrColumn & ",INSERTTIME"
        StrData = StrData & ",'" & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "'"
        StrColumn = StrColumn & ",SEND"
        ' Rows start with SEND 'N'; the check needs 'Y', so a code is accepted only once its row
        ' is marked sent.
        StrData = StrData & ",'N'"
        StrColumn = StrColumn & ",PORTNO"
        StrData = StrData & ",'" & Trim(PortNo) & "'"
        StrColumn = StrColumn & ",Node_Id"
        StrData = StrData & ",'" & Trim(Node_Id) & "'"
        ' The CUSCODE and Mobile columns are listed together and their values, 0 and the cell
        ' number, are appended in the same order, so the two lists stay paired.
        StrColumn = StrColumn & ",CUSCODE"
        StrColumn = StrColumn & ",Mobile"
        StrData = StrData & ",0"
        StrData = StrData & ",'" & Trim(CellNo) & "'"
        If Not SKCREATE("insert into SMSTable(" & StrColumn & ") values (" & StrData & ")", MainCon) Then
            MsgBox("Create Error Kindly ReTry") : Exit Function
        End If
SkipCode:

VOTP:

        MsgMessage = "Enter OTP"
        MsgTitle = "M.Rivers"
        ' FrmMsgBox is driven through shared variables: MsgMessage, MsgTitle and MsgShow set it
        ' up, and the reply comes back in MsgReturn. The input is masked while the dialog is open
        ' and unmasked afterwards for later use.
        My.Forms.FrmMsgBox.TxtInput.PasswordChar = "*"
        My.Forms.FrmMsgBox.TxtInput.Text = ""
        MsgShow = "3"
        My.Forms.FrmMsgBox.ShowDialog()
        My.Forms.FrmMsgBox.TxtInput.PasswordChar = Chr(0)
        ' A blank reply ends the check with False.
        If UCase(Trim(MsgReturn)) = "" Then
            MsgBox("Invalid OTP") : Exit Function
        End If
        Msg = Trim(MsgReturn)
        rsData = SKDATA("Select * from SMSTable where Mobile='" & Trim(CellNo) & "' and insertDate='" & Format(DtpDate.Value, "dd/MMM/yyyy") & "' and isnull(Send,'')='Y' and PortNo='" & Trim(PortNo) & "' and Message='" & SqlMessage & "  [OTP] " & Replace(Trim(Msg), "'", "''") & "'", MainCon)
        If Not rsData.Read Then
            ' A wrong code brings the prompt back, so the loop ends only on a matching code or a
            ' blank reply.
            MsgBox("Invalid Code") : GoTo VOTP
        End If
        OTPGen = True
ExitLine:
    End Function
    Private Sub TxtBillNo_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtBillNo.Enter
        ' Together with the Leave handler, which passes 0, this marks the box while it has focus.
        Call BackColorSk(sender, 1)
    End Sub
    Private Sub TxtBillNo_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtBillNo.KeyDown
        ' Key code 13 is Enter, which moves the cursor to the quantity box.
        If e.KeyCode = 13 Then
            TxtQty.Focus()
        End If
    End Sub
    Private Sub TxtBillNo_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtBillNo.Leave
        Call BackColorSk(sender, 0)
    End Sub
    Private Sub TxtBillNo_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtBillNo.TextChanged

    End Sub
    Private Sub CmdView_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdView.Click
        ' Opens the view panel at a fixed size and resizes its two buttons.
        With FrameView
            .Visible = True
            .Height = 550
            .Width = 1242
            Button1.Height = 28
            CmdExit.Height = 28
            Button1.Refresh()
            CmdExit.Refresh()
        End With
    End Sub
    Private Sub CmdExit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdExit.Click
        FrameView.Visible = False
    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        Call FillDet()
    End Sub
    Private Sub MsfView_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MsfView.KeyDown
        Dim strData As String
        ' Key code 46 is Delete; a password prompt must be passed before anything is changed.
        If e.KeyCode = 46 Then
            If UCase(Trim(InputBox("Enter the Password"))) <> "XX" Then MsgBox("Invalid Password") : Exit Sub
            With MsfView
                ' A row without a positive RefNo is refused.
                If Val(.Item(.Row, "RefNo") & "") <= 0 Then
                    MsgBox("Invalid Selection")
                    Exit Sub
                End If
                ' Soft-deletes the record: De is set to 'Y' with the date, time and user code,
                ' matched on all key fields, and only while the record is not already deleted.
                strData = "Update VehicleExpenses Set De='Y',"
                strData = strData & "Transfered='',"
                strData = strData & "DeDated='" & Now.ToString("dd/MMM/yyyy") & "',"
                strData = strData & "DeTime='" & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "',"
                strData = strData & "Destaff='" & Val(My.Forms.MainForm.lblUserCode.Text) & "'"
                If Not SKCREATE(strData & " where RefNo=" & Val(.Item(.Row, "RefNo") & "") & " and RecIssNo=" & Val(.Item(.Row, "RecIssNo") & "") & " and Branch=" & Val(.Item(.Row, "Branch") & "") & " and YearControl='" & Replace(Trim(.Item(.Row, "YearControl") & ""), "'", "''") & "' and BillNo='" & Replace(Trim(.Item(.Row, "BillNo") & ""), "'", "''") & "' and RDate='" & Format(.Item(.Row, "RDate"), "dd/MMM/yyyy") & "' and isnull(de,'')<>'Y' ", TranCon) Then
                    MsgBox("Create Error Kindly ReTry") : Exit Sub
                End If
                ' Applies the same soft delete to Collection rows with the same key.
                strData = "Update Collection Set De='Y',"
                strData = strData & "Transfered='',"
                strData = strData & "DeDated='" & Now.ToString("dd/MMM/yyyy") & "',"
                strData = strData & "DeTime='" & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "',"
                strData = strData & "Destaff='" & Val(My.Forms.MainForm.lblUserCode.Text) & "'"
                If Not SKCREATE(strData & " where RefNo=" & Val(.Item(.Row, "RefNo") & "") & " and RecIssNo=" & Val(.Item(.Row, "RecIssNo") & "") & " and Branch=" & Val(.Item(.Row, "Branch") & "") & " and YearControl='" & Replace(Trim(.Item(.Row, "YearControl") & ""), "'", "''") & "' and BillNo='" & Replace(Trim(.Item(.Row, "BillNo") & ""), "'", "''") & "' and RDate='" & Format(.Item(.Row, "RDate"), "dd/MMM/yyyy") & "' and isnull(de,'')<>'Y' ", TranCon) Then
                    MsgBox("Create Error Kindly ReTry") : Exit Sub
                End If
                ' Clears the adjustment fields on VehicleExpenses rows whose AdjtRefNo and
                ' AdjtDate point at this record, and sets NextFixHrs to 0.
                strData = "Update VehicleExpenses Set Adjt=Null,"
                strData = strData & "Transfered='',"
                strData = strData & "AdjtDate=Null,"
                strData = strData & "Adjttime=Null,"
                strData = strData & "Adjtstaff=Null,NextFixHrs=0"
                If Not SKCREATE(strData & " where AdjtRefNo=" & Val(.Item(.Row, "RefNo") & "") & " and AdjtDate='" & Format(.Item(.Row, "RDate"), "dd/MMM/yyyy") & "' and isnull(de,'')<>'Y' and isnull(Adjt,'')='Y' ", TranCon) Then
                    MsgBox("Create Error Kindly ReTry") : Exit Sub
                End If
                ' The grid row is removed only after all three updates have succeeded.
                .Rows.Remove(.Row)
            End With
        End If
    End Sub

    Private Sub MsfView_RowColChange(ByVal sender As Object, ByVal e As System.EventArgs) Handles MsfView.RowColChange
        ' The DataFind flag decides whether moving around the grid reloads the details.
        If DataFind = False Then
            Exit Sub
        End If
        Call FillDet()
    End Sub

End Class
