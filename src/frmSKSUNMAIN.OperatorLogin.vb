Imports System.Data.SqlClient
Partial Public Class frmSKSUNMAIN
    Inherits System.Windows.Forms.Form
    ''' <summary>
    ''' Reader reused by the cash-counter loop in ENT to test whether a node already has the current
    ''' release message.
    ''' </summary>
    Dim RsSql As SqlDataReader
    ''' <summary>
    ''' Row index for that same loop over the CashCounter table; it is reset to 0 before the loop
    ''' starts.
    ''' </summary>
    Dim R As Integer

    ''' <summary>
    ''' Runs the login. It checks the operator against the database, then sets the session globals,
    ''' does the release bookkeeping, logs the login, posts a release notice to each cash counter
    ''' node and prepares the main form. A failure in the release or logging steps ends the whole
    ''' program with End rather than returning.
    ''' </summary>
    Private Sub ENT()

        ' Clears this workstation's ViewMaster rows first, so the session starts without rows left
        ' by an earlier login on the same Node_Id.
        SKCREATE("Delete From ViewMaster where Node_Id='" & Trim(Node_Id) & "'", MainCon)

        ' The flag defaults to False. It becomes True only when a ParamControl row
        ' CUSTNAMEDUBLICATEALLOW has ParamText 'Y'; a missing row or NULL text leaves it False.
        DublicateCusNameAllow = False
        Dim rsSqlOp As SqlDataReader
        rsSqlOp = SKDATA("Select * From ParamControl where ParamCode='CUSTNAMEDUBLICATEALLOW' and isnull(ParamText,'')='Y'", MainCon)
        If rsSqlOp.Read = True Then
            DublicateCusNameAllow = True
        End If
        rsSqlOp.Close()

        FormCode = 0 : ViewCode = 0
        ' Name and password are passed as parameters. The name is trimmed, but the password is
        ' compared exactly as typed. Operators marked inactive ('N') or retired ('Y') never match,
        ' and NULL in either column counts as allowed.
        CmdDataSet = New SqlCommand("SELECT * FROM operator WHERE isnull(active,'')<>'N'  and isnull(Retd,'')<>'Y' and operNAME=@OperName and operpass=@OperPass", MainCon)
        CmdDataSet.Parameters.AddWithValue("@OperName", Trim(cbouser.Text))
        CmdDataSet.Parameters.AddWithValue("@OperPass", txtpasswordset.Text)
        ' State is an enum whose Open value is nonzero, so a connection that is already open is
        ' closed and reopened before the command runs.
        If CmdDataSet.Connection.State Then CmdDataSet.Connection.Close()
        CmdDataSet.Connection.Open() : CmdDataSet.ExecuteNonQuery()
        rsSqlOp = CmdDataSet.ExecuteReader
        ' A matching row means the credentials are accepted; otherwise control jumps to the Else
        ' branch at the end.
        If rsSqlOp.Read = True Then
            Dim i As Double
            panellogin.Visible = False : txtpassword.Text = Nothing : txtpasswordset.Text = Nothing
            ' operator.txt in the program folder is rewritten on each successful login with one
            ' line derived from today's date.
            FileOpen(1, SKCurDir & "\operator.txt", OpenMode.Output, OpenAccess.Write, , Len(1))
            Dim Ro As String = "", SKK As String = UCase(Today.ToString("dd/MMM/yyyy") & "SKRR")
            For i = 1 To Len(SKK)
                ' Each character code is scaled by 13/8 and turned back into a character. For
                ' example, '0' (48) becomes 78, which is 'N'. Codes not divisible by 8 give
                ' fractions, which the implicit conversion to Chr's integer argument rounds.
                Ro = Ro & Chr(Asc(Mid(SKK, i, 1)) * 13 / 8)
            Next
            PrintLine(1, Ro)
            FileClose(1)
            LBLUSERNAME.Visible = True : lblusercode.Visible = True
            LBLUSERNAME.Text = rsSqlOp!opername : lblusercode.Text = Val(rsSqlOp!oper_CODE)
            UserCode = Val(rsSqlOp!oper_CODE) : UserName = rsSqlOp!opername
            ' A Lok value of 'Y' only produces a warning; login continues, and Lok is set to 'Y'
            ' again further down.
            If UCase(Trim(rsSqlOp!Lok & "")) = "Y" Then
                MsgBox("This User [" & Trim(UserName) & "] Already LogIn")
            End If
            ' Only the first Branch row for the company is read. If there is none,
            ' DefaultBranchName keeps its earlier value.
            rsSqlOp = SKDATA("Select * from Branch where compcode='" & UCase(Trim(compcode)) & "'", MainCon)
            If rsSqlOp.Read Then DefaultBranchName = rsSqlOp!Branch & ""
            LblBranchName.Text = DefaultBranchName
            Text = " ZENITH   SOFTWARE 555-0100  (" & TRANDB & ")                                   Release    " & TimeCaption & "   [" & DefaultBranchName & "]"
            MainForm.Text = " ZENITH SOFTWARE SERVICES 555-0100 (" & TRANDB & " - " & server & ")    Release   " & TimeCaption & "   " & UserName & " - " & Val(UserCode) & "   [" & DefaultBranchName & "]"
            Me.Refresh()
            DtpFrDate.Value = Format(ServerDate, "dd/MMM/yyyy")
            ' Counts the days from the server date to the main form's end date. For example,
            ' server date 10 Mar and end date 12 Mar give 2, so the renewal dialog shows. Zero or
            ' negative values also show it.
            LicenseValidDays = DateDiff(DateInterval.Day, DtpFrDate.Value, MainForm.DtpToDate.Value)
            If LicenseValidDays <= 3 Then
                MsgMessage = "Renewal   " & LicenseValidDays & "   Days Left" : MsgTitle = "A.Sample" : MsgShow = "1" : FrmMsgBox.ShowDialog()
            End If
            Dim RE1 As String = "", RE2 As String = ""
            rsSqlOp = SKDATA("Select * from Code", MainCon)
            If rsSqlOp.Read Then
                RE1 = Trim(rsSqlOp!re1 & "")
                RE2 = Trim(rsSqlOp!re2 & "")
            End If
            rsSqlOp.Close()
            ' Empty stored markers fall back to the current release: RE2 to TimeCaption, then RE1
            ' to RE2. TimeCaption and RE2 must both parse as dates for the next line.
            If Trim(RE2) = "" Then RE2 = TimeCaption
            If Trim(RE1) = "" Then RE1 = RE2
            Dim [CDate] As Date = TimeCaption, LDay As Date = RE2
            ' When the stored release date is older than this build's, both markers move to
            ' TimeCaption and the SQL Server rule on OperatorLog.Remarks is rebuilt. The rule
            ' admits only LOGIN, LOGOUT or LOGRELEASE followed by RE1 or RE2. For that reason the
            ' unbind must come before the drop, and the bind after the create.
            If LDay < [CDate] Then
                RE1 = TimeCaption : RE2 = TimeCaption
                SKCREATE1("sp_unbindrule 'OperatorLog.Remarks'  ", MainCon)
                SKCREATE1("drop RULE SKSRR", MainCon)
                If SKCREATE1("CREATE RULE SKSRR  AS  @list IN ('LOGIN" & Trim(RE1) & "', 'LOGIN" & Trim(RE2) & "','LOGOUT" & Trim(RE1) & "', 'LOGOUT" & Trim(RE2) & "','LOGRELEASE" & Trim(RE1) & "', 'LOGRELEASE" & Trim(RE2) & "')", MainCon) = True Then
                    If SKCREATE1("EXEC sp_bindrule 'SKSRR', 'OperatorLog.Remarks'", MainCon) = True Then

                    Else
                        MsgBox("Create Login Failure") : End
                    End If
                Else
                    MsgBox("Login Create Failure") : End
                End If
            End If
            ' The markers are written back on every login, whether or not they changed; a failed
            ' write stops the program.
            If SKCREATE1("UpDate Code Set Re1='" & Trim(RE1) & "',Re2='" & Trim(RE2) & "'", MainCon) Then
            Else
                MsgBox("Login UpDate Failure") : End
            End If
            ' Remarks is 'LOGIN' plus TimeCaption, so the bound rule rejects this insert unless
            ' TimeCaption equals RE1 or RE2. For example, a build whose TimeCaption is older than
            ' the stored RE2 leaves the rule unchanged, and this insert fails.
            If SKCREATE1("Insert into OperatorLog (OperName,Oper_Code,ServerDate,UpDated,UpTime,Node_ID,INOUT,Remarks) values ('" & Replace(Trim(UserName), "'", "''") & "'," & Val(UserCode) & ",'" & ServerDate.ToString("dd/MMM/yyyy", System.Globalization.CultureInfo.InvariantCulture) & "','" & Now.ToString("dd/MMM/yyyy", System.Globalization.CultureInfo.InvariantCulture) & "','" & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "','" & Trim(Node_Id) & "','I','LOGIN" & Trim(TimeCaption) & "')", MainCon) Then
                ' Marks the operator as logged in; this is the Lok value the earlier warning
                ' checks.
                If SKCREATE1("Update Operator set Lok='Y' where Oper_Code=" & Val(UserCode), MainCon) = False Then
                    MsgBox("Invalid Operator Creation") : End
                End If
            Else
                ' The two messages tell the cases apart: "Login Failed" when the stored RE2
                ' differs from this build's release, "Login Failure" when they match and the
                ' insert failed for another reason.
                If Trim(RE2) <> Trim(TimeCaption) Then
                    MsgBox("Login Failed")
                Else
                    MsgBox("Login Failure")
                End If
                End
            End If
            rs1 = New DataTable
            ' Each CashCounter row with a non-empty Node_Id receives a release notice, processed
            ' in Node_ID order.
            Ada1 = New SqlDataAdapter("Select * from CashCounter where isnull(Node_Id,'')<>'' Order by Node_ID", MainCon)
            Cmd1 = New SqlCommandBuilder(Ada1)
            Ada1.Fill(rs1)
            R = 0
            Dim SKMESS As String = "", SKDES As String = ""
            SKMESS = "Latest Release " & Trim(TimeCaption)
            ' A notice is inserted only when that node has no identical message, so repeated
            ' logins on the same release add no duplicates.
            While R < rs1.Rows.Count
                RsSql = SKDATA("Select * from LANVALIOMessage where isnull(Node_Id,'')='" & Trim(rs1.Rows(R)!Node_Id & "") & "' and isnull(Message,'')='" & Trim(SKMESS) & "'", BackCon)
                If RsSql.Read = False Then
                    SKCREATE1("insert into LANVALIOMessage(Message,Node_ID,InsertDate,InsertTime) values('" & Trim(SKMESS) & "','" & Trim(rs1.Rows(R)!Node_Id & "") & "','" & Now.ToString("dd/MMM/yyyy", System.Globalization.CultureInfo.InvariantCulture) & "','" & Now.ToString("dd/MMM/yyyy", System.Globalization.CultureInfo.InvariantCulture) & " " & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "')", BackCon)
                End If
                R = R + 1
            End While
            ' Sets the menus for this operator. The Security Master menu handler and the security
            ' form's exit handler are invoked directly with SKClick while MainVisible is True;
            ' MainVisible is then reset.
            company(compcode) : MenuVisible(Val(UserCode)) : MainVisible = True : MainForm.VISIBLES() : MainForm.Picture1.Visible = True
            MainForm.MnuSecurityMaster_Click(MainForm.MnuSecurityMaster, SKClick) : FrmSecurity.CmdExit_Click(FrmSecurity.CmdExit, SKClick) : MainVisible = False
            MainForm.MnuFile.Visible = True : MainForm.MnuPrevious.Visible = True : MainForm.MnuNext.Visible = True : MainForm.MnuExit.Visible = True : MainForm.MnuhomePage.Visible = True : MainForm.MnuExits.Visible = True : MainForm.Timer1.Enabled = True : MainForm.MnuHelp.Visible = True : MainForm.MnuRelease.Visible = True
            ' The cash and outstanding summary below is built only for the two company codes
            ' compared here.
            If UCase(Trim(compcode)) = "LANVALIO80" Or UCase(Trim(compcode)) = "LANVALIO81" Then
                MainForm.MainFrame.Visible = True
                Dim Cash As Double, Save As Double, Finance As Double, SSS As String = "", SSSwitch As Boolean = False,
                TranWhere As String = ""
                If Trim(TranWhere) <> "" Then
                    If Mid(Trim(TranWhere), Len(Trim(TranWhere)), 1) = "," Then
                        TranWhere = Mid(Trim(TranWhere), 1, Len(Trim(TranWhere)) - 1)
                    End If
                    TranWhere = " and isnull(d.projectcode,0) in (" & Trim(TranWhere) & ") "
                End If
                Cash = Val(SKPARAMCONTROL("CASHCODE", "PARAMLONG")) : Save = Val(SKPARAMCONTROL("SAVINGSCODE", "PARAMLONG"))
                LoanCode = Val(SKPARAMCONTROL("LOANCODE", "PARAMLONG")) : Finance = Val(SKPARAMCONTROL("FINANCECODE", "PARAMLONG"))
                Dim ProP As String = ""
                ' A per-node work table, SKOutStandSum followed by Node_Id, holds one net amount
                ' per customer. It is cleared first because SELECT INTO fails when the target
                ' table already exists.
                SKCLEAR("SKOutStandSum" & Trim(Node_Id), BackCon)
                ' Receipts ('R') add and every other RecIss subtracts. Amounts are summed per
                ' customer over the form's date range, excluding rows flagged de='Y'.
                SSS = "select sum(Case when RecIss='R' then Amount Else -Amount end) Amount,CusCode " & _
                    " into SKOutStandSum" & Trim(Node_Id) & " from " & TRANDB & ".Dbo.OutStanding D" & _
                    " where isnull(de,'')<>'Y' " & TranWhere & " and Rdate between '" & DtpFrDate.Value.ToString("dd/MMM/yyyy", System.Globalization.CultureInfo.InvariantCulture) & "' and '" & DtpToDate.Value.ToString("dd/MMM/yyyy", System.Globalization.CultureInfo.InvariantCulture) & "' group by cuscode"
                If SKCREATE(SSS, BackCon) = False Then MsgBox("Create Error Kindly ReTry") : Exit Sub
                TranWhere = TranWhere & ProP
                ' The report rows are numbered by Sno 0 to 9 and ordered by it. They cover the
                ' opening balance, collections, payments and closing balance for the cash code;
                ' then sales header and totals; a blank row per BControl row; and a heading plus
                ' positive and negative totals from the work table. Amounts are cast to text so
                ' every branch of the union shares one column type.
                SSS = "select 0 Sno,max(Rdate) RDate,'Opening Balance ' Details," & _
                " cast(sum(Case when RecIss='I' then Amount Else -Amount end)  as varchar(20)) Amount from collection D  " & _
                " where isnull(de,'')<>'Y' and isnull(CashCounterReport,'')<>'N' " & TranWhere & " and CusCode=" & Cash & " and Rdate<'" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "'"
                SSS = SSS & " union all " & _
                " select 1 Sno,max(Rdate) RDate,'Collection (+) ' Details,cast(sum(Case when RecIss='I' then Amount Else 0 end) as varchar(20)) Credit from collection  D " & _
                 " where isnull(de,'')<>'Y' and isnull(CashCounterReport,'')<>'N'  " & TranWhere & " and CusCode=" & Cash & " and Rdate between '" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "'"
                SSS = SSS & " union all" & _
                " select 2 Sno,max(Rdate) RDate,'Payments (-) ' Details,cast(sum(Case when RecIss='R' then  Amount end) as varchar(20)) Debit from collection D  " & _
                 " where isnull(de,'')<>'Y' and isnull(CashCounterReport,'')<>'N'  " & TranWhere & " and CusCode=" & Cash & " and Rdate between '" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "'"
                SSS = SSS & " union all" & _
                " select 3 Sno,max(Rdate) RDate,'Closing Balance' Details," & _
                " cast(sum(Case when RecIss='I' then Amount Else -Amount end) as varchar(20)) Credit from collection D  " & _
                " where isnull(de,'')<>'Y' and isnull(CashCounterReport,'')<>'N'  " & TranWhere & " and CusCode=" & Cash & " and Rdate<='" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "'"
                SSS = SSS & " union all" & _
                " select 4 Sno,max(Rdate) RDate,'' Details,'' Credit from Sales  D " & _
                " where isnull(de,'')<>'Y' " & TranWhere & " and Rdate between '" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "'"
                SSS = SSS & " union all" & _
                " select 5 Sno,max(Rdate) RDate,'Sales Details' Details,'Values' Debit from Sales D  " & _
                " where isnull(de,'')<>'Y' " & TranWhere & " and Rdate between '" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "'"
                SSS = SSS & " union all" & _
                " select 6 Sno,max(Rdate) RDate,'Qty : ' + cast(sum(Case when RecIss='I' then Pieces Else 0 end) as varchar(20)) Details," & _
                "cast(sum(Case when RecIss='I' then Total Else 0 end) as varchar(20)) Credit from Sales  D " & _
                " where isnull(de,'')<>'Y' " & TranWhere & " and Rdate between '" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "'"
                SSS = SSS & " union all" & _
                " select 7 Sno,Null RDate,'' Details,'' Credit from BControl " & _
                " union all" & _
                " select top 1 8 Sno,Null RDate,'OutStanding Receipt & Payments' Details,'' Credit from " & _
                BACKDB & ".Dbo.SKOutStandSum" & Trim(Node_Id) & ""
                SSS = SSS & " union all" & _
                " select 9 Sno,Null RDate,'[+] ' + cast(sum(case when Amount>0 then Amount end) as varchar(20)) Credit," & _
                "'[-] ' + cast(sum(Case when Amount<0 then Amount*-1 end) as varchar(20)) Debit from " & _
                BACKDB & ".Dbo.SKOutStandSum" & Trim(Node_Id) & ""
                SSS = SSS & " Order by Sno "
            End If
            MainForm.WindowState = FormWindowState.Maximized
            LblBranchName.Focus() : lblcompname.Focus()
            ' When OP is 1, the operator must hold permission SK44. SKDATASETUP.EXE is then
            ' started and this program ends.
            If OP = 1 Then
                If SKVisible("SK44", Val(lblusercode.Text)) = True Then
                Else
                    MsgBox("Invalid User Pass") : Exit Sub
                End If
                Shell(SKCurDir & "\SKDATASETUP.EXE", AppWinStyle.NormalFocus)
                End
            End If
        Else
            ' Rejected login: the menus stay hidden, and both password boxes are cleared for
            ' another attempt.
            MainForm.MnuHelp.Visible = False : MainForm.MnuRelease.Visible = False
            MsgBox("Sorry Invalid Password", MsgBoxStyle.Information + MsgBoxStyle.MsgBoxSetForeground, "A.Sample")
            txtpassword.Text = Nothing : txtpasswordset.Text = Nothing : txtpassword.Focus()
            Exit Sub
        End If
    End Sub
End Class
