' Maintains material rates that are not tied to a party (CusCode 0) in the RateMaster table, and
' also lists the rates already held for one chosen party. Entry is a keyboard chain: F1 fills a
' combo with "Name`Code" items, Enter checks the number after the backtick and moves focus from
' party to material to rate, and Enter on the rate calls save. save retires the material's current
' general rate and inserts the new one inside a head-office transaction, and repeats the insert in
' a second transaction on the local database when HeadOffice is False. The view panel loads the
' active general rates into a grid, where R edits a rate and Delete soft-deletes a row by Rno.
' Many lookups run through MainForm's shared command and reader fields on HeadMainCon, closing and
' reopening that connection before each query.
Imports System.Data.SqlClient
Public Class FrmRateMasterAll
    ''' <summary>
    ''' R counts rows while the list loops fill controls and indexes the item being built. EntMode
    ''' is set to 1 when a new entry starts or the grid panel is closed.
    ''' </summary>
    Dim R As Integer, EntMode As Integer
    ''' <summary>
    ''' StrColumn and StrInsert hold the matching column and value lists that save builds. Inside
    ''' save the SkCon field is hidden by a local variable of the same name.
    ''' </summary>
    Dim SkCon As String, StrColumn As String, StrInsert As String
    ''' <summary>
    ''' True only after HoConChk has opened the head-office connection.
    ''' </summary>
    Dim HoCon As Boolean
    Dim InActivated As Boolean
    ''' <summary>
    ''' Activated fires each time the form regains focus. Size and position are reset and the
    ''' head-office connection is reopened every time, but not again while its own message box closes.
    ''' </summary>
    Private Sub FrmRateMasterAll_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Activated
        If InActivated Then Exit Sub
        InActivated = True
        Me.Width = 1024
        Me.Height = 768
        Me.Left = 0
        Me.Top = 0
        Me.KeyPreview = True
        LblTrans.Text = " RATE MASTER ALL"
        Call HoConChk()
        If HoCon = False Then
            MsgBox("Head Office Not Set")
        Else

        End If
        ' Cleared last so that a later genuine activation runs the reset and the check again.
        InActivated = False
    End Sub

    Private Sub FrmRateMasterAll_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        MainForm.Picture1.Visible = True
        VFrmRateMasterAll = False
        MainForm.ViewSet()
    End Sub

    ''' <summary>
    ''' On first show WinForms raises Load before Activated, so this check and its message run once
    ''' here and again in Activated.
    ''' </summary>
    Private Sub FrmRateMasterAll_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.Width = 1024
        Me.Height = 768
        Me.Left = 0
        Me.Top = 0
        Me.KeyPreview = True
        Call HoConChk()
        If HoCon = False Then
            MsgBox("Head Office Not Set")
        Else

        End If
    End Sub
    ''' <summary>
    ''' Points HeadMainCon at HeadMainStr and opens it, and sets HoCon to True only if Open
    ''' succeeds. On failure the error text is shown and HoCon stays False, so the caller then shows
    ''' its own "Head Office Not Set" message as well.
    ''' </summary>
    Private Sub HoConChk()
        On Error GoTo L0
        Dim RsHo As SqlClient.SqlDataReader
        HoCon = False
        ' ConnectionState.Closed is 0, so any other state tests true. The connection is closed
        ' before its string is replaced, because an open SqlConnection refuses a new
        ' ConnectionString.
        If HeadMainCon.State Then HeadMainCon.Close()
        HeadMainCon.ConnectionString = HeadMainStr
        HeadMainCon.Open()
        HoCon = True
        Exit Sub
L0:
        MsgBox(Err.Description)
    End Sub
    ''' <summary>
    ''' Str is late-bound, so any control with a BackColor property works; one without it fails at
    ''' run time. Pattern 1 gives aqua, used by the Enter handlers, and every other value gives
    ''' white, used by the Leave handlers.
    ''' </summary>
    Sub BackColorSk(ByVal Str As Object, ByVal Pattern As Integer)
        If Pattern = 1 Then
            Str.backcolor = Color.Aqua
        Else
            Str.backcolor = Color.White
        End If
    End Sub
    ''' <summary>
    ''' Ends the program once MainForm's from-date is later than its to-date.
    ''' </summary>
    Private Sub SkTimer_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SkTimer.Tick
        If MainForm.DtpFrDate.Value > MainForm.DtpToDate.Value Then
            ' Stopped before the message box so further ticks cannot open more boxes while it
            ' waits. End then terminates the whole application.
            SkTimer.Enabled = False
            MsgBox("License Expired")
            End
        End If
    End Sub
    ''' <summary>
    ''' Also called at the end of save to clear the rate and start the next entry at the party
    ''' combo.
    ''' </summary>
    Private Sub CmdAdd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdAdd.Click
        EntMode = 1
        TxtRate.Text = ""
        CmbParty.Focus()
    End Sub
    Private Sub CmbParty_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmbParty.Enter
        Call BackColorSk(sender, 1)

    End Sub

    ''' <summary>
    ''' Enter checks the party code, confirms the customer exists on the head office, lists that
    ''' party's active rates in cusflx, and moves on to the material. F1 reloads the party list from
    ''' the transaction database.
    ''' </summary>
    Private Sub CmbParty_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CmbParty.KeyDown
        Dim BB, II As String
        Dim MyProItem As ListViewItem
        If e.KeyCode = Keys.Enter Then
            ' The code is what follows the backtick. For "ACME`42", InStr gives 5, Mid from 6
            ' gives "42" and Val gives 42. Text with no backtick makes InStr 0, so the whole text
            ' goes to Val, and a plain name yields 0 and is rejected.
            If Val(Trim(Mid(CmbParty.Text, InStr(Trim(CmbParty.Text), "`") + 1))) = 0 Then
                MsgBox("Party Name Invalid")
                CmbParty.Focus()
            Else
                MainForm.StrSql = New SqlClient.SqlCommand("select * from Customer where cuscode=" & Val(Trim(Mid(CmbParty.Text, InStr(Trim(CmbParty.Text), "`") + 1))) & "", HeadMainCon)
                ' Closing and reopening the shared connection releases any reader left open by an
                ' earlier query, because a connection without multiple active result sets serves
                ' one open reader at a time.
                If MainForm.StrSql.Connection.State Then MainForm.StrSql.Connection.Close()
                MainForm.StrSql.Connection.Open()
                MainForm.StrSql.ExecuteNonQuery()
                MainForm.RSS = MainForm.StrSql.ExecuteReader
                If MainForm.RSS.Read = False Then
                    MsgBox("Invalid Vendor")
                    Exit Sub
                End If
                With Me.cusflx
                    .Visible = True
                    If Val(Trim(Mid(CmbParty.Text, InStr(Trim(CmbParty.Text), "`") + 1))) > 0 Then
                        .Clear()
                        ' Rno at width 1 and GasName at width 0 stay effectively hidden. The
                        ' column order must match the order in which subitems are added below.
                        .Columns.Add("Rno", 1, HorizontalAlignment.Center)
                        .Columns.Add("PartyName", 400, HorizontalAlignment.Left)
                        .Columns.Add("GasName", 0, HorizontalAlignment.Left)
                        .Columns.Add("Meterial Name", 225, HorizontalAlignment.Left)
                        .Columns.Add("Rate", 100, HorizontalAlignment.Right)
                        Dim StrGetStr As String
                        ' Lists only rows not flagged deleted (de 'Y') and not inactive (Active
                        ' 'N'), with party and material names looked up by code. GasName is always
                        ' Null here.
                        StrGetStr = "Select rno,(Select Top 1 CusName from Customer where CusCode=S.CusCode) PartyName,Null GasName,(Select Top 1 SubProName from SubProduct where SubCode=S.SubCode) MeterialName,Rate,SubCode,CusCode from RateMaster s  where isnull(S.de,'')<>'Y' "
                        StrGetStr = StrGetStr & " and isnull(S.Active,'')<>'N' "
                        StrGetStr = StrGetStr & " and S.CusCode=" & Val(Trim(Mid(CmbParty.Text, InStr(Trim(CmbParty.Text), "`") + 1))) & ""
                        StrGetStr = StrGetStr & " order by PartyName,MeterialName"
                        MainForm.StrSql = New SqlClient.SqlCommand(StrGetStr, HeadMainCon)
                        If MainForm.StrSql.Connection.State Then MainForm.StrSql.Connection.Close()
                        MainForm.StrSql.Connection.Open()
                        MainForm.StrSql.ExecuteNonQuery()
                        MainForm.RSS = MainForm.StrSql.ExecuteReader()
                        R = 0 : Dim RowNo As Integer
                        While MainForm.RSS.Read
                            ' Appending "" turns a DBNull field into an empty string, so missing
                            ' values show as blank rather than raising an error.
                            .Items.Add(IIf((MainForm.RSS.Item("Rno") & "") = "", "", MainForm.RSS.Item("Rno")))
                            ' SubItems.Add(0) creates a subitem with text "0", and its text is
                            ' then replaced at once with the field value.
                            .Items(R).SubItems.Add(0).Text = IIf((MainForm.RSS.Item("PartyName") & "") = "", "", MainForm.RSS.Item("PartyName"))
                            .Items(R).SubItems.Add(1).Text = IIf((MainForm.RSS.Item("GasName") & "") = "", "", MainForm.RSS.Item("GasName"))
                            .Items(R).SubItems.Add(2).Text = IIf((MainForm.RSS.Item("MeterialName") & "") = "", "", MainForm.RSS.Item("MeterialName"))
                            .Items(R).SubItems.Add(3).Text = IIf((MainForm.RSS.Item("Rate") & "") = "", "", MainForm.RSS.Item("Rate"))
                            R = R + 1
                        End While
                    End If
                End With
                CboProduct.Focus()
            End If
        ElseIf e.KeyCode = Keys.F1 Then
            With Me.CmbParty
                .Items.Clear()
                ' Loads every account head not flagged deleted whose category is CUSTOMER or
                ' VENDOR, taking the name from the customer table in the MAINDB database over
                ' TranCon.
                MainForm.StrSql = New SqlClient.SqlCommand("select (select CusName from " & MAINDB & ".dbo.customer where cuscode =a.cuscode) CusName,CusCode from AcHeadMaster a where isnull(de,'')<>'Y' and isnull(Category,'') in('CUSTOMER','VENDOR') Order By CusName", TranCon)
                If MainForm.StrSql.Connection.State Then MainForm.StrSql.Connection.Close()
                MainForm.StrSql.Connection.Open()
                MainForm.StrSql.ExecuteNonQuery()
                MainForm.RSS = MainForm.StrSql.ExecuteReader
                R = 0
                Do While MainForm.RSS.Read
                    ' Each item is stored as "Name`Code", the form that the Enter checks parse
                    ' with the backtick.
                    .Items.Add(IIf(Trim(MainForm.RSS.Item("CusName") & "") = "", "", Trim(MainForm.RSS.Item("CusName") & "")) & "`" & IIf((MainForm.RSS.Item("CusCode") & "") = "", "", MainForm.RSS.Item("CusCode")))
                    R = R + 1
                Loop
                If R > 0 Then
                    ' Shows the first party so that Enter can be pressed straight away.
                    .Text = .Items(0)
                    .Focus()
                Else
                    MsgBox("Party Name Empty")
                End If
            End With
        End If
    End Sub
    Private Sub CmbParty_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmbParty.Leave
        Call BackColorSk(sender, 0)
    End Sub
    Private Sub CboProduct_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboProduct.Enter
        Call BackColorSk(sender, 1)
    End Sub
    ''' <summary>
    ''' Enter lets focus reach the rate box only when the material code after the backtick is
    ''' nonzero and belongs to an active SubProduct row. F1 refills the list and opens it.
    ''' </summary>
    Private Sub CboProduct_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CboProduct.KeyDown
        If e.KeyCode = Keys.Enter Then
            If Val(Trim(Mid(CboProduct.Text, InStr(Trim(CboProduct.Text), "`") + 1))) = 0 Then
                MsgBox("Invalid Meterial Name")
                Exit Sub
            End If
            Dim RsSubCode As SqlClient.SqlDataReader
            RsSubCode = SKDATA("select * from SubProduct where isnull(Active,'')<>'N' and SubCode=" & Val(Trim(Mid(CboProduct.Text, InStr(Trim(CboProduct.Text), "`") + 1))) & "", HeadMainCon)
            If RsSubCode.Read = False Then
                MsgBox("INVALID Meterial Name")
                Exit Sub
            End If
            TxtRate.Focus()
        ElseIf e.KeyCode = Keys.F1 Then
            ' FillComboBox1 receives the Name/Code query for active materials, and its result
            ' replaces the CboProduct reference.
            CboProduct = FillComboBox1(CboProduct, "select SubProName Name,SubCode Code from SubProduct where isnull(Active,'')<>'N' order by SubProName", HeadMainCon, "", 1)
            CboProduct.Focus()
            ' F4 drops the combo's list open so the user can pick at once.
            SendKeys.Send("{F4}")
        End If
    End Sub
    Private Sub CboProduct_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboProduct.Leave
        Call BackColorSk(sender, 0)
    End Sub
    Private Sub TxtRate_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtRate.Enter
        Call BackColorSk(sender, 1)
    End Sub
    Private Sub TxtRate_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtRate.KeyDown
        If e.KeyCode = Keys.Enter Then
            ' Val reads leading digits, so "12.5" gives 12.5 while "", "abc" or "0" give 0 and are
            ' rejected.
            If Val(TxtRate.Text) = 0 Then
                MsgBox("Invalid Rate")
                Exit Sub
            End If
            Call save()
        End If
    End Sub
    ''' <summary>
    ''' Runs the material and rate checks again, asks for confirmation, then writes the new general
    ''' rate (CusCode 0). Head-office and local writes each run in their own transaction and are
    ''' committed or rolled back together at D0.
    ''' </summary>
    Private Sub save()
        Dim HeadConVou As New SqlConnection, MainConVou As New SqlConnection
        Dim SqlTranHead As SqlTransaction, SqlTran As SqlTransaction
        Dim RsSubCode As SqlClient.SqlDataReader
        RsSubCode = SKDATA("select * from SubProduct where isnull(Active,'')<>'N' and SubCode=" & Val(Trim(Mid(CboProduct.Text, InStr(Trim(CboProduct.Text), "`") + 1))) & "", HeadMainCon)
        If RsSubCode.Read = False Then
            MsgBox("Invalid Meterial Name")
            Exit Sub
        End If
        If Val(Trim(Mid(CboProduct.Text, InStr(Trim(CboProduct.Text), "`") + 1))) = 0 Then
            MsgBox("Invalid Meterial Name")
            Exit Sub
        End If
        If Val(TxtRate.Text) = 0 Then
            MsgBox("Invalid Rate")
            Exit Sub
        End If
        Dim SkCon As String
        ' The answer is held as a string and compared with vbYes through implicit conversion. Any
        ' answer other than Yes leaves the form unchanged.
        SkCon = MsgBox("Do You Want Add Record", vbQuestion + vbYesNo, "Lantalor Question?")
        If SkCon = vbYes Then
            ' Columns and values are appended in pairs. The two lists must stay in the same order
            ' and count, with a comma after every entry except the last.
            StrColumn = "ProCode," : StrInsert = Val(Trim(Mid(CboProduct.Text, InStr(Trim(CboProduct.Text), "`") + 1))) & ","
            StrColumn = StrColumn & "Rate," : StrInsert = StrInsert & Val(TxtRate.Text) & ","
            StrColumn = StrColumn & "FrDate," : StrInsert = StrInsert & "'" & Format(DtpDcDate.Value, "dd/MMM/yyyy") & "',"
            ' CusCode 0 marks a rate not tied to any party. The retire step and the view both
            ' select on CusCode=0.
            StrColumn = StrColumn & "CusCode," : StrInsert = StrInsert & "" & 0 & ","
            ' SubCode receives the same material code as ProCode.
            StrColumn = StrColumn & "SubCode," : StrInsert = StrInsert & "" & Val(Trim(Mid(CboProduct.Text, InStr(Trim(CboProduct.Text), "`") + 1))) & ","
            StrColumn = StrColumn & "Active," : StrInsert = StrInsert & "'Y',"
            StrColumn = StrColumn & "updated," : StrInsert = StrInsert & "'" & Now.ToString("dd/MMM/yyyy") & "',"
            ' Parts are not zero-padded, so 9 hours 5 minutes 7 seconds is stored as "9:5:7".
            StrColumn = StrColumn & "uptime," : StrInsert = StrInsert & "'" & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "',"
            StrColumn = StrColumn & "upstaff," : StrInsert = StrInsert & "" & Val(Trim(frmSKSUNMAIN.lblusercode.Text)) & ","
            StrColumn = StrColumn & "de" : StrInsert = StrInsert & "'N'"
            ' From here any run-time error jumps to D0 with Err still set, and the transactions
            ' opened below are then rolled back.
            On Error GoTo D0
            Dim RsHeadConVou As SqlClient.SqlDataReader
            RsHeadConVou = SKDATA("Select * from Code ", HeadMainCon)
            If RsHeadConVou.IsClosed = False Then RsHeadConVou.Close()
            HeadConVou = New SqlConnection(HeadMainStr)
            HeadConVou.Open()
            ' Opens a separate connection for the transaction and runs a throwaway query on it. An
            ' unreachable server fails here, before any write.
            Dim HeadTranVou As New SqlCommand("Select * from sysobjects", HeadConVou)
            Dim RsHead As SqlClient.SqlDataReader = HeadTranVou.ExecuteReader()
            If RsHead.IsClosed = False Then RsHead.Close()
            Dim MainTranVou As SqlCommand
            ' When HeadOffice is False a second connection to MainStr is opened and probed the
            ' same way.
            If HeadOffice = False Then
                MainConVou = New SqlConnection(MainStr)
                MainConVou.Open()
                MainTranVou = New SqlCommand("Select * from sysobjects", MainConVou)
                Dim RsMain As SqlClient.SqlDataReader = MainTranVou.ExecuteReader()
                If RsMain.IsClosed = False Then RsMain.Close()
            End If
            ' Transactions start only after both connections are open, and each command is
            ' attached to its own transaction.
            SqlTranHead = HeadConVou.BeginTransaction()
            HeadTranVou.Transaction = SqlTranHead
            If HeadOffice = False Then
                SqlTran = MainConVou.BeginTransaction()
                MainTranVou.Transaction = SqlTran
            End If
            ' Retires every active general rate for this material on the head office, stamping the
            ' user, date and time. After this step at most the new row stays active for the
            ' material.
            HeadTranVou.CommandText = "Update RateMaster set Active='N',de='Y',destaff=" & Val(Trim(frmSKSUNMAIN.lblusercode.Text)) & ",dedated='" & Now.ToString("dd/MMM/yyyy") & "',detime='" & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "' where isnull(Active,'')<>'N' and SubCode=" & Val(Trim(Mid(CboProduct.Text, InStr(Trim(CboProduct.Text), "`") + 1))) & " and Cuscode=0 "
            HeadTranVou.ExecuteNonQuery()
            ' Inserts the new row inside the same head-office transaction, so the retire and the
            ' insert commit or roll back as one.
            HeadTranVou.CommandText = "insert into RateMaster(" & StrColumn & ") values (" & StrInsert & ")"
            HeadTranVou.ExecuteNonQuery()
            If HeadOffice = False Then
                ' Only the insert is repeated on the local database; the retire step runs on the
                ' head office alone.
                MainTranVou.CommandText = "insert into RateMaster(" & StrColumn & ") values (" & StrInsert & ")"
                MainTranVou.ExecuteNonQuery()
            End If
D0:
            If Trim(Err.Description) <> "" Then
                MsgBox(Err.Description)
                ' A transaction keeps its Connection until it is committed or rolled back. The
                ' test skips a transaction that was never begun, since SqlTranHead stays Nothing
                ' if an error struck before BeginTransaction.
                If SqlTranHead IsNot Nothing AndAlso SqlTranHead.Connection IsNot Nothing Then SqlTranHead.Rollback()
                If HeadOffice = False AndAlso SqlTran IsNot Nothing AndAlso SqlTran.Connection IsNot Nothing Then SqlTran.Rollback()
            Else
                ' The head office commits first, and the local transaction commits only when
                ' HeadOffice is False.
                SqlTranHead.Commit()
                If HeadOffice = False Then SqlTran.Commit()
                MsgBox("Rate Master UpDate Success", MsgBoxStyle.Information + MsgBoxStyle.MsgBoxSetForeground, "S.Solsatro")
            End If
            ' MainConVou was created empty at declaration, so closing it is harmless when
            ' HeadOffice is True and it was never opened.
            HeadConVou.Close()
            MainConVou.Close()
            Call CmdAdd_Click(CmdAdd, SKClick)
        End If
    End Sub
    Private Sub TxtRate_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtRate.Leave
        Call BackColorSk(sender, 0)
    End Sub
    Private Sub TxtRate_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtRate.TextChanged

    End Sub

    ''' <summary>
    ''' Opens its own head-office connection, loads the active general rates, optionally only for
    ''' the material chosen in cboEProName, and binds them to the DataProduct grid.
    ''' </summary>
    Private Sub CmdView_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdView.Click
        FrameView.Visible = True
        Dim ConSal As New SqlConnection
        ConSal.ConnectionString = HeadMainStr
        ConSal.Open()
        Dim StrSaleBill As String
        StrSaleBill = "Select rno,(Select Top 1 CusName from Customer where CusCode=S.CusCode) PartyName,Null GasName,(Select Top 1 SubProName from SubProduct where SubCode=S.SubCode) MeterialName,Rate,SubCode,CusCode from RateMaster s  where isnull(S.de,'')<>'Y' "
        StrSaleBill = StrSaleBill & " and isnull(S.Active,'')<>'N' "
        StrSaleBill = StrSaleBill & " and S.CusCode=0"
        ' The material filter is added only when cboEProName holds a code above 0. An empty or
        ' nameless entry lists all materials.
        If Val(Trim(Mid(cboEProName.Text, InStr(Trim(cboEProName.Text), "`") + 1))) > 0 Then StrSaleBill = StrSaleBill & " and S.SubCode=" & Val(Trim(Mid(cboEProName.Text, InStr(Trim(cboEProName.Text), "`") + 1))) & ""
        StrSaleBill = StrSaleBill & " order by PartyName,MeterialName"
        Dim cmdSaleBill As New SqlDataAdapter(StrSaleBill, ConSal)
        Dim DsSkSaleBill As New DataSet
        ' The table name carries Node_Id, and the same name is used to pick the table out of the
        ' DataSet below.
        cmdSaleBill.Fill(DsSkSaleBill, "SKRateMaster" & Node_Id)
        ConSal.Close()
        With DataProduct
            .Visible = True
            FrameView.Top = 75
            FrameView.Height = 600
            FrameView.Width = 1050
            FrameView.Left = 0
            DataProduct.Height = 475
            ' Clearing DataSource first makes the grid rebuild its columns from the new table.
            .DataSource = Nothing
            .DataSource = DsSkSaleBill.Tables("SKRateMaster" & Node_Id)
            ' Indexes follow the SELECT order: 0 rno, 1 PartyName, 2 GasName, 3 MeterialName, 4
            ' Rate, 5 SubCode, 6 CusCode. Only the name, material and rate columns are shown.
            .Columns(0).Visible = False
            .Columns(1).Width = 450
            .Columns(2).Visible = False
            .Columns(3).Width = 150
            .Columns(4).Width = 75
            .Columns(5).Visible = False
            .Columns(6).Visible = False

            .Refresh()
        End With
    End Sub

    ''' <summary>
    ''' Esc hides the view panel, R changes the current row's rate, and Delete soft-deletes the
    ''' current row. Each change writes to the head office by Rno before the grid is changed.
    ''' </summary>
    Private Sub DataProduct_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles DataProduct.KeyDown
        If e.KeyCode = 27 Then
            EntMode = 1
            FrameView.Visible = False
        ElseIf e.KeyCode = Keys.R Then
            With Me.DataProduct
                Dim R As Integer = .CurrentRow.Index
                ' The prompt starts with the row's current rate. Cancel returns an empty string,
                ' which Val turns into 0, so the rate check below rejects it.
                Dim Dblrate As Double = Val(InputBox("Enter The Rate", "S.Solsatro", Val(Trim(.Item("Rate", R).Value & "")), -1, -1))
                If Val(Dblrate) = 0 Then
                    MsgBox("Invalid Rate")
                    Exit Sub
                End If
                ' The grid cell is changed only when SKCREATE returns True, so a failed update
                ' leaves the displayed rate as it was.
                If SKCREATE("Update RateMaster Set Rate=" & Val(Dblrate) & ",Edi='Y',EdiStaff=" & Val(Trim(frmSKSUNMAIN.lblusercode.Text)) & ",Edidated='" & Now.ToString("dd/MMM/yyyy") & "',Editime='" & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "' where Rno=" & Val(Trim(.Item("rno", R).Value & "")) & "", HeadMainCon) = True Then
                    ' Column 4 is Rate, matching the SELECT order in CmdView_Click.
                    .Item(4, R).Value = Val(Dblrate)
                Else
                    MsgBox("Update Fail Kindly ReTry")
                End If
            End With
        ElseIf e.KeyCode = Keys.Delete Then
            ' vbDefaultButton2 makes No the default, so pressing Enter at the prompt cancels the
            ' delete.
            If MsgBox("Confirm Delete", vbYesNo + vbDefaultButton2, "S.Solsatro") = vbNo Then Exit Sub
            With Me.DataProduct
                Dim R As Integer = .CurrentRow.Index
                ' Uses the same soft-delete stamp as the retire step in save. The row stays in the
                ' table, flagged de 'Y' and Active 'N'.
                If SKCREATE("Update RateMaster Set Active='N',de='Y',destaff=" & Val(Trim(frmSKSUNMAIN.lblusercode.Text)) & ",dedated='" & Now.ToString("dd/MMM/yyyy") & "',detime='" & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "' where isnull(Active,'')<>'N' and Rno=" & Val(Trim(.Item("rno", R).Value & "")) & "", HeadMainCon) = True Then
                    ' The bound item is the DataRowView for the row, and deleting it takes the row
                    ' out of the grid without reloading.
                    .Rows(R).DataBoundItem.Delete()
                Else
                    MsgBox("Update Fail Kindly ReTry")
                End If
            End With
        End If
    End Sub

    ''' <summary>
    ''' Fills cusflx with the chosen party's active rates using the same query as the Enter path,
    ''' but without first checking that the customer exists. A code of 0 leaves the list as it was.
    ''' </summary>
    Private Sub CmbParty_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmbParty.SelectedIndexChanged
        Dim BB, II As String
        Dim MyProItem As ListViewItem
        With Me.cusflx
            .Visible = True
            If Val(Trim(Mid(CmbParty.Text, InStr(Trim(CmbParty.Text), "`") + 1))) > 0 Then
                .Clear()
                .Columns.Add("Rno", 1, HorizontalAlignment.Center)
                .Columns.Add("PartyName", 400, HorizontalAlignment.Left)
                .Columns.Add("GasName", 0, HorizontalAlignment.Left)
                .Columns.Add("Meterial Name", 225, HorizontalAlignment.Left)
                .Columns.Add("Rate", 100, HorizontalAlignment.Right)
                Dim StrGetStr As String
                StrGetStr = "Select rno,(Select Top 1 CusName from Customer where CusCode=S.CusCode) PartyName,Null GasName,(Select Top 1 SubProName from SubProduct where SubCode=S.SubCode) MeterialName,Rate,SubCode,CusCode from RateMaster s  where isnull(S.de,'')<>'Y' "
                StrGetStr = StrGetStr & " and isnull(S.Active,'')<>'N' "
                StrGetStr = StrGetStr & " and S.CusCode=" & Val(Trim(Mid(CmbParty.Text, InStr(Trim(CmbParty.Text), "`") + 1))) & ""
                StrGetStr = StrGetStr & " order by PartyName,MeterialName"
                MainForm.StrSql = New SqlClient.SqlCommand(StrGetStr, HeadMainCon)
                If MainForm.StrSql.Connection.State Then MainForm.StrSql.Connection.Close()
                MainForm.StrSql.Connection.Open()
                MainForm.StrSql.ExecuteNonQuery()
                MainForm.RSS = MainForm.StrSql.ExecuteReader()
                R = 0 : Dim RowNo As Integer
                While MainForm.RSS.Read
                    .Items.Add(IIf((MainForm.RSS.Item("Rno") & "") = "", "", MainForm.RSS.Item("Rno")))
                    .Items(R).SubItems.Add(0).Text = IIf((MainForm.RSS.Item("PartyName") & "") = "", "", MainForm.RSS.Item("PartyName"))
                    .Items(R).SubItems.Add(1).Text = IIf((MainForm.RSS.Item("GasName") & "") = "", "", MainForm.RSS.Item("GasName"))
                    .Items(R).SubItems.Add(2).Text = IIf((MainForm.RSS.Item("MeterialName") & "") = "", "", MainForm.RSS.Item("MeterialName"))
                    .Items(R).SubItems.Add(3).Text = IIf((MainForm.RSS.Item("Rate") & "") = "", "", MainForm.RSS.Item("Rate"))
                    R = R + 1
                End While
            End If
        End With
    End Sub

    Private Sub CmbEParty_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmbEParty.Enter
        Call BackColorSk(sender, 1)
    End Sub

    ''' <summary>
    ''' Enter checks only that the party code exists on the head office and reports a missing one. A
    ''' code of 0 exits without a message.
    ''' </summary>
    Private Sub CmbEParty_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CmbEParty.KeyDown
        If e.KeyCode = Keys.Enter Then
            If Val(Trim(Mid(CmbEParty.Text, InStr(Trim(CmbEParty.Text), "`") + 1))) = 0 Then
                Exit Sub
            End If
            MainForm.StrSql = New SqlClient.SqlCommand("select * from Customer where cuscode=" & Val(Trim(Mid(CmbEParty.Text, InStr(Trim(CmbEParty.Text), "`") + 1))) & "", HeadMainCon)
            If MainForm.StrSql.Connection.State Then MainForm.StrSql.Connection.Close()
            MainForm.StrSql.Connection.Open()
            MainForm.StrSql.ExecuteNonQuery()
            MainForm.RSS = MainForm.StrSql.ExecuteReader
            If MainForm.RSS.Read = False Then
                MsgBox("Invalid Vendor")
            Else

            End If
        ElseIf e.KeyCode = Keys.F1 Then
            With Me.CmbEParty
                .Items.Clear()
                ' Unlike the CmbParty list, no category filter applies, so every account head not
                ' flagged deleted is listed.
                MainForm.StrSql = New SqlClient.SqlCommand("select (select CusName from " & MAINDB & ".dbo.customer where cuscode =a.cuscode) CusName,CusCode from AcHeadMaster a where isnull(de,'')<>'Y' Order By CusName", TranCon)
                If MainForm.StrSql.Connection.State Then MainForm.StrSql.Connection.Close()
                MainForm.StrSql.Connection.Open()
                MainForm.StrSql.ExecuteNonQuery()
                MainForm.RSS = MainForm.StrSql.ExecuteReader
                R = 0
                Do While MainForm.RSS.Read
                    .Items.Add(IIf(Trim(MainForm.RSS.Item("CusName") & "") = "", "", Trim(MainForm.RSS.Item("CusName") & "")) & "`" & IIf((MainForm.RSS.Item("CusCode") & "") = "", "", MainForm.RSS.Item("CusCode")))
                    R = R + 1
                Loop
                If R > 0 Then
                    .Text = .Items(0)
                    .Focus()
                Else
                    MsgBox("Party Name Empty")
                End If
            End With
        End If
    End Sub
    Private Sub CmbEParty_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmbEParty.Leave
        Call BackColorSk(sender, 0)
    End Sub
    Private Sub CmbEParty_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmbEParty.SelectedIndexChanged

    End Sub
    Private Sub cboEProName_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboEProName.Enter
        Call BackColorSk(sender, 1)
    End Sub

    ''' <summary>
    ''' Enter reloads the view for the chosen material, and F1 fills and opens the material list.
    ''' </summary>
    Private Sub cboEProName_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles cboEProName.KeyDown
        If e.KeyCode = Keys.Enter Then
            Call CmdView_Click(CmdView, SKClick)
        ElseIf e.KeyCode = Keys.F1 Then
            cboEProName = FillComboBox1(cboEProName, "select SubProName Name,SubCode Code from SubProduct where isnull(Active,'')<>'N' order by SubProName", HeadMainCon, "", 1)
            cboEProName.Focus()
            SendKeys.Send("{F4}")
        End If
    End Sub
    Private Sub cboEProName_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboEProName.Leave
        Call BackColorSk(sender, 0)
    End Sub

    Private Sub cboEProName_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboEProName.SelectedIndexChanged

    End Sub

    Private Sub cusflx_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles cusflx.KeyDown

    End Sub

    ''' <summary>
    ''' Enter on the date moves straight to the material combo, whose Enter leads to the rate.
    ''' </summary>
    Private Sub DtpDcDate_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles DtpDcDate.KeyDown
        If e.KeyCode = Keys.Enter Then
            CboProduct.Focus()
        End If
    End Sub

    Private Sub CboProduct_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CboProduct.SelectedIndexChanged

    End Sub
End Class
