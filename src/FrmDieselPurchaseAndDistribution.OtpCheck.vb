Imports System.Data.SqlClient
Imports System.Security.Cryptography
Partial Public Class FrmDieselPurchaseAndDistribution
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Builds a string of Length decimal digits from cryptographic random bytes, drawing one byte
    ''' at a time until enough digits are kept; a Length of 0 or less returns an empty string.
    ''' </summary>
    Private Shared Function RandomDigits(ByVal Length As Integer) As String
        Dim Result As New System.Text.StringBuilder
        Dim Buffer(0) As Byte
        Using Rng As New RNGCryptoServiceProvider
            Do While Result.Length < Length
                Rng.GetBytes(Buffer)
                ' 250 is a multiple of 10, so bytes 0 to 249 give each digit from exactly 25
                ' values; for example 137 gives 7, while 252 is dropped and another byte is drawn.
                If Buffer(0) < 250 Then Result.Append((Buffer(0) Mod 10).ToString())
            Loop
        End Using
        Return Result.ToString()
    End Function

    ''' <summary>
    ''' Queues a one-time code for a phone by adding a row to SMSTable, then asks the user to type
    ''' it back, and returns True only when the answer matches a stored row marked sent. A failed
    ''' update or insert, or an empty answer, leaves through End_SMS_Slot with False. PortFlag plus
    ''' the current time to the second forms the PortNo key that ties the queued row to its lookups.
    ''' </summary>
    Private Function OTPGen(ByVal PortFlag As String) As Boolean
        Dim OTP As String
        OTPGen = False
        OTP = Nothing
        Dim rs As SqlDataReader
        Dim MobileNo As String
        Dim Msgess As String
        Dim ST As String
        Dim MsgBody As String
        Dim VG As C1.Win.C1FlexGrid.C1FlexGrid
        Dim k As Integer
        Dim SRR As Boolean 'variable for mobile no changes
        ' SRR picks which of the two fixed numbers receives the code.
        SRR = (UCase(Trim(compcode)) = "SRR80") Or (UCase(Trim(compcode)) = "SRR81") Or (UCase(Trim(compcode)) = "SRR82") Or (UCase(Trim(compcode)) = "SRRAP")
        If SRR Then
            MobileNo = "9000000011"
        Else
            MobileNo = "9000000022"
        End If
        If Trim(MobileNo) = "" Then
            MsgBox("Invalid Cell No")
            Exit Function
        End If
        ' The code is kept only here and inside the inserted Message text; the later check
        ' compares against the stored message, not this variable.
        OTP = RandomDigits(6)
        MsgBody = OTP
        If Trim(MsgBody) = "" Then
            MsgBox("Kindly ReTry.")
            Exit Function
        End If
        ST = PortFlag & Now.ToString("ddMMyyyyHH:mm:ss")
        ' The party name is the CmbParty text before the backtick; quantity, rate and amount go
        ' through Val, so a blank box shows 0.
        StrMessage = "Diesel Distribution " & Trim(Mid(CmbParty.Text, 1, InStr(CmbParty.Text, "`") - 1)) & Val(TxtQty.Text) & " Ltr @ " & Val(TxtRate.Text) & " = " & Val(TxtAmount.Text) & " " & Trim(TxtRemarks.Text) & " UpTime : " & Now.ToString("dd/MMM/yyyy hh:mm:tt")
        VG = MsfReport
        With VG
            ' Row 0 is the header; each distribution row adds its hidden short name from column 5
            ' and its litres from column 3.
            For k = 1 To .Rows.Count - 1
                StrMessage = StrMessage & " " & Trim(.Item(k, 5) & "") & " = " & Trim(.Item(k, 3) & "") & " Ltr"
            Next k
        End With
        VG = Nothing
        ' An unsent row with the same number, key, date and message prefix means a code is already
        ' queued, so no new one is made and the prompt opens directly.
        rs = SKDATA("Select * from SMSTable where Mobile='" & Trim(MobileNo) & "' and isnull(Send,'')<>'Y' and PortNo='" & Trim(ST) & "' and Message like '" & Replace(StrMessage, "'", "''") & "%' and insertDate='" & Format(DtpDate.Value, "dd/MMM/yyyy") & "'", MainCon)
        If rs.Read Then
            MsgBox("Wait Code Send to Mobile Shortly...")
            GoTo Enter_OTP_For_Paying_Rs
        End If
        ' If a matching row was already sent, the user may resend; answering No goes straight to
        ' the prompt and checks against the code already sent.
        rs = SKDATA("Select * from SMSTable where Mobile='" & Trim(MobileNo) & "' and isnull(Send,'')='Y' and PortNo='" & Trim(ST) & "'  and Message like '" & Replace(StrMessage, "'", "''") & "%' and insertDate='" & Format(DtpDate.Value, "dd/MMM/yyyy") & "'", MainCon)
        If rs.Read Then
            If MsgBox("Already Send OTP Are You ReSend OTP", vbCritical + vbYesNo, "R.Anand") = vbYes Then
            Else
                GoTo Enter_OTP_For_Paying_Rs
            End If
        End If
        ' Appending S to the PortNo of rows with this number and key takes them out of the lookups
        ' that follow, so only the new row can match.
        If SKCREATE("UpDate SMSTable Set PortNo='" & Trim(ST) & "S' where Mobile='" & Trim(MobileNo) & "' and PortNo='" & Trim(ST) & "' ", MainCon) = False Then
            MsgBox("Update Error Kindly ReTry")
            GoTo End_SMS_Slot
        End If
        StrColumn = "Message"
        ' The stored message is the summary, two spaces, "[OTP]" and the code; the check at the
        ' prompt rebuilds exactly this text. Quotes in the summary are doubled for the SQL
        ' literal.
        MsgBody = "'" & Replace(StrMessage, "'", "''") & "  [OTP] " & Trim(OTP) & "'"
        StrColumn = StrColumn & ",INSERTDATE"
        MsgBody = MsgBody & ",'" & Format(DtpDate.Value, "dd/MMM/yyyy") & "'"
        StrColumn = StrColumn & ",INSERTTIME"
        ' The time is built from unpadded parts, so 9:05:07 is written as 9:5:7.
        MsgBody = MsgBody & ",'" & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "'"
        StrColumn = StrColumn & ",SEND"
        MsgBody = MsgBody & ",'N'"
        StrColumn = StrColumn & ",PORTNO"
        MsgBody = MsgBody & ",'" & Trim(ST) & "'"
        StrColumn = StrColumn & ",Node_Id"
        MsgBody = MsgBody & ",'" & Trim(Node_Id) & "'"
        StrColumn = StrColumn & ",CUSCODE"
        StrColumn = StrColumn & ",Mobile"
        ' CUSCODE gets 0 and Mobile the number, in the order the two column names were added
        ' above.
        MsgBody = MsgBody & ",0"
        MsgBody = MsgBody & ",'" & Trim(MobileNo) & "'"
        If SKCREATE("insert into SMSTable(" & StrColumn & ") values (" & MsgBody & ")", MainCon) = False Then
            MsgBox("Create Error Kindly ReTry")
            GoTo End_SMS_Slot
        End If
Enter_OTP_For_Paying_Rs:
Enter_OTP_For_Paying_Rs1:
        ' The dialog reads MsgMessage, MsgTitle and MsgShow when it opens and leaves the answer in
        ' MsgReturn; input is masked only for this prompt and unmasked again afterwards.
        MsgMessage = "Enter OTP"
        MsgTitle = "R.Anand"
        FrmMsgBox.TxtInput.PasswordChar = "*"
        FrmMsgBox.TxtInput.Text = ""
        MsgShow = "3"
        FrmMsgBox.ShowDialog()
        FrmMsgBox.TxtInput.PasswordChar = Chr(0)
        If UCase(Trim(MsgReturn)) = "" Then
            MsgBox("Invalid OTP")
            GoTo End_SMS_Slot
        End If
        Msgess = Trim(MsgReturn)
        ' The match needs Send='Y' and the exact stored message, so a correct code is refused
        ' until its row has been marked sent. Quotes in the answer are doubled.
        rs = SKDATA("Select * from SMSTable where Mobile='" & Trim(MobileNo) & "' and insertDate='" & Format(DtpDate.Value, "dd/MMM/yyyy") & "' and isnull(Send,'')='Y' and PortNo='" & Trim(ST) & "' and Message='" & Replace(StrMessage, "'", "''") & "  [OTP] " & Replace(Trim(Msgess), "'", "''") & "'", MainCon)
        If rs.Read Then GoTo End_Enter_OTP_For_Paying_Rs
        MsgBox("Invalid Code")
        ' A wrong code reopens the prompt with no limit on attempts; only an empty answer leaves
        ' the loop.
        GoTo Enter_OTP_For_Paying_Rs1
End_Enter_OTP_For_Paying_Rs:
        OTPGen = True
End_SMS_Slot:
    End Function

    Private Sub TxtBillNo_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtBillNo.Enter
        BackColorSk(sender, 1)
    End Sub

    ''' <summary>
    ''' Enter moves on to the quantity box.
    ''' </summary>
    Private Sub TxtBillNo_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtBillNo.KeyDown
        If e.KeyCode = Keys.Return Then TxtQty.Focus()
    End Sub

    Private Sub TxtBillNo_Leave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtBillNo.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub TxtBillNo_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtBillNo.TextChanged

    End Sub

    ''' <summary>
    ''' Shows the view panel at a fixed size over the entry area; Button1 fills it and CmdExit hides
    ''' it again.
    ''' </summary>
    Private Sub CmdView_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdView.Click

        With FrameView
            .Visible = True
            .Height = 550
            .Width = 1242
            Button1.Width = 90
            CmdExit.Width = 90
        End With
    End Sub


    Private Sub CmdExit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdExit.Click
        FrameView.Visible = False
    End Sub

    ''' <summary>
    ''' Fills MsfView with the diesel receipts between the two view dates, followed by a total line.
    ''' </summary>
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        Dim Read_Cmd As String
        Dim ConView As SqlConnection
        Dim sdacus As SqlDataAdapter
        Dim dscus As DataSet
        With MsfView
            Read_Cmd = ""
            ' Selects the party-side rows (RecIss 'R', flag 'CR') that the save writes with
            ' EntryPoint DieselOilExpenses, leaving out deleted ones; party and staff names come
            ' from the MAINDB tables.
            Read_Cmd = "Select (select top 1 CusName from " & MAINDB & ".Dbo.Customer where CusCode=D.CusCode) PartyName,convert(varchar,RDate,103) Dates,InvoiceNo,Pieces Qty,Weight Rate,Amount,Remarks,BillNo,RefNo,RecIssNo,YearControl,Branch,CashCounterCode,Node_ID,RDate,(select top 1 OperName from " & MAINDB & ".Dbo.Operator where Oper_Code=D.UpStaff) StaffName,0 Sno from Collection D where isnull(de,'')<>'Y' and RDate between '" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' and RecIss='R' and EntryPoint='DieselOilExpenses' and flag='CR' "
            ' The union adds one TOTAL row summing Pieces and Amount over the same filter; its Sno
            ' of 1 sorts it after every detail row, which carry 0.
            Read_Cmd = Read_Cmd & " union all " & "Select 'TOTAL' PartyName,Null Dates,Null InvoiceNo,sum(Pieces) Qty,Null Rate,sum(Amount) Amount,Null Remarks,Null BillNo,Null RefNo,Null RecIssNo,Null YearControl,Null Branch,Null CashCounterCode,Null Node_ID,Null RDate,Null StaffName,1 Sno from Collection D where isnull(de,'')<>'Y' and RDate between '" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' and RecIss='R' and EntryPoint='DieselOilExpenses' and flag='CR' "
            Read_Cmd = Read_Cmd & " order by Sno,Rdate,RecIssNo "
            ConView = New SqlConnection
            ConView.ConnectionString = TranStr
            ' A separate connection from TranStr serves only this fill and is disposed before the
            ' grid is bound.
            ConView.Open()
            ' DataFind stays False while the grid is rebound and set up, and becomes True once the
            ' columns are arranged.
            DataFind = False
            sdacus = New SqlDataAdapter(Read_Cmd, ConView)
            dscus = New DataSet
            ' The table name carries Node_Id, and the grid binds to the table by that same name.
            sdacus.Fill(dscus, "SKSDieselView" & Node_Id & "")
            ConView.Dispose()
            .DataSource = Nothing
            .DataSource = dscus.Tables("SKSDieselView" & Node_Id & "")
            .Refresh()
            .Cols(0).Width = 250
            .Cols(1).Width = 90
            .Cols(2).Width = 100
            .Cols(3).Width = 75
            .Cols(4).Width = 75
            .Cols(5).Width = 125
            .Cols(6).Width = 200
            .Cols(7).Visible = False
            .Cols(8).Visible = False
            .Cols(9).Width = 75
            .Cols(10).Visible = False
            .Cols(11).Visible = False
            .Cols(12).Visible = False
            .Cols(13).Visible = False
            .Cols(14).Visible = False
            .Cols(16).Visible = False
            .Refresh()
            DataFind = True
            Dim Style5 As C1.Win.C1FlexGrid.CellStyle = Nothing
            Dim Style1 As C1.Win.C1FlexGrid.CellStyle = Nothing
            Dim Style0 As C1.Win.C1FlexGrid.CellStyle = Nothing
            Dim Style2 As C1.Win.C1FlexGrid.CellStyle = Nothing
            Dim Style3 As C1.Win.C1FlexGrid.CellStyle = Nothing
            Dim Style4 As C1.Win.C1FlexGrid.CellStyle = Nothing
            Dim Style6 As C1.Win.C1FlexGrid.CellStyle = Nothing

            Style5 = .Styles.Add("Yellow")
            Style5.BackColor = Color.Yellow
            Style1 = .Styles.Add("Cyan")
            Style1.BackColor = Color.Cyan
            Style0 = .Styles.Add("White")
            Style0.BackColor = Color.White
            Style2 = .Styles.Add("Blue")
            Style2.BackColor = Color.MediumPurple
            Style3 = .Styles.Add("Green")
            Style3.BackColor = Color.LightGreen
            Style4 = .Styles.Add("Rose")
            Style4.BackColor = Color.DeepPink
            Style6 = .Styles.Add("Gray")
            Style6.BackColor = Color.LightGray
            Style6 = .Styles.Add("Orange")
            Style6.BackColor = Color.Orange
            Dim Style7 As C1.Win.C1FlexGrid.CellStyle = Nothing
            Style7 = .Styles.Add("Red")
            Style7.BackColor = Color.LightPink

            Dim i As Integer
            Dim j As Integer
            ' Only the row whose Sno is 1, the TOTAL line, is painted cyan, across every column;
            ' Nothing as an Integer start is 0.
            For i = 1 To .Rows.Count - 1
                If Val(.Item(i, "Sno") & "") = 1 Then
                    For j = Nothing To .Cols.Count - 1
                        .SetCellStyle(i, j, Style1)
                    Next
                End If
            Next
        End With

    End Sub

End Class
