' Builds a report form for cell activations: the user picks a party and a DSE, sets a date range,
' and loads the matching CellActivation rows into a grid. The Enter key moves focus along
' CmbParty, CboDSE, DtpFrDate, DtpToDate and CmdOk, and F1 fills a combo from the database. Combo
' entries carry a backtick and a numeric code, and CmdOk_Click reads that code back out to filter
' the query. From the grid, the user can set or clear a row's LCS date in the table. Each edit
' finds the row through the hidden key columns that CmdOk_Click fills.
#Region "IMPORTS"
Imports System.Data.SqlClient
#End Region

Public Class FrmCellActivationReport
#Region "DECLARATION PART"
    ''' <summary>
    ''' Counts the database rows added by the last combo load. It is shared by all three loaders and
    ''' reset before each one, so it never counts the fixed "ALL `0" entry.
    ''' </summary>
    Dim R As Integer
#End Region

#Region "Constructor"
    ''' <summary>
    ''' Makes the form a child of MainForm and shows MainForm, so the report opens inside the main
    ''' window.
    ''' </summary>
    Public Sub New()
        '   This call is required by the Windows Form Designer.
        InitializeComponent()
        ' NO CODE CAN BE PUT ABOVE THE INITIALIZECOMPONENT() call
        Me.MdiParent = MainForm
        MainForm.Show()
    End Sub
#End Region


    ''' <summary>
    ''' Runs each time the from-date picker gets focus, so any dates the user typed are reset to the
    ''' range held in conset.
    ''' </summary>
    Private Sub DtpFrDate_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DtpFrDate.Enter
        ' The date goes through a "dd/MMM/yyyy" string and back to a Date, so only the day part is
        ' kept and the time becomes midnight.
        DtpFrDate.Value = conset.FrDate.ToString("dd/MMM/yyyy")
        DtpToDate.Value = conset.ToDate.ToString("dd/MMM/yyyy")
    End Sub

    Private Sub DtpFrDate_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles DtpFrDate.KeyDown
        If e.KeyCode = Keys.Enter Then DtpToDate.Focus()
    End Sub

    ''' <summary>
    ''' Enter takes the party already chosen and loads the DSE list, then moves focus on. F1 instead
    ''' reloads the party list itself.
    ''' </summary>
    Private Sub CmbParty_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CmbParty.KeyDown
        If e.KeyCode = Keys.Enter Then
            With CboDSE
                .Items.Clear()
                ' Code 0 means no filter: when CmdOk_Click reads "ALL `0", it gets Val("0") = 0,
                ' which fails its "> 0" test, so no condition is added.
                .Items.Add("ALL `0")
                MainForm.StrSql = New SqlClient.SqlCommand("select AgentName cusname,AgentCode cuscode from AgentMaster where isnull(de,'')<>'Y' Order By AgentName", conset.MainCon)
                ' State is nonzero for any open state, so a connection left open is closed first
                ' and Open does not fail.
                If MainForm.StrSql.Connection.State Then MainForm.StrSql.Connection.Close()
                MainForm.StrSql.Connection.Open()
                MainForm.StrSql.ExecuteNonQuery()
                MainForm.RSS = MainForm.StrSql.ExecuteReader
                R = 0
                Do While MainForm.RSS.Read
                    ' Each entry is the trimmed name padded to 100 characters with LSet, then a
                    ' backtick, then the code. A null name or code becomes an empty string, so a
                    ' row never adds the text of DBNull.
                    .Items.Add(LSet(IIf(MainForm.RSS("CusName") & "" = "", "", Trim(MainForm.RSS("CusName"))), 100) & "`" & _
                              IIf(MainForm.RSS("CusCode") & "" = "", "", MainForm.RSS("CusCode")))
                    R = R + 1
                Loop
                MainForm.RSS.Close()
                ' R counts only database rows, so with none the message appears even though "ALL
                ' `0" is still in the list.
                If R > 0 Then
                    .Text = .Items(0)
                    .Focus()
                Else
                    MsgBox("DSE Name Empty")
                End If
            End With
            CboDSE.Focus()
        ElseIf e.KeyCode = Keys.F1 Then
            With CmbParty
                .Items.Clear()
                .Items.Add("ALL `0")
                MainForm.StrSql = New SqlClient.SqlCommand("select (select CusName from " & conset.MAINDB & ".dbo.customer where cuscode =a.cuscode) CusName,CusCode from AcHeadMaster a where isnull(de,'')<>'Y' Order By CusName", conset.TranCon)
                If MainForm.StrSql.Connection.State Then MainForm.StrSql.Connection.Close()
                MainForm.StrSql.Connection.Open()
                MainForm.StrSql.ExecuteNonQuery()
                MainForm.RSS = MainForm.StrSql.ExecuteReader
                R = 0
                Do While MainForm.RSS.Read
                    .Items.Add(LSet(IIf(MainForm.RSS("CusName") & "" = "", "", Trim(MainForm.RSS("CusName"))), 100) & "`" & _
                                IIf(MainForm.RSS("CusCode") & "" = "", "", MainForm.RSS("CusCode")))
                    R = R + 1
                Loop
                MainForm.RSS.Close()
                If R > 0 Then
                    .Text = .Items(0)
                    .Focus()
                Else
                    MsgBox("Party Name Empty")
                End If
            End With
        End If
    End Sub

    Private Sub DtpToDate_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles DtpToDate.KeyDown
        If e.KeyCode = Keys.Enter Then CmdOk.Focus()
    End Sub

    ''' <summary>
    ''' Minimizes the form instead of closing it, so the grid and the combo lists stay as they are
    ''' for the next time it is shown.
    ''' </summary>
    Private Sub CmdExit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdExit.Click
        Me.WindowState = FormWindowState.Minimized
        MainForm.ViewSet()
    End Sub

    ''' <summary>
    ''' Rebuilds the grid from scratch: row 0 holds the headers and every data row is appended below
    ''' it.
    ''' </summary>
    Private Sub CmdOk_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdOk.Click
        With C1FlexGrid1
            .Clear()
            .Rows.Count = 1
            .Cols.Count = 16
            .Row = .Rows.Count - 1
            .Item(.Row, 0) = "Sno"
            .Item(.Row, 1) = "MobileNo"
            .Item(.Row, 2) = "RET No"
            .Item(.Row, 3) = "RetailerName"
            .Item(.Row, 4) = "DSE"
            .Item(.Row, 5) = "CustomerName"
            .Item(.Row, 6) = "Act Date"
            .Item(.Row, 7) = "LCS Date"
            .Item(.Row, 8) = "Last Date"
            .Item(.Row, 9) = "Count"
            .Item(.Row, 10) = "Status"
            ' Columns 11 to 15 have zero width. They hold the key fields that the LCS-date edits
            ' use to find the row in CellActivation.
            .Cols(11).Width = 0
            .Cols(12).Width = 0
            .Cols(13).Width = 0
            .Cols(14).Width = 0
            .Cols(15).Width = 0
            .Item(.Row, 11) = "RNo"
            .Item(.Row, 12) = "Refno"
            .Item(.Row, 13) = "YearControl"
            .Item(.Row, 14) = "Branch"
            .Item(.Row, 15) = "RecIssNo"
            Dim StrPurch As String
            ' Coun is the number of days from ActivationDate to LcsDate, or to today when LcsDate
            ' is null. For example, an activation on the 1st with an LCS date on the 11th gives
            ' 10. Status is 'Pending' when LcsDate is empty and 'Sent' otherwise. BETWEEN includes
            ' both end dates.
            StrPurch = "select CustomerMobile,RetailerMobile,RetailerName,(select top 1 AgentName from " & conset.MAINDB & ".dbo.AgentMaster where Agentcode=C.Area ) Area,CustomerName,ActivationDate,LcsDate,EndDate,datediff(day,activationdate,isnull(lcsdate,getdate())) Coun,(case when isnull(lcsdate,'')='' then 'Pending' else 'Sent' end)  Status,RefNo,RecIssNo,Branch,YearControl,Rno from cellactivation c where Activationdate between '" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' and isnull(de,'')<>'Y' "
            ' The code is the text after the backtick. For example, "ABC…`17" yields Val("17") =
            ' 17, which adds "and isnull(cuscode,0)= 17".
            If Val(Trim(Mid(CmbParty.Text, InStr(Trim(CmbParty.Text), "`") + 1))) > 0 Then StrPurch = StrPurch & " and isnull(cuscode,0)= " & Val(Trim(Mid(CmbParty.Text, InStr(Trim(CmbParty.Text), "`") + 1)))
            ' The DSE code is matched against the Area column. The same Area column is shown by
            ' name through the AgentMaster subquery.
            If Val(Trim(Mid(CboDSE.Text, InStr(Trim(CboDSE.Text), "`") + 1))) > 0 Then StrPurch = StrPurch & " and isnull(Area,0)= " & Val(Trim(Mid(CboDSE.Text, InStr(Trim(CboDSE.Text), "`") + 1)))
            Dim Rssbills As SqlDataReader = conset.SKDATA(StrPurch, conset.TranCon)
            Dim Cnt As Long = 0, NewBill As String = ""
            Do While Rssbills.Read
                .Rows.Count = .Rows.Count + 1
                .Row = .Rows.Count - 1
                ' The serial number is the grid row index, so the first data row is 1 because row
                ' 0 holds the headers.
                .Item(.Row, 0) = .Row
                StrPurch = ""
                ' Each field is first reset to "". A null value leaves it empty, which keeps a
                ' DBNull from reaching Trim or the grid.
                If Not Rssbills.Item("CustomerMobile") Is DBNull.Value Then StrPurch = Rssbills.Item("CustomerMobile")
                .Item(.Row, 1) = Trim(StrPurch)
                StrPurch = ""
                If Not Rssbills.Item("RetailerMobile") Is DBNull.Value Then StrPurch = Rssbills.Item("RetailerMobile")
                .Item(.Row, 2) = Trim(StrPurch)
                StrPurch = ""
                If Not Rssbills.Item("RetailerName") Is DBNull.Value Then StrPurch = Rssbills.Item("RetailerName")
                .Item(.Row, 3) = Trim(StrPurch)
                StrPurch = ""
                If Not Rssbills.Item("Area") Is DBNull.Value Then StrPurch = Rssbills.Item("Area")
                .Item(.Row, 4) = Trim(StrPurch)
                StrPurch = ""
                If Not Rssbills.Item("CustomerName") Is DBNull.Value Then StrPurch = Rssbills.Item("CustomerName")
                .Item(.Row, 5) = Trim(StrPurch)
                StrPurch = ""
                If Not Rssbills.Item("Activationdate") Is DBNull.Value Then StrPurch = Rssbills.Item("Activationdate")
                ' A date column is formatted only when its value is non-empty. Otherwise the cell
                ' stays blank from the earlier Clear.
                If Not Trim(StrPurch) = "" Then .Item(.Row, 6) = Format(Rssbills.Item("Activationdate"), "dd/MMM/yyyy")
                StrPurch = ""
                If Not Rssbills.Item("Lcsdate") Is DBNull.Value Then StrPurch = Rssbills.Item("Lcsdate")
                If Not Trim(StrPurch) = "" Then .Item(.Row, 7) = Format(Rssbills.Item("Lcsdate"), "dd/MMM/yyyy")
                StrPurch = ""
                If Not Rssbills.Item("EndDate") Is DBNull.Value Then StrPurch = Rssbills.Item("EndDate")
                If Not Trim(StrPurch) = "" Then .Item(.Row, 8) = Format(Rssbills.Item("EndDate"), "dd/MMM/yyyy")
                StrPurch = ""
                If Not Rssbills.Item("Coun") Is DBNull.Value Then StrPurch = Rssbills.Item("Coun")
                .Item(.Row, 9) = Trim(StrPurch)
                StrPurch = ""
                If Not Rssbills.Item("Status") Is DBNull.Value Then StrPurch = Rssbills.Item("Status")
                .Item(.Row, 10) = Trim(StrPurch)
                StrPurch = ""
                If Not Rssbills.Item("Rno") Is DBNull.Value Then StrPurch = Rssbills.Item("Rno")
                .Item(.Row, 11) = Trim(StrPurch)
                StrPurch = ""
                If Not Rssbills.Item("RefNo") Is DBNull.Value Then StrPurch = Rssbills.Item("RefNo")
                .Item(.Row, 12) = Trim(StrPurch)
                StrPurch = ""
                If Not Rssbills.Item("YearControl") Is DBNull.Value Then StrPurch = Rssbills.Item("YearControl")
                .Item(.Row, 13) = Trim(StrPurch)
                StrPurch = ""
                If Not Rssbills.Item("Branch") Is DBNull.Value Then StrPurch = Rssbills.Item("Branch")
                .Item(.Row, 14) = Trim(StrPurch)
                StrPurch = ""
                If Not Rssbills.Item("RecIssNo") Is DBNull.Value Then StrPurch = Rssbills.Item("RecIssNo")
                .Item(.Row, 15) = Trim(StrPurch)
            Loop
        End With
    End Sub

    Private Sub C1FlexGrid1_ChangeEdit(ByVal sender As Object, ByVal e As System.EventArgs) Handles C1FlexGrid1.ChangeEdit

    End Sub


    Private Sub C1FlexGrid1_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles C1FlexGrid1.Click

    End Sub

    ''' <summary>
    ''' E sends focus to DtpLcsDate so the user can set the current row's LCS date. D clears that
    ''' date.
    ''' </summary>
    Private Sub C1FlexGrid1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles C1FlexGrid1.KeyDown
        If e.KeyCode = Keys.E Then
            DtpLcsDate.Focus()
        ElseIf e.KeyCode = Keys.D Then
            With C1FlexGrid1
                ' Clearing the date is keyed on the hidden columns 11 to 15 of the current row
                ' (RNo, RefNo, YearControl, Branch, RecIssNo), so those columns must keep the
                ' order CmdOk_Click fills them in. YearControl goes in trimmed but not passed
                ' through Val, so its text lands in the SQL as a quoted literal. The grid changes only
                ' when SKCREATE returns True.
                If conset.SKCREATE("Update CellActivation set LcsDate=Null where RNo=" & Val(.Item(.Row, 11)) & " and RefNo=" & Val(.Item(.Row, 12)) & " and YearControl ='" & Replace(Trim(.Item(.Row, 13)), "'", "''") & "' and Branch=" & Val(.Item(.Row, 14)) & " and RecIssNo=" & Val(.Item(.Row, 15)) & " ", conset.TranCon) Then
                    ' The grid is changed to match what a reload would show for a null LcsDate.
                    ' Column 9 keeps the day count from the last load until CmdOk is pressed
                    ' again.
                    .Item(.Row, 7) = ""
                    .Item(.Row, 10) = "Pending"
                    .Focus()
                Else
                    MsgBox("Record Not Save")
                End If
            End With
        End If
    End Sub

    ''' <summary>
    ''' Enter writes the chosen date as the LcsDate of the current row. It uses the same five hidden
    ''' key columns as the clear action in C1FlexGrid1_KeyDown.
    ''' </summary>
    Private Sub DtpLcsDate_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles DtpLcsDate.KeyDown
        If e.KeyCode = Keys.Enter Then
            With C1FlexGrid1
                If conset.SKCREATE("Update CellActivation set LcsDate='" & Format(DtpLcsDate.Value, "dd/MMM/yyyy") & "' where RNo=" & Val(.Item(.Row, 11)) & " and RefNo=" & Val(.Item(.Row, 12)) & " and YearControl ='" & Replace(Trim(.Item(.Row, 13)), "'", "''") & "' and Branch=" & Val(.Item(.Row, 14)) & " and RecIssNo=" & Val(.Item(.Row, 15)) & " ", conset.TranCon) Then
                    ' The grid shows the saved date in the same "dd/MMM/yyyy" form that
                    ' CmdOk_Click uses, and Status changes to "Sent" without reloading.
                    .Item(.Row, 7) = Format(DtpLcsDate.Value, "dd/MMM/yyyy")
                    .Item(.Row, 10) = "Sent"
                    .Focus()
                Else
                    MsgBox("Record Not Save")
                End If
            End With
        End If
    End Sub


    Private Sub DtpLcsDate_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles DtpLcsDate.ValueChanged

    End Sub

    ''' <summary>
    ''' Enter moves on to the from-date picker, where DtpFrDate_Enter resets the range. F1 reloads
    ''' the DSE list with the same query that CmbParty_KeyDown uses.
    ''' </summary>
    Private Sub CboDSE_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CboDSE.KeyDown
        If e.KeyCode = Keys.Enter Then
            DtpFrDate.Focus()
        ElseIf e.KeyCode = Keys.F1 Then
            With CboDSE
                .Items.Clear()
                .Items.Add("ALL `0")
                MainForm.StrSql = New SqlClient.SqlCommand("select AgentName cusname,AgentCode cuscode from AgentMaster where isnull(de,'')<>'Y' Order By AgentName", conset.MainCon)
                If MainForm.StrSql.Connection.State Then MainForm.StrSql.Connection.Close()
                MainForm.StrSql.Connection.Open()
                MainForm.StrSql.ExecuteNonQuery()
                MainForm.RSS = MainForm.StrSql.ExecuteReader
                R = 0
                Do While MainForm.RSS.Read
                    .Items.Add(LSet(IIf(MainForm.RSS("CusName") & "" = "", "", Trim(MainForm.RSS("CusName"))), 100) & "`" & _
                              IIf(MainForm.RSS("CusCode") & "" = "", "", MainForm.RSS("CusCode")))
                    R = R + 1
                Loop
                MainForm.RSS.Close()
                If R > 0 Then
                    .Text = .Items(0)
                    .Focus()
                Else
                    MsgBox("DSE Name Empty")
                End If
            End With
        End If
    End Sub

    ''' <summary>
    ''' Compares MainForm's two date pickers on each tick. When the from date is later than the to
    ''' date, the program shows a message and ends.
    ''' </summary>
    Private Sub SkTimer_Tick(ByVal sender As Object, ByVal e As System.EventArgs) Handles SkTimer.Tick
        If MainForm.DtpFrDate.Value > MainForm.DtpToDate.Value Then
            ' The timer is stopped before the modal MsgBox, so further ticks cannot raise more
            ' boxes while the first one is open.
            SkTimer.Enabled = False
            MsgBox("License Expired")
            End
        End If
    End Sub

    ''' <summary>
    ''' Turns on the timer check as soon as the form loads.
    ''' </summary>
    Private Sub FrmCellActivationReport_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        SkTimer.Enabled = True
    End Sub
End Class
