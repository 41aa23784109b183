Imports System.Data.SqlClient
Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.Shared

Partial Public Class frmSKSUNMAIN
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Counts the rows added to LSTYEAR and serves as the index of the item just added, so its two
    ''' date subitems can be attached to it.
    ''' </summary>
    Private i As Integer
    ''' <summary>
    ''' Holds the reader of the latest operator or year query; each new query assigns a new reader
    ''' here.
    ''' </summary>
    Public Rs As SqlDataReader

    ''' <summary>
    ''' Changes a password. The row must match the chosen name and the current transformed password
    ''' in txtpasswordset, and must be active and not retired. OperPass is then set to the text of
    ''' TxtPasswordSet1.
    ''' </summary>
    Private Sub ENT1()
        CmdDataSet = New SqlCommand("SELECT * FROM operator WHERE isnull(active,'')<>'N'  and isnull(Retd,'')<>'Y' and operNAME=@OperName and operpass=@OperPass", MainCon)
        CmdDataSet.Parameters.AddWithValue("@OperName", Trim(cbouser.Text))
        CmdDataSet.Parameters.AddWithValue("@OperPass", txtpasswordset.Text)
        If CmdDataSet.Connection.State <> ConnectionState.Closed Then CmdDataSet.Connection.Close()
        CmdDataSet.Connection.Open()
        CmdDataSet.ExecuteNonQuery()
        Rs = CmdDataSet.ExecuteReader()
        If Rs.Read Then

            ' The UPDATE repeats the SELECT's conditions (name, old password, active and not
            ' retired), so it matches the same rows the SELECT found. Quotes are doubled inside
            ' the literals.
            If SKCREATE("Update Operator set OperPass='" & Replace(TxtPasswordSet1.Text, "'", "''") & "' WHERE isnull(active,'')<>'N'  and isnull(Retd,'')<>'Y' and operNAME='" & Replace(Trim(cbouser.Text), "'", "''") & "' and operpass='" & Replace(txtpasswordset.Text, "'", "''") & "'", MainCon) = True Then
                txtpassword.Text = Nothing
                txtpasswordset.Text = Nothing
                txtpassword1.Text = Nothing
                TxtPasswordSet1.Text = Nothing
                MsgBox("Sucessfully Change Your Password")
                ' On success, all four password boxes are cleared and cbouser_KeyDown is called
                ' with E1. That handler re-checks the name and moves focus to txtpassword only
                ' when E1 holds an Enter key.
                cbouser_KeyDown(cbouser, E1)
            Else
                MsgBox("Failure")
                ' On failure, only the two new-password boxes are cleared, so the new password can
                ' be typed again while the old one is kept.
                txtpassword1.Text = Nothing
                TxtPasswordSet1.Text = Nothing
                txtpassword1.Focus()
            End If


        Else
            ' A wrong current password clears all four boxes and sends focus back to the first
            ' one.
            MsgBox("Sorry Invalid Password", MsgBoxStyle.Information + MsgBoxStyle.MsgBoxSetForeground, "S.Solsatro")
            txtpassword.Text = Nothing
            txtpasswordset.Text = Nothing
            txtpassword1.Text = Nothing
            TxtPasswordSet1.Text = Nothing
            txtpassword.Focus()

        End If
    End Sub

    Private Sub cbouser_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbouser.Enter
        cbouser.BackColor = Color.Aqua
    End Sub

    ''' <summary>
    ''' Escape offers to exit, restoring the resolution from DispSet as the other exit paths do.
    ''' Enter moves to the password box when a name has been typed. The database check of the name
    ''' is in cbouser_KeyDown, which fires before this handler for the same key.
    ''' </summary>
    Private Sub cbouser_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles cbouser.KeyPress
        Dim KeyAscii As Short = CShort(Asc(eventArgs.KeyChar))
        Dim S As Object
        If KeyAscii = 27 Then
            S = MsgBox("DO YOU WANT EXIT", MsgBoxStyle.YesNo)
            If S = vbYes Then
                If Trim(DispSet) <> "" Then
                    strwidth = Val(Mid(Trim(DispSet), 1, InStr(Trim(DispSet), "*") - 1))
                    strheight = Val(Mid(Trim(DispSet), InStr(Trim(DispSet), "*") + 1))
                End If
                If Val(strwidth) <> 0 And Val(strheight) <> 0 Then
                    resChanger.changeRes(strwidth, strheight)
                End If
                End
            End If
        End If
        If KeyAscii = 13 Then
            If Trim(cbouser.Text) <> "" Then
                txtpassword.Text = Nothing
                txtpassword.Focus()
            Else
                MsgBox("Please Enter operName", MsgBoxStyle.Information + MsgBoxStyle.MsgBoxSetForeground, "S.Solsatro")
                cbouser.Focus()
            End If
        End If
        If KeyAscii = 0 Then eventArgs.Handled = True
    End Sub

    Private Sub cbouser_KeyUp(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles cbouser.KeyUp
    End Sub

    Private Sub cbouser_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cbouser.Leave
        cbouser.BackColor = Color.White
    End Sub


    ''' <summary>
    ''' On Enter, the typed name must belong to an active, not-retired operator and, when a default
    ''' branch is set, pass the same branch filter as the list built at load. The ParamControl
    ''' values are read again here, so a change there takes effect without reloading the form.
    ''' </summary>
    Private Sub cbouser_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles cbouser.KeyDown
        Dim Tempval As String
        If e.KeyCode = Keys.Enter Then
            Tempval = ""
            DefaultBranch = Val(SKPARAMCONTROL(("DEFAULTBRANCHCODE"), "ParamLong"))
            DefaultYourStateCode = UCase(Trim(SKPARAMCONTROL(("YOURSTATECODE"), "ParamText")))
            DefaultYourTinCode = UCase(Trim(SKPARAMCONTROL(("YOURTINCODE"), "ParamText")))
            If Val(DefaultBranch) <> 0 Then
                Tempval = " and (isnull(OperLevel,'')='Y' or Oper_Code in(Select Oper_Code from OperDepartMent where Branch in(" & Val(DefaultBranch) & ")  and isnull(EndDate,'')='' and isnull(De,'')<>'Y')) "
            End If
            ' The name is passed as a parameter, so whatever is typed in the box is matched
            ' exactly after trimming.
            CmdDataSet = New SqlCommand("Select OperName from Operator with (nolock) where isnull(active,'')<>'N'  and isnull(Retd,'')<>'Y' and OperName=@OperName " & Tempval & " ", MainCon)
            CmdDataSet.Parameters.AddWithValue("@OperName", Trim(cbouser.Text))
            If CmdDataSet.Connection.State <> ConnectionState.Closed Then CmdDataSet.Connection.Close()
            If CmdDataSet.Connection.State <> ConnectionState.Closed Then CmdDataSet.Connection.Close()
            CmdDataSet.Connection.Open()
            CmdDataSet.ExecuteNonQuery()
            Rs = CmdDataSet.ExecuteReader()
            If Rs.Read Then
                txtpassword.Text = ""
                txtpassword.Focus()
            Else
                MsgBox("Invalid UserName")
                cbouser.Focus()
            End If
        End If
    End Sub

    ''' <summary>
    ''' A click runs the same server-date check as the Enter key, but for only two company codes. It
    ''' then submits b through ENT, with the click stored in SKClick.
    ''' </summary>
    Private Sub cmdlogin_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdlogin.Click
        Dim rsLog As SqlDataReader
        If UCase(Trim(compcode)) = "LANVALIO11" Or UCase(Trim(compcode)) = "DDDDD" Then
            OperatorLog()
            rsLog = SKDATA("Select * from OperatorLog where ServerDate>'" & ServerDate.ToString("dd/MMM/yyyy", System.Globalization.CultureInfo.InvariantCulture) & "' order by ServerDate desc", MainCon)
            If rsLog.Read Then
                If MsgBox("Server Date Error " & Format(rsLog("ServerDate"), "dd/MMM/yyyy") & " - " & Format(ServerDate, "dd/MMM/yyyy") & " Are You Allow ", MsgBoxStyle.YesNo) = vbYes Then
                    If Not SKVisible("SK40", Val(lblusercode.Text)) Then
                        MsgBox("You Are Not Authorised")
                        Exit Sub
                    End If
                Else
                    Exit Sub
                End If
            End If
        End If
        ' b is the password built in txtpassword_KeyDown, not txtpassword.Text.
        txtpasswordset.Text = b
        SKClick = e
        ENT()
        b = Nothing
    End Sub


    ''' <summary>
    ''' The list is rebuilt each time the box gets focus, by an exact match on compcode, so case and
    ''' spaces count, unlike the UCase(Trim) tests elsewhere. Any other code leaves the list empty.
    ''' </summary>
    Private Sub CBOMASTER_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles CBOMASTER.GotFocus
        With CBOMASTER
            .Items.Clear()
            Select Case compcode
                Case "LANTALOR"
                    .Items.Add("MASTER")
                    ' Items that start a separate program carry '`' and an executable name after
                    ' 42 spaces. The name after '`' is looked up in SKCurDir when Enter is
                    ' pressed.
                    .Items.Add("ACCOUNTS" & Space(42) & "`SKACCOUNTS")
                    .Items.Add("ACCOUNTSVB" & Space(42) & "`SKACCOUNTSVB")
                    .Items.Add("ESTIMATE")
                    .Items.Add("STOCK")
                    .Items.Add("SODEXO" & Space(42) & "`SKSODEXO")
                    .Items.Add("BILLING")
                    .Items.Add("OPERATOR")
                    .Items.Add("ORDER & REPAIR")
                    .Items.Add("ADDRESS" & Space(42) & "`SKADDRESS")
                    .Items.Add("LOAN" & Space(42) & "`SKLOAN")
                    .Items.Add("SAVINGS" & Space(42) & "`SKSAVINGS")
                    .Items.Add("YEAR SELECT")
                    .Items.Add("LOGIN")
                    .Items.Add("EXIT")
                Case "PRIVEDEX"
                    .Items.Add("ADDRESS" & Space(42) & "`SKADDRESS")
                    .Items.Add("OPERATOR")
                    .Items.Add("LOGIN")
                    .Items.Add("EXIT")
                Case "CALTEVO"
                    .Items.Add("SODEXO" & Space(42) & "`SKSODEXO")
                    .Items.Add("OPERATOR")
                    .Items.Add("LOGIN")
                    .Items.Add("EXIT")
                Case "NORTENOR"
                    .Items.Add("MASTER")
                    .Items.Add("ACCOUNTS" & Space(42) & "`SKACCOUNTS")
                    .Items.Add("OPERATOR")
                    .Items.Add("YEAR SELECT")
                    .Items.Add("LOGIN")
                    .Items.Add("EXIT")
            End Select
        End With
    End Sub
    ''' <summary>
    ''' Escape, or the EXIT item, asks first, then empties operator.txt and ends the program without
    ''' restoring the resolution.
    ''' </summary>
    Private Sub CBOMASTER_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CBOMASTER.KeyDown
        If e.KeyCode = Keys.Escape Then
            If MsgBox("Are U Sure Exit", MsgBoxStyle.YesNo) = vbYes Then
                FileOpen(1, SKCurDir & "\operator.txt", OpenMode.Output, OpenAccess.Write, OpenShare.Default, Len(1))
                FileClose(1)
                End
            End If
        End If
        If e.KeyCode = Keys.Enter Then
            ' For 'ACCOUNTS' followed by spaces and '`SKACCOUNTS', the text after '`' is
            ' 'SKACCOUNTS', whose first two letters are 'SK', so SKCurDir\SKACCOUNTS.EXE is
            ' started. For 'LOGIN', which has no '`', InStr gives 0 and Mid starts at 1, giving
            ' 'LO', so the other branches are tried.
            If LSet(Mid(CBOMASTER.Text, InStr(CBOMASTER.Text, "`", CompareMethod.Text) + 1), 2) = "SK" Then
                ' Dir returns an empty string when the file is absent. Shell starts the program
                ' and does not wait for it.
                If Dir(SKCurDir & "\" & Mid(CBOMASTER.Text, InStr(CBOMASTER.Text, "`", CompareMethod.Text) + 1) & ".EXE") <> "" Then
                    Shell(SKCurDir & "\" & Mid(CBOMASTER.Text, InStr(CBOMASTER.Text, "`", CompareMethod.Text) + 1) & ".EXE")
                Else
                    MsgBox(SKCurDir & "\" & Mid(CBOMASTER.Text, InStr(CBOMASTER.Text, "`", CompareMethod.Text) + 1) & ".EXE   File Not Found")
                End If
            ElseIf Trim(CBOMASTER.Text) = "EXIT" Then
                If MsgBox("Are U Sure Exit", MsgBoxStyle.YesNo) = vbYes Then
                    FileOpen(1, SKCurDir & "\operator.txt", OpenMode.Output, OpenAccess.Write, OpenShare.Default, Len(1))
                    FileClose(1)
                    End
                End If
            ElseIf Trim(CBOMASTER.Text) = "LOGIN" Then
                ' LOGIN hides the menu box and shows the login panel with the user box focused.
                CBOMASTER.Visible = False
                panellogin.Visible = True
                cbouser.Focus()
            ElseIf Trim(CBOMASTER.Text) = "OPERATOR" Then
                ' Closing first means Show creates a fresh instance, so its Load handler reads the
                ' Operator table again.
                frmOperator.Close()
                frmOperator.Show()
            ElseIf Trim(CBOMASTER.Text) = "YEAR SELECT" Then
                ' Lists active years, oldest first. The Rno column has width 0, so it holds the
                ' row key without showing it. Subitems 1 and 2 hold the dates as dd/MMM/yyyy, or
                ' empty text for a null date.
                With LSTYEAR
                    CmdDataSet = New SqlCommand("select * from sksunyear where isnull(active,'')<>'N' order by fromdate", MainCon)
                    If CmdDataSet.Connection.State <> ConnectionState.Closed Then CmdDataSet.Connection.Close()
                    CmdDataSet.Connection.Open()
                    CmdDataSet.ExecuteNonQuery()
                    Rs = CmdDataSet.ExecuteReader()
                    YearFrame.Visible = True
                    .Clear()
                    .Columns.Add("Rno", 0, HorizontalAlignment.Center)
                    .Columns.Add("FromDate", 125, HorizontalAlignment.Center)
                    .Columns.Add("Todate", 125, HorizontalAlignment.Center)
                    i = 0
                    ' With no rows, the frame is hidden again and the user is told to set up years
                    ' in the main database.
                    If Rs.HasRows Then
                        Do While Rs.Read
                            .Items.Add(Rs("rno"))
                            .Items(i).SubItems.Add(0).Text = IIf(Rs("fromdate") & "" = "", "", CDate(Rs("fromdate")).ToString("dd/MMM/yyyy"))
                            .Items(i).SubItems.Add(1).Text = IIf(Rs("todate") & "" = "", "", CDate(Rs("todate")).ToString("dd/MMM/yyyy"))
                            i = i + 1
                        Loop
                        .Focus()
                    Else
                        YearFrame.Visible = False
                        MsgBox("Please Set Year Your Main Database")
                    End If
                End With
            End If
        End If
    End Sub

    ''' <summary>
    ''' Switches the financial year. It takes the selected row's dates, rewrites year.txt while
    ''' keeping its third line, and calls consett to rebuild the connections for that year's
    ''' transaction database.
    ''' </summary>
    Private Sub cmdyearselect_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdyearselect.Click
        Dim TST As String = Nothing
        Dim str As String
        Dim i As Double
        Dim rsBranch As SqlDataReader
        With LSTYEAR
            ' Without a selection, nothing changes.
            If LSTYEAR.SelectedItems.Count = 0 Then Exit Sub
            ' The dates are converted back to Date from the list's dd/MMM/yyyy text.
            FrDate = Trim(LSTYEAR.SelectedItems(0).SubItems(1).Text)
            ToDate = Trim(LSTYEAR.SelectedItems(0).SubItems(2).Text)
            ' From the old year.txt only the third line is kept: its text from character 13 on,
            ' which is the setup file name.
            FileOpen(1, SKCurDir & "\year.txt", OpenMode.Input, OpenAccess.Read, OpenShare.Default, Len(1))
            i = 0
            Do While EOF(1) = False
                i = i + 1
                str = LineInput(1)
                ' If the file has fewer than three lines, TST stays Nothing and an empty 'Setup
                ' file' line is written, so Setting falls back to its default setup file.
                If i = 3 Then TST = Mid(Trim(str), 13)
            Loop
            FileClose(1)
            FileOpen(1, SKCurDir & "\year.txt", OpenMode.Output, OpenAccess.Write, OpenShare.Default, Len(1))
            ' Each label is 12 characters including the colon, so the Mid(line, 13) in consett and
            ' Setting reads the value right after it.
            PrintLine(1, "From Date  :" & FrDate.ToString("dd/MMM/yyyy"))
            PrintLine(1, "To Date    :" & ToDate.ToString("dd/MMM/yyyy"))
            PrintLine(1, "Setup file :" & TST)
            FileClose(1)
            ' consett closes the old connections, builds new ones, and names TRANDB from the
            ' two-digit years of FrDate and ToDate. DbAttach then tells whether that database
            ' opened.
            consett()
            If DbAttach = True Then
                MsgBox("Year Selection Success")
                ' After a successful switch, the branch name and both titles are refreshed, and
                ' cmdyearexit hides the list.
                rsBranch = SKDATA("Select * from Branch where compcode='" & UCase(Trim(compcode)) & "'", MainCon)
                If rsBranch.Read Then DefaultBranchName = rsBranch("Branch") & ""
                LblBranchName.Text = DefaultBranchName
                Me.Text = " LANVALIO   SOFTWARE  5550100100 (" & TRANDB & " - " & server & ")                                   Release   " & TimeCaption & "   [" & DefaultBranchName & "]"
                MainForm.Text = " LANVALIO   SOFTWARE  5550100100 (" & TRANDB & " - " & server & ")                                   Release   " & TimeCaption & "   " & LBLUSERNAME.Text & " - " & Val(MainForm.lblUserCode.Text) & "   [" & DefaultBranchName & "]"
                Me.Refresh()
                cmdyearexit_Click(cmdyearexit, e)
            Else
                MsgBox("Failure This Selection")
                LSTYEAR.Focus()
            End If
        End With
    End Sub

    ''' <summary>
    ''' Closing the year list minimizes this form and shows Picture1 on MainForm.
    ''' </summary>
    Private Sub cmdyearexit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdyearexit.Click
        Me.YearFrame.Visible = False
        Me.WindowState = FormWindowState.Minimized
        MainForm.Picture1.Visible = True
    End Sub
    Private Sub CBOMASTER_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CBOMASTER.SelectedIndexChanged

    End Sub
    Private Sub LSTYEAR_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles LSTYEAR.SelectedIndexChanged

    End Sub
    ''' <summary>
    ''' Fills the same year list as the YEAR SELECT entry, but newest year first. The empty case is
    ''' found by counting rows rather than by HasRows.
    ''' </summary>
    Public Sub cmdyear()
        With LSTYEAR
            CmdDataSet = New SqlCommand("select * from sksunyear where isnull(active,'')<>'N' order by fromdate desc", MainCon)
            If CmdDataSet.Connection.State <> ConnectionState.Closed Then CmdDataSet.Connection.Close()
            CmdDataSet.Connection.Open()
            CmdDataSet.ExecuteNonQuery()
            Rs = CmdDataSet.ExecuteReader()
            YearFrame.Visible = True
            .Clear()
            .Columns.Add("Rno", 0, HorizontalAlignment.Center)
            .Columns.Add("FromDate", 125, HorizontalAlignment.Center)
            .Columns.Add("Todate", 125, HorizontalAlignment.Center)
            i = 0

            Do While Rs.Read
                .Items.Add(Rs("rno"))
                .Items(i).SubItems.Add(0).Text = IIf(Rs("fromdate") & "" = "", "", CDate(Rs("fromdate")).ToString("dd/MMM/yyyy"))
                .Items(i).SubItems.Add(1).Text = IIf(Rs("todate") & "" = "", "", CDate(Rs("todate")).ToString("dd/MMM/yyyy"))

                i = i + 1
            Loop
            ' i counts the rows read, so 0 means no active year exists.
            If i = 0 Then
                YearFrame.Visible = False
                MsgBox("Please Set Year Your Main Database")
            Else
                .Focus()
                Exit Sub
            End If
        End With
    End Sub

End Class
