Imports System.Data.SqlClient
Public Class FrmDOPRateMaster
    ''' <summary>
    ''' Holds the MsgBox result of the "add record" prompt in ENT; 6 is the Yes result and triggers
    ''' the save, and it is set to 7 (the No result) once a save finishes.
    ''' </summary>
    Dim SkCon As String
    ''' <summary>
    ''' StrColumn and StrInsert are rebuilt from scratch for every ListView row in ENT, so the
    ''' column list and the value list must be appended in the same order to keep each value under
    ''' its column.
    ''' </summary>
    Dim StrInsert, StrColumn As String
    Dim PStrInsert, PStrColumn As String
    Dim EntMode As Integer
    ''' <summary>
    ''' Collects one shifted character per key pressed in TxtUser_Pass; the Enter key copies it into
    ''' the text box for the operator lookup and then resets it to Nothing.
    ''' </summary>
    Dim b As String
    Dim TRANS As SqlTransaction
    ''' <summary>
    ''' Transaction begun on MainCon in ENT so that every row inserted in one save, including any
    ''' copies into the other databases, commits or rolls back together.
    ''' </summary>
    Dim MAINS As SqlTransaction
    Dim opercode As Double
    ''' <summary>
    ''' Operator name found by ENT from the typed password; it is written into the upstaff column of
    ''' each inserted row.
    ''' </summary>
    Dim upstaff As String
    ''' <summary>
    ''' The size and KeyPreview are set again on every activation, so a resize made while the form
    ''' was inactive is overwritten when it regains focus.
    ''' </summary>
    Private Sub FrmDOPRateMaster_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Activated
        Me.Width = 1250
        Me.Height = 650
        Me.KeyPreview = True
    End Sub
    ''' <summary>
    ''' Exit only minimises the form and shows the main form's picture again; the form instance
    ''' stays alive and its VFrmDOPRateMaster flag is left unchanged.
    ''' </summary>
    Private Sub CmdExit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdExit.Click
        MainForm.Picture1.Visible = True
        Me.WindowState = FormWindowState.Minimized
        MainForm.ViewSet()
    End Sub

    ''' <summary>
    ''' On a real close the VFrmDOPRateMaster flag is cleared, which is the only place in this form
    ''' that resets it.
    ''' </summary>
    Private Sub FrmDOPRateMaster_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        MainForm.Picture1.Visible = True
        VFrmDOPRateMaster = False
        MainForm.ViewSet()
    End Sub

    ''' <summary>
    ''' Fills both fuel lists, sets the three date pickers to today's date (the formatted text is
    ''' parsed back into a Date) and starts the timer that checks the main form's dates.
    ''' </summary>
    Private Sub FrmDOPRateMaster_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        Me.Width = 1250
        Me.Height = 650
        Me.KeyPreview = True
        StrToolTip.SetToolTip(TxtUser_Pass, "SK5")
        With CboMetal
            .Items.Clear()
            .Items.Add("DIESEL")
            .Items.Add("OIL")
            .Items.Add("PETROL")
            .Items.Add("GAS")
        End With
        ' CboMetalV starts on its first item, so the grid, pivot and graph are filtered to that
        ' fuel unless the user blanks the box.
        With CboMetalV
            .Items.Clear()
            .Items.Add("DIESEL")
            .Items.Add("OIL")
            .Items.Add("PETROL")
            .Items.Add("GAS")
            .Text = .Items(0)
        End With
        DtpDate.Value = Now.ToString("dd/MMM/yyyy")
        DtpFrDate.Value = Now.ToString("dd/MMM/yyyy")
        DtpToDate.Value = Now.ToString("dd/MMM/yyyy")
        ' From here on SkTimer_Tick compares the main form's date range on every tick.
        SkTimer.Enabled = True
    End Sub

    ''' <summary>
    ''' Making the form an MDI child of MainForm requires MainForm to exist, so it is shown before
    ''' this form is used.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
        Me.MdiParent = MainForm
        MainForm.Show()
    End Sub
    ''' <summary>
    ''' Pressing Enter on the date starts a new entry batch: the pending list is emptied and the
    ''' lower list is reloaded with the rates already saved for that date.
    ''' </summary>
    Private Sub DtpDate_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles DtpDate.KeyDown
        Dim I As Integer
        Dim RSS As SqlClient.SqlDataReader
        If e.KeyCode = Keys.Enter Then
            ' ListView.Clear removes columns as well as items, which is why the columns are added
            ' again every time; the zero-width column keeps the rate in SubItems(2), where ENT
            ' reads it.
            With LstRate
                .Clear()
                .Items.Clear()

                .Columns.Add("Name", 125, HorizontalAlignment.Left)
                .Columns.Add("", 0, HorizontalAlignment.Right)
                .Columns.Add("Rate", 75, HorizontalAlignment.Right)
            End With
            With LstAdd
                .Clear()
                .Items.Clear()
                .Columns.Add("Rno", 0, HorizontalAlignment.Right)
                .Columns.Add("Name", 125, HorizontalAlignment.Left)
                .Columns.Add("", 0, HorizontalAlignment.Right)
                .Columns.Add("Rate", 75, HorizontalAlignment.Right)
                ' Lists the undeleted rows for the chosen date, newest RateGroup first, so the
                ' latest saved batch appears at the top.
                RSS = conset.SKDATA("Select * From DOPRateMaster B where  isnull(b.De,'')<>'Y' and B.Idate='" & Format(DtpDate.Value, "dd/MMM/yyyy") & "' order by RateGroup Desc,B.DOP", MainCon)
                I = 0
                Do While RSS.Read
                    ' Each row ends up as Rno (item text), DOP, a blank and the rate, so the rate
                    ' sits in SubItems(3); a null DOP or Rate is shown as an empty cell.
                    .Items.Add(RSS("Rno"))
                    If RSS("DOP") IsNot DBNull.Value Then
                        .Items(.Items.Count - 1).SubItems.Add(0).Text = RSS("DOP")
                    Else
                        .Items(.Items.Count - 1).SubItems.Add(0).Text = ""
                    End If
                    .Items(.Items.Count - 1).SubItems.Add(1).Text = ""
                    If RSS("Rate") IsNot DBNull.Value Then
                        .Items(.Items.Count - 1).SubItems.Add(2).Text = Format(Val(RSS("Rate")), "0.00")
                    Else
                        .Items(.Items.Count - 1).SubItems.Add(2).Text = ""
                    End If
                    I = I + 1
                Loop
            End With
            CboMetal.Focus()
        End If
    End Sub
    Private Sub TxtGRate_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtGRate.Enter
        Call BackColorSk(sender, 1)
    End Sub
    ''' <summary>
    ''' Enter with a positive rate queues the current fuel and rate in LstRate; nothing is written
    ''' to the database until the password step runs ENT. A zero, blank or non-numeric rate gives
    ''' Val of 0 or less and is rejected.
    ''' </summary>
    Private Sub TxtGRate_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtGRate.KeyDown
        If e.KeyCode = Keys.Enter Then
            If Val(TxtGRate.Text) > 0 Then
                TxtGRate.Text = Format(Val(TxtGRate.Text), "0.00")
                With LstRate
                    .Items.Add(Trim(CboMetal.Text))
                    ' The item text is SubItems(0), so these two calls create SubItems(1) = "0"
                    ' and SubItems(2) = the rate; for example, typing 96.7 stores the text "96.7"
                    ' in column 2, and ENT later formats it as 96.70.
                    .Items(.Items.Count - 1).SubItems.Add(0).Text = 0
                    .Items(.Items.Count - 1).SubItems.Add(1).Text = Val(TxtGRate.Text)
                End With
                CboMetal.Focus()
            Else
                MsgBox("Fill Rate")
                TxtGRate.Focus()
            End If
        End If
    End Sub

    ''' <summary>
    ''' The control is late bound, so any control with a BackColor property works: pattern 1 gives
    ''' Aqua on focus, and any other value restores White on leave.
    ''' </summary>
    Public Sub BackColorSk(ByVal Str As Object, ByVal Pattern As Integer)
        If Pattern = 1 Then
            Str.backcolor = Color.Aqua
        Else
            Str.backcolor = Color.White
        End If
    End Sub

    Private Sub TxtUser_Pass_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtUser_Pass.Enter
        Call BackColorSk(sender, 1)
    End Sub
    ''' <summary>
    ''' Key presses are not taken as typed text. Each KeyCode is shifted into another character and
    ''' appended to b, and Enter replaces the box text with that collected string before ENT looks
    ''' it up.
    ''' </summary>
    Private Sub TxtUser_Pass_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtUser_Pass.KeyDown
        Dim VarAscKey As String
        If e.KeyCode = Keys.Enter Then
            TxtUser_Pass.Text = b
            Call ENT()
            b = Nothing
            Exit Sub
        ElseIf e.KeyCode > 47 And e.KeyCode < 58 Then
            VarAscKey = e.KeyCode + 138 + 48
        Else
            VarAscKey = e.KeyCode + 138
        End If
        b = b & Chr(VarAscKey)
    End Sub

    ''' <summary>
    ''' Checks the operator password, checks the SK5 access right, asks for confirmation, then
    ''' inserts every pending LstRate row under one new RateGroup inside a single transaction, and
    ''' finally refreshes the lists.
    ''' </summary>
    Private Sub ENT()
        upstaff = ""


        ' The password is sent as a parameter, and the command object is stored on MainForm, where
        ' it is reused for all the inserts below.
        MainForm.StrSql = New SqlClient.SqlCommand("SELECT * FROM operator WHERE operpass=@operpass ", MainCon)
        MainForm.StrSql.Parameters.Add("@operpass", SqlDbType.VarChar).Value = Trim(TxtUser_Pass.Text)

        ' The shared connection is closed if it is open in any state and then reopened, so the
        ' command starts on a freshly opened connection.
        If MainForm.StrSql.Connection.State <> ConnectionState.Closed Then
            MainForm.StrSql.Connection.Close()
        End If
        MainForm.StrSql.Connection.Open()

        MainForm.StrSql.ExecuteNonQuery()
        MainForm.RSS = MainForm.StrSql.ExecuteReader
        ' A matching operator row is required; with no match the password box is cleared and
        ' refocused, and no rows are saved.
        If MainForm.RSS.Read = True Then
            upstaff = IIf((MainForm.RSS("OperName")) & "" = "", "", MainForm.RSS("OperName"))
            ' A blank Oper_Code becomes Val("") = 0 before the access check for the SK5 right; a
            ' failed check stops here, before any transaction exists.
            If conset.SKAccess("SK5", Val(IIf(MainForm.RSS("Oper_Code") & "" = "", "", MainForm.RSS("Oper_Code")))) = False Then
                MsgBox("Access Not Allow")
                TxtUser_Pass.Text = Nothing
                TxtUser_Pass.Focus()
                Exit Sub
            End If
            SkCon = MsgBox("Do You Want Add Record", MsgBoxStyle.Question Or MsgBoxStyle.YesNo, "Lantalor Question?")
            If SkCon = 6 Then 'Yes Mode
                Dim I As Integer
                Dim SQty As Double = 1
                If Not MainForm.RSS.IsClosed Then MainForm.RSS.Close()
                ' The next RateGroup is one more than the current maximum over all rows, including
                ' deleted ones. For example, with a maximum of 41 the new batch gets 42; on an
                ' empty table the null gives Val("") + 1 = 1.
                MainForm.RSS = conset.SKDATA("Select max(RateGroup) Code  from DOPRateMaster", MainCon)
                If MainForm.RSS.Read Then
                    SQty = Val(MainForm.RSS("Code") & "") + 1
                End If
                If Not MainForm.RSS.IsClosed Then MainForm.RSS.Close()
                ' The open reader is closed first, because a connection cannot start the inserts
                ' while a reader is still open on it; the command is then enlisted in the
                ' transaction.
                MAINS = MainCon.BeginTransaction
                MainForm.StrSql.Transaction = MAINS


                ' Every queued fuel becomes one row that shares the same IDate and RateGroup,
                ' which is what later lets the pivot view and the delete key treat the batch as a
                ' unit.
                With LstRate
                    For I = 0 To .Items.Count - 1
                        StrColumn = "IDate,"
                        StrInsert = "'" & DtpDate.Value.ToString("dd/MMM/yyyy") & "',"

                        StrColumn = StrColumn + "DOP,"
                        ' Single quotes in the fuel name are doubled so that the name stays inside
                        ' its quoted SQL literal.
                        StrInsert = StrInsert + "'" & Replace(Trim(.Items(I).SubItems(0).Text), "'", "''") & "',"

                        StrColumn = StrColumn + "Rate,"
                        StrInsert = StrInsert + "" & Format(Val(.Items(I).SubItems(2).Text), "0.00") & ","

                        StrColumn = StrColumn + "RateGroup,"
                        StrInsert = StrInsert + "" & SQty & ","

                        StrColumn = StrColumn + "updated,"
                        StrInsert = StrInsert + "'" & Now.ToString("dd/MMM/yyyy") & "',"

                        StrColumn = StrColumn + "uptime,"
                        ' The parts of the time are not zero-padded, so 9 hours 5 minutes 3
                        ' seconds is stored as "9:5:3".
                        StrInsert = StrInsert + "'" & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "',"

                        ' From here on, any runtime error jumps to trnerr, which rolls back every
                        ' insert already made in this transaction.
                        On Error GoTo trnerr
                        StrColumn = StrColumn + "upstaff"
                        StrInsert = StrInsert + "'" & Replace(Trim(upstaff), "'", "''") & "'"
                        MainForm.StrSql.CommandText = "insert into DOPRateMaster(" & StrColumn & ") values (" & StrInsert & ")"
                        MainForm.StrSql.ExecuteNonQuery()

                        ' For one specific company code, each row is also inserted into the
                        ' DOPRateMaster table of two other databases, using the same column and
                        ' value strings inside the same transaction.
                        If UCase(Trim(compcode)) = "SRR82" Then
                            MainForm.StrSql.CommandText = "insert into SRR80Main.Dbo.DOPRateMaster(" & StrColumn & ") values (" & StrInsert & ")"
                            MainForm.StrSql.ExecuteNonQuery()
                            MainForm.StrSql.CommandText = "insert into SRR81Main.Dbo.DOPRateMaster(" & StrColumn & ") values (" & StrInsert & ")"
                            MainForm.StrSql.ExecuteNonQuery()
                        End If


                    Next
                End With
' This label is reached both after a normal end of the loop and after an error; Err.Description is
' empty only when no error occurred, and in that case the batch is committed.
trnerr:
                If Trim(Err.Description) <> "" Then
                    MsgBox(Err.Description)
                    MAINS.Rollback()
                    Exit Sub
                End If
                MAINS.Commit()
                MsgBox("Saved", MsgBoxStyle.Information Or MsgBoxStyle.MsgBoxSetForeground, "S.Solsatro")
                ' Reruns the date Enter handler so that LstRate is emptied and LstAdd shows the
                ' batch just saved.
                Call DtpDate_KeyDown(DtpDate, E1)

                SkCon = 7
                Call cls()
                CboMetal.Focus()
            End If
        Else
            MsgBox("Sorry Invalid Password/User ", MsgBoxStyle.Information Or MsgBoxStyle.MsgBoxSetForeground, "S.Solsatro")
            TxtUser_Pass.Text = Nothing
            TxtUser_Pass.Focus()
        End If
    End Sub
    ''' <summary>
    ''' Clears only the rate and password boxes; the selected fuel and the date stay as they are for
    ''' the next entry.
    ''' </summary>
    Private Sub cls()
        TxtGRate.Text = ""
        TxtUser_Pass.Text = ""

    End Sub
    ''' <summary>
    ''' Sending F4 drops the fuel list open as soon as the box takes focus.
    ''' </summary>
    Private Sub CboMetal_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboMetal.Enter
        Call BackColorSk(sender, 1)
        SendKeys.Send("{F4}")
    End Sub
    ''' <summary>
    ''' Enter validates the fuel, shows the rates already saved for it on the chosen date and moves
    ''' on to the rate box; Escape jumps straight to the password box so that the batch can be
    ''' saved.
    ''' </summary>
    Private Sub CboMetal_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CboMetal.KeyDown
        Dim I As Integer, J As Integer
        Dim RSS As SqlClient.SqlDataReader
        If e.KeyCode = Keys.Enter Then
            With LstAdd
                ' A fuel already queued in LstRate is refused, so each fuel appears at most once
                ' per batch; this check runs before the blank-name check below.
                For I = 0 To LstRate.Items.Count - 1
                    If Trim(LstRate.Items(I).SubItems(0).Text) = Trim(CboMetal.Text) Then
                        MsgBox("This Name Already Exist")
                        Exit Sub
                    End If
                Next I
                .Clear()
                .Items.Clear()
                .Columns.Add("Rno", 0, HorizontalAlignment.Right)
                .Columns.Add("Name", 125, HorizontalAlignment.Left)
                .Columns.Add("", 0, HorizontalAlignment.Right)
                .Columns.Add("Rate", 75, HorizontalAlignment.Right)
                ' Same listing as the date handler but limited to the chosen fuel, with the newest
                ' RateGroup first and then by Rno within a group.
                RSS = conset.SKDATA("Select * From DOPRateMaster B where  isnull(b.De,'')<>'Y' and B.DOP='" & Replace(Trim(CboMetal.Text), "'", "''") & "' and B.Idate='" & Format(DtpDate.Value, "dd/MMM/yyyy") & "' order by B.Rategroup Desc,Rno", MainCon)
                J = 0
                Do While RSS.Read
                    .Items.Add(RSS("Rno"))
                    If RSS("DOP") IsNot DBNull.Value Then
                        .Items(.Items.Count - 1).SubItems.Add(0).Text = RSS("DOP")
                    Else
                        .Items(.Items.Count - 1).SubItems.Add(0).Text = ""
                    End If
                    .Items(.Items.Count - 1).SubItems.Add(1).Text = ""
                    If RSS("Rate") IsNot DBNull.Value Then
                        .Items(.Items.Count - 1).SubItems.Add(2).Text = Format(Val(RSS("Rate")), "0.00")
                    Else
                        .Items(.Items.Count - 1).SubItems.Add(2).Text = ""
                    End If
                    J = J + 1
                Loop

            End With
            ' A blank fuel name still refreshes LstAdd above, which then shows nothing, before
            ' focus is sent back to the fuel box.
            If Trim(CboMetal.Text) = "" Then
                MsgBox("Fill DOP")
                CboMetal.Focus()
            Else
                TxtGRate.Focus()
            End If
        ElseIf e.KeyCode = Keys.Escape Then
            TxtUser_Pass.Focus()
        End If
    End Sub
    ''' <summary>
    ''' Exports customers from MAINDB who have a 10- or 11-character cell number and appear in
    ''' savmaster with weightCash 'W' to a new Excel workbook, then saves it under a name the user
    ''' types.
    ''' </summary>
    Private Sub Load_Excel_Details()
        Dim Ds As New DataSet
        Dim Con As New SqlClient.SqlConnection()
        Con.ConnectionString = TranStr
        Con.Open()
        Dim smsdr As String = "Select distinct Cusname,cusCode,Cell from " & MAINDB & ".Dbo.Customer Where isnull(de,'')<>'Y' and cuscode in(select cuscode from savmaster where isnull(weightCash,'')='W' and isnull(de,'')<>'Y') and isnull(cell,'')<>'' and len(isnull(cell,'')) between 10 and 11 order by Cusname"
        Dim myDa As New SqlClient.SqlDataAdapter(smsdr, Con)
        Try
            Ds.Reset()
            myDa.Fill(Ds, "TTbl" & Node_Id)
            ' With no matching customers the method returns before Excel is started; Finally still
            ' closes the connection on that path.
            If Ds.Tables.Count >= 0 And Ds.Tables(0).Rows.Count > 0 Then
            Else
                Exit Sub
            End If
        Catch ex As Exception
            MsgBox(ex.Message)
        Finally
            Con.Close()
        End Try

        Dim xl As Object
        Dim ExcelIds As New System.Collections.Generic.List(Of Integer)
        ' The IDs of the Excel processes that were already running are recorded so that the
        ' cleanup below ends only the Excel instances started by this export.
        For Each P As Process In System.Diagnostics.Process.GetProcessesByName("EXCEL")
            ExcelIds.Add(P.Id)
        Next
        xl = NewExcel()
        If xl Is Nothing Then
            MsgBox("It appears that Excel is not installed on this machine. This operation requires MS Excel to be installed on this machine.", MsgBoxStyle.Critical)
            GoTo ExitSub
        End If

        Dim i As Integer
        Dim J As Integer
        Dim RowsCount As Integer
        Dim MatrixColumnCount As Integer

        Try
            With xl
                .SheetsInNewWorkbook = 1
                .Workbooks.Add()
                .Worksheets(1).Select()
            End With

            RowsCount = 1
            ' Row 1 receives the column names in bold, starting at column 1; RowsCount is used
            ' here as the column counter.
            For i = 0 To Ds.Tables(0).Columns.Count - 1
                xl.cells(1, RowsCount).value = Ds.Tables(0).Columns(i).ColumnName
                xl.cells(1, RowsCount).EntireRow.Font.Bold = True
                RowsCount = RowsCount + 1
            Next

            RowsCount = 2
            MatrixColumnCount = 1
            For J = 0 To Ds.Tables(0).Columns.Count - 1
                RowsCount = 2
                For I = 0 To Ds.Tables(0).Rows.Count - 1
                    xl.Cells(RowsCount, MatrixColumnCount).Value = Ds.Tables(0).Rows(I).ItemArray(J)
                    RowsCount = RowsCount + 1
                Next
                MatrixColumnCount = MatrixColumnCount + 1
            Next

            ' ".xls" is appended to whatever is typed, so an empty input gives the path ".xls".
            Dim path As String = InputBox("Enter Your FileName With out Extension Ex: C:\Smsfile")
            path = path & ".xls"
            xl.ActiveCell.Worksheet.SaveAs(path)

            System.Runtime.InteropServices.Marshal.ReleaseComObject(xl)
            xl = Nothing


            MsgBox("Data's are exported to Excel Succesfully in '" & path & "'", MsgBoxStyle.Information)
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try


        ' Runs whether or not the export succeeded and kills every EXCEL process whose ID was not
        ' in the list taken before the export.
        For Each P As Process In System.Diagnostics.Process.GetProcessesByName("EXCEL")

            If Not ExcelIds.Contains(P.Id) Then P.Kill()
        Next
ExitSub:
    End Sub
    ''' <summary>
    ''' With ChkSpecial ticked, the pivot view in SplView is shown; otherwise a flat list of
    ''' undeleted rates in the date range is shown, optionally limited to the fuel chosen in
    ''' CboMetalV.
    ''' </summary>
    Private Sub cmdView_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdView.Click
        ChartSales.Visible = False
        If ChkSpecial.Checked = True Then
            Call SplView()
        Else
            Dim STRQ As String = "Select DOP,CONVERT(VARCHAR(10), B.IDATE, 103) RDATE,B.Idate,B.Rno,B.Rate,RateGroup From DOPRateMaster B where  isnull(b.De,'')<>'Y' and B.Idate between '" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' "
            If Trim(CboMetalV.Text) <> "" Then
                STRQ = STRQ + " and b.DOP='" & Replace(Trim(CboMetalV.Text), "'", "''") & "'"
            End If
            ' Ordering by date descending and then RateGroup descending puts the most recent batch
            ' first, with its fuels listed together.
            STRQ = STRQ + " order by Idate Desc, B.RateGroup Desc,DOP,Rno"
            Dim con As New SqlClient.SqlConnection
            con.ConnectionString = MainStr
            con.Open()
            Dim da As New SqlClient.SqlDataAdapter(STRQ, con)
            Dim ds As New DataSet
            da.Fill(ds, "DOP" & Node_Id)
            con.Close()

            With DataProduct.ColumnHeadersDefaultCellStyle
                'set the alignment to top and left
                .Alignment = DataGridViewContentAlignment.TopLeft
                'add the bold attribute to the existing font style
                .Font = New Font(.Font.FontFamily, 10, .Font.Style Or FontStyle.Bold, GraphicsUnit.Point)
            End With

            With DataProduct.DefaultCellStyle
                'add the bold attribute to the existing font style
                .Font = New Font(.Font.FontFamily, 10, .Font.Style Or FontStyle.Bold, GraphicsUnit.Point)
            End With

            With DataProduct
                .Visible = True
                .DataSource = Nothing
                .DataSource = ds.Tables("DOP" & Node_Id)
                ' The result columns are DOP, RDATE, Idate, Rno, Rate and RateGroup, so the text
                ' date RDATE and Rno are hidden while Idate and RateGroup stay visible for the
                ' Delete key handler.
                .Columns(0).Width = 200
                .Columns(1).Visible = False
                .Columns(3).Visible = False
                .Columns(5).Width = 150
                .RowsDefaultCellStyle.BackColor = Color.PowderBlue
                .Refresh()
            End With
        End If

    End Sub
    Private Sub CboMetal_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboMetal.Leave
        Call BackColorSk(sender, 0)
    End Sub
    Private Sub TxtGRate_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtGRate.Leave
        Call BackColorSk(sender, 0)
    End Sub

    Private Sub TxtUser_Pass_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtUser_Pass.Leave
        Call BackColorSk(sender, 0)
    End Sub

    Private Sub TxtUser_Pass_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtUser_Pass.TextChanged

    End Sub

    ''' <summary>
    ''' If the main form's from date is later than its to date, the timer stops, a message is shown
    ''' and End terminates the whole application.
    ''' </summary>
    Private Sub SkTimer_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SkTimer.Tick
        If MainForm.DtpFrDate.Value > MainForm.DtpToDate.Value Then
            SkTimer.Enabled = False
            MsgBox("License Expired")
            End
        End If
    End Sub

    Private Sub DataProduct_CellContentClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DataProduct.CellContentClick

    End Sub

    ''' <summary>
    ''' Escape hides the grid. Delete soft-deletes the selected row's entire batch by setting de to
    ''' 'Y', with the user code, date and time, on every row that has the same RateGroup and IDate.
    ''' </summary>
    Private Sub DataProduct_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles DataProduct.KeyDown
        If e.KeyCode = Keys.Escape Then
            DataProduct.Visible = False
        ElseIf e.KeyCode = Keys.Delete Then
            ' The grid is not reloaded after the update, so the marked rows stay visible until the
            ' view is run again.
            If SKCREATE("Update DOPRateMaster set de='Y',destaff=" & Val(Trim(frmSKSUNMAIN.lblusercode.Text)) & ",dedated='" & Now.ToString("dd/MMM/yyyy") & "',detime='" & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "' where RateGroup=" & Val(DataProduct.Item("RateGroup", DataProduct.CurrentRow.Index).Value) & " and IDate='" & Format(DataProduct.Item("Idate", DataProduct.CurrentRow.Index).Value, "dd/MMM/yyyy") & "' ", MainCon) Then
                MsgBox("Delete Success")
            Else
                MsgBox("Failure")
            End If
        End If
    End Sub

    ''' <summary>
    ''' Pivots the rates so that each RateGroup and IDate pair becomes one row, with the highest
    ''' rate of each of the four fuels in its own column.
    ''' </summary>
    Private Sub SplView()
        ' With a fuel filter set, the other three fuel columns are null on every row, because only
        ' that fuel's rows reach the grouping.
        Dim STRQ As String = "Select rategroup,CONVERT(VARCHAR(10), B.IDATE, 103) RDATE,IDate,max(case when DOP='DIESEL' then Rate end) DIESEL,max(case when DOP='PETROL' then Rate end) PETROL,max(case when DOP='OIL' then Rate end) OIL,max(case when DOP='GAS' then Rate end) GAS from DOPRateMaster B where isnull(b.De,'')<>'Y' and B.Idate between '" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' "

        If Trim(CboMetalV.Text) <> "" Then
            STRQ = STRQ + " and b.DOP='" & Replace(Trim(CboMetalV.Text), "'", "''") & "'"
        End If
        STRQ = STRQ + " group by rategroup,idate"
        STRQ = STRQ + " order by IDate,RateGroup"
        With DataProduct
            .Width = 943
            .Height = 565
        End With

        Dim con As New SqlClient.SqlConnection
        con.ConnectionString = MainStr
        con.Open()
        Dim da As New SqlClient.SqlDataAdapter(STRQ, con)
        Dim ds As New DataSet
        da.Fill(ds, "SKDOP" & Node_Id)
        con.Close()

        With DataProduct.ColumnHeadersDefaultCellStyle
            'set the alignment to top and left
            .Alignment = DataGridViewContentAlignment.TopLeft
            'add the bold attribute to the existing font style
            .Font = New Font(.Font.FontFamily, 10, .Font.Style Or FontStyle.Bold, GraphicsUnit.Point)
        End With

        With DataProduct.DefaultCellStyle
            'add the bold attribute to the existing font style
            .Font = New Font(.Font.FontFamily, 10, .Font.Style Or FontStyle.Bold, GraphicsUnit.Point)
        End With

        With DataProduct
            .Visible = True
            .DataSource = Nothing
            .DataSource = ds.Tables("SKDOP" & Node_Id)
            ' Columns are rategroup, RDATE, IDate (hidden), DIESEL, PETROL, OIL and GAS; widths
            ' are set for only some of them, and the others keep their default width.
            .Columns(0).Width = 100
            .Columns(1).Width = 100
            .Columns(2).Visible = False
            .Columns(3).Width = 100
            .Columns(4).Visible = True
            .Columns(5).Width = 100
            .RowsDefaultCellStyle.BackColor = Color.PowderBlue
            .Refresh()
        End With

    End Sub
    ''' <summary>
    ''' Draws the chosen fuel's rates across the date range as one chart series, with values
    ''' labelled on the points; a blank fuel is refused first.
    ''' </summary>
    Private Sub CmdSpecialView_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdGraph.Click

        If Trim(CboMetalV.Text) = "" Then
            MsgBox("Invalid DOP")
            Exit Sub
        End If
        Dim TQty As Double = 0
        Dim MQty As Double = 0
        Dim BQty As Double = 0
        Dim RRQ As SqlClient.SqlDataReader
        Dim STRQ As String = "Select max(B.Rate) Qty From DOPRateMaster B where  isnull(b.De,'')<>'Y' and B.Idate between '" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' "
        If Trim(CboMetalV.Text) <> "" Then
            STRQ = STRQ + " and b.DOP='" & Replace(Trim(CboMetalV.Text), "'", "''") & "'"
        End If
        RRQ = SKDATA(STRQ, MainCon)
        ' The max query returns a single row, so TQty ends as the highest rate in the range (0 if
        ' there is none), and MQty copies it for use as the series name.
        Do While RRQ.Read
            TQty = TQty + Val(RRQ("Qty") & "")
            MQty = TQty
        Loop
        STRQ = "Select DOP,CONVERT(VARCHAR(8), B.IDATE, 3) EntryPoint,B.Idate,B.Rno,B.Rate Qty,RateGroup From DOPRateMaster B where  isnull(b.De,'')<>'Y' and B.Idate between '" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' "
        If Trim(CboMetalV.Text) <> "" Then
            STRQ = STRQ + " and b.DOP='" & Replace(Trim(CboMetalV.Text), "'", "''") & "'"
        End If
        STRQ = STRQ + " order by Idate Asc, B.RateGroup Desc,DOP,Rno"
        RRQ = SKDATA(STRQ, MainCon)
        With ChartSales
            .Visible = True
            .Width = 1216
            .Height = 476
            .Series.Clear()
            .Series.Add(MQty)
            .Series(0).Font = New Font("Arila", 10, FontStyle.Bold)
            .Legends(0).Font = New Font("Arila", 14, FontStyle.Bold)
            ' The Y axis runs to twice the highest rate. For example, a maximum of 95.50 gives
            ' 191; with no rates, 200 is used instead, which gives 400.
            If Val(TQty) <= 0 Then
                TQty = 200
            End If
            .ChartAreas(0).AxisY.Maximum = TQty + TQty
            .ChartAreas("ChartArea1").AxisX.IsLabelAutoFit = False
            .ChartAreas("ChartArea1").AxisX.LabelStyle.Font = New Font("Arila", 10, FontStyle.Bold)
            ' A 0.1-point font makes the Y-axis labels effectively invisible, so the values are
            ' read from the point labels enabled below.
            .ChartAreas("ChartArea1").AxisY.LabelStyle.Font = New Font("Arila", 0.1, FontStyle.Regular)
            .ChartAreas("ChartArea1").AxisX.MajorGrid.Enabled = False
            .ChartAreas("ChartArea1").AxisY.MajorGrid.Enabled = False
            .ChartAreas("ChartArea1").Position.Width = 100
            .ChartAreas("ChartArea1").Position.Height = 100
            .ChartAreas("ChartArea1").InnerPlotPosition.Auto = True
            .ChartAreas("ChartArea1").AxisX2.IsLabelAutoFit = False
            .Series(0).IsValueShownAsLabel = True
            .Series(0).SmartLabelStyle.Enabled = False
            .Series(0).Item("BarLabelStyle") = "Center"
            Dim TMonth As String = ""
            Do While RRQ.Read
                TMonth = ""
                ' Each point uses the date as dd/mm/yy text (SQL style 3) on the X axis and the
                ' rate on the Y axis, in ascending date order; a null rate is plotted as 0.
                .Series(0).Points.AddXY(Trim(RRQ("EntryPoint") & ""), Val(RRQ("Qty") & ""))
            Loop
        End With
    End Sub

    ''' <summary>
    ''' Opens the view panel, resizes the view and graph buttons, and runs the list or pivot view at
    ''' once for the current filter.
    ''' </summary>
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        With FrameView
            .Visible = True
            .Width = 1231
            .Height = 538
            .Refresh()
        End With
        CmdGraph.Width = 110
        CmdGraph.Height = 38
        cmdView.Width = 110
        cmdView.Height = 38
        Call cmdView_Click(cmdView, SKClick)
    End Sub

    ''' <summary>
    ''' Returns to data entry by focusing the date picker, where Enter starts a batch, and hides the
    ''' view panel.
    ''' </summary>
    Private Sub cmdAdd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdAdd.Click
        DtpDate.Focus()
        FrameView.Visible = False
    End Sub

    Private Sub ChartSales_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ChartSales.Click

    End Sub

    ''' <summary>
    ''' Escape hides the chart; clicking View hides it as well.
    ''' </summary>
    Private Sub ChartSales_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles ChartSales.KeyDown
        If e.KeyCode = Keys.Escape Then
            ChartSales.Visible = False
        End If
    End Sub
End Class
