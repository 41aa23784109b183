' Maintains per-party material rates in the RateMaster table on the head-office database. A party
' is picked in CmbParty, where F1 fills a list of "name`code" items and Enter checks the code
' against Customer and lists that party's active rates in cusflx. The user then picks a material
' in CboProduct and enters a rate in TxtRate, and Enter there calls save. save retires the pair's
' active head-office row and inserts the new one in a transaction, and when HeadOffice is False it
' also inserts into the local database under a second transaction. The view frame lists active
' rates, optionally filtered by party and material, in DataProduct, where R edits a rate and
' Delete soft-deletes a row. Most lookups share HeadMainCon (opened by HoConChk) and the
' MainForm.StrSql/MainForm.RSS command and reader pair.
Imports System.Data.SqlClient
Public Class FrmMeterialRateMaster
    ''' <summary>
    ''' Row counter: while a list is filled it is also the index of the item just added, so Items(R)
    ''' reaches that new item.
    ''' </summary>
    Dim R As Integer
    Dim EntMode As Integer
    ''' <summary>
    ''' Holds the MsgBox result of the add confirmation in save.
    ''' </summary>
    Dim SkCon As String
    ''' <summary>
    ''' StrColumn and StrInsert are built in step in save, so the Nth column name matches the Nth
    ''' value in the INSERT.
    ''' </summary>
    Dim StrColumn As String
    Dim StrInsert As String
    ''' <summary>
    ''' Set only by HoConChk: True once HeadMainCon opens, False if the open failed.
    ''' </summary>
    Dim HoCon As Boolean
    ''' <summary>
    ''' Re-entry guard for Activated: closing the MsgBox below gives focus back to the form and
    ''' raises Activated again, which without the flag would show the message in a loop.
    ''' </summary>
    Dim InActivated As Boolean
    Private Sub FrmMeterialRateMaster_Activated(sender As Object, e As System.EventArgs) Handles MyBase.Activated
        If InActivated Then Exit Sub
        InActivated = True
        Me.Width = 1024
        Me.Height = 768
        Me.Left = 0
        Me.Top = 0
        Me.KeyPreview = True
        LblTrans.Text = " RATE MASTER"
        HoConChk()
        If HoCon = False Then
            MsgBox("Head Office Not Set")
            InActivated = False
            Exit Sub
        Else

        End If
        InActivated = False
    End Sub

    Private Sub FrmMeterialRateMaster_FormClosed(sender As Object, e As System.Windows.Forms.FormClosedEventArgs) Handles MyBase.FormClosed
        MainForm.Picture1.Visible = True
        VFrmMeterialRateMaster = False
        MainForm.ViewSet()
    End Sub
    Private Sub FrmMeterialRateMaster_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load
        Me.Width = 1024
        Me.Height = 768
        Me.Left = 0
        Me.Top = 0
        Me.KeyPreview = True
        HoConChk()
        If HoCon = False Then
            MsgBox("Head Office Not Set")
            Exit Sub
        Else

        End If
    End Sub
    ''' <summary>
    ''' Reopens the shared head-office connection from HeadMainStr. Any failure jumps to L0, shows
    ''' the message and leaves HoCon False, which callers check.
    ''' </summary>
    Private Sub HoConChk()
        On Error GoTo L0
        HoCon = False
        ' State 0 is ConnectionState.Closed. An open connection is closed first so the
        ' ConnectionString can be reassigned.
        If HeadMainCon.State <> 0 Then
            HeadMainCon.Close()
        End If
        HeadMainCon.ConnectionString = HeadMainStr
        HeadMainCon.Open()
        HoCon = True
        Exit Sub
L0:
        MsgBox(Err.Description)
    End Sub
    ''' <summary>
    ''' Late-bound on Object, so it works for any control with a BackColor. Pattern 1 shows the
    ''' focus colour, and any other value restores white. Enter handlers pass 1 and Leave handlers
    ''' pass 0.
    ''' </summary>
    Public Sub BackColorSk(Str As Object, Pattern As Integer)
        If Pattern = 1 Then
            Str.backcolor = Color.Aqua
        Else
            Str.backcolor = Color.White
        End If
    End Sub
    Private Sub SkTimer_Tick(sender As System.Object, e As System.EventArgs) Handles SkTimer.Tick
        ' Ends the program once MainForm's from-date passes its to-date. The timer is disabled
        ' first so later ticks cannot stack more message boxes while this one is open.
        If MainForm.DtpFrDate.Value > MainForm.DtpToDate.Value Then
            SkTimer.Enabled = False
            MsgBox("License Expired")
            End
        End If
    End Sub

    ''' <summary>
    ''' Clears the rate and sends focus to the party box for a new entry. save calls it too after
    ''' each confirmed add, which leaves party and material in place so further rates can be keyed
    ''' quickly.
    ''' </summary>
    Private Sub CmdAdd_Click(sender As System.Object, e As System.EventArgs) Handles CmdAdd.Click
        EntMode = 1
        TxtRate.Text = ""
        CmbParty.Focus()
    End Sub

    Private Sub CmbParty_Enter(sender As Object, e As System.EventArgs) Handles CmbParty.Enter
        BackColorSk(sender, 1)
    End Sub

    Private Sub CmbParty_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles CmbParty.KeyDown
        If e.KeyCode = Keys.Enter Then
            ' Items carry the code after a backtick. For "ACME`42", InStr gives 5, Mid from 6
            ' gives "42" and Val gives 42. With no backtick InStr gives 0, so the whole text is
            ' parsed and Val("ACME") is 0, which is rejected here.
            If Val(Trim(Mid(CmbParty.Text, InStr(Trim(CmbParty.Text), "`") + 1))) = 0 Then
                MsgBox("Party Name Invalid")
                CmbParty.Focus()
                Exit Sub
            End If
            MainForm.StrSql = New SqlClient.SqlCommand("select * from Customer where cuscode=" & Val(Trim(Mid(CmbParty.Text, InStr(Trim(CmbParty.Text), "`") + 1))), HeadMainCon)
            ' Closing before reopening releases any reader still open on the shared connection
            ' from an earlier lookup. Without MARS a SqlConnection carries only one open reader.
            If MainForm.StrSql.Connection.State <> 0 Then MainForm.StrSql.Connection.Close()
            MainForm.StrSql.Connection.Open()
            MainForm.StrSql.ExecuteNonQuery()
            ' This reader is only tested for a row. Reaching the Customer row means the code
            ' exists.
            MainForm.RSS = MainForm.StrSql.ExecuteReader
            If MainForm.RSS.Read = False Then
                MsgBox("Invalid Vendor")
                Exit Sub
            Else
            End If
            With cusflx
                .Visible = True
                If Val(Trim(Mid(CmbParty.Text, InStr(Trim(CmbParty.Text), "`") + 1))) > 0 Then
                    ' ListView.Clear removes columns as well as items, so the columns are added
                    ' again on every refresh.
                    .Clear()
                    ' Rno (width 1) and GasName (width 0) are kept as columns but effectively
                    ' hidden, so the subitem positions still match the query's fields.
                    .Columns.Add("Rno", 1, HorizontalAlignment.Center)
                    .Columns.Add("PartyName", 400, HorizontalAlignment.Left)
                    .Columns.Add("GasName", 0, HorizontalAlignment.Left)
                    .Columns.Add("Meterial Name", 225, HorizontalAlignment.Left)
                    .Columns.Add("Rate", 100, HorizontalAlignment.Right)
                    Dim Str As String
                    Str = "Select rno,(Select Top 1 CusName from Customer where CusCode=S.CusCode) PartyName,Null GasName,(Select Top 1 SubProName from SubProduct where SubCode=S.SubCode) MeterialName,Rate,SubCode,CusCode from RateMaster s  where isnull(S.de,'')<>'Y' "
                    Str = Str & " and isnull(S.Active,'')<>'N' "
                    Str = Str & " and S.CusCode=" & Val(Trim(Mid(CmbParty.Text, InStr(Trim(CmbParty.Text), "`") + 1)))
                    Str = Str & " order by PartyName,MeterialName"
                    MainForm.StrSql = New SqlClient.SqlCommand(Str, HeadMainCon)
                    If MainForm.StrSql.Connection.State <> 0 Then MainForm.StrSql.Connection.Close()
                    MainForm.StrSql.Connection.Open()
                    MainForm.StrSql.ExecuteNonQuery()
                    MainForm.RSS = MainForm.StrSql.ExecuteReader
                    ' R restarts at 0 because Clear emptied Items, so Items(R) is always the item
                    ' added in the same pass.
                    R = 0
                    Do While MainForm.RSS.Read = True
                        .Items.Add(IIf(MainForm.RSS!Rno & "" = "", "", MainForm.RSS!Rno))
                        ' SubItems.Add(n) adds a subitem whose text is n. The text is then
                        ' overwritten with the field value, and an empty or NULL field becomes "".
                        .Items(R).SubItems.Add(0).Text = IIf(MainForm.RSS!PartyName & "" = "", "", MainForm.RSS!PartyName)
                        .Items(R).SubItems.Add(1).Text = IIf(MainForm.RSS!GasName & "" = "", "", MainForm.RSS!GasName)
                        .Items(R).SubItems.Add(2).Text = IIf(MainForm.RSS!MeterialName & "" = "", "", MainForm.RSS!MeterialName)
                        .Items(R).SubItems.Add(3).Text = IIf(MainForm.RSS!Rate & "" = "", "", MainForm.RSS!Rate)
                        R = R + 1
                    Loop
                End If
                CboProduct.Focus()
            End With
        ElseIf e.KeyCode = Keys.F1 Then
            With CmbParty
                .Items.Clear()
                ' The party list comes from AcHeadMaster on TranCon, limited to CUSTOMER or VENDOR
                ' heads that are not deleted. Names are read from the customer table in the MAINDB
                ' database, and each item is built as "name`code" for the parsing above.
                MainForm.StrSql = New SqlClient.SqlCommand("select (select CusName from " & MAINDB & ".dbo.customer where cuscode =a.cuscode) CusName,CusCode from AcHeadMaster a where isnull(de,'')<>'Y' and isnull(Category,'') in('CUSTOMER','VENDOR') Order By CusName", TranCon)
                If MainForm.StrSql.Connection.State <> 0 Then MainForm.StrSql.Connection.Close()
                MainForm.StrSql.Connection.Open()
                MainForm.StrSql.ExecuteNonQuery()
                MainForm.RSS = MainForm.StrSql.ExecuteReader
                R = 0
                Do While MainForm.RSS.Read = True
                    .Items.Add(IIf(Trim(MainForm.RSS!CusName & "") = "", "", Trim(MainForm.RSS!CusName & "")) & "`" & IIf(MainForm.RSS!CusCode & "" = "", "", MainForm.RSS!CusCode))
                    R = R + 1
                Loop
                ' With at least one party, the first item is preselected. An empty result only
                ' shows a message and leaves the box empty.
                If R > 0 Then
                    .Text = .Items(0)
                    .Focus()
                Else
                    MsgBox("Party Name Empty")
                End If
            End With
        End If
    End Sub

    Private Sub CmbParty_Leave(sender As Object, e As System.EventArgs) Handles CmbParty.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub CboProduct_Enter(sender As Object, e As System.EventArgs) Handles CboProduct.Enter
        BackColorSk(sender, 1)
    End Sub
    Private Sub CboProduct_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles CboProduct.KeyDown
        If e.KeyCode = Keys.Enter Then
            ' Same code parsing as the party box. A material typed without "`code" gives 0 and
            ' stops here.
            If Val(Trim(Mid(CboProduct.Text, InStr(Trim(CboProduct.Text), "`") + 1))) = 0 Then
                MsgBox("Invalid Meterial Name")
                Exit Sub
            End If
            Dim ReadSub As SqlClient.SqlDataReader
            ' Only materials whose Active flag is not 'N' pass.
            ReadSub = SKDATA("select * from SubProduct where isnull(Active,'')<>'N' and SubCode=" & Val(Trim(Mid(CboProduct.Text, InStr(Trim(CboProduct.Text), "`") + 1))), HeadMainCon)
            If ReadSub.Read = False Then
                MsgBox("INVALID Meterial Name")
                Exit Sub
            End If
            TxtRate.Focus()
        ElseIf e.KeyCode = Keys.F1 Then
            ' FillComboBox1 returns the filled combo, which replaces the field. SendKeys F4 then
            ' drops the list open for selection.
            CboProduct = FillComboBox1(CboProduct, "select SubProName Name,SubCode Code from SubProduct where isnull(Active,'')<>'N' order by SubProName", HeadMainCon, "", 1)
            CboProduct.Focus()
            SendKeys.Send("{F4}")
        End If
    End Sub

    Private Sub CboProduct_Leave(sender As Object, e As System.EventArgs) Handles CboProduct.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub TxtRate_Enter(sender As Object, e As System.EventArgs) Handles TxtRate.Enter
        BackColorSk(sender, 1)
    End Sub

    Private Sub TxtRate_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles TxtRate.KeyDown
        If e.KeyCode = Keys.Enter Then
            ' Val accepts a leading number, so "12.5kg" gives 12.5, while blank or non-numeric
            ' text gives 0 and is refused.
            If Val(TxtRate.Text) = 0 Then
                MsgBox("Invalid Rate")
                Exit Sub
            End If
            Call save()
        End If
    End Sub

    ''' <summary>
    ''' Checks again everything the key handlers checked, since the user may have edited the boxes
    ''' after pressing Enter. It then asks for confirmation and writes the rate. Choosing No does
    ''' nothing.
    ''' </summary>
    Private Sub save()
        Dim HeadSubCon As New SqlClient.SqlConnection
        Dim HeadTran As SqlClient.SqlTransaction
        Dim LocalSubCon As New SqlClient.SqlConnection
        Dim LocalTran As SqlClient.SqlTransaction
        Dim ReadSub As SqlClient.SqlDataReader
        Dim HeadReadCon As SqlClient.SqlDataReader
        Dim LocalReadCon As SqlClient.SqlDataReader
        Dim HeadCmd As SqlClient.SqlCommand
        Dim LocalCmd As SqlClient.SqlCommand
        ReadSub = SKDATA("select * from SubProduct where isnull(Active,'')<>'N' and SubCode=" & Val(Trim(Mid(CboProduct.Text, InStr(Trim(CboProduct.Text), "`") + 1))), HeadMainCon)
        If ReadSub.Read = False Then
            MsgBox("Invalid Meterial Name")
            Exit Sub
        End If
        If Val(Trim(Mid(CmbParty.Text, InStr(Trim(CmbParty.Text), "`") + 1))) = 0 Then
            MsgBox("Invalid Party Name")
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
        SkCon = MsgBox("Do You Want Add Record", MsgBoxStyle.Question + MsgBoxStyle.YesNo, "Lantalor Question?")
        If SkCon = vbYes Then
            ' ProCode and SubCode both receive the material code. FrDate comes from DtpDcDate, and
            ' the audit fields come from the clock and the logged-in user code.
            StrColumn = "ProCode,"
            StrInsert = Val(Trim(Mid(CboProduct.Text, InStr(Trim(CboProduct.Text), "`") + 1))) & ","
            StrColumn = StrColumn & "Rate,"
            StrInsert = StrInsert & Val(TxtRate.Text) & ","
            StrColumn = StrColumn & "FrDate,"
            StrInsert = StrInsert & "'" & Format(DtpDcDate.Value, "dd/MMM/yyyy") & "',"
            StrColumn = StrColumn & "CusCode,"
            StrInsert = StrInsert & Val(Trim(Mid(CmbParty.Text, InStr(Trim(CmbParty.Text), "`") + 1))) & ","
            StrColumn = StrColumn & "SubCode,"
            StrInsert = StrInsert & Val(Trim(Mid(CboProduct.Text, InStr(Trim(CboProduct.Text), "`") + 1))) & ","
            StrColumn = StrColumn & "Active,"
            StrInsert = StrInsert & "'" & "Y" & "',"
            StrColumn = StrColumn & "updated,"
            StrInsert = StrInsert & "'" & Now.ToString("dd/MMM/yyyy") & "',"
            StrColumn = StrColumn & "uptime,"
            ' Time parts are not zero-padded, so 9:05:03 is stored as "9:5:3".
            StrInsert = StrInsert & "'" & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "',"
            StrColumn = StrColumn & "upstaff,"
            StrInsert = StrInsert & Val(Trim(frmSKSUNMAIN.lblusercode.Text)) & ","
            StrColumn = StrColumn & "de"
            StrInsert = StrInsert & "'" & "N" & "'"
            ' From here on any runtime error jumps to L0 with Err.Description set. A normal run
            ' also reaches L0 by falling through, with Err.Description empty.
            On Error GoTo L0

            HeadReadCon = SKDATA("Select * from Code ", HeadMainCon)
            If HeadReadCon.IsClosed = False Then HeadReadCon.Close()
            ' The write uses its own connection rather than HeadMainCon, so its transaction is
            ' independent of the shared lookup connection.
            HeadSubCon = New SqlClient.SqlConnection(HeadMainStr)
            HeadSubCon.Open()

            ' HeadCmd is created here against HeadSubCon so it can later be bound to the
            ' transaction and reused by changing CommandText.
            HeadCmd = New SqlClient.SqlCommand("Select * from sysobjects", HeadSubCon)
            HeadReadCon = HeadCmd.ExecuteReader
            If HeadReadCon.IsClosed = False Then HeadReadCon.Close()

            ' When HeadOffice is False, a second connection to MainStr is opened so the same row
            ' is also written to the local database.
            If HeadOffice = False Then
                LocalSubCon = New SqlClient.SqlConnection(MainStr)
                LocalSubCon.Open()


                LocalCmd = New SqlClient.SqlCommand("Select * from sysobjects", LocalSubCon)
                LocalReadCon = LocalCmd.ExecuteReader
                If LocalReadCon.IsClosed = False Then LocalReadCon.Close()

            End If

            HeadTran = HeadSubCon.BeginTransaction
            ' A command on a connection with a pending local transaction must have its Transaction
            ' set, or ExecuteNonQuery throws.
            HeadCmd.Transaction = HeadTran
            If HeadOffice = False Then
                LocalTran = LocalSubCon.BeginTransaction
                LocalCmd.Transaction = LocalTran
            End If
            ' Retires every active head-office row for the same material and party, marking it
            ' inactive and deleted with staff, date and time. The insert that follows becomes that
            ' pair's only active rate.
            HeadCmd.CommandText = "Update RateMaster set Active='N',de='Y',destaff=" & Val(Trim(frmSKSUNMAIN.lblusercode.Text)) & ",dedated='" & Now.ToString("dd/MMM/yyyy") & "',detime='" & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "' where isnull(Active,'')<>'N' and SubCode=" & Val(Trim(Mid(CboProduct.Text, InStr(Trim(CboProduct.Text), "`") + 1))) & " and Cuscode=" & Val(Trim(Mid(CmbParty.Text, InStr(Trim(CmbParty.Text), "`") + 1))) & " "
            HeadCmd.ExecuteNonQuery()
            HeadCmd.CommandText = "insert into RateMaster(" & StrColumn & ") values (" & StrInsert & ")"
            HeadCmd.ExecuteNonQuery()
            If HeadOffice = False Then
                ' The local database gets the same INSERT text but no retiring UPDATE.
                LocalCmd.CommandText = "insert into RateMaster(" & StrColumn & ") values (" & StrInsert & ")"
                LocalCmd.ExecuteNonQuery()
            End If

L0:

            ' This separates the error path from the normal fall-through into L0.
            If Trim(Err.Description & "") <> "" Then

                MsgBox(Err.Description)
                ' A finished transaction's Connection becomes Nothing. The check skips rollback
                ' when the transaction was never started or is already finished.
                If HeadTran IsNot Nothing AndAlso HeadTran.Connection IsNot Nothing Then HeadTran.Rollback()

                If HeadOffice = False AndAlso LocalTran IsNot Nothing AndAlso LocalTran.Connection IsNot Nothing Then
                    LocalTran.Rollback()

                End If
            Else

                ' Head office commits before the local side, so a failure in the local commit
                ' still leaves the head-office change committed.
                HeadTran.Commit()

                If HeadOffice = False Then
                    LocalTran.Commit()

                End If
                MsgBox("Rate Master UpDate Success", MsgBoxStyle.Information + MsgBoxStyle.MsgBoxSetForeground, "R.Smith")
            End If
            ' Both connections are disposed on every path through L0. LocalSubCon is a fresh
            ' unopened connection when HeadOffice is True.
            HeadSubCon.Dispose()
            LocalSubCon.Dispose()
            CmdAdd_Click(CmdAdd, SKClick)
            Exit Sub
        End If
    End Sub
    Private Sub TxtRate_Leave(sender As Object, e As System.EventArgs) Handles TxtRate.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub TxtRate_TextChanged(sender As System.Object, e As System.EventArgs) Handles TxtRate.TextChanged

    End Sub

    ''' <summary>
    ''' Builds the view query with its own connection and a DataAdapter rather than the shared
    ''' reader. Party and material filters are added only when their parsed codes are above 0, so
    ''' empty boxes list every active rate.
    ''' </summary>
    Private Sub CmdView_Click(sender As System.Object, e As System.EventArgs) Handles CmdView.Click
        FrameView.Visible = True
        Dim ConView As New SqlClient.SqlConnection
        ConView.ConnectionString = HeadMainStr
        ConView.Open()
        Dim Adp As SqlClient.SqlDataAdapter
        Dim Ds As DataSet
        Dim Str As String
        Str = "Select rno,(Select Top 1 CusName from Customer where CusCode=S.CusCode) PartyName,Null GasName,(Select Top 1 SubProName from SubProduct where SubCode=S.SubCode) MeterialName,Rate,SubCode,CusCode from RateMaster s  where isnull(S.de,'')<>'Y' "
        Str = Str & " and isnull(S.Active,'')<>'N' "
        If Val(Trim(Mid(CmbEParty.Text, InStr(Trim(CmbEParty.Text), "`") + 1))) > 0 Then Str = Str & " and S.CusCode=" & Val(Trim(Mid(CmbEParty.Text, InStr(Trim(CmbEParty.Text), "`") + 1)))
        If Val(Trim(Mid(cboEProName.Text, InStr(Trim(cboEProName.Text), "`") + 1))) > 0 Then Str = Str & " and S.SubCode=" & Val(Trim(Mid(cboEProName.Text, InStr(Trim(cboEProName.Text), "`") + 1)))

        Str = Str & " order by PartyName,MeterialName"
        Adp = New SqlClient.SqlDataAdapter(Str, ConView)
        Ds = New DataSet
        ' The table name carries Node_Id. The grid binds by this same name below.
        Adp.Fill(Ds, "SKRateMaster" & Node_Id)
        ConView.Close()
        With DataProduct
            .Visible = True
            FrameView.Top = 75
            FrameView.Height = 600
            FrameView.Width = 1050
            FrameView.Left = 0
            .Height = 475
            ' The source is set to Nothing before rebinding, so the grid builds its columns again
            ' from the new table.
            .DataSource = Nothing
            .DataSource = Ds.Tables("SKRateMaster" & Node_Id)
            ' Column indexes follow the SELECT order: 0 rno, 1 PartyName, 2 GasName, 3
            ' MeterialName, 4 Rate, 5 SubCode, 6 CusCode. Keys, codes and the null GasName are
            ' hidden.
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
    ''' Escape hides the view, R edits the current row's rate and Delete soft-deletes it. Both
    ''' changes go to HeadMainCon through SKCREATE and are matched by rno.
    ''' </summary>
    Private Sub DataProduct_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles DataProduct.KeyDown
        If e.KeyCode = Keys.Escape Then
            EntMode = 1
            FrameView.Visible = False
        ElseIf e.KeyCode = Keys.R Then
            With DataProduct
                Dim Ro As Integer
                Dim StrIndRate As Double
                Ro = .CurrentRow.Index
                ' The prompt is prefilled with the row's current rate. Cancel or non-numeric input
                ' gives 0, which is refused.
                StrIndRate = Val(InputBox("Enter The Rate", "R.Smith", Val(Trim(.Item("Rate", Ro).Value & ""))))
                If Val(StrIndRate) = 0 Then
                    MsgBox("Invalid Rate")
                    Exit Sub
                End If
                If SKCREATE("Update RateMaster Set Rate=" & Val(StrIndRate) & ",Edi='Y',EdiStaff=" & Val(Trim(frmSKSUNMAIN.lblusercode.Text)) & ",Edidated='" & Now.ToString("dd/MMM/yyyy") & "',Editime='" & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "' where Rno=" & Val(Trim(.Item("rno", Ro).Value & "")), HeadMainCon) = True Then
                    ' Only on success, the Rate cell (column 4) is updated in place, so the grid
                    ' matches the database without a new query.
                    .Item(4, Ro).Value = Val(StrIndRate)
                Else
                    MsgBox("Update Fail Kindly ReTry")
                End If
            End With

        ElseIf e.KeyCode = Keys.Delete Then
            ' DefaultButton2 makes No the default answer, so pressing Enter on the prompt cancels
            ' the delete.
            If MsgBox("Confirm Delete", MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, "R.Smith") = MsgBoxResult.No Then
                Exit Sub
            End If
            With DataProduct
                Dim Ro As Integer
                Ro = .CurrentRow.Index
                ' Soft delete: the row is kept but marked inactive and deleted with staff, date
                ' and time. The view query filters it out from then on.
                If SKCREATE("Update RateMaster Set Active='N',de='Y',destaff=" & Val(Trim(frmSKSUNMAIN.lblusercode.Text)) & ",dedated='" & Now.ToString("dd/MMM/yyyy") & "',detime='" & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "' where isnull(Active,'')<>'N' and Rno=" & Val(Trim(.Item("rno", Ro).Value & "")), HeadMainCon) = True Then
                    ' The bound DataRowView is deleted from the DataSet table, which removes the
                    ' row from the grid without a new query.
                    .Rows(Ro).DataBoundItem.Delete()
                Else
                    MsgBox("Update Fail Kindly ReTry")
                End If
            End With
        End If
    End Sub

    ''' <summary>
    ''' Repeats the Enter-key rate listing so that picking a party from the dropdown refreshes
    ''' cusflx without pressing Enter.
    ''' </summary>
    Private Sub CmbParty_SelectedIndexChanged(sender As System.Object, e As System.EventArgs) Handles CmbParty.SelectedIndexChanged
        With cusflx
            .Visible = True
            If Val(Trim(Mid(CmbParty.Text, InStr(Trim(CmbParty.Text), "`") + 1))) > 0 Then
                .Clear()
                .Columns.Add("Rno", 1, HorizontalAlignment.Center)
                .Columns.Add("PartyName", 400, HorizontalAlignment.Left)
                .Columns.Add("GasName", 0, HorizontalAlignment.Left)
                .Columns.Add("Meterial Name", 225, HorizontalAlignment.Left)
                .Columns.Add("Rate", 100, HorizontalAlignment.Right)
                Dim Str As String
                Str = "Select rno,(Select Top 1 CusName from Customer where CusCode=S.CusCode) PartyName,Null GasName,(Select Top 1 SubProName from SubProduct where SubCode=S.SubCode) MeterialName,Rate,SubCode,CusCode from RateMaster s  where isnull(S.de,'')<>'Y' "
                Str = Str & " and isnull(S.Active,'')<>'N' "
                Str = Str & " and S.CusCode=" & Val(Trim(Mid(CmbParty.Text, InStr(Trim(CmbParty.Text), "`") + 1)))
                Str = Str & " order by PartyName,MeterialName"
                MainForm.StrSql = New SqlClient.SqlCommand(Str, HeadMainCon)
                If MainForm.StrSql.Connection.State <> 0 Then MainForm.StrSql.Connection.Close()
                MainForm.StrSql.Connection.Open()
                MainForm.StrSql.ExecuteNonQuery()
                MainForm.RSS = MainForm.StrSql.ExecuteReader
                R = 0
                Do While MainForm.RSS.Read = True
                    .Items.Add(IIf(MainForm.RSS!Rno & "" = "", "", MainForm.RSS!Rno))
                    .Items(R).SubItems.Add(0).Text = IIf(MainForm.RSS!PartyName & "" = "", "", MainForm.RSS!PartyName)
                    .Items(R).SubItems.Add(1).Text = IIf(MainForm.RSS!GasName & "" = "", "", MainForm.RSS!GasName)
                    .Items(R).SubItems.Add(2).Text = IIf(MainForm.RSS!MeterialName & "" = "", "", MainForm.RSS!MeterialName)
                    .Items(R).SubItems.Add(3).Text = IIf(MainForm.RSS!Rate & "" = "", "", MainForm.RSS!Rate)
                    R = R + 1
                Loop
            End If
        End With

    End Sub


    Private Sub CmbEParty_Enter(sender As Object, e As System.EventArgs) Handles CmbEParty.Enter
        BackColorSk(sender, 1)
    End Sub

    Private Sub CmbEParty_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles CmbEParty.KeyDown
        If e.KeyCode = Keys.Enter Then
            ' A blank or code-less party simply returns with no message, because in the view the
            ' party filter is optional.
            If Val(Trim(Mid(CmbEParty.Text, InStr(Trim(CmbEParty.Text), "`") + 1))) = 0 Then

                Exit Sub
            End If
            MainForm.StrSql = New SqlClient.SqlCommand("select * from Customer where cuscode=" & Val(Trim(Mid(CmbEParty.Text, InStr(Trim(CmbEParty.Text), "`") + 1))), HeadMainCon)
            If MainForm.StrSql.Connection.State <> 0 Then MainForm.StrSql.Connection.Close()
            MainForm.StrSql.Connection.Open()
            MainForm.StrSql.ExecuteNonQuery()
            MainForm.RSS = MainForm.StrSql.ExecuteReader
            If MainForm.RSS.Read = False Then
                MsgBox("Invalid Vendor")
                Exit Sub
            Else
            End If

        ElseIf e.KeyCode = Keys.F1 Then
            With CmbEParty
                .Items.Clear()
                ' Unlike the entry box, this list is not limited by Category, so every non-deleted
                ' account head can be used as a view filter.
                MainForm.StrSql = New SqlClient.SqlCommand("select (select CusName from " & MAINDB & ".dbo.customer where cuscode =a.cuscode) CusName,CusCode from AcHeadMaster a where isnull(de,'')<>'Y' Order By CusName", TranCon)
                If MainForm.StrSql.Connection.State <> 0 Then MainForm.StrSql.Connection.Close()
                MainForm.StrSql.Connection.Open()
                MainForm.StrSql.ExecuteNonQuery()
                MainForm.RSS = MainForm.StrSql.ExecuteReader
                R = 0
                Do While MainForm.RSS.Read = True
                    .Items.Add(IIf(Trim(MainForm.RSS!CusName & "") = "", "", Trim(MainForm.RSS!CusName & "")) & "`" & IIf(MainForm.RSS!CusCode & "" = "", "", MainForm.RSS!CusCode))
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

    Private Sub CmbEParty_Leave(sender As Object, e As System.EventArgs) Handles CmbEParty.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub CmbEParty_SelectedIndexChanged(sender As System.Object, e As System.EventArgs) Handles CmbEParty.SelectedIndexChanged

    End Sub

    Private Sub cboEProName_Enter(sender As Object, e As System.EventArgs) Handles cboEProName.Enter
        Call BackColorSk(sender, 1)
    End Sub

    Private Sub cboEProName_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles cboEProName.KeyDown
        If e.KeyCode = Keys.Enter Then
            ' Enter on the material filter runs the view query with whatever filters are set.
            Call CmdView_Click(CmdView, SKClick)
        ElseIf e.KeyCode = Keys.F1 Then
            cboEProName = FillComboBox1(cboEProName, "select SubProName Name,SubCode Code from SubProduct where isnull(Active,'')<>'N' order by SubProName", HeadMainCon, "", 1)
            cboEProName.Focus()
            SendKeys.Send("{F4}")
        End If
    End Sub

    Private Sub cboEProName_Leave(sender As Object, e As System.EventArgs) Handles cboEProName.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub cboEProName_SelectedIndexChanged(sender As System.Object, e As System.EventArgs) Handles cboEProName.SelectedIndexChanged

    End Sub

    Private Sub cusflx_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles cusflx.KeyDown

    End Sub

    ''' <summary>
    ''' The date is only read by save as FrDate. Enter moves focus on to the material box.
    ''' </summary>
    Private Sub DtpDcDate_KeyDown(sender As System.Object, e As System.Windows.Forms.KeyEventArgs) Handles DtpDcDate.KeyDown
        If e.KeyCode = Keys.Enter Then
            CboProduct.Focus()
        End If
    End Sub
End Class
