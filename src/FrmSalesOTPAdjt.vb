Imports System.Data.SqlClient
''' <summary>
''' Lists SMS OTP adjustment entries from SMSTableChk in the MsfReport grid. It lets the user send
''' the row's stored code either to the customer's own mobile or to a fixed mobile number chosen by
''' company code. It then checks a code the user types against the messages recorded in SMSTable and
''' marks the entry as adjusted.
''' </summary>
Public Class FrmSalesOTPAdjt
    ''' <summary>
    ''' StrMessage, EntryDate and BillNo are filled from the selected grid row by cmdOTP_Click,
    ''' MadamOTP and cmdReSend_Click, and then used in every SMSTable query those methods build.
    ''' </summary>
    Dim StrMessage As String
    ''' <summary>
    ''' Only cmdOTP_Click writes this field; MadamOTP and cmdReSend_Click declare a local TxtCellNo
    ''' that hides it, so they leave this field unchanged.
    ''' </summary>
    Dim TxtCellNo As String
    Dim EntryDate As String
    Dim BillNo As String
    Private Sub FrmSalesOTPAdjt_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Activated
    End Sub

    ''' <summary>
    ''' Makes MainForm.Picture1 visible again, clears the VFrmSalesOTPAdjt flag and calls
    ''' MainForm.ViewSet, whichever way the form is closed.
    ''' </summary>
    Private Sub FrmSalesOTPAdjt_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        MainForm.Picture1.Visible = True
        VFrmSalesOTPAdjt = False
        MainForm.ViewSet()
    End Sub
    ''' <summary>
    ''' Loads every SMSTableChk entry whose Adjt and de are not 'Y', ordered by InsertTime. It is
    ''' also called after a successful adjustment, which drops the adjusted row from the list.
    ''' </summary>
    Public Sub CmdView_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdView.Click
        With MsfReport
            'START UP USER DEFINED SECTION
            'INITIALISING CELL STYLES FOR FLEXGRID
            Dim CellStyl1 As C1.Win.C1FlexGrid.CellStyle
            Dim CellStyl2 As C1.Win.C1FlexGrid.CellStyle
            Dim CellStyl3 As C1.Win.C1FlexGrid.CellStyle
            Dim CellStyl4 As C1.Win.C1FlexGrid.CellStyle
            Dim CellStyl5 As C1.Win.C1FlexGrid.CellStyle
            Dim CellStyl6 As C1.Win.C1FlexGrid.CellStyle
            Dim CellStyl7 As C1.Win.C1FlexGrid.CellStyle
            Dim CellStyl8 As C1.Win.C1FlexGrid.CellStyle
            Dim CellStyl9 As C1.Win.C1FlexGrid.CellStyle

            CellStyl8 = Nothing
            ' Named styles are added to the grid's style collection, but this method assigns none
            ' of them to cells. Some names do not match their colours: "Blue" is MediumPurple and
            ' "Red" is LightPink.
            CellStyl8 = .Styles.Add("Yellow")
            CellStyl8.BackColor = Color.Yellow

            CellStyl2 = Nothing
            CellStyl2 = .Styles.Add("Cyan")
            CellStyl2.BackColor = Color.Cyan

            CellStyl9 = Nothing
            CellStyl9 = .Styles.Add("White")
            CellStyl9.BackColor = Color.White

            CellStyl1 = Nothing
            CellStyl1 = .Styles.Add("Blue")
            CellStyl1.BackColor = Color.MediumPurple

            CellStyl4 = Nothing
            CellStyl4 = .Styles.Add("Green")
            CellStyl4.BackColor = Color.LightGreen

            CellStyl6 = Nothing
            CellStyl6 = .Styles.Add("Rose")
            CellStyl6.BackColor = Color.DeepPink

            CellStyl3 = Nothing
            CellStyl3 = .Styles.Add("Gray")
            CellStyl3.BackColor = Color.LightGray

            CellStyl5 = Nothing
            CellStyl5 = .Styles.Add("Orange")
            CellStyl5.BackColor = Color.Orange

            CellStyl7 = Nothing
            CellStyl7 = .Styles.Add("Red")
            CellStyl7.BackColor = Color.LightPink

            Dim connect As SqlConnection
            Dim connectStr As String
            Dim DA As SqlDataAdapter
            Dim DS As DataSet
            '  FINISHED STANDARD HEADER SECTION

            'START OF ADDED CODE SECTION
            connect = New SqlConnection()
            connectStr = ""
            ' Opens its own connection from BackStr rather than using MainCon or BackCon, and
            ' closes it once the adapter has filled the DataSet.
            connect.ConnectionString = BackStr
            connect.Open()
            .Visible = True

            ' Party is the first CusName found in the customer table of the MAINDB database.
            ' BillDate joins style 103 (dd/mm/yyyy) with the last seven characters of the style
            ' 100 time, so 10:05 in the morning appears as "10:05AM". The hidden columns after
            ' Details are read by name in the button handlers.
            connectStr = "select " & _
                         "(Select top 1 CusName From " & MAINDB & ".Dbo.Customer where CusCode=D.CusCode) Party," & _
                         "Mobile Cell,convert(varchar,InsertDate,103) + '  ' + " & _
                         "LTrim(Right(CONVERT(VARCHAR(20), InsertTime, 100),7)) BillDate," & _
                         "RecIssNo BillNos,Message Details,Rno,InsertDate,RefNo,YearControl,BillNo,ErrMsg,CusCode from SMSTableChk D where isnull(Adjt,'')<>'Y' and isnull(de,'')<>'Y' Order by InsertTime "
            DA = New SqlClient.SqlDataAdapter(connectStr, connect)
            DS = New DataSet
            ' The table name carries Node_Id, and the grid binds to that same name below, so the
            ' two names must stay equal.
            DA.Fill(DS, "SKSalOTP" & Node_Id)
            connect.Close()
            ' Clearing DataSource first makes the grid rebind completely when the view is
            ' refreshed.
            .DataSource = Nothing
            .DataSource = DS.Tables("SKSalOTP" & Node_Id)

            ' Widths and visibility are set by position, following the select list order. Adding
            ' or reordering select columns changes which columns are shown or hidden.
            .Cols(0).Width = 300
            .Cols(1).Width = 100
            .Cols(2).Width = 140
            .Cols(3).Width = 90
            .Cols(4).Width = 560

            .Cols(5).Visible = False
            .Cols(6).Visible = False
            .Cols(7).Visible = False
            .Cols(8).Visible = False
            .Cols(9).Visible = False
            .Cols(10).Visible = False
            .Cols(11).Visible = False

            .Refresh()

        End With
    End Sub

    ''' <summary>
    ''' FormClosed also calls MainForm.ViewSet, so ViewSet runs twice when this button is used.
    ''' </summary>
    Private Sub CmdExit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdExit.Click
        Me.Close()
        MainForm.ViewSet()
    End Sub

    Private Sub MsfReport_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MsfReport.KeyDown
    End Sub

    ''' <summary>
    ''' Asks for the code the user received and looks for the matching sent message. The code may
    ''' have gone to the customer's mobile or to the fixed number. If it is found, the selected
    ''' SMSTableChk entry is marked adjusted and the grid reloads. An unmatched code shows "Invalid
    ''' Code" and asks again.
    ''' </summary>
    Private Sub cmdOTP_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdOTP.Click
        Dim BlChk As Boolean
        Dim Rs As SqlDataReader
        Dim AdjtStr As String

        With MsfReport
            ' Appending "" turns a null cell into an empty string before Trim.
            StrMessage = Trim(.Item(.Row, "Details") & "")
            TxtCellNo = Trim(.Item(.Row, "Cell") & "")
            ' EntryDate is written as dd/MMM/yyyy and compared as text with insertDate in SMSTable
            ' and SMSTableCHK.
            EntryDate = Format(.Item(.Row, "InsertDate"), "dd/MMM/yyyy")
            BillNo = Trim(.Item(.Row, "BillNo") & "")
        End With

' Retry target: every "Invalid Code" path jumps back here to ask for the code again.
A:
        MsgMessage = "Enter OTP"
        MsgTitle = "J.Arunachalam"
        MsgReturn = ""
        ' FrmMsgBox masks the input only while it is shown; PasswordChar is reset afterwards. The
        ' entered text is read back from MsgReturn.
        FrmMsgBox.TxtInput.PasswordChar = "*"
        FrmMsgBox.TxtInput.Text = ""
        MsgShow = "3"
        FrmMsgBox.ShowDialog()
        FrmMsgBox.TxtInput.PasswordChar = ""

        BlChk = False
        ' An empty entry ends the handler without changing anything.
        If UCase(Trim(MsgReturn)) = "" Then
            MsgBox("Invalid OTP")
            Exit Sub
        End If
        ' Quotes are doubled once here, so the later queries use AdjtStr directly and do not pass
        ' it through SqlStr again.
        AdjtStr = Replace(Trim(MsgReturn), "'", "''")

        ' Looks for an unsent (Send not 'Y') customer message for this bill whose text starts with
        ' the row's Details.
        Rs = SKDATA("Select * from SMSTable where Mobile='" & SqlStr(Trim(TxtCellNo)) & "' " & _
                    " and Message like '" & SqlStr(StrMessage) & "%' and insertDate='" & SqlStr(Trim(EntryDate)) & "' and isnull(Send,'')<>'Y' and PortNo='" & SqlStr(Trim(BillNo)) & "' ", MainCon)

        If Rs.Read Then
            If UCase(Trim(compcode)) = "SRR80" Or _
                UCase(Trim(compcode)) = "SRR81" Or _
                UCase(Trim(compcode)) = "SRR82" Or _
                UCase(Trim(compcode)) = "SRRAP" Then
                ' The four listed company codes use the first fixed number; every other company
                ' uses the second. The same split repeats throughout this file.
                Rs = SKDATA("Select * from SMSTable where Mobile='" & "9000000001" & "' " & _
                                        " and Message like '" & SqlStr(StrMessage) & "%' and insertDate='" & SqlStr(Trim(EntryDate)) & "' and isnull(Send,'')<>'Y' and PortNo='" & SqlStr(Trim(BillNo)) & "' ", MainCon)
            Else
                Rs = SKDATA("Select * from SMSTable where Mobile='" & "9000000002" & "' " & _
                                               " and Message like '" & SqlStr(StrMessage) & "%' and insertDate='" & SqlStr(Trim(EntryDate)) & "' and isnull(Send,'')<>'Y' and PortNo='" & SqlStr(Trim(BillNo)) & "' ", MainCon)
            End If
            ' If the customer copy and the fixed-number copy are both still unsent, no code can
            ' have arrived yet, so the entry is refused.
            If Rs.Read Then
                MsgBox("Invalid Code")
                GoTo A
            End If
        End If

        ' The sent message must equal Details plus two spaces, "[OTP] " and the typed code. For
        ' example, Details "Bill 12 over" with code 4821 must match "Bill 12 over  [OTP] 4821"
        ' exactly.
        Rs = SKDATA("Select * from SMSTable where Mobile='" & SqlStr(Trim(TxtCellNo)) & "' " & _
                  "and insertDate='" & SqlStr(Trim(EntryDate)) & "' and isnull(Send,'')='Y' and PortNo='" & SqlStr(Trim(BillNo)) & "' and Message='" & SqlStr(StrMessage) & "  [OTP] " & Trim(AdjtStr) & "'", MainCon)

        ' A match on the customer's mobile leaves BlChk False, so the Edi fields are stamped
        ' below.
        If Rs.Read Then
        Else
            If UCase(Trim(compcode)) = "SRR80" Or _
                UCase(Trim(compcode)) = "SRR81" Or _
                UCase(Trim(compcode)) = "SRR82" Or _
                UCase(Trim(compcode)) = "SRRAP" Then
                Rs = SKDATA("Select * from SMSTable where Mobile='" & "9000000001" & "' " & _
                              "and insertDate='" & SqlStr(Trim(EntryDate)) & "' and isnull(Send,'')='Y' and PortNo='" & SqlStr(Trim(BillNo)) & "' and Message='" & SqlStr(StrMessage) & "  [OTP] " & Trim(AdjtStr) & "'", MainCon)

            Else
                Rs = SKDATA("Select * from SMSTable where Mobile='" & "9000000002" & "' " & _
                              "and insertDate='" & SqlStr(Trim(EntryDate)) & "' and isnull(Send,'')='Y' and PortNo='" & SqlStr(Trim(BillNo)) & "' and Message='" & SqlStr(StrMessage) & "  [OTP] " & Trim(AdjtStr) & "'", MainCon)

            End If

            ' A match on the fixed number sets BlChk True, so the De fields are stamped instead. A
            ' match on neither number loops back to the prompt.
            If Rs.Read Then
                BlChk = True
            Else
                MsgBox("Invalid Code")
                GoTo A
            End If
        End If

        If BlChk = True Then
            ' Setting Adjt='Y' removes the entry from the CmdView list. The where clause also
            ' requires ErrMsg to equal the typed code. The time is built without zero padding, so
            ' 9:05:07 is stored as "9:5:7".
            If SKCREATE("Update SMSTableCHK set Transfered='',Adjt='Y',DeSTAFF=" & Val(UserCode) & ",Dedated='" & Now.ToString("dd/MMM/yyyy") & "',Detime='" & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "' " & _
                        "where BillNo='" & SqlStr(Trim(BillNo)) & "' and RefNo=" & Val(MsfReport.Item(MsfReport.Row, "RefNo") & "") & _
                        " and YearControl ='" & SqlStr(Trim(MsfReport.Item(MsfReport.Row, "YearControl") & "")) & "' " & _
                        "and Insertdate='" & SqlStr(Trim(EntryDate)) & "' and Mobile='" & SqlStr(Trim(TxtCellNo)) & "' and ErrMsg='" & Trim(AdjtStr) & "' ", BackCon) = False Then
                MsgBox("Error Kindly ReTry")
                Exit Sub
            End If
            ' SKClick is passed as the event argument so CmdView_Click runs as a normal refresh.
            CmdView_Click(CmdView, SKClick)
        Else
            ' Same update as above, but it records the user and time in EdiSTAFF, Edidated and
            ' Editime for a code confirmed on the customer's mobile.
            If SKCREATE("Update SMSTableCHK set Transfered='',Adjt='Y',EdiSTAFF=" & Val(UserCode) & ",Edidated='" & Now.ToString("dd/MMM/yyyy") & "',Editime='" & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "' " & _
                        "where BillNo='" & SqlStr(Trim(BillNo)) & "' and RefNo=" & Val(MsfReport.Item(MsfReport.Row, "RefNo") & "") & _
                        " and YearControl ='" & SqlStr(Trim(MsfReport.Item(MsfReport.Row, "YearControl") & "")) & "' " & _
                        "and Insertdate='" & SqlStr(Trim(EntryDate)) & "' and Mobile='" & SqlStr(Trim(TxtCellNo)) & "' and ErrMsg='" & Trim(AdjtStr) & "' ", BackCon) = False Then
                MsgBox("Error Kindly ReTry")
                Exit Sub
            End If
            CmdView_Click(CmdView, SKClick)
        End If

    End Sub

    ''' <summary>
    ''' Doubles single quotes so a value can be placed inside a quoted SQL literal; for example,
    ''' O'Neil becomes O''Neil. Appending "" turns Nothing into an empty string.
    ''' </summary>
    Private Function SqlStr(ByVal Value As String) As String
        Return Replace(Value & "", "'", "''")
    End Function

    ''' <summary>
    ''' Queues the row's stored ErrMsg code as a new unsent SMSTable message to the fixed number for
    ''' this company group. It refuses to do so while an earlier copy is still pending, and asks for
    ''' confirmation if a copy was already sent.
    ''' </summary>
    Private Sub MadamOTP()
        Dim Rs As SqlDataReader
        Dim StrErrorMsg As String
        Dim TxtCellNo As String
        Dim FIELD As String
        Dim values As String

        Dim ExitErr As String
        With MsfReport
            ExitErr = Nothing

            StrMessage = Trim(.Item(.Row, "Details") & "")
            TxtCellNo = Trim(.Item(.Row, "Cell") & "")
            EntryDate = Format(.Item(.Row, "InsertDate"), "dd/MMM/yyyy")
            BillNo = Trim(.Item(.Row, "BillNo") & "")

            If Trim(TxtCellNo) = "" Then
                MsgBox("Invalid Cell No")
                Exit Sub
            End If

            ' ErrMsg holds the code that gets sent. cmdOTP_Click later requires the typed code to
            ' equal it, so an empty value stops here.
            StrErrorMsg = Trim(.Item(.Row, "ErrMsg") & "")

            If Trim(StrErrorMsg) = "" Then
                MsgBox("Kindly ReTry.")
                Exit Sub
            End If

            If UCase(Trim(compcode)) = "SRR80" Or _
                UCase(Trim(compcode)) = "SRR81" Or _
                UCase(Trim(compcode)) = "SRR82" Or _
                UCase(Trim(compcode)) = "SRRAP" Then
                ' An unsent message for this bill already waiting for the fixed number stops the
                ' method, so a second copy is not queued.
                Rs = SKDATA("Select * from SMSTable where Mobile='" & "9000000001" & "' and isnull(Send,'')<>'Y' and PortNo='" & SqlStr(Trim(BillNo)) & "'" & _
                                      " and Message like '" & SqlStr(StrMessage) & "%' and insertDate='" & SqlStr(Trim(EntryDate)) & "'", MainCon)
            Else
                Rs = SKDATA("Select * from SMSTable where Mobile='" & "9000000002" & "' and isnull(Send,'')<>'Y' and PortNo='" & SqlStr(Trim(BillNo)) & "'" & _
                                       " and Message like '" & SqlStr(StrMessage) & "%' and insertDate='" & SqlStr(Trim(EntryDate)) & "'", MainCon)
            End If
            If Rs.Read Then
                MsgBox("Wait Code Send to MD Mobile Shortly...")
                Exit Sub
            End If

            If UCase(Trim(compcode)) = "SRR80" Or _
                UCase(Trim(compcode)) = "SRR81" Or _
                UCase(Trim(compcode)) = "SRR82" Or _
                UCase(Trim(compcode)) = "SRRAP" Then
                ' If a copy was already sent, the user must confirm the resend. DefaultButton2
                ' makes No the default answer.
                Rs = SKDATA("Select * from SMSTable where Mobile='" & "9000000001" & "' and isnull(Send,'')='Y' and PortNo='" & SqlStr(Trim(BillNo)) & "' " & _
                                      " and Message like '" & SqlStr(StrMessage) & "%' and insertDate='" & SqlStr(Trim(EntryDate)) & "'", MainCon)
            Else
                Rs = SKDATA("Select * from SMSTable where Mobile='" & "9000000002" & "' and isnull(Send,'')='Y' and PortNo='" & SqlStr(Trim(BillNo)) & "' " & _
                                       " and Message like '" & SqlStr(StrMessage) & "%' and insertDate='" & SqlStr(Trim(EntryDate)) & "'", MainCon)
            End If
            If Rs.Read Then
                If MsgBox("OTP Already Send to MD, Are You ReSend to MD", MsgBoxStyle.Question + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, "J.Arunachalam") = MsgBoxResult.Yes Then
                Else
                    Exit Sub
                End If
            End If

            If UCase(Trim(compcode)) = "SRR80" Or _
                UCase(Trim(compcode)) = "SRR81" Or _
                UCase(Trim(compcode)) = "SRR82" Or _
                UCase(Trim(compcode)) = "SRRAP" Then
                ' Appends "S" to the PortNo of every earlier message for this number and bill;
                ' bill 1234 becomes "1234S". Those rows then no longer match the PortNo=BillNo
                ' checks here or in cmdOTP_Click, so only the new message counts.
                If SKCREATE("UpDate SMSTable Set PortNo='" & SqlStr(Trim(BillNo)) & "S' where Mobile='" & "9000000001" & "' and PortNo='" & SqlStr(Trim(BillNo)) & "'", MainCon) = False Then
                    MsgBox("Update Error Kindly ReTry")
                    Exit Sub
                End If
            Else
                If SKCREATE("UpDate SMSTable Set PortNo='" & SqlStr(Trim(BillNo)) & "S' where Mobile='" & "9000000002" & "' and PortNo='" & SqlStr(Trim(BillNo)) & "'", MainCon) = False Then
                    MsgBox("Update Error Kindly ReTry")
                    Exit Sub
                End If
            End If

            ' FIELD and values are built in parallel, so each column name must be followed by its
            ' value in the same order.
            FIELD = "Message"
            values = "'" & SqlStr(StrMessage) & "  [OTP] " & SqlStr(Trim(StrErrorMsg)) & "'"

            'SAVE ADDITIONAL FIELDS VALUES
            'UPDATING INSERTDATE

            FIELD = FIELD & ",INSERTDATE"
            values = values & ",'" & SqlStr(Trim(EntryDate)) & "'"
            FIELD = FIELD & ",INSERTTIME"
            values = values & ",'" & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "'"
            FIELD = FIELD & ",SEND"
            ' Send 'N' marks the message as queued. The pending checks treat any Send other than
            ' 'Y' as not yet sent.
            values = values & ",'N'"

            FIELD = FIELD & ",PORTNO"
            values = values & ",'" & SqlStr(Trim(BillNo)) & "'"
            FIELD = FIELD & ",Node_Id"
            values = values & ",'" & SqlStr(Trim(Node_Id)) & "'"
            ' Two column names are added here, but only the CusCode value follows. The Mobile
            ' value is appended after the company-code branch. Val gives 0 for an empty or
            ' non-numeric CusCode.
            FIELD = FIELD & ",CUSCODE"
            FIELD = FIELD & ",Mobile"
            values = values & "," & Val(.Item(.Row, "CusCode") & "")

            If UCase(Trim(compcode)) = "SRR80" Or _
                UCase(Trim(compcode)) = "SRR81" Or _
                UCase(Trim(compcode)) = "SRR82" Or _
                UCase(Trim(compcode)) = "SRRAP" Then
                values = values & ",'" & "9000000001" & "'"
            Else
                values = values & ",'" & "9000000002" & "'"
            End If

            ' Success is shown only when SKCREATE does not return False.
            If SKCREATE("insert into SMSTable(" & FIELD & ") values (" & values & ")", MainCon) = False Then
                MsgBox("Create Error Kindly ReTry")
                Exit Sub
            Else
                MsgBox("OTP Successfully Send to MD")
            End If

        End With
    End Sub

    ''' <summary>
    ''' Same flow as MadamOTP, but the code goes to the row's own cell number. There is no
    ''' already-sent confirmation step, so each click queues a new message unless one is still
    ''' pending.
    ''' </summary>
    Private Sub cmdReSend_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdReSend.Click
        Dim Rs As SqlDataReader
        Dim StrErrorMsg As String
        Dim TxtCellNo As String
        Dim FIELD As String
        Dim values As String

        Dim ExitErr As String
        With MsfReport
            ExitErr = Nothing

            StrMessage = Trim(.Item(.Row, "Details") & "")
            TxtCellNo = Trim(.Item(.Row, "Cell") & "")
            EntryDate = Format(.Item(.Row, "InsertDate"), "dd/MMM/yyyy")
            BillNo = Trim(.Item(.Row, "BillNo") & "")

            If Trim(TxtCellNo) = "" Then
                MsgBox("Invalid Cell No")
                Exit Sub
            End If

            StrErrorMsg = Trim(.Item(.Row, "ErrMsg") & "")

            If Trim(StrErrorMsg) = "" Then
                MsgBox("Kindly ReTry.")
                Exit Sub
            End If

            ' A pending unsent message for this cell, bill and date stops the resend.
            Rs = SKDATA("Select * from SMSTable where Mobile='" & SqlStr(TxtCellNo) & "' and isnull(Send,'')<>'Y' and PortNo='" & SqlStr(Trim(BillNo)) & "'" & _
                              " and Message like '" & SqlStr(StrMessage) & "%' and insertDate='" & SqlStr(Trim(EntryDate)) & "'", MainCon)
            If Rs.Read Then
                MsgBox("Wait Code Send to Mobile Shortly...")
                Exit Sub
            End If


            ' Retires earlier messages for this cell and bill by suffixing PortNo with "S", so
            ' cmdOTP_Click matches only the new one.
            If SKCREATE("UpDate SMSTable Set PortNo='" & SqlStr(Trim(BillNo)) & "S' where Mobile='" & SqlStr(TxtCellNo) & "' and PortNo='" & SqlStr(Trim(BillNo)) & "'", MainCon) = False Then
                MsgBox("Update Error Kindly ReTry")
                Exit Sub
            End If

            FIELD = "Message"
            values = "'" & SqlStr(StrMessage) & "  [OTP] " & SqlStr(Trim(StrErrorMsg)) & "'"

            'SAVE ADDITIONAL FIELDS VALUES
            'UPDATING INSERTDATE

            FIELD = FIELD & ",INSERTDATE"
            values = values & ",'" & SqlStr(Trim(EntryDate)) & "'"
            FIELD = FIELD & ",INSERTTIME"
            values = values & ",'" & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "'"
            FIELD = FIELD & ",SEND"
            values = values & ",'N'"

            FIELD = FIELD & ",PORTNO"
            values = values & ",'" & SqlStr(Trim(BillNo)) & "'"
            FIELD = FIELD & ",Node_Id"
            values = values & ",'" & SqlStr(Trim(Node_Id)) & "'"
            FIELD = FIELD & ",CUSCODE"
            FIELD = FIELD & ",Mobile"
            values = values & "," & Val(.Item(.Row, "CusCode") & "")

            ' The Mobile value is the customer's cell number from the grid row, not a fixed
            ' number.
            values = values & ",'" & SqlStr(TxtCellNo) & "'"

            If SKCREATE("insert into SMSTable(" & FIELD & ") values (" & values & ")", MainCon) = False Then
                MsgBox("Create Error Kindly ReTry")
                Exit Sub
            Else
                MsgBox("ReSend Success")
            End If

        End With
    End Sub

    ''' <summary>
    ''' Delegates to MadamOTP, which sends to the fixed number instead of the customer's mobile.
    ''' </summary>
    Private Sub cmdMD_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdMD.Click
        MadamOTP()
    End Sub
End Class
