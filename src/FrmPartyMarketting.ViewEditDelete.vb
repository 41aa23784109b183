' Runs the view, edit, delete and import actions of the party form, and styles its buttons and
' fields on hover and focus. View empties the cusflx list. Pressing Enter on a list row loads that
' customer into the form, stores its code in Ecuscode and its branch in EdiBranch, and then
' switches to edit mode through CmdEdit_Click. Delete acts on whatever Ecuscode was last loaded.
' It flags the AcHeadMaster and Customer rows inside one transaction on the transaction
' connection. The shared adfun and ad values record the current action: 4 view, 2 edit, 3 delete,
' and ad is 7 while a row is being loaded.
Imports System.Data.SqlClient
Partial Public Class FrmPartyMarketting
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Sets view mode, empties the cusflx list, resets g to 1 and calls cls, then returns focus to
    ''' the name box for a new search.
    ''' </summary>
    Sub CmdView_Click(ByVal sender As Object, ByVal e As EventArgs) Handles CmdView.Click
        adfun = 4
        Me.cusflx.Clear()
        ad = 4
        g = 1
        Call cls()
        Me.TxtName.Focus()
    End Sub

    ''' <summary>
    ''' Enter loads the selected row and Escape hides the list. Any other key is ignored.
    ''' </summary>
    Public Sub cusflx_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles cusflx.KeyDown
        If e.KeyCode = Keys.Enter Then
            ad = 7
            With cusflx
                ' A row is used only if its second column is not blank and its seventh sub-item
                ' converts to a number above zero. That number is the cuscode. For example "125"
                ' gives cuscode=125, while "abc" gives 0 and nothing is loaded.
                If .SelectedItems.Count > 0 AndAlso Trim(.SelectedItems(0).SubItems(1).Text) <> "" AndAlso Val(.SelectedItems(0).SubItems(6).Text) > 0 Then
                    ' Customer is read from MAINDB and left-joined to AcHeadMaster, so a customer
                    ' with no ledger row still loads and baddebts defaults to 'N'. OpeningBal adds
                    ' amounts marked R and subtracts all others, skipping rows with de='Y'. Area
                    ' and agent names come from Top 1 subqueries. Val makes the cuscode a number
                    ' before it is joined into the text.
                    MainForm.RSS = SKDATA("select B.LastVisitTime,B.MemberClass,B.MemberOrganisation,B.OtherRemarks,B.KYCApproved,B.LastEntryDate,B.KYCAppDateTime,isnull(B.PB,'') PB,isnull(B.Itc,'') ITC,isnull(B.ITCPer,0) ITCPer,B.CusOrder,NameT,(select sum(case when RecIss='R' then Amount else -Amount end) from OpeningBal where CusCode=b.cuscode and isnull(de,'')<>'Y') OpeningBal,AcSubLedGroup,B.AreaCode,LocalOutState,TnGSTNo,LicenceName1,LicenceName2,LicenceNo1,LicenceNo2,LicenceNo3,LicenceNo4,LicenceNo5,LicenceNo6,LicenceNo1ExpDate,LicenceNo2ExpDate,LicenceNo3ExpDate,LicenceNo4ExpDate,LicenceNo5ExpDate,LicenceNo6ExpDate,ContactPersonCell,ContactPerson,(Select Top 1 AreaName from " & MAINDB & ".dbo.AreaMaster where AreaCode=b.AreaCode) AreaName,(Select Top 1 CusName from " & MAINDB & ".dbo.Customer where CusCode=b.AgentCode) AgentName,B.AgentCode,BankName,BankAcNo,IFSCCode,b.Category,CSTNo,ServiceTaxNo,TinNo,CreditDays,PanNo,Salutation,acgroup,isnull(a.baddebts,'N') baddebts,DealerSeal,Purity,b.cuscode,b.cusname,b.add1,b.add2,b.add3,b.doorno,b.area,b.city,B.State,b.cof,b.pincode,b.phone,b.cell,b.email,AcSubGroup,b.branch,B.CreditAmtLimit,b.AadharNo,b.Gstnos from " & MAINDB & ".dbo.Customer b left join AcHeadMaster a on a.cuscode=b.cuscode where b.cuscode=" & Val(.SelectedItems(0).SubItems(6).Text), TranCon)
                    ' Only the first row is read. If none comes back, the form and list stay as
                    ' they were.
                    If MainForm.RSS.Read Then
                        ' Appending "" turns a DBNull column into an empty string, so null columns
                        ' fill the boxes with blanks and do not fail.
                        Me.TxtName.Text = MainForm.RSS!cusname & ""
                        Me.TxtDoorNo.Text = MainForm.RSS!doorno & ""
                        Me.TxtAddress1.Text = MainForm.RSS!add1 & ""
                        Me.TxtAddress2.Text = MainForm.RSS!add2 & ""
                        Me.TxtAddress3.Text = MainForm.RSS!add3 & ""
                        Me.CboArea.Text = MainForm.RSS!area & ""
                        Me.CboCity.Text = MainForm.RSS!city & ""
                        Me.CboState.Text = MainForm.RSS!State & ""
                        Me.TxtPincode.Text = MainForm.RSS!pincode & ""
                        Me.TxtCellNo.Text = MainForm.RSS!cell & ""
                        Me.CboCategory.Text = MainForm.RSS!category & ""
                        ' The agent and the area are each shown as name, backtick, code. For
                        ' example, agent name Agent with code 12 shows as Agent`12, and a null
                        ' agent shows as a lone backtick.
                        Me.cboAgent.Text = MainForm.RSS!AgentName & "" & "`" & MainForm.RSS!AgentCode & ""
                        Me.CboAreaMaster.Text = MainForm.RSS!AreaName & "" & "`" & MainForm.RSS!AreaCode & ""
                        Me.TxtRouteNo.Text = Trim(MainForm.RSS!AreaCode & "")
                        Me.CboBusiness.Text = MainForm.RSS!MemberClass & ""
                        ' A blank MemberClass falls back to the first business in the list.
                        If Trim(Me.CboBusiness.Text) = "" Then
                            Me.CboBusiness.Text = Me.CboBusiness.Items.Item(0)
                        End If
                        Me.TxtBusinessWith.Text = MainForm.RSS!MemberOrganisation & ""
                        Me.TxtRemarks.Text = MainForm.RSS!OtherRemarks & ""
                        ' Remarks and Reason both receive OtherRemarks.
                        Me.TxtReason.Text = MainForm.RSS!OtherRemarks & ""
                        ' All three dates are unchecked first, so afterwards only the ones with a
                        ' stored value are checked.
                        Me.DtpLastVisit.Checked = False
                        Me.DtpLastEntry.Checked = False
                        Me.DtpLastCall.Checked = False
                        If Trim(MainForm.RSS!LastEntryDate & "") <> "" Then
                            Me.DtpLastEntry.Checked = True
                            ' The date is formatted to dd/MMM/yyyy text and assigned to Value. VB
                            ' converts that text back to a date.
                            Me.DtpLastEntry.Value = Format(MainForm.RSS!LastEntryDate, "dd/MMM/yyyy   hh:mm:ss tt")
                        End If
                        If Trim(MainForm.RSS!KYCAppDateTime & "") <> "" Then
                            Me.DtpLastCall.Checked = True
                            ' The KYC approval time is shown in the last-call picker.
                            Me.DtpLastCall.Value = Format(MainForm.RSS!KYCAppDateTime, "dd/MMM/yyyy   hh:mm:ss tt")
                        End If

                        If Trim(MainForm.RSS!LastVisitTime & "") <> "" Then
                            Me.DtpLastVisit.Checked = True
                            Me.DtpLastVisit.Value = Format(MainForm.RSS!LastVisitTime, "dd/MMM/yyyy   hh:mm:ss tt")
                        End If
                        ' EdiBranch and Ecuscode keep the loaded record's identity.
                        ' CmdDelete_Click builds its WHERE clause from Ecuscode.
                        EdiBranch = Val(MainForm.RSS!Branch & "")
                        Ecuscode = MainForm.RSS!cuscode

                        ' Hides the list, then calls CmdEdit_Click directly so the form enters
                        ' edit mode just as a button click would.
                        .Visible = False
                        Me.CmdEdit.Focus()
                        CmdEdit_Click(CmdEdit, SKClick)
                    End If
                End If
            End With
        ElseIf e.KeyCode = Keys.Escape Then
            Me.cusflx.Visible = False
            Me.TxtName.Focus()
        End If
    End Sub

    ''' <summary>
    ''' Sets edit mode 2 for both adfun and ad, and returns focus to the name box.
    ''' </summary>
    Private Sub CmdEdit_Click(ByVal sender As Object, ByVal e As EventArgs) Handles CmdEdit.Click
        adfun = 2
        ad = 2
        Me.TxtName.Focus()
    End Sub

    ''' <summary>
    ''' Deletes softly after a Yes/No prompt whose default is No. The rows stay in place and are
    ''' marked with the delete date, time and staff code, with de='Y'.
    ''' </summary>
    Private Sub CmdDelete_Click(ByVal sender As Object, ByVal e As EventArgs) Handles CmdDelete.Click
        adfun = 3
        ad = 3
        If MsgBox("DO YOU WANT CONFIRM DELETE", MsgBoxStyle.Question + vbYesNo + vbDefaultButton2, "QuavaRex Warning Message") = MsgBoxResult.Yes Then
            StrColumn = "dedated='" & Now.ToString("dd/MMM/yyyy") & "',"
            StrColumn += "Transfered='',BckUp='',"
            ' Parts of the time are not zero-padded. For example, 14:05:07 is stored as 14:5:7.
            StrColumn += "detime='" & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "',"
            ' The staff code is read from the main form's user-code label. Non-numeric text
            ' becomes 0.
            StrColumn += "destaff=" & Val(Trim(frmSKSUNMAIN.lblusercode.Text)) & ","
            StrColumn += "de='Y'"
            ' From here on, any runtime error jumps to L1, where the text of Err.Description
            ' decides between rollback and commit.
            On Error GoTo L1
            Dim TraCn As SqlConnection = New SqlConnection(MainStr)
            Dim TraConT As SqlConnection = New SqlConnection(TranStr)
            Dim TraCmd, TraCmdT As SqlCommand
            Dim TraReadT, TraRead As SqlDataReader
            Dim TraTrans As SqlTransaction
            TraCn.Open()
            TraConT.Open()
            TraCmd = New SqlCommand("Select * from sysobjects", TraCn)
            TraRead = TraCmd.ExecuteReader
            ' Each sysobjects reader is closed before the connection runs more commands. A
            ' SqlConnection without multiple active result sets cannot run a command while a
            ' reader is open.
            If Not TraRead.IsClosed Then TraRead.Close()
            TraCmdT = New SqlCommand("select * from sysobjects", TraConT)
            TraReadT = TraCmdT.ExecuteReader
            If Not TraReadT.IsClosed Then TraReadT.Close()
            ' The transaction exists only on the TranStr connection. The Customer update reaches
            ' MAINDB through a database-qualified name on that same connection, so both flags
            ' commit or roll back together.
            TraTrans = TraConT.BeginTransaction
            TraCmdT.Transaction = TraTrans
            TraCmdT.CommandText = "update AcHeadMaster set " & StrColumn & " where cuscode=" & Ecuscode
            TraCmdT.ExecuteNonQuery()
            TraCmdT.CommandText = "update " & MAINDB & ".Dbo.Customer set " & StrColumn & " where cuscode=" & Ecuscode
            TraCmdT.ExecuteNonQuery()
' This line is reached either by falling through after both updates or by the error jump. An empty
' Err.Description means both updates ran.
L1:         If Trim(Err.Description) <> "" Then
                MsgBox(Err.Description)
                ' On error the transaction is rolled back only if it was created. A failure before
                ' BeginTransaction leaves TraTrans as Nothing.
                If TraTrans IsNot Nothing Then TraTrans.Rollback()
            Else
                TraTrans.Commit()
                MsgBox("Delete Sucess", MsgBoxStyle.Information + MsgBoxStyle.MsgBoxSetForeground, "S.Solsatro")
                Me.CmdAdd.Focus()
            End If
            ' Both connections are disposed on the success path and on the error path.
            If TraCn IsNot Nothing Then TraCn.Dispose()
            If TraConT IsNot Nothing Then TraConT.Dispose()
        End If
    End Sub


    ''' <summary>
    ''' Exiting minimises the form rather than closing it, shows MainForm.Picture1 and calls
    ''' MainForm.ViewSet.
    ''' </summary>
    Private Sub CmdExit_Click(ByVal sender As Object, ByVal e As EventArgs) Handles CmdExit.Click
        MainForm.Picture1.Visible = True
        Me.WindowState = FormWindowState.Minimized
        MainForm.ViewSet()
    End Sub
    ''' <summary>
    ''' Every button's hover handler passes 1 to BackColorButton and its leave handler passes 0, so
    ''' each button is highlighted only while the pointer is over it.
    ''' </summary>
    Private Sub CmdAdd_MouseHover(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmdAdd.MouseHover
        BackColorButton(sender, 1)
    End Sub

    Private Sub CmdAdd_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmdAdd.MouseLeave
        BackColorButton(sender, 0)
    End Sub

    Private Sub CmdDelete_MouseHover(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmdDelete.MouseHover
        BackColorButton(sender, 1)
    End Sub

    Private Sub CmdDelete_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmdDelete.MouseLeave
        BackColorButton(sender, 0)
    End Sub

    Private Sub CmdEdit_MouseHover(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmdEdit.MouseHover
        BackColorButton(sender, 1)
    End Sub

    Private Sub CmdEdit_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmdEdit.MouseLeave
        BackColorButton(sender, 0)
    End Sub

    Private Sub CmdExit_MouseHover(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmdExit.MouseHover
        BackColorButton(sender, 1)
    End Sub

    Private Sub CmdExit_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmdExit.MouseLeave
        BackColorButton(sender, 0)
    End Sub

    Private Sub cmdMain_MouseHover(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdMain.MouseHover
        BackColorButton(sender, 1)
    End Sub

    Private Sub cmdMain_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdMain.MouseLeave
        BackColorButton(sender, 0)
    End Sub

    Private Sub CmdSave_MouseHover(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmdSave.MouseHover
        BackColorButton(sender, 1)
    End Sub

    Private Sub CmdSave_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmdSave.MouseLeave
        BackColorButton(sender, 0)
    End Sub

    Private Sub CmdView_MouseHover(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmdView.MouseHover
        BackColorButton(sender, 1)
    End Sub

    Private Sub CmdView_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmdView.MouseLeave
        BackColorButton(sender, 0)
    End Sub
    ''' <summary>
    ''' The control arrives as Object, so the property sets below are late-bound. On Error Resume
    ''' Next skips any property a control does not have. Pattern 1 gives hot pink with black text
    ''' and no border. Any other value gives a transparent background, blue text and a 2-pixel
    ''' border.
    ''' </summary>
    Private Sub BackColorButton(ByVal Str As Object, ByVal Pattern As Integer)
        On Error Resume Next
        With Str
            If Pattern = 1 Then
                .BackgroundImage = Nothing
                .BackColor = Color.HotPink
                .ForeColor = Color.Black
                .flatappearance.bordersize = 0
            Else
                .BackgroundImage = Nothing
                .BackColor = Color.Transparent
                .ForeColor = Color.Blue
                .flatappearance.bordersize = 2
            End If
        End With
    End Sub
    ''' <summary>
    ''' Highlights the business combo on entry through BackColorSk(…, 1), and its leave handler
    ''' resets it with 0.
    ''' </summary>
    Private Sub CboBusiness_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboBusiness.Enter
        BackColorSk(sender, 1)
    End Sub

    ''' <summary>
    ''' On Enter the details frame is hidden first. A blank business shows a message and keeps
    ''' focus. "OTHERS", in any letter case, reopens the frame for details. Any other value clears
    ''' the details and remarks, including remarks loaded from the record, and moves to the
    ''' last-entry date.
    ''' </summary>
    Private Sub CboBusiness_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CboBusiness.KeyDown
        If e.KeyCode = Keys.Enter Then
            Me.FrameBusiness.Visible = False
            If Trim(Me.CboBusiness.Text) = "" Then
                MsgBox("Invalid Business")
                Exit Sub
            End If
            If UCase(Trim(Me.CboBusiness.Text)) = "OTHERS" Then
                Me.FrameBusiness.Visible = True
                Me.TxtBusinessWith.Focus()
            Else
                Me.TxtBusinessWith.Text = ""
                Me.TxtRemarks.Text = ""
                Me.TxtReason.Text = ""
                Me.DtpLastEntry.Focus()
            End If
        End If
    End Sub

    Private Sub CboBusiness_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboBusiness.Leave
        BackColorSk(sender, 0)
    End Sub
    Private Sub CboBusiness_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboBusiness.SelectedIndexChanged

    End Sub


    Private Sub TxtCellNo_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtCellNo.TextChanged

    End Sub

    Private Sub CboAreaMaster_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboAreaMaster.SelectedIndexChanged
    End Sub

    Private Sub TxtLastTransaction_Enter(ByVal sender As Object, ByVal e As System.EventArgs)
        BackColorSk(sender, 1)
    End Sub

    Private Sub TxtLastTransaction_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs)
        If e.KeyCode = Keys.Enter Then
            Me.DtpLastCall.Focus()
        End If
    End Sub

    Private Sub TxtLastTransaction_Leave(ByVal sender As Object, ByVal e As System.EventArgs)
        BackColorSk(sender, 0)
    End Sub

    Private Sub TxtLastTransaction_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs)
    End Sub

    ''' <summary>
    ''' Enter on the last-call date moves focus to the agent box.
    ''' </summary>
    Private Sub DtpLastCall_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles DtpLastCall.KeyDown
        If e.KeyCode = Keys.Enter Then
            Me.cboAgent.Focus()
        End If
    End Sub

    Private Sub DtpLastCall_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles DtpLastCall.ValueChanged

    End Sub

    Private Sub cboAgent_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboAgent.SelectedIndexChanged
    End Sub

    Private Sub TxtRouteNo_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtRouteNo.Enter
        BackColorSk(sender, 1)
    End Sub

    ''' <summary>
    ''' On Enter a non-blank route number is looked up among areas whose active flag is not 'N'; a
    ''' null flag counts as active. Quotes are doubled before being added to the query, so R'1 is
    ''' sent as 'R''1'. A match selects the first area found and moves focus to the name box. No
    ''' match shows a message and keeps focus here. A blank route skips the lookup and goes to the
    ''' name box.
    ''' </summary>
    Private Sub TxtRouteNo_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtRouteNo.KeyDown
        If e.KeyCode = Keys.Enter Then
            If Trim(Me.TxtRouteNo.Text) <> "" Then
                CboAreaMaster = FillComboBox1(CboAreaMaster, "Select AreaName Name,AreaCode code from AreaMaster where isnull(active,'')<>'N' and isnull(AreaCode,'')='" & Replace(Trim(Me.TxtRouteNo.Text), "'", "''") & "'", MainCon, "", 0)
                If Me.CboAreaMaster.Items.Count > 0 Then
                    Me.CboAreaMaster.Text = Me.CboAreaMaster.Items.Item(0)
                Else
                    MsgBox("Invalid Route No")
                    Exit Sub
                End If
            End If
            Me.TxtName.Focus()
        End If
    End Sub

    Private Sub TxtRouteNo_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtRouteNo.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub TxtRouteNo_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtRouteNo.TextChanged
    End Sub

    ''' <summary>
    ''' Copies rows that are not yet in the SRRAP databases from the matching LANVALIO80 databases.
    ''' Year-specific names use characters 6 to 9 of TRANDB, so a TRANDB of ABCDE2324 gives
    ''' LANVALIO802324 and SRRAP2324. Every insert runs on TranCon with fully qualified names.
    ''' </summary>
    Private Sub CmdImport_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdImport.Click
        Dim SCol As String
        Dim SFromDB As String = Nothing
        Dim STODB As String
        SFromDB = "LANVALIO80" & Mid(Trim(TRANDB), 6, 4)
        STODB = "SRRAP" & Mid(Trim(TRANDB), 6, 4)
        If Trim(SFromDB) = "" Or Trim(STODB) = "" Then
            MsgBox("Invalid Selection")
            Exit Sub
        End If
        ' The same column list is used for the insert and the select, so the columns line up one
        ' to one. Rows whose cuscode already exists in the target are left out, so running the
        ' import again adds only new codes.
        SCol = FetchCol("AcHeadMaster", "", TranCon, 1)
        SKCREATE("insert into " + STODB & ".Dbo.AcHeadMaster(" & SCol & ") select " & SCol & " from " + SFromDB & ".Dbo.AcHeadMaster where cuscode not in(Select CusCode from " & STODB & ".Dbo.AcHeadMaster) ", TranCon)
        ' Customer, AgentMaster and Operator are copied between fixed main database names. The
        ' copy is keyed on CusCode, AgentCode and Oper_Code respectively.
        SFromDB = "LANVALIO80MAIN"
        STODB = "SRRAPMAIN"
        If Trim(SFromDB) = "" Or Trim(STODB) = "" Then
            MsgBox("Invalid Selection")
            Exit Sub
        End If
        SCol = FetchCol("Customer", "", MainCon, 1)
        SKCREATE("insert into " + STODB & ".Dbo.Customer(" & SCol & ") select " & SCol & " from " + SFromDB & ".Dbo.Customer where cuscode not in(Select CusCode from " & STODB & ".Dbo.Customer) ", TranCon)
        SCol = FetchCol("AgentMaster", "", MainCon, 1)
        SKCREATE("insert into " + STODB & ".Dbo.AgentMaster(" & SCol & ") select " & SCol & " from " + SFromDB & ".Dbo.AgentMaster where AgentCode not in(Select AgentCode from " & STODB & ".Dbo.AgentMaster) ", TranCon)
        SCol = FetchCol("Operator", "", MainCon, 1)
        SKCREATE("insert into " + STODB & ".Dbo.Operator(" & SCol & ") select " & SCol & " from " + SFromDB & ".Dbo.Operator where Oper_Code not in(Select Oper_Code from " & STODB & ".Dbo.Operator) ", TranCon)
        MsgBox("Import Over")
    End Sub
End Class
