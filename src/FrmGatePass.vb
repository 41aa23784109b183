' Records gate entries and exits for vehicles or staff as rows in InOutLog, and lists them in a
' filterable report grid with print and spreadsheet export. The form has three panels: entry, exit
' and report. The Entry, Exit and Report buttons show one panel and hide the others. The entry and
' exit save handlers run the same sequence: validate the inputs, poll BControl until its Lok flag
' is clear, open a transaction, read and advance the counters under an update lock, insert the
' row, clear Lok, commit, then write Print.txt. Every combo box uppercases keystrokes and turns
' yellow while focused, and F1 reloads its list from distinct InOutLog values, skipping rows whose
' de is 'Y'.
Imports System.IO
Imports System.Data.SqlClient
Imports System.Math
Imports System.IO.Ports
Public Class FrmGatePass
    Dim R As Integer
    Dim SkChk As Boolean
    Dim DefaultWt As Double
    Dim StrColumn, StrInsert As String
    ''' <summary>
    ''' TRANS is opened by whichever save handler is running, and that handler's ErrGo block either
    ''' commits it or rolls it back.
    ''' </summary>
    Dim TRANS, MAINS As SqlTransaction
    ''' <summary>
    ''' Both save handlers set EntMode to 1 before saving. The value 2 is the only one that skips
    ''' the counter update and writes edi as 'Y'.
    ''' </summary>
    Dim EntMode As Integer
    Dim EReceiptNo As Long
    Dim EYearNo As String
    Dim EBranch As Integer
    Dim ERefNo As Double
    ''' <summary>
    ''' Shows only the entry panel, then reuses the cancel handler so each visit starts from cleared
    ''' fields and a fresh time.
    ''' </summary>
    Private Sub CmdEntry_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmdEntry.Click
        FrameExit.Visible = False : FrameReport.Visible = False
        With FrameEntry : .Visible = True : End With
        CmdEntryCancel_Click(CmdEntryCancel, SKClick)
    End Sub

    ''' <summary>
    ''' Clears the name and vehicle fields but keeps the chosen type, resets the time and reloads
    ''' the name list from earlier records.
    ''' </summary>
    Private Sub CmdEntryCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdEntryCancel.Click
        CboEName.Text = "" : CboEVehicleNo.Text = ""
        ' Formatting Now to minutes and parsing it back drops the seconds, so 14:05:48 is shown
        ' and saved as 02:05 PM.
        DtpETime.CustomFormat = "dd/MMM/yyyy     hh:mm tt" : DtpETime.Value = CDate(Now.ToString("dd/MMM/yyyy hh:mm tt"))
        CboEName = FillComboBoxNormal(CboEName, "Select Distinct FromPerson Name from InOutLog where isnull(de,'')<>'Y' Order by Name", TranCon, "")
        CboEType.Focus()
    End Sub
    ''' <summary>
    ''' Sets the colour through a late-bound BackColor, so it works for any control. Pattern 1 gives
    ''' yellow, 2 gives transparent and any other value gives white; the handlers pass 1 on Enter
    ''' and 0 on Leave.
    ''' </summary>
    Sub BackColorSk(ByVal Str As Object, ByVal Pattern As Integer)
        If Pattern = 1 Then
            Str.backcolor = Color.Yellow
        ElseIf Pattern = 2 Then
            Str.backcolor = Color.Transparent
        Else
            Str.backcolor = Color.White
        End If
    End Sub

    Private Sub FrmGatePass_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Activated

    End Sub

    ''' <summary>
    ''' Shows the main form's picture again, clears VFrmGatePass and calls ViewSet when this form
    ''' closes.
    ''' </summary>
    Private Sub FrmGatePass_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        MainForm.Picture1.Visible = True : VFrmGatePass = False : MainForm.ViewSet()
    End Sub

    ''' <summary>
    ''' Both type combos start with the VEHICLE and STAFF choices, with VEHICLE selected, and both
    ''' time pickers show the current minute.
    ''' </summary>
    Private Sub FrmGatePass_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        With CboEType
            .Items.Clear() : .Items.Add("VEHICLE") : .Items.Add("STAFF") : .Text = CStr(.Items(0))
        End With
        DtpETime.CustomFormat = "dd/MMM/yyyy     hh:mm tt" : DtpETime.Value = CDate(Now.ToString("dd/MMM/yyyy hh:mm tt"))

        With CboXType
            .Items.Clear() : .Items.Add("VEHICLE") : .Items.Add("STAFF") : .Text = CStr(.Items(0))
        End With
        DtpXTime.CustomFormat = "dd/MMM/yyyy     hh:mm tt" : DtpXTime.Value = CDate(Now.ToString("dd/MMM/yyyy hh:mm tt"))

    End Sub

    Private Sub CboEtype_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboEType.Enter
        BackColorSk(sender, 1)
    End Sub

    ''' <summary>
    ''' Enter rejects an empty type. Any text other than VEHICLE, including STAFF or free text,
    ''' relabels the second field as DESIGNATION, then focus moves on to the name. F1 restores the
    ''' two choices and resets the combo to VEHICLE.
    ''' </summary>
    Private Sub CboEtype_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CboEType.KeyDown
        If e.KeyCode = Keys.Enter Then
            If Trim(CboEType.Text) = "" Then MsgBox("Invalid Type") : Exit Sub
            If UCase(Trim(CboEType.Text)) = "VEHICLE" Then LblEVehicleNo.Text = "VEHICLE" Else LblEVehicleNo.Text = "DESIGNATION"
            CboEName.Focus()
        ElseIf e.KeyCode = Keys.F1 Then
            With CboEType : .Items.Clear() : .Items.Add("VEHICLE") : .Items.Add("STAFF") : .Text = CStr(.Items(0)) : End With
        End If
    End Sub

    Private Sub CboEType_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles CboEType.KeyPress
        ' Converts the key to its uppercase character, so typing k puts K into the box; every
        ' combo on the form uses the same handler body.
        e.KeyChar = UCase(Chr(Asc(e.KeyChar)))
    End Sub

    Private Sub CboEtype_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboEType.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub CmdExit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdExit.Click
        FrameEntry.Visible = False : FrameReport.Visible = False
        With FrameExit : .Visible = True : End With
        CmdExitCancel_Click(CmdExitCancel, SKClick)
    End Sub
    Private Sub CboEVehicleNo_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboEVehicleNo.Enter
        BackColorSk(sender, 1)
    End Sub

    ''' <summary>
    ''' Enter only refreshes the entry time and leaves focus here. F1 lists the earlier ToPerson
    ''' values for the typed type, with any quote doubled inside the SQL literal.
    ''' </summary>
    Private Sub CboEVehicleNo_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CboEVehicleNo.KeyDown
        If e.KeyCode = Keys.Enter Then
            DtpETime.Value = CDate(Now.ToString("dd/MMM/yyyy hh:mm tt"))
        ElseIf e.KeyCode = Keys.F1 Then
            CboEVehicleNo = FillComboBoxNormal(CboEVehicleNo, "Select Distinct ToPerson Name from InOutLog where isnull(de,'')<>'Y' and RecIssType='" & Replace(Trim(CboEType.Text), "'", "''") & "' Order by Name", TranCon, "")
        End If
    End Sub

    Private Sub CboEVehicleNo_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles CboEVehicleNo.KeyPress
        e.KeyChar = UCase(Chr(Asc(e.KeyChar)))
    End Sub

    Private Sub CboEVehicleNo_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboEVehicleNo.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub CboEName_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboEName.Enter
        BackColorSk(sender, 1)
    End Sub

    ''' <summary>
    ''' Enter moves from the name to the vehicle or designation field, and F1 reloads the names from
    ''' existing records.
    ''' </summary>
    Private Sub CboEName_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CboEName.KeyDown
        If e.KeyCode = Keys.Enter Then
            CboEVehicleNo.Focus()
        ElseIf e.KeyCode = Keys.F1 Then
            CboEName = FillComboBoxNormal(CboEName, "Select Distinct FromPerson Name from InOutLog where isnull(de,'')<>'Y' Order by Name", TranCon, "")
        End If
    End Sub

    Private Sub CboEName_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles CboEName.KeyPress
        e.KeyChar = UCase(Chr(Asc(e.KeyChar)))
    End Sub

    Private Sub CboEName_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboEName.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub CboXEtype_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboXType.Enter
        BackColorSk(sender, 1)
    End Sub

    ''' <summary>
    ''' Mirrors the entry-side type handling for the exit panel, relabelling LblXVehicleNo instead.
    ''' </summary>
    Private Sub CboXtype_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CboXType.KeyDown
        If e.KeyCode = Keys.Enter Then
            If Trim(CboXType.Text) = "" Then MsgBox("Invalid Type") : Exit Sub
            If UCase(Trim(CboXType.Text)) = "VEHICLE" Then LblXVehicleNo.Text = "VEHICLE" Else LblXVehicleNo.Text = "DESIGNATION"
            CboXName.Focus()
        ElseIf e.KeyCode = Keys.F1 Then
            With CboXType : .Items.Clear() : .Items.Add("VEHICLE") : .Items.Add("STAFF") : .Text = CStr(.Items(0)) : End With
        End If
    End Sub

    Private Sub CboXType_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles CboXType.KeyPress
        e.KeyChar = UCase(Chr(Asc(e.KeyChar)))
    End Sub

    Private Sub CboXtype_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboXType.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub CboXVehicleNo_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboXVehicleNo.Enter
        BackColorSk(sender, 1)
    End Sub

    ''' <summary>
    ''' Mirrors the entry-side vehicle field: Enter refreshes the exit time and F1 lists ToPerson
    ''' values for the exit type.
    ''' </summary>
    Private Sub CboXVehicleNo_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CboXVehicleNo.KeyDown
        If e.KeyCode = Keys.Enter Then
            DtpXTime.Value = CDate(Now.ToString("dd/MMM/yyyy hh:mm tt"))
        ElseIf e.KeyCode = Keys.F1 Then
            CboXVehicleNo = FillComboBoxNormal(CboXVehicleNo, "Select Distinct ToPerson Name from InOutLog where isnull(de,'')<>'Y' and RecIssType='" & Replace(Trim(CboXType.Text), "'", "''") & "' Order by Name", TranCon, "")
        End If
    End Sub

    Private Sub CboXVehicleNo_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles CboXVehicleNo.KeyPress
        e.KeyChar = UCase(Chr(Asc(e.KeyChar)))
    End Sub

    Private Sub CboXVehicleNo_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboXVehicleNo.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub CboXName_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboXName.Enter
        BackColorSk(sender, 1)
    End Sub

    ''' <summary>
    ''' Enter moves to the exit vehicle field, and F1 reloads the person names.
    ''' </summary>
    Private Sub CboXName_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CboXName.KeyDown
        If e.KeyCode = Keys.Enter Then
            CboXVehicleNo.Focus()
        ElseIf e.KeyCode = Keys.F1 Then
            CboXName = FillComboBoxNormal(CboXName, "Select Distinct FromPerson Name from InOutLog where isnull(de,'')<>'Y' Order by Name", TranCon, "")
        End If
    End Sub

    Private Sub CboXName_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles CboXName.KeyPress
        e.KeyChar = UCase(Chr(Asc(e.KeyChar)))
    End Sub

    Private Sub CboXName_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboXName.Leave
        BackColorSk(sender, 0)
    End Sub

    ''' <summary>
    ''' Saves an exit ('O') row. The code matches CmdEntryOK_Click except for the controls it reads
    ''' and the InOut value, so a change to one usually needs the same change in the other.
    ''' </summary>
    Private Sub CmdExitSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdExitSave.Click
        If Trim(CboXType.Text) = "" Then MsgBox("Invalid Type") : CboXType.Focus() : Exit Sub
        If Trim(CboXName.Text) = "" Then MsgBox("Invalid Name") : CboXName.Focus() : Exit Sub
        ' The message follows the type: VEHICLE asks for a vehicle number, and any other type asks
        ' for a designation.
        If Trim(CboXVehicleNo.Text) = "" Then
            If UCase(Trim(CboXType.Text)) = "VEHICLE" Then MsgBox("Invalid Vehicle No") Else MsgBox("Invalid Designation")
            CboXVehicleNo.Focus() : Exit Sub
        End If
        ' The saved time is the moment of saving, to the minute, not any value edited in the
        ' picker.
        DtpXTime.Value = CDate(Now.ToString("dd/MMM/yyyy hh:mm tt")) : EntMode = 1
        Dim T As Integer, OldID As Long, OldRef As Double, RSP As SqlDataReader, OldYear As String, StrY As String = "", Mvarstring As String = ""

        ' Any runtime error jumps to ErrGo. A successful run also falls through to ErrGo, and the
        ' two cases are told apart only by whether Err.Description is empty.
        On Error GoTo ErrGo
        Dim StrCheck As New SqlCommand("Select * from " & TRANDB & ".Dbo.BControl", MainCon)
' Retry target after an error answered Yes. T is reset to 0 so that ErrGo does not roll back a
' transaction that has not started yet.
CHKFIELD:
        T = 0 : MainForm.RSS = SKDATA("select * from bcontrol", TranCon)
        If MainForm.RSS.IsClosed = False Then MainForm.RSS.Close()

        ' State converts to True for any non-Closed state, so an open connection is closed and
        ' reopened. The query returns no rows and leaves a freshly opened connection before the
        ' transaction begins.
        MainForm.StrSqlT = New SqlCommand("select * from InOutLog where 1=2", TranCon)
        With MainForm.StrSqlT
            If .Connection.State Then .Connection.Close()
            .Connection.Open() : .ExecuteNonQuery()
        End With

        ' XRow counts the polls of the Lok flag. It is not reset when the user chooses to retry.
        Dim XRow As Integer : XRow = 0
LockCommand:
        ' A row with Lok other than 'Y' means no other save holds the flag. The RefNo and
        ' YearControl read here are replaced by the locked read further down.
        RSP = SKDATA("Select * from BControl where isnull(Lok,'')<>'Y'", TranCon)
        If RSP.Read Then
            If RSP("RefNo") IsNot DBNull.Value Then OldRef = CDbl(RSP("RefNo"))
            OldYear = IIf((RSP("YearControl") & "") = "", "", RSP("YearControl"))
            If RSP.IsClosed = False Then RSP.Close()

        Else
            If RSP.IsClosed = False Then RSP.Close()
            XRow += 1
            ' Polls with no delay. After 1000 misses the user is asked, and each Yes allows
            ' exactly one more poll, because XRow is already past 1000.
            If XRow < 1000 Then GoTo LockCommand
            Mvarstring = MsgBox("Another Processing Going Do You Want Retry", MsgBoxStyle.Question + MsgBoxStyle.YesNo, "Lantalor Question?")
            If Mvarstring = vbYes Then GoTo LockCommand
            ' Leaves before any transaction is begun, so nothing was written and nothing needs
            ' rolling back.
            MsgBox("Sorry this Record Not Save") : Exit Sub
        End If

        ' T = 1 tells ErrGo that a transaction exists and may be rolled back.
        TRANS = TranCon.BeginTransaction() : T = 1

        If StrCheck.Connection.State Then StrCheck.Connection.Close()
        StrCheck = New SqlCommand("Select * from " & TRANDB & ".Dbo.BControl", MainCon) : StrCheck.Connection.Open() : StrCheck.ExecuteNonQuery()
        ' UPDLOCK with HOLDLOCK keeps the BControl rows locked against other updaters until this
        ' transaction commits or rolls back, so two saves cannot read the same counters.
        MainForm.RSS = New SqlCommand("Select * from " & TRANDB & ".Dbo.BControl with (UPDLOCK, HOLDLOCK)", TranCon, TRANS).ExecuteReader

        ' Defaults cover an empty BControl: OldID becomes 2 after the increment and OldRef stays
        ' 1. With InOutID 41 and RefNo 7 stored, the row gets ID 42 and RefNo 8.
        OldID = 1 : OldRef = 1 : OldYear = ""
        If MainForm.RSS.Read Then
            If MainForm.RSS("InOutID") IsNot DBNull.Value Then OldID = CLng(MainForm.RSS("InOutID"))
            If MainForm.RSS("RefNo") IsNot DBNull.Value Then OldRef = CDbl(MainForm.RSS("RefNo") + 1)
            OldYear = IIf((MainForm.RSS("YearControl") & "") = "", "", MainForm.RSS("YearControl"))
        End If
        ' The reader must be closed before the next command runs, because an open reader blocks
        ' further commands on the same connection.
        If MainForm.RSS.IsClosed = False Then MainForm.RSS.Close()

        ' A command on a connection with a pending local transaction must be given that
        ' transaction, or SqlClient rejects it.
        MainForm.StrSqlT = New SqlCommand("select * from InOutLog where 1=2", TranCon) : MainForm.StrSqlT.Transaction = TRANS
        If EntMode = 2 Then

        Else
            ' Writes the advanced counters and sets Lok to 'Y' in one statement. The statement has
            ' no WHERE clause, so every BControl row is changed, and other saves polling Lok wait
            ' until it clears.
            OldID = OldID + 1
            MainForm.StrSqlT.CommandText = "Update Bcontrol set Lok='Y',InOutID=" & OldID & ",RefNo=" & OldRef : MainForm.StrSqlT.ExecuteNonQuery()

        End If

        ' Columns and values are appended in matching pairs and joined with commas, so any added
        ' column needs its value at the same position and the final pair must have no trailing
        ' comma.
        StrColumn = "RDate," : StrInsert = "'" & Format(DtpXTime.Value, "dd/MMM/yyyy") & "',"
        StrColumn = StrColumn & "InOutTime," : StrInsert = StrInsert & "'" & Format(DtpXTime.Value, "dd/MMM/yyyy hh:mm tt") & "',"
        ' The text ID joins the number and the year with a dash, so ID 42 with year text Y is
        ' stored as '42-Y'.
        StrColumn = StrColumn & "InOutID," : StrInsert = StrInsert & "'" & Val(OldID) & "-" & OldYear & "',"
        ' Names are trimmed, uppercased and have quotes doubled, so O'NEIL is stored as O'NEIL
        ' without breaking the literal.
        StrColumn = StrColumn & "FromPerson," : StrInsert = StrInsert & "'" & Replace(UCase(Trim(CboXName.Text)), "'", "''") & "',"
        StrColumn = StrColumn & "ToPerson," : StrInsert = StrInsert & "'" & Replace(UCase(Trim(CboXVehicleNo.Text)), "'", "''") & "',"
        StrColumn = StrColumn & "RecIssType," : StrInsert = StrInsert & "'" & Replace(UCase(Trim(CboXType.Text)), "'", "''") & "',"
        ' 'O' marks an exit and the entry handler writes 'I'; the report's Entry and Exit
        ' checkboxes filter on this column.
        StrColumn = StrColumn & "InOut," : StrInsert = StrInsert & "'O',"
        StrColumn = StrColumn & "RefNo," : StrInsert = StrInsert & "" & OldRef & ","
        StrColumn = StrColumn & "RecIssNo," : StrInsert = StrInsert & "" & OldID & ","
        StrColumn = StrColumn & "YearControl," : StrInsert = StrInsert & "'" & OldYear & "',"
        StrColumn = StrColumn & "Node_Id," : StrInsert = StrInsert & "'" & Trim(Node_Id) & "',"
        StrColumn = StrColumn & "UpStaff," : StrInsert = StrInsert & "" & Val(UserCode) & ","
        StrColumn = StrColumn & "updated," : StrInsert = StrInsert & "'" & Now.ToString("dd/MMM/yyyy") & "',"
        ' The parts are not zero-padded, so 09:05:03 is stored as 9:5:3.
        StrColumn = StrColumn & "uptime," : StrInsert = StrInsert & "'" & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "',"
        StrColumn = StrColumn & "edi," : If EntMode = 2 Then StrInsert = StrInsert & "'Y'," Else StrInsert = StrInsert & "'N',"
        ' de is written as 'N'. The combo lists and the report skip only rows whose de is 'Y'.
        StrColumn = StrColumn & "de" : StrInsert = StrInsert & "'N'"

        MainForm.StrSqlT.CommandText = "insert into InOutLog(" & StrColumn & ") values (" & StrInsert & ")" : MainForm.StrSqlT.ExecuteNonQuery()

        ' Clears Lok inside the same transaction, so the release becomes visible only at commit. A
        ' rollback also undoes the earlier Lok='Y'.
        MainForm.StrSqlT.CommandText = "Update Bcontrol set Lok='N'" : MainForm.StrSqlT.ExecuteNonQuery()

' Reached both by an error and by normal completion.
ErrGo:
        If Trim(Err.Description) <> "" Then
            ' Yes rolls back any open transaction and resumes at CHKFIELD, which repeats the whole
            ' save with freshly read counters.
            If MsgBox(Err.Description & "Are You Continue", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
                Err.Description = "" : If T = 1 Then TRANS.Rollback()
                Err.Description = "" : Resume CHKFIELD
            Else
                ' A committed, rolled-back or broken transaction reports no Connection, so the
                ' rollback is attempted only while it is still live.
                Err.Description = "" : If T = 1 AndAlso TRANS.Connection IsNot Nothing Then TRANS.Rollback()
            End If
        Else
            ' The ID is shown only after the commit, so it is never one that was rolled back.
            TRANS.Commit()
            MsgBox("InOut ID : " & OldID, MsgBoxStyle.Information + MsgBoxStyle.MsgBoxSetForeground, "S.Solsatro")

            ' Overwrites Print.txt in SKCurDir. The labels are padded so every colon lands in
            ' column 12, for example RefNo (5 characters) plus 7 spaces, or YearControl (11) plus
            ' 1. BillType is always J.
            FileOpen(1, SKCurDir & "\Print.txt", OpenMode.Output, OpenAccess.Write, OpenShare.Default, Len(1))
            PrintLine(1, "RefNo" & Space(7) & ":" & Val(OldRef))
            PrintLine(1, "RecIssNo" & Space(4) & ":" & Val(OldID))
            PrintLine(1, "BillType" & Space(4) & ":J")
            PrintLine(1, "YearControl" & Space(1) & ":" & Trim(OldYear))
            PrintLine(1, "BillDate" & Space(4) & ":" & Format(DtpXTime.Value, "dd/MMM/yyyy"))
            FileClose(1)

            ' Clears the exit fields for the next person and reloads the name list.
            CmdExitCancel_Click(CmdExitCancel, SKClick)
        End If

    End Sub

    ''' <summary>
    ''' Exit-panel counterpart of the entry reset: it keeps the type, clears the other fields and
    ''' refreshes the time and names.
    ''' </summary>
    Private Sub CmdExitCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdExitCancel.Click
        CboXName.Text = "" : CboXVehicleNo.Text = ""
        DtpXTime.CustomFormat = "dd/MMM/yyyy     hh:mm tt" : DtpXTime.Value = CDate(Now.ToString("dd/MMM/yyyy hh:mm tt"))
        CboXName = FillComboBoxNormal(CboXName, "Select Distinct FromPerson Name from InOutLog where isnull(de,'')<>'Y' Order by Name", TranCon, "")
        CboXType.Focus()
    End Sub

    ''' <summary>
    ''' Parsing a date-only string sets the start to midnight today, so opening the report at 15:20
    ''' gives a range from 00:00 to 15:20 today. The panel and the View button are then resized.
    ''' </summary>
    Private Sub cmdReport_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdReport.Click
        DtpFrTime.CustomFormat = "dd/MMM/yyyy     hh:mm tt" : DtpFrTime.Value = CDate(Now.ToString("dd/MMM/yyyy"))
        DtpToTime.CustomFormat = "dd/MMM/yyyy     hh:mm tt" : DtpToTime.Value = CDate(Now.ToString("dd/MMM/yyyy hh:mm tt"))
        FrameEntry.Visible = False : FrameExit.Visible = False
        With FrameReport : .Visible = True : .Width = 1240 : .Height = 550 : End With
        CmdView.Width = 94 : CmdView.Height = 34
    End Sub

    ''' <summary>
    ''' Saves an entry ('I') row using the same lock, counter, insert and print steps as
    ''' CmdExitSave_Click, but reading the entry-panel controls.
    ''' </summary>
    Private Sub CmdEntryOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdEntryOK.Click
        If Trim(CboEType.Text) = "" Then MsgBox("Invalid Type") : CboEType.Focus() : Exit Sub
        If Trim(CboEName.Text) = "" Then MsgBox("Invalid Name") : CboEName.Focus() : Exit Sub
        If Trim(CboEVehicleNo.Text) = "" Then
            If UCase(Trim(CboEType.Text)) = "VEHICLE" Then MsgBox("Invalid Vehicle No") Else MsgBox("Invalid Designation")
            CboEVehicleNo.Focus() : Exit Sub
        End If
        DtpETime.Value = CDate(Now.ToString("dd/MMM/yyyy hh:mm tt")) : EntMode = 1
        Dim T As Integer, OldID As Long, OldRef As Double, RSP As SqlDataReader, OldYear As String, StrY As String = "", Mvarstring As String = ""

        On Error GoTo ErrGo
        Dim StrCheck As New SqlCommand("Select * from " & TRANDB & ".Dbo.BControl", MainCon)
CHKFIELD:
        T = 0 : MainForm.RSS = SKDATA("select * from bcontrol", TranCon)
        If MainForm.RSS.IsClosed = False Then MainForm.RSS.Close()

        MainForm.StrSqlT = New SqlCommand("select * from InOutLog where 1=2", TranCon)
        With MainForm.StrSqlT
            If .Connection.State Then .Connection.Close()
            .Connection.Open() : .ExecuteNonQuery()
        End With

        Dim XRow As Integer : XRow = 0
LockCommand:
        ' Same Lok polling as the exit save: a row means the flag is free, and 1000 misses lead to
        ' a Yes/No prompt.
        RSP = SKDATA("Select * from BControl where isnull(Lok,'')<>'Y'", TranCon)
        If RSP.Read Then
            If RSP("RefNo") IsNot DBNull.Value Then OldRef = CDbl(RSP("RefNo"))
            OldYear = IIf((RSP("YearControl") & "") = "", "", RSP("YearControl"))
            If RSP.IsClosed = False Then RSP.Close()

        Else
            If RSP.IsClosed = False Then RSP.Close()
            XRow += 1
            If XRow < 1000 Then GoTo LockCommand
            Mvarstring = MsgBox("Another Processing Going Do You Want Retry", MsgBoxStyle.Question + MsgBoxStyle.YesNo, "Lantalor Question?")
            If Mvarstring = vbYes Then GoTo LockCommand
            MsgBox("Sorry this Record Not Save") : Exit Sub
        End If

        TRANS = TranCon.BeginTransaction() : T = 1

        If StrCheck.Connection.State Then StrCheck.Connection.Close()
        StrCheck = New SqlCommand("Select * from " & TRANDB & ".Dbo.BControl", MainCon) : StrCheck.Connection.Open() : StrCheck.ExecuteNonQuery()
        ' The locked read of the counters happens inside the transaction, so the values used below
        ' cannot be taken by another save before the commit.
        MainForm.RSS = New SqlCommand("Select * from " & TRANDB & ".Dbo.BControl with (UPDLOCK, HOLDLOCK)", TranCon, TRANS).ExecuteReader

        OldID = 1 : OldRef = 1 : OldYear = ""
        If MainForm.RSS.Read Then
            If MainForm.RSS("InOutID") IsNot DBNull.Value Then OldID = CLng(MainForm.RSS("InOutID"))
            If MainForm.RSS("RefNo") IsNot DBNull.Value Then OldRef = CDbl(MainForm.RSS("RefNo") + 1)
            OldYear = IIf((MainForm.RSS("YearControl") & "") = "", "", MainForm.RSS("YearControl"))
        End If
        If MainForm.RSS.IsClosed = False Then MainForm.RSS.Close()

        MainForm.StrSqlT = New SqlCommand("select * from InOutLog where 1=2", TranCon) : MainForm.StrSqlT.Transaction = TRANS
        If EntMode = 2 Then

        Else
            ' New records advance InOutID by one and store the RefNo that was already incremented
            ' at the read.
            OldID = OldID + 1
            MainForm.StrSqlT.CommandText = "Update Bcontrol set Lok='Y',InOutID=" & OldID & ",RefNo=" & OldRef : MainForm.StrSqlT.ExecuteNonQuery()

        End If

        StrColumn = "RDate," : StrInsert = "'" & Format(DtpETime.Value, "dd/MMM/yyyy") & "',"
        StrColumn = StrColumn & "InOutTime," : StrInsert = StrInsert & "'" & Format(DtpETime.Value, "dd/MMM/yyyy hh:mm tt") & "',"
        StrColumn = StrColumn & "InOutID," : StrInsert = StrInsert & "'" & Val(OldID) & "-" & OldYear & "',"
        StrColumn = StrColumn & "FromPerson," : StrInsert = StrInsert & "'" & Replace(UCase(Trim(CboEName.Text)), "'", "''") & "',"
        StrColumn = StrColumn & "ToPerson," : StrInsert = StrInsert & "'" & Replace(UCase(Trim(CboEVehicleNo.Text)), "'", "''") & "',"
        StrColumn = StrColumn & "RecIssType," : StrInsert = StrInsert & "'" & Replace(UCase(Trim(CboEType.Text)), "'", "''") & "',"
        ' 'I' marks an entry, which the report's Entry checkbox selects.
        StrColumn = StrColumn & "InOut," : StrInsert = StrInsert & "'I',"
        StrColumn = StrColumn & "RefNo," : StrInsert = StrInsert & "" & OldRef & ","
        StrColumn = StrColumn & "RecIssNo," : StrInsert = StrInsert & "" & OldID & ","
        StrColumn = StrColumn & "YearControl," : StrInsert = StrInsert & "'" & OldYear & "',"
        StrColumn = StrColumn & "Node_Id," : StrInsert = StrInsert & "'" & Trim(Node_Id) & "',"
        StrColumn = StrColumn & "UpStaff," : StrInsert = StrInsert & "" & Val(UserCode) & ","
        StrColumn = StrColumn & "updated," : StrInsert = StrInsert & "'" & Now.ToString("dd/MMM/yyyy") & "',"
        StrColumn = StrColumn & "uptime," : StrInsert = StrInsert & "'" & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "',"
        StrColumn = StrColumn & "edi," : If EntMode = 2 Then StrInsert = StrInsert & "'Y'," Else StrInsert = StrInsert & "'N',"
        StrColumn = StrColumn & "de" : StrInsert = StrInsert & "'N'"

        MainForm.StrSqlT.CommandText = "insert into InOutLog(" & StrColumn & ") values (" & StrInsert & ")" : MainForm.StrSqlT.ExecuteNonQuery()

        ' Releases Lok as part of the same transaction as the insert.
        MainForm.StrSqlT.CommandText = "Update Bcontrol set Lok='N'" : MainForm.StrSqlT.ExecuteNonQuery()

ErrGo:
        ' ErrGo works as in the exit save: Yes retries from CHKFIELD, and No rolls back if the
        ' transaction is still live.
        If Trim(Err.Description) <> "" Then
            If MsgBox(Err.Description & "Are You Continue", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
                Err.Description = "" : If T = 1 Then TRANS.Rollback()
                Err.Description = "" : Resume CHKFIELD
            Else
                Err.Description = "" : If T = 1 AndAlso TRANS.Connection IsNot Nothing Then TRANS.Rollback()
            End If
        Else
            TRANS.Commit()
            MsgBox("InOut ID : " & OldID, MsgBoxStyle.Information + MsgBoxStyle.MsgBoxSetForeground, "S.Solsatro")

            ' Writes the same five aligned lines as the exit save, with the bill date taken from
            ' the entry time.
            FileOpen(1, SKCurDir & "\Print.txt", OpenMode.Output, OpenAccess.Write, OpenShare.Default, Len(1))
            PrintLine(1, "RefNo" & Space(7) & ":" & Val(OldRef))
            PrintLine(1, "RecIssNo" & Space(4) & ":" & Val(OldID))
            PrintLine(1, "BillType" & Space(4) & ":J")
            PrintLine(1, "YearControl" & Space(1) & ":" & Trim(OldYear))
            PrintLine(1, "BillDate" & Space(4) & ":" & Format(DtpETime.Value, "dd/MMM/yyyy"))
            FileClose(1)

            CmdEntryCancel_Click(CmdEntryCancel, SKClick)
        End If

    End Sub
    ''' <summary>
    ''' Builds the report query. The name, vehicle and type filters apply only when the box is
    ''' neither empty nor ALL. With both checkboxes or neither ticked, entries and exits both
    ''' appear. Between includes both ends of the time range.
    ''' </summary>
    Private Sub CmdView_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdView.Click
        ' The column order must match the grid settings below: the first six columns (0 to 5) are
        ' shown and columns 6 to 13 are hidden. Style 100 ends in a time such as ' 9:05AM'. Taking
        ' the last 7 characters and trimming gives 9:05AM, while 10:05AM already fills all seven.
        Dim Str As String = "select convert(varchar,RDate,103) TranDate,LTrim(Right(CONVERT(VARCHAR(20), InOutTime, 100),7)) Times,FromPerson Name,ToPerson [Veh.No / Designation],RecIssType Type,InOut,Remarks,RDate,InOutTime,RecIssNo,InOutID,RefNo,YearControl,Rno from InOutLog D where isnull(D.De,'')<>'Y' "
        If Trim(CboVName.Text) <> "" And UCase(Trim(CboVName.Text)) <> "ALL" Then Str = Str & " and FromPerson='" & Replace(Trim(CboVName.Text), "'", "''") & "' "
        If Trim(CboVVehicleNo.Text) <> "" And UCase(Trim(CboVVehicleNo.Text)) <> "ALL" Then Str = Str & " and ToPerson='" & Replace(Trim(CboVVehicleNo.Text), "'", "''") & "' "
        If Trim(CboVType.Text) <> "" And UCase(Trim(CboVType.Text)) <> "ALL" Then Str = Str & " and RecIssType='" & Replace(Trim(CboVType.Text), "'", "''") & "' "
        If ChkEntry.Checked And ChkExit.Checked Then
        ElseIf ChkEntry.Checked Then
            Str = Str & " and InOut='I' "
        ElseIf ChkExit.Checked Then
            Str = Str & " and InOut='O' "
        Else
        End If
        Str = Str & " and InOutTime Between '" & Format(DtpFrTime.Value, "dd/MMM/yyyy hh:mm tt") & "' and '" & Format(DtpToTime.Value, "dd/MMM/yyyy hh:mm tt") & "' "
        Str = Str & " Order By RDate,InOut,InOutTime,YearControl,RecIssNo,FromPerson "

        With MsfReport
            Dim StrConnect As New SqlConnection
            ' Uses its own connection built from TranStr and closes it after filling. The
            ' DataSource is cleared first so the grid rebuilds its columns from the new table.
            StrConnect.ConnectionString = TranStr : StrConnect.Open()
            Dim da As New SqlDataAdapter(Str, StrConnect)
            Dim ds As New DataSet
            da.Fill(ds, "SKVisitS" & Node_Id) : StrConnect.Close()
            .DataSource = Nothing
            .DataSource = ds.Tables("SKVisitS" & Node_Id)

            .Cols(0).Width = 90
            .Cols(1).Width = 75
            .Cols(2).Width = 200
            .Cols(3).Width = 200
            .Cols(4).Width = 200
            .Cols(5).Width = 50
            .Cols(6).Visible = False
            .Cols(7).Visible = False
            .Cols(8).Visible = False
            .Cols(9).Visible = False
            .Cols(10).Visible = False
            .Cols(11).Visible = False
            .Cols(12).Visible = False
            .Cols(13).Visible = False
            .Refresh() : .Focus()
        End With
    End Sub

    ''' <summary>
    ''' Ctrl+P prints the grid in portrait, scaled to the page width, with a heading made of the
    ''' branch and date range and a page-number footer. F4 saves the grid as .xls and then opens it
    ''' through NewExcel; a cancelled dialog leaves the path empty and stops with a message.
    ''' </summary>
    Private Sub MsfReport_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MsfReport.KeyDown
        If e.KeyCode = Keys.P AndAlso e.Modifiers = Keys.Control Then
            Dim StrHead As String = "GATE PASS REPORT[" & Trim(DefaultBranchName) & "] FROM " & Format(DtpFrTime.Value, "dd/MMM/yyyy") & " TO " & Format(DtpToTime.Value, "dd/MMM/yyyy")
            With MsfReport.PrintParameters.PrintDocument
                With .DefaultPageSettings
                    .Landscape = False : .Margins.Left = 50 : .Margins.Top = 100 : .Margins.Bottom = 100 : .Margins.Right = 10
                End With
            End With
            MsfReport.PrintGrid("GATEPASSREPORT", C1.Win.C1FlexGrid.PrintGridFlags.FitToPageWidth Or C1.Win.C1FlexGrid.PrintGridFlags.ShowPreviewDialog Or C1.Win.C1FlexGrid.PrintGridFlags.ShowPageSetupDialog Or C1.Win.C1FlexGrid.PrintGridFlags.ShowPrintDialog, StrHead, vbTab & vbTab & "Page {0} of {1}")
        ElseIf e.KeyCode = Keys.F4 Then
            Dim Save As New SaveFileDialog : Dim SaveFlp As String = ""
            Save.Filter = "(*.xls)|*.xls"
            If Save.ShowDialog() = Windows.Forms.DialogResult.OK Then SaveFlp = Save.FileName : Save.Dispose()
            If Trim(SaveFlp) = "" Then MsgBox("InValid File") : Exit Sub
            MsfReport.SaveExcel(SaveFlp, "GATEPASSREPORT", C1.Win.C1FlexGrid.FileFlags.IncludeFixedCells)
            Dim xlApp As Object
            xlApp = NewExcel()
            If xlApp Is Nothing Then MsgBox("It appears that Excel is not installed on this machine. This operation requires MS Excel to be installed on this machine.", MsgBoxStyle.Critical) : Exit Sub
            xlApp.Workbooks.Open(SaveFlp) : xlApp.Visible = True

        End If
    End Sub

    Private Sub CboVtype_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboVType.Enter
        BackColorSk(sender, 1)
    End Sub

    ''' <summary>
    ''' Enter reloads the vehicle list, filtered by type unless the type is empty or ALL, then moves
    ''' to the name. F1 adds ALL as a choice alongside the two types and selects it.
    ''' </summary>
    Private Sub CboVtype_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CboVType.KeyDown
        If e.KeyCode = Keys.Enter Then
            If UCase(Trim(CboVType.Text)) <> "ALL" And Trim(CboVType.Text) <> "" Then
                CboVVehicleNo = FillComboBoxNormal(CboVVehicleNo, "Select Distinct ToPerson Name from InOutLog where isnull(de,'')<>'Y' and RecIssType='" & Replace(Trim(CboVType.Text), "'", "''") & "' Order by Name", TranCon, "")
            Else
                CboVVehicleNo = FillComboBoxNormal(CboVVehicleNo, "Select Distinct ToPerson Name from InOutLog where isnull(de,'')<>'Y' Order by Name", TranCon, "")
            End If
            CboVName.Focus()
        ElseIf e.KeyCode = Keys.F1 Then
            With CboVType : .Items.Clear() : .Items.Add("ALL") : .Items.Add("VEHICLE") : .Items.Add("STAFF") : .Text = CStr(.Items(0)) : End With
        End If
    End Sub

    Private Sub CboVType_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles CboVType.KeyPress
        e.KeyChar = UCase(Chr(Asc(e.KeyChar)))
    End Sub

    Private Sub CboVtype_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboVType.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub CboVName_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboVName.Enter
        BackColorSk(sender, 1)
    End Sub

    ''' <summary>
    ''' Enter moves on to the vehicle filter, and F1 reloads the names that can be filtered on.
    ''' </summary>
    Private Sub CboVName_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CboVName.KeyDown
        If e.KeyCode = Keys.Enter Then
            CboVVehicleNo.Focus()
        ElseIf e.KeyCode = Keys.F1 Then
            CboVName = FillComboBoxNormal(CboVName, "Select Distinct FromPerson Name from InOutLog where isnull(de,'')<>'Y' Order by Name", TranCon, "")
        End If
    End Sub

    Private Sub CboVName_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles CboVName.KeyPress
        e.KeyChar = UCase(Chr(Asc(e.KeyChar)))
    End Sub

    Private Sub CboVName_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboVName.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub CboVName_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CboVName.SelectedIndexChanged

    End Sub

    Private Sub CboVVehicleNo_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboVVehicleNo.Enter
        BackColorSk(sender, 1)
    End Sub

    ''' <summary>
    ''' Enter moves to the start time. F1 applies the same type rule as the type combo when listing
    ''' ToPerson values.
    ''' </summary>
    Private Sub CboVVehicleNo_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CboVVehicleNo.KeyDown
        If e.KeyCode = Keys.Enter Then
            DtpFrTime.Focus()
        ElseIf e.KeyCode = Keys.F1 Then
            If UCase(Trim(CboVType.Text)) <> "ALL" And Trim(CboVType.Text) <> "" Then
                CboVVehicleNo = FillComboBoxNormal(CboVVehicleNo, "Select Distinct ToPerson Name from InOutLog where isnull(de,'')<>'Y' and RecIssType='" & Replace(Trim(CboVType.Text), "'", "''") & "' Order by Name", TranCon, "")
            Else
                CboVVehicleNo = FillComboBoxNormal(CboVVehicleNo, "Select Distinct ToPerson Name from InOutLog where isnull(de,'')<>'Y' Order by Name", TranCon, "")
            End If
        End If
    End Sub

    Private Sub CboVVehicleNo_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles CboVVehicleNo.KeyPress
        e.KeyChar = UCase(Chr(Asc(e.KeyChar)))
    End Sub

    Private Sub CboVVehicleNo_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboVVehicleNo.Leave
        BackColorSk(sender, 0)
    End Sub

    ''' <summary>
    ''' Enter steps from the start time to the end time.
    ''' </summary>
    Private Sub DtpFrTime_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles DtpFrTime.KeyDown
        If e.KeyCode = Keys.Enter Then DtpToTime.Focus()
    End Sub

    ''' <summary>
    ''' Enter on the end time runs the report directly, so the filters can be filled in and run from
    ''' the keyboard.
    ''' </summary>
    Private Sub DtpToTime_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles DtpToTime.KeyDown
        If e.KeyCode = Keys.Enter Then CmdView.Focus() : CmdView_Click(CmdView, SKClick)
    End Sub
End Class
