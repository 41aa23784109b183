Imports System.Data.SqlClient
Partial Public Class frmSKSUNMAIN
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Every Enter in txtpassword sets this to 0. Only the F3 path for one company code sets it to
    ''' 1, for the length of its ENT call, and then resets it to 0.
    ''' </summary>
    Dim OP As Integer
    ''' <summary>
    ''' Holds the password as typed so far, one transformed character per key (see
    ''' txtpassword_KeyDown). It is copied to txtpasswordset before ENT and cleared after.
    ''' </summary>
    Dim b As String
    Dim n As Integer

    ''' <summary>
    ''' Runs when the form loads. It trims MainForm's menu, brands the form by company code, loads
    ''' settings and connections, checks the licence, and then fills cbouser with the operators who
    ''' may log in.
    ''' </summary>
    Private Sub frmSKSUNMAIN_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Until a login, only the file, exit, home and navigation items stay visible; masters,
        ' transactions, reports, setup and utilities are hidden.
        MainForm.MnuFile.Visible = True
        MainForm.MnuClear.Visible = False
        MainForm.m1.Visible = False
        MainForm.MnuLogin.Visible = False
        MainForm.m2.Visible = False
        MainForm.MnuYearSelect.Visible = False
        MainForm.m3.Visible = False
        MainForm.MnuDataBaseUtility.Visible = False
        MainForm.m4.Visible = False
        MainForm.MnuOperatorLogRelease.Visible = False
        MainForm.MenuItem113.Visible = False
        MainForm.MnuSetup.Visible = False
        MainForm.MenuItem16.Visible = False
        MainForm.MnuExit.Visible = True
        MainForm.MnuhomePage.Visible = True
        MainForm.MnuExits.Visible = True
        MainForm.MnuPrevious.Visible = True
        MainForm.MnuNext.Visible = True
        MainForm.MnuGeneralMaster.Visible = False
        MainForm.MnuSuperInventoryMaster.Visible = False
        MainForm.MnuTransaction.Visible = False
        MainForm.MnuReport.Visible = False
        MainForm.MnuAddress.Visible = False
        ' Logo.jpg must exist in SKCurDir; PictureBox.Load throws if it is missing, and nothing in
        ' this handler catches the error.
        PictureBox4.Load(IO.Path.Combine(SKCurDir, "Logo.jpg"))
        PictureBox4.Refresh()
        ' Four company codes get one set of name, tagline and address lines; every other code gets
        ' the second set.
        If UCase(Trim(compcode)) = "LANVALIO80" Or UCase(Trim(compcode)) = "LANVALIO81" Or UCase(Trim(compcode)) = "LANVALIO82" Or UCase(Trim(compcode)) = "SRRAP" Then
            Label10.Text = "GALNOVEL  BLUE METALS"
            Label10.Refresh()
            Label9.Text = "Building and Infrastructure Aggregates"
            Label9.Refresh()
            Label11.Text = "Regd.Off : 12, Main Street, Market Road, Springfield-600 001. TN" & vbNewLine & "Quarry : North Hill Village, Eastpatty (Po)," & vbNewLine & "Westpatti, Southpatti Tk, Springfield - 600 002."
            Label11.Refresh()
        Else
            Label10.Text = "CALRANOR BLUE METALS"
            Label10.Refresh()
            Label9.Text = "The Perfect Aggregate for Construction"
            Label9.Refresh()
            Label11.Text = vbNewLine & "No.10/1&2, Greenfield Village, Southpatti TK, Springfield-600 003."
            Label11.Refresh()
        End If

        ' Moving the labels onto PictureBox1 lets Color.Transparent show the picture behind them
        ' instead of the form's background.
        LBLUSERNAME.Parent = PictureBox1
        LBLUSERNAME.BackColor = Color.Transparent
        lblusercode.Parent = PictureBox1
        lblusercode.BackColor = Color.Transparent
        TimeCaption = "21/Jul/2021      02:35:13 PM"
        ' OpenMode.Output creates operator.txt or truncates it to empty, and the file is closed at
        ' once, so the session starts with an empty file. Every exit path does the same.
        FileOpen(1, SKCurDir & "\operator.txt", OpenMode.Output, OpenAccess.Write, OpenShare.Default, Len(1))
        FileClose(1)
        ' consett must run before any database call below. It reads year.txt and the setup file,
        ' rebuilds MainCon and the other connections, and sets TRANDB, server and DbAttach.
        consett()
        RunOpt = True
        ' A DEMO result skips the licence check unless compcode is one particular code. Otherwise
        ' RetCompany asks the component again and requires RetComP to equal compcode, ignoring
        ' case and spaces; if it doesn't, a licence message is shown and the program ends.
        SKPer.SKPerMision(compcode)
        If SKPer.RetComP = "DEMO" And UCase(Trim(compcode)) <> "ANNA1" Then

        Else
            If RetCompany(compcode) = False Then
                MsgBox(" Pyrated Version " & vbNewLine & " Your License Key (" & Trim(compcode) & SKCompID & ") " & vbNewLine & " Please Contact " & vbNewLine & " S.Solsatro 9000000001")
                End
            End If
        End If

        ' COM holds whatever company() last set; this handler does not call company() itself.
        lblcompname.Text = Trim(COM)
        ' Only the first Branch row of the company is read. If there is none, DefaultBranchName
        ' keeps its earlier value. Quotes in compcode are doubled so the SQL literal stays intact.
        Dim c As SqlDataReader = SKDATA("Select * from Branch where compcode='" & Replace(UCase(Trim(compcode)), "'", "''") & "'", MainCon)
        If c.Read Then
            DefaultBranchName = c.Item("Branch") & ""
        End If
        LblBranchName.Text = DefaultBranchName
        ' Both titles show the transaction database of the open year; MainForm's title also shows
        ' the server and the logged-in user and code.
        Me.Text = " LANVALIO   SOFTWARE  9000000001 (" & TRANDB & ")                                   Release   " & TimeCaption & "   [" & DefaultBranchName & "]"
        MainForm.Text = " LANVALIO SOFTWARE SERVICES 9000000001 (" & TRANDB & " - " & server & ")    Release   " & TimeCaption & "   " & MainForm.lblUserName.Text & " - " & Val(MainForm.lblUserCode.Text) & "   [" & DefaultBranchName & "]"
        Me.Refresh()
        Dim al As String = ""
        With cbouser
            ' These values are read from ParamControl on every load. A DefaultBranch of 0, which
            ' Val gives for a missing or non-numeric value, leaves the operator list unfiltered.
            DefaultBranch = Val(SKPARAMCONTROL("DEFAULTBRANCHCODE", "ParamLong"))
            DefaultYourStateCode = UCase(Trim(SKPARAMCONTROL("YOURSTATECODE", "ParamText")))
            DefaultYourTinCode = UCase(Trim(SKPARAMCONTROL("YOURTINCODE", "ParamText")))
            If Not Val(DefaultBranch) = 0 Then
                ' With a branch set, the list keeps only operators with OperLevel 'Y', or
                ' operators with an OperDepartMent row for that branch that has no EndDate and is
                ' not deleted.
                al = " and (isnull(OperLevel,'')='Y' or Oper_Code in(Select Oper_Code from OperDepartMent where Branch in(" & Val(DefaultBranch) & ")  and isnull(EndDate,'')='' and isnull(De,'')<>'Y')) "
            End If

            ' Only active, not-retired operators are listed, ordered by name. cbouser_KeyDown
            ' applies the same filters again when a name is entered.
            CmdDataSet = New SqlCommand("Select OperName from Operator with (nolock) where isnull(active,'')<>'N' and isnull(Retd,'')<>'Y' " & al & " order by Opername", MainCon)
            If Not CmdDataSet.Connection.State = ConnectionState.Closed Then CmdDataSet.Connection.Close()
            CmdDataSet.Connection.Open()
            CmdDataSet.ExecuteNonQuery()
            Dim Reader As SqlDataReader = CmdDataSet.ExecuteReader
            While Reader.Read
                .Items.Add(Reader.Item("opername"))
            End While
            ' Preselects the first name, so Enter works without picking one. An empty list leaves
            ' the box blank.
            If .Items.Count > 0 Then .Text = .Items(0)
        End With
    End Sub
    Sub showall()
    End Sub
    ''' <summary>
    ''' For a logged-in operator (UserCode not 0), this first writes an 'O' row to OperatorLog and
    ''' then clears Operator.Lok. If either step fails, the program stays open so the logout can be
    ''' retried. With UserCode 0 it goes straight to the cleanup.
    ''' </summary>
    Public Sub cmdexit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdexit.Click
        If Not Val(UserCode) = 0 Then
            ' Dates are written as dd/MMM/yyyy in the invariant culture, so month names are
            ' English whatever the machine's locale. The time is not zero-padded: 9 h 5 min 7 s is
            ' written as 9:5:7.
            If SKCREATE("Insert into OperatorLog (OperName,Oper_Code,ServerDate,UpDated,UpTime,Node_ID,INOUT,Remarks) values ('" & Replace(Trim(UserName), "'", "''") & "'," & Val(UserCode) & ",'" & ServerDate.ToString("dd/MMM/yyyy", System.Globalization.CultureInfo.InvariantCulture) & "','" & Now.ToString("dd/MMM/yyyy", System.Globalization.CultureInfo.InvariantCulture) & "','" & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "','" & Replace(Trim(Node_Id), "'", "''") & "','O','LOGOUT" & Trim(TimeCaption) & "')", MainCon) Then
                If SKCREATE("Update Operator set Lok='' where Oper_Code=" & Val(conset.UserCode), MainCon) = False Then
                    MsgBox("LogOut Failure Kindly Retry")
                    Exit Sub
                End If
            Else
                MsgBox("LogOut Failure Kindly Retry")
                Exit Sub
            End If
        End If

        FileOpen(1, SKCurDir & "\operator.txt", OpenMode.Output, OpenAccess.Write, OpenShare.Default, Len(1))
        FileClose(1)
        ' DispSet holds a resolution as width*height. For '1024*768', the text before '*' gives
        ' 1024 and the text after it gives 768. The resolution is changed only when both numbers
        ' are non-zero.
        If Not Trim(DispSet) = "" Then
            strwidth = Val(Mid(Trim(DispSet), 1, InStr(Trim(DispSet), "*") - 1))
            strheight = Val(Mid(Trim(DispSet), InStr(Trim(DispSet), "*") + 1))
        End If
        If Not Val(strwidth) = 0 And Not Val(strheight) = 0 Then
            resChanger.changeRes(strwidth, strheight)
        End If
        End
    End Sub
    Private Sub txtpassword_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtpassword.Enter
        txtpassword.BackColor = Color.Aqua
    End Sub
    ''' <summary>
    ''' Builds the password key by key instead of reading txtpassword.Text. Enter applies the
    ''' company rules and then submits; Escape offers to exit; F3 submits with OP at 1 for one
    ''' company code; any other key adds a character to b.
    ''' </summary>
    Private Sub txtpassword_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtpassword.KeyDown
        On Error GoTo ERR1
        Dim stf As String
        Dim z As String
        If e.KeyCode = Keys.Enter Then
            OP = 0
            ' For two company codes, this company's pending EstSales rows for this Node_Id are
            ' marked deleted with reason 'AUTO SET' before the login; pending means not deleted,
            ' not held and with RefNo 0. If the update fails, the login stops.
            If UCase(Trim(compcode)) = "LANVALIO60" Or UCase(Trim(compcode)) = "LANVALIO73" Then
                If SKCREATE("Update EstSales set DelReason='AUTO SET',De='Y',Destaff=" & Val(Trim(lblusercode.Text)) & ",dedated='" & Now.ToString("dd/MMM/yyyy", System.Globalization.CultureInfo.InvariantCulture) & "',detime='" & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "' where Node_Id='" & Replace(Trim(Node_Id), "'", "''") & "'  and isnull(de,'')<>'Y' and isnull(Hold,'')<>'Y' and isnull(RefNo,0)=0 ", BackCon) = False Then
                    MsgBox("Failed Data ReSet Kindly ReTry")
                    Exit Sub
                End If
            End If
            ' For these codes, an OperatorLog row dated after the current server date stops the
            ' login. It continues only if the user answers Yes and the operator in lblusercode has
            ' SK40 visible in SecurityMast.
            If UCase(Trim(compcode)) = "LANVALIO69" Or UCase(Trim(compcode)) = "LANVALIO70" Or UCase(Trim(compcode)) = "LANVALIO11" Or UCase(Trim(compcode)) = "DDDDD" Then
                OperatorLog()
                Dim LaterLog As SqlDataReader = SKDATA("Select * from OperatorLog where ServerDate>'" & ServerDate.ToString("dd/MMM/yyyy", System.Globalization.CultureInfo.InvariantCulture) & "' order by ServerDate desc", MainCon)
                If LaterLog.Read = True Then
                    If MsgBox("Server Date Error " & Format(LaterLog.Item("ServerDate"), "dd/MMM/yyyy") & " - " & Format(ServerDate, "dd/MMM/yyyy") & " Are You Allow ", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
                        If SKVisible("SK40", Val(lblusercode.Text)) = True Then
                        Else
                            MsgBox("You Are Not Authorised")
                            Exit Sub
                        End If
                    Else
                        Exit Sub
                    End If
                End If
            End If
            ' E1 keeps this Enter event, and ENT1 later passes it to cbouser_KeyDown so the name
            ' check runs again after a password change.
            E1 = e
            ' ENT reads the transformed password from txtpasswordset. Clearing b afterwards makes
            ' the next attempt start empty, whatever ENT decided.
            txtpasswordset.Text = b
            ENT()
            b = Nothing
        ElseIf e.KeyCode = Keys.Escape Then
            ' Escape asks first, then empties operator.txt and restores the resolution as cmdexit
            ' does, but writes no logout row.
            z = MsgBox("DO YOU WANT EXIT", MsgBoxStyle.YesNo)
            If z = vbYes Then
                FileOpen(1, SKCurDir & "\operator.txt", OpenMode.Output, OpenAccess.Write, OpenShare.Default, Len(1))
                FileClose(1)
                If Not Trim(DispSet) = "" Then
                    strwidth = Val(Mid(Trim(DispSet), 1, InStr(Trim(DispSet), "*") - 1))
                    strheight = Val(Mid(Trim(DispSet), InStr(Trim(DispSet), "*") + 1))
                End If
                If Not Val(strwidth) = 0 And Not Val(strheight) = 0 Then
                    resChanger.changeRes(strwidth, strheight)
                End If
                End
            End If
        ElseIf e.KeyCode = Keys.F3 Then
            ' F3 submits only for one company code. For any other code it does nothing, and it
            ' does not add a character to b.
            If UCase(Trim(compcode)) = "LANVALIO69" Then
                OP = 1
                E1 = e
                txtpasswordset.Text = b
                ENT()
                b = Nothing
                OP = 0
            End If
        Else
            ' Top-row digit keys (KeyCode 48 to 57) get an extra 48. For example, '1' is KeyCode
            ' 49, and 49+138+48 = 235 gives Chr(235); the letter A is KeyCode 65, and 65+138 = 203
            ' gives Chr(203). Every other key, Backspace included, adds a character this way.
            If e.KeyCode > 47 And e.KeyCode < 58 Then
                stf = e.KeyCode + 138 + 48
            Else
                stf = e.KeyCode + 138
            End If

            b = b & Chr(stf)
        End If
        Exit Sub
' Any runtime error ends the handler. Its description is shown only when the key was Enter or F3,
' so errors while typing show no message.
ERR1:
        If e.KeyCode = Keys.Enter Or e.KeyCode = Keys.F3 Then MsgBox(Err.Description)
    End Sub
    Private Sub txtpassword_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtpassword.Leave
        txtpassword.BackColor = Color.White
    End Sub

End Class
