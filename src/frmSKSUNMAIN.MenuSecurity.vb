Partial Public Class frmSKSUNMAIN
    Inherits System.Windows.Forms.Form

    Public rs1 As New DataTable
    Public Cmd1 As New SqlClient.SqlCommandBuilder
    Public Ada1 As New SqlClient.SqlDataAdapter
    ''' <summary>
    ''' Error text captured by the handlers of ScanSubItems and ScanSubMenuItems; GenerateSecurity
    ''' clears it before each top-level item and treats a non-blank value with ScanMenu False as a
    ''' failed scan.
    ''' </summary>
    Dim ErrDesc As String
    ''' <summary>
    ''' Set True by the scan routines when their loop finishes and False by their error handlers;
    ''' callers read it right after each call to decide whether to stop.
    ''' </summary>
    Dim ScanMenu As Boolean
    ''' <summary>
    ''' Single command shared by GenerateSecurity and both scan routines; every SecurityMast insert
    ''' runs through it, so all of them belong to the transaction attached in GenerateSecurity.
    ''' </summary>
    Private StrsqlN As SqlClient.SqlCommand
    ''' <summary>
    ''' Tag of the current top-level menu item, used as its ControlCode.
    ''' </summary>
    Dim StrMnuName As String
    ''' <summary>
    ''' Text of the second-level parent being scanned, written as SubMenuName on deeper rows; it is
    ''' blank while rows for second-level items themselves are inserted.
    ''' </summary>
    Dim StrSubMenuText As String
    ''' <summary>
    ''' Text of the current top-level item; the scan routines write it as MainMenuName on every
    ''' descendant row.
    ''' </summary>
    Dim StrMnuText As String
    ''' <summary>
    ''' Column list and value list for one insert, built in step; the nth name in StrColumn pairs
    ''' with the nth value in StrInsert, so both must always be appended together.
    ''' </summary>
    Dim StrColumn As String
    Dim StrInsert As String
    Dim fs As New FileAttribute
    Public CmdDataSet As New SqlClient.SqlCommand

    ''' <summary>
    ''' F1 seeds security rows and applies menu visibility for whatever conset.UserCode already
    ''' holds, without going through the login click, then End terminates the whole application.
    ''' </summary>
    Private Sub cmdlogin_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles cmdlogin.KeyDown
        If e.KeyCode = Keys.F1 Then
            GenerateSecurity()
            conset.MenuVisible(conset.UserCode)
            End
        Else
            ' Any other key acts like clicking the login button; a UserCode that evaluates to 0
            ' means the login produced no user.
            cmdlogin_Click(cmdlogin, e)
            If Val(conset.UserCode) = 0 Then Exit Sub
        End If
    End Sub

    ''' <summary>
    ''' Inserts a default SecurityMast row (visible N, Access N, Active Y) for the current user for
    ''' each control code that lacks one: SK1 to SK10 first, then every visible menu item at every
    ''' depth. All inserts share one transaction that is committed only if no error is recorded; on
    ''' error the user either abandons the run (rollback, exit) or retries the whole pass from the
    ''' top.
    ''' </summary>
    Private Sub GenerateSecurity()
1:      Dim sx As Integer = 0
        On Error GoTo skip1
        Dim cnSecurity As SqlClient.SqlConnection = New SqlClient.SqlConnection(conset.MainStr)
        Dim cnSecurityT As SqlClient.SqlConnection = New SqlClient.SqlConnection(conset.TranStr)

        Dim rssecurity As SqlClient.SqlDataReader
        cnSecurity.Open()
        cnSecurityT.Open()
        ' The sysobjects reader is opened and closed at once, so the connection has no open reader
        ' when the transaction begins.
        StrsqlN = New SqlClient.SqlCommand("Select * from sysobjects", cnSecurity)
        rssecurity = StrsqlN.ExecuteReader()
        If rssecurity.IsClosed = False Then rssecurity.Close()
        Dim trnSecurity As SqlClient.SqlTransaction = cnSecurity.BeginTransaction()
        ' Marks that trnSecurity exists; the error handler rolls back only when this is 1, and a
        ' retry resets it to 0.
        sx = 1
        ' SqlClient rejects a command on a connection with a pending local transaction unless the
        ' command carries that transaction, so this must come before the first insert.
        StrsqlN.Transaction = trnSecurity
        Dim Cnt As Integer = 1
        ' Fixed control codes SK1 to SK10; for Cnt = 3 and user code 7 the lookup is for
        ' ControlCode 'SK3' with Oper_Code 7.
        For Cnt = 1 To 10
2:          rssecurity = conset.SKDATA("select * from SecurityMast with (nolock) where ControlCode='SK" & Val(Cnt) & "' and Oper_Code=" & Val(conset.UserCode), conset.MainCon)
            ' No row exists for this user and code, so a default one is built; existing rows are
            ' left untouched.
            If rssecurity.Read() = False Then
3:              StrColumn = "Oper_Code,"
                StrInsert = Val(conset.UserCode) & ","
4:              StrColumn = StrColumn & "Frdate,"
                StrInsert = StrInsert & "'" & "01/Jan/1900" & "',"
5:              StrColumn = StrColumn & "Todate,"
                StrInsert = StrInsert & "'" & "31/Dec/2078" & "',"
6:              StrColumn = StrColumn & "ControlCode,"
                StrInsert = StrInsert & "'SK" & Val(Cnt) & "',"
7:              StrColumn = StrColumn & "visible,"
                StrInsert = StrInsert & "'" & "N" & "',"
                StrColumn = StrColumn & "Access,"
                StrInsert = StrInsert & "'" & "N" & "',"

                StrColumn = StrColumn & "Active,"
                StrInsert = StrInsert & "'" & "Y" & "',"

8:              StrColumn = StrColumn & "upstaff,"
                ' The updating staff comes from lblusercode while Oper_Code comes from
                ' conset.UserCode, so the two can differ.
                StrInsert = StrInsert & Val(lblusercode.Text) & ","
                StrColumn = StrColumn & "updated,"
                ' The invariant culture keeps the month abbreviation in English whatever the
                ' machine's regional settings.
                StrInsert = StrInsert & "'" & Now.ToString("dd/MMM/yyyy", System.Globalization.CultureInfo.InvariantCulture) & "',"
                StrColumn = StrColumn & "uptime,"

                ' The parts are not zero-padded, so 09:05:07 is written as 9:5:7.
                StrInsert = StrInsert & "'" & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "',"
                StrColumn = StrColumn & "edi,"
                StrInsert = StrInsert & "'" & "N" & "',"
                StrColumn = StrColumn & "de"
9:              StrInsert = StrInsert & "'" & "N" & "'"
10:             StrsqlN.CommandText = "insert into SecurityMast(" & StrColumn & ") values (" & StrInsert & ")"
11:             StrsqlN.ExecuteNonQuery()
            End If
            ' The reader is closed on every pass so the next SKDATA lookup starts with no reader
            ' left open from this one.
            If rssecurity.IsClosed = False Then rssecurity.Close()
        Next Cnt
        conset.company(conset.compcode)
        ' Only visible top-level items and, through the scan routines, their visible descendants
        ' get rows; a hidden item's whole subtree is skipped.
        For Each MenuItems As MenuItem In MainForm.SKMainMenu.MenuItems
12:         If MenuItems.Visible Then
                ' The Tag is the ControlCode key, so two items with the same Tag share one row per
                ' user.
                StrMnuName = MenuItems.Tag
                StrMnuText = MenuItems.Text
13:             rssecurity = conset.SKDATA("select * from SecurityMast with (nolock) where ControlCode='" & Replace(StrMnuName, "'", "''") & "' and Oper_Code=" & Val(conset.UserCode), conset.MainCon)
                If rssecurity.Read() = False Then
14:                 StrColumn = "Oper_Code,"
                    StrInsert = Val(conset.UserCode) & ","
                    StrColumn = StrColumn & "Frdate,"
                    StrInsert = StrInsert & "'" & "01/Jan/1900" & "',"
15:                 StrColumn = StrColumn & "Todate,"
                    StrInsert = StrInsert & "'" & "31/Dec/2078" & "',"
16:                 StrColumn = StrColumn & "ControlCode,"
                    ' Single quotes are doubled so a name such as O'Neil stays inside its SQL
                    ' string literal as O''Neil.
                    StrInsert = StrInsert & "'" & Replace(StrMnuName, "'", "''") & "',"
                    StrColumn = StrColumn & "MainMenuName,"
17:                 StrInsert = StrInsert & "'" & Replace(StrMnuText, "'", "''") & "',"
18:                 StrColumn = StrColumn & "visible,"
                    StrInsert = StrInsert & "'" & "N" & "',"
                    StrColumn = StrColumn & "Access,"
                    StrInsert = StrInsert & "'" & "N" & "',"
                    StrColumn = StrColumn & "Active,"
                    StrInsert = StrInsert & "'" & "Y" & "',"
                    StrColumn = StrColumn & "upstaff,"
                    StrInsert = StrInsert & Val(lblusercode.Text) & ","
                    StrColumn = StrColumn & "updated,"
                    StrInsert = StrInsert & "'" & Now.ToString("dd/MMM/yyyy", System.Globalization.CultureInfo.InvariantCulture) & "',"
                    StrColumn = StrColumn & "uptime,"

                    StrInsert = StrInsert & "'" & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "',"
                    StrColumn = StrColumn & "edi,"
                    StrInsert = StrInsert & "'" & "N" & "',"
                    StrColumn = StrColumn & "de"
                    StrInsert = StrInsert & "'" & "N" & "'"
19:                 StrsqlN.CommandText = "insert into SecurityMast(" & StrColumn & ") values (" & StrInsert & ")"
                    StrsqlN.ExecuteNonQuery()
                End If
                If rssecurity.IsClosed = False Then rssecurity.Close()
                ' Reset before each subtree so a sub-menu name or error text from the previous
                ' top-level item cannot leak into this one.
                StrSubMenuText = ""
                ScanMenu = False
                ErrDesc = ""
20:             ScanSubItems(MenuItems)
                ' The scan routine handles its own error, so the failure is raised here by copying
                ' its text into Err and jumping to the common handler.
                If ScanMenu = False And Trim(ErrDesc) <> "" Then
                    Err.Description = ErrDesc
                    GoTo skip1
                End If
            End If
        Next MenuItems
' Normal completion also arrives here, with a blank Err.Description, which leads straight to the
' commit.
skip1:  If Trim(Err.Description) = "" Then GoTo skip2
        ' Any answer but Yes abandons the run: the transaction is rolled back, the reader and both
        ' connections are closed, and the error text is cleared.
        If MsgBox(Err.Description & "Are You Continue", MsgBoxStyle.YesNo) <> MsgBoxResult.Yes Then
21:         If sx = 1 Then trnSecurity.Rollback()
            If rssecurity IsNot Nothing AndAlso rssecurity.IsClosed = False Then rssecurity.Close()
            If cnSecurity IsNot Nothing Then cnSecurity.Close()
            If cnSecurityT IsNot Nothing Then cnSecurityT.Close()
            Err.Description = ""
            Exit Sub
        End If

        ' Yes means retry: the pending inserts are rolled back and the connections closed, then
        ' the jump back restarts the whole pass with fresh connections and a new transaction.
        If sx = 1 Then
            trnSecurity.Rollback()
            If rssecurity.IsClosed = False Then rssecurity.Close()
        End If
        If cnSecurity IsNot Nothing Then cnSecurity.Close()
        If cnSecurityT IsNot Nothing Then cnSecurityT.Close()
        Err.Description = ""
        GoTo 1
' Reached only when no error was recorded, so every insert of the pass is committed together.
skip2:  trnSecurity.Commit()
        If rssecurity.IsClosed = False Then
            rssecurity.Close()
        End If
        cnSecurity.Close()
        cnSecurityT.Close()
    End Sub

    ''' <summary>
    ''' Inserts default rows for the visible direct children of a top-level item, with MainMenuName
    ''' from StrMnuText and a blank SubMenuName, and hands each child that has children to
    ''' ScanSubMenuItems with its text as the sub-menu name. Errors are not raised to the caller;
    ''' they are stored in ErrDesc with ScanMenu False, and normal completion sets ScanMenu True.
    ''' </summary>
    Private Sub ScanSubItems(ByVal menuItem As MenuItem)
        Static m As Integer
2:      On Error GoTo skip
        m = m + 1
        Dim subMenuItem As MenuItem
        Dim rssecurity1 As SqlClient.SqlDataReader
        For Each subMenuItem In menuItem.MenuItems
            If subMenuItem.Visible Then
10:             rssecurity1 = conset.SKDATA("select * from SecurityMast with (nolock) where ControlCode='" & Replace(CStr(subMenuItem.Tag), "'", "''") & "' and Oper_Code=" & Val(conset.UserCode), conset.MainCon)
                If rssecurity1.Read() = False Then
11:                 StrColumn = "Oper_Code,"
                    StrInsert = Val(conset.UserCode) & ","
12:                 StrColumn = StrColumn & "Frdate,"
                    StrInsert = StrInsert & "'" & "01/Jan/1900" & "',"
13:                 StrColumn = StrColumn & "Todate,"
                    StrInsert = StrInsert & "'" & "31/Dec/2078" & "',"
14:                 StrColumn = StrColumn & "ControlCode,"
                    StrInsert = StrInsert & "'" & Replace(CStr(subMenuItem.Tag), "'", "''") & "',"
15:                 StrColumn = StrColumn & "MainMenuName,"
                    ' MainMenuName comes from the shared field set by GenerateSecurity, not from
                    ' the item's own parent.
                    StrInsert = StrInsert & "'" & Replace(StrMnuText, "'", "''") & "',"
16:                 StrColumn = StrColumn & "SubMenuName,"
                    StrInsert = StrInsert & "'" & Replace(StrSubMenuText, "'", "''") & "',"
17:                 StrColumn = StrColumn & "MenuName,"
                    StrInsert = StrInsert & "'" & Replace(subMenuItem.Text, "'", "''") & "',"
18:                 StrColumn = StrColumn & "visible,"
                    StrInsert = StrInsert & "'" & "N" & "',"

                    StrColumn = StrColumn & "Access,"
                    StrInsert = StrInsert & "'" & "N" & "',"

                    StrColumn = StrColumn & "Active,"
                    StrInsert = StrInsert & "'" & "Y" & "',"

                    StrColumn = StrColumn & "upstaff,"
                    StrInsert = StrInsert & Val(lblusercode.Text) & ","
                    StrColumn = StrColumn & "updated,"
                    StrInsert = StrInsert & "'" & Now.ToString("dd/MMM/yyyy", System.Globalization.CultureInfo.InvariantCulture) & "',"
                    StrColumn = StrColumn & "uptime,"

                    StrInsert = StrInsert & "'" & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "',"
                    StrColumn = StrColumn & "edi,"
                    StrInsert = StrInsert & "'" & "N" & "',"
                    StrColumn = StrColumn & "de"
                    StrInsert = StrInsert & "'" & "N" & "'"
19:                 StrsqlN.CommandText = "insert into SecurityMast(" & StrColumn & ") values (" & StrInsert & ")"
                    StrsqlN.ExecuteNonQuery()
                End If
                If rssecurity1.IsClosed = False Then rssecurity1.Close()
                ' Set before recursing so every deeper row records this item's text as its
                ' SubMenuName.
                If subMenuItem.IsParent Then
                    StrSubMenuText = subMenuItem.Text
20:                 ScanMenu = False
                    ScanSubMenuItems(subMenuItem)
                    ' Stops scanning the remaining children as soon as a deeper level reports an
                    ' error, leaving ErrDesc for GenerateSecurity.
                    If ScanMenu = False And Trim(ErrDesc) <> "" Then Exit Sub
21:                 ScanMenu = False
                End If
22:             StrSubMenuText = ""
            End If
        Next
        m = m - 1
        ' Reached only when every child was processed without error.
        ScanMenu = True
        Exit Sub
skip:   ErrDesc = Err.Description
        ' Returning normally with ScanMenu False lets the caller see the failure, since this
        ' handler swallows the runtime error.
        ScanMenu = False
    End Sub

    ''' <summary>
    ''' Walks all deeper menu levels recursively, inserting a default row for each visible item that
    ''' lacks one. Every row gets the MainMenuName and SubMenuName set for the second-level ancestor
    ''' that started the descent, and MenuName from the item's own text. Errors are reported as in
    ''' ScanSubItems, through ErrDesc with ScanMenu False.
    ''' </summary>
    Private Sub ScanSubMenuItems(ByVal menuItem As MenuItem)
        Static n As Integer
3:      On Error GoTo skip
        n = n + 1
        Dim subSubMenuItem As MenuItem
        Dim rssecurity2 As SqlClient.SqlDataReader
        For Each subSubMenuItem In menuItem.MenuItems
            If subSubMenuItem.Visible Then
                rssecurity2 = conset.SKDATA("select * from SecurityMast with (nolock) where ControlCode='" & Replace(CStr(subSubMenuItem.Tag), "'", "''") & "' and Oper_Code=" & Val(conset.UserCode), conset.MainCon)
                If rssecurity2.Read() = False Then
4:                  StrColumn = "Oper_Code,"
                    StrInsert = Val(conset.UserCode) & ","
5:                  StrColumn = StrColumn & "Frdate,"
                    StrInsert = StrInsert & "'" & "01/Jan/1900" & "',"
6:                  StrColumn = StrColumn & "Todate,"
                    StrInsert = StrInsert & "'" & "31/Dec/2078" & "',"
7:                  StrColumn = StrColumn & "ControlCode,"
                    StrInsert = StrInsert & "'" & Replace(CStr(subSubMenuItem.Tag), "'", "''") & "',"
8:                  StrColumn = StrColumn & "MainMenuName,"
                    StrInsert = StrInsert & "'" & Replace(StrMnuText, "'", "''") & "',"
                    StrColumn = StrColumn & "SubMenuName,"
9:                  StrInsert = StrInsert & "'" & Replace(StrSubMenuText, "'", "''") & "',"
10:                 StrColumn = StrColumn & "MenuName,"
                    StrInsert = StrInsert & "'" & Replace(subSubMenuItem.Text, "'", "''") & "',"
11:                 StrColumn = StrColumn & "visible,"
                    StrInsert = StrInsert & "'" & "N" & "',"

                    StrColumn = StrColumn & "Access,"
                    StrInsert = StrInsert & "'" & "N" & "',"

                    StrColumn = StrColumn & "Active,"
                    StrInsert = StrInsert & "'" & "Y" & "',"

                    StrColumn = StrColumn & "upstaff,"
                    StrInsert = StrInsert & Val(lblusercode.Text) & ","
                    StrColumn = StrColumn & "updated,"
                    StrInsert = StrInsert & "'" & Now.ToString("dd/MMM/yyyy", System.Globalization.CultureInfo.InvariantCulture) & "',"
                    StrColumn = StrColumn & "uptime,"

                    StrInsert = StrInsert & "'" & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "',"
                    StrColumn = StrColumn & "edi,"
                    StrInsert = StrInsert & "'" & "N" & "',"
                    StrColumn = StrColumn & "de"
                    StrInsert = StrInsert & "'" & "N" & "'"
12:                 StrsqlN.CommandText = "insert into SecurityMast(" & StrColumn & ") values (" & StrInsert & ")"
                    StrsqlN.ExecuteNonQuery()
                End If
                If rssecurity2.IsClosed = False Then rssecurity2.Close()
                If subSubMenuItem.IsParent Then
                    ' Recursion depth follows the menu depth; StrSubMenuText is not changed here,
                    ' so a fourth-level item still gets its second-level ancestor's text.
                    ScanSubMenuItems(subSubMenuItem)
                    ' An error from any deeper call unwinds every level without processing further
                    ' siblings.
                    If ScanMenu = False And Trim(ErrDesc) <> "" Then Exit Sub
                End If
            End If
        Next
        n = n - 1
        ScanMenu = True
        Exit Sub
skip:   ErrDesc = Err.Description
        ' As in ScanSubItems, the error is kept in ErrDesc rather than raised, and each caller's
        ' check on ScanMenu and ErrDesc passes it upward.
        ScanMenu = False
    End Sub

    ''' <summary>
    ''' Moves whatever b holds into txtpasswordset and empties b, so keystrokes in this box build a
    ''' new value from scratch; the aqua colour is undone on Leave.
    ''' </summary>
    Private Sub txtpassword1_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtpassword1.Enter
        txtpasswordset.Text = b
        b = Nothing
        txtpassword1.BackColor = Color.Aqua
    End Sub

    Private Sub txtpassword1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtpassword1.KeyDown
        On Error GoTo AA
        Dim a1 As String
        ' On Enter the built string is copied to TxtPasswordSet1 before ENT1 runs, and b is
        ' cleared only after ENT1 returns.
        If e.KeyCode = Keys.Enter Then
            conset.E1 = e
            TxtPasswordSet1.Text = b
            ENT1()
            b = Nothing
        Else
            ' Escape discards the typed text and moves focus to the login button.
            If e.KeyCode = Keys.Escape Then
                txtpassword1.Text = ""
                cmdlogin.Focus()
            Else
                ' Each other key's code is offset and appended to b as a character: digit keys 48
                ' to 57 get 186 added, so 5 (code 53) gives Chr(239); any other key gets 138, so A
                ' (code 65) gives Chr(203).
                If (e.KeyCode > 47 And e.KeyCode < 58) Then
                    a1 = Convert.ToInt32(e.KeyCode) + 138 + 48
                Else
                    a1 = Convert.ToInt32(e.KeyCode) + 138
                End If
                b = b & Chr(Convert.ToInt32(a1))
            End If
        End If
        Exit Sub
AA:
        ' Errors are shown only for the Enter key; failures on other keystrokes are dropped
        ' silently.
        If e.KeyCode = Keys.Enter Then MsgBox(Err.Description)
    End Sub

    Private Sub txtpassword1_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtpassword1.Leave
        txtpassword1.BackColor = Color.White
    End Sub

    ''' <summary>
    ''' The form becomes an MDI child of MainForm, which must be an MDI container for this
    ''' assignment to succeed, and MainForm is shown before this form is.
    ''' </summary>
    Public Sub New()

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        MdiParent = MainForm

        ' Display the form
        MainForm.Show()
    End Sub

    Private Sub cbouser_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbouser.SelectedIndexChanged

    End Sub


    Private Sub Label2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Label2.Click

    End Sub

    Private Sub HelpPict_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles HelpPict.Click
        ' A help window that is already open is closed first, so the next Show opens it with the
        ' LOGIN content.
        If conset.HELPCONTENT <> "" Then FrmHelp.Close()
        conset.HELPCONTENT = "LOGIN"
        FrmHelp.Show()
    End Sub
    Private Sub OperatorLog()
        Me.Refresh()
        Me.Refresh()
        ' The table is created with only the identity column Rno; every other column is added by
        ' its own ALTER statement, and the last statement adds Lok to the OPERATOR table rather
        ' than to OperatorLog.
        conset.SKCREATE1("create table OperatorLog(Rno int identity(1,1))", conset.MainCon)
        conset.SKCREATE1("Alter table OPERATORLog Add Rno int identity(1,1)", conset.MainCon)
        conset.SKCREATE1("Alter table OPERATORLog Add OperName VarChar(50)", conset.MainCon)
        conset.SKCREATE1("Alter table OPERATORLog Add Oper_Code decimal(20,5)", conset.MainCon)
        conset.SKCREATE1("Alter table OPERATORLog Add ServerDate smalldatetime", conset.MainCon)
        conset.SKCREATE1("Alter table OPERATORLog Add Updated smalldatetime", conset.MainCon)
        conset.SKCREATE1("Alter table OPERATORLog Add UpTime DateTime", conset.MainCon)
        conset.SKCREATE1("Alter table OPERATORLog Add InOut Char(1)", conset.MainCon)
        conset.SKCREATE1("Alter table OPERATORLog Add Remarks varchar(50)", conset.MainCon)
        conset.SKCREATE1("Alter table OPERATORLog Add ReleaseOper_Code decimal(20,5)", conset.MainCon)
        conset.SKCREATE1("Alter table OPERATORLog Add Node_ID varchar(4)", conset.MainCon)
        conset.SKCREATE1("Alter table OPERATORLog Add Transfered char(1)", conset.MainCon)
        conset.SKCREATE1("Alter table OPERATORLog Add TransferedDate smalldatetime", conset.MainCon)
        conset.SKCREATE1("Alter table OPERATORLog Add TransferedTime DateTime", conset.MainCon)
        conset.SKCREATE1("Alter table OPERATOR Add Lok char(1)", conset.MainCon)

    End Sub

    Private Sub txtpassword_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtpassword.TextChanged

    End Sub

    Private Sub cmdexit_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles cmdexit.KeyDown
        ' F2 logs in first and stops with a message if no user results; only then does it seed
        ' security rows, apply menu visibility for that user and end the application.
        If e.KeyCode = Keys.F2 Then

            cmdlogin_Click(cmdlogin, e)
            If Val(conset.UserCode) = 0 Then MsgBox("Invalid User") : Exit Sub

            GenerateSecurity()
            conset.MenuVisible(conset.UserCode)

            End
        End If
    End Sub

End Class
