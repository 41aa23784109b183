' Lists vehicle maintenance items that are due or near due for one maintenance type, either by
' calendar date or by running kilometres, and paints overdue rows pink. Loading fills the type
' combo. Pressing Enter there runs the kilometre listing at once, but for the DATE type it moves
' through the from-date and to-date pickers, and Enter on the to-date picker runs the query. In
' the grid, F4 exports to an Excel file, Ctrl+P prints, and R releases a kilometre row by marking
' its expense record as adjusted. A timer on the main form's dates can end the whole application.
Imports System.IO
Public Class FrmVehicleRemainder
    Dim RecTotal As Double
    ''' <summary>
    ''' The grid loop in DtpTranDate_KeyDown declares its own local R, so that loop leaves this
    ''' field unchanged.
    ''' </summary>
    Dim R As Integer
    Dim SkChk As Boolean
    Dim DefaultWt As Double
    Dim StrColumn As String
    Dim StrInsert As String
    Dim TRANS As SqlClient.SqlTransaction
    Dim MAINS As SqlClient.SqlTransaction

    Dim EntMode As Integer
    Dim EReceiptNo As Long
    Dim EYearNo As String
    Dim ERefNo As Double

    Private Sub FrmVehicleRemainder_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Activated
        ' Runs on every activation, so the size and top-left position are reset each time the form
        ' regains focus.
        Me.Width = 1024 : Me.Height = 768 : Me.Left = 0 : Me.Top = 0
        Me.KeyPreview = True
    End Sub

    Private Sub FrmVehicleRemainder_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        ' Restores the main form's picture and clears the open flag for this form before asking
        ' the main form to refresh its view.
        MainForm.Picture1.Visible = True : conset.VFrmVehicleRemainder = False : MainForm.ViewSet()
    End Sub

    Private Sub FrmVehicleRemainder_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        Me.Width = 1024 : Me.Height = 768
        ' Starts the date check in SkTimer_Tick as soon as the form loads.
        SkTimer.Enabled = True
        Me.Left = 0 : Me.Top = 0
        Me.KeyPreview = True
        ' The string is converted back to a Date, so the picker holds today with no time part.
        DtpTranDate.Value = Now.ToString("dd/MMM/yyyy")
        ' The query aliases MaintainType as Name, which the combo displays; F1 in the combo
        ' repeats this same fill.
        CboMaintain = FillComboBoxNormal(CboMaintain, "Select distinct MaintainType Name from VehicleMaintain order by maintaintype", MainCon, "")
        CboMaintain.Focus()
    End Sub

    Public Sub New()
        InitializeComponent()
    End Sub

    Private Sub DtpTranDate_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles DtpTranDate.KeyDown
        If e.KeyCode = Keys.Enter Then
            With Msf
                '<<<---- Maintain section view
                .DataSource = Nothing
                ' A fresh connection is opened on TranStr for each query and disposed both on the
                ' early exit and right after the fill.
                Dim CN As New SqlClient.SqlConnection
                CN.ConnectionString = TranStr
                CN.Open()

                Dim SqlCmd As String
                ' Only the exact texts DATE and KILO METER produce a query; any other text falls
                ' to the message at the end of this If block.
                If Trim(CboMaintain.Text) = "DATE" Then
                    ' Yes lists items whose NextDueDate lies between the from and to pickers. No
                    ' lists every item whose reminder window has opened by the to-date, with no
                    ' lower bound, so past-due items appear as well.
                    If MsgBox("With in Date Validation", MsgBoxStyle.YesNo, "R.Anand") = MsgBoxResult.Yes Then
                        SqlCmd = "Select " & _
                                      "MaintainType," & _
                                      "(select Top 1 SubProName from " & MAINDB & ".Dbo.SubProduct where subcode=c.subcode) VehicleNo," & _
                                      "PartsName," & _
                                      "MainTainName," & _
                                      "convert(varchar, NextDueDate, 103) DueDate," & _
                                      "Intervel," & _
                                      "convert(varchar, CurrentDate, 103) Previous," & _
                                      "NextDue," & _
                                      "Current1 CurStatus," & _
                                      "convert(varchar, StartDate, 103) StartDate," & _
                                      "Charges,0 Rno," & _
                                      "NextDueDate DueDate1 " & _
                                      "from " & MAINDB & ".Dbo.VehicleMaintain c " & _
                                      "where isnull(de,'')<>'Y' and isnull(active,'')<>'N' and NextDuedate between '" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpTranDate.Value, "dd/MMM/yyyy") & "' and Maintaintype=@MaintainType  order by NextDuedate,VehicleNo"
                    Else
                        ' The window opens RemainderIntervel days before NextDueDate; e.g. due on
                        ' the 20th with an interval of 5 is listed for any to-date from the 15th
                        ' on.
                        SqlCmd = "Select " & _
                                      "MaintainType," & _
                                      "(select Top 1 SubProName from " & MAINDB & ".Dbo.SubProduct where subcode=c.subcode) VehicleNo," & _
                                      "PartsName," & _
                                      "MainTainName," & _
                                      "convert(varchar, NextDueDate, 103) DueDate," & _
                                      "Intervel," & _
                                      "convert(varchar, CurrentDate, 103) Previous," & _
                                      "NextDue," & _
                                      "Current1 CurStatus," & _
                                      "convert(varchar, StartDate, 103) StartDate," & _
                                      "Charges,0 Rno," & _
                                      "NextDueDate DueDate1 " & _
                                      "from " & MAINDB & ".Dbo.VehicleMaintain c " & _
                                      "where isnull(de,'')<>'Y' and isnull(active,'')<>'N' and dateadd(day,isnull(RemainderIntervel,0)*-1,NextDuedate) <='" & Format(DtpTranDate.Value, "dd/MMM/yyyy") & "' and Maintaintype=@MaintainType  order by NextDuedate,VehicleNo"
                    End If
                ElseIf Trim(CboMaintain.Text) = "KILO METER" Then
                    ' No is the default button here. Yes lists every unreleased kilometre expense
                    ' with no threshold, and No applies the RunningKM threshold.
                    If MsgBox("With Out Validation", MsgBoxStyle.YesNo Or MsgBoxStyle.DefaultButton2, "R.Anand") = MsgBoxResult.Yes Then
                        ' Rows come from VehicleExpenses on the TranStr database joined to
                        ' VehicleMaintain in MAINDB, and C.Rno is the key the R release in
                        ' Msf_KeyDown needs. Released rows (adjt = 'Y') are filtered out.
                        SqlCmd = "Select " & _
                                  "V.MaintainType," & _
                                  "(select Top 1 SubProName from " & MAINDB & ".Dbo.SubProduct where subcode=c.subcode) VehicleNo," & _
                                  "isnull(C.PartsName,'') + ' ' + isnull(C.eancode,'') PartsName," & _
                                  "MainTainName," & _
                                  "Null DueDate," & _
                                  "Intervel," & _
                                  "CurrFix Previous," & _
                                  "NextFix NextDue," & _
                                  "RunningKM CurStatus," & _
                                  "Null StartDate," & _
                                  "Charges,C.Rno " & _
                                  "from VehicleExpenses C " & _
                                  "inner join " & MAINDB & ".Dbo.VehicleMaintain V on V.Code=C.MaintainCode where isnull(c.de,'')<>'Y' and V.maintaintype='KILO METER' and isnull(v.de,'')<>'Y' and isnull(v.active,'')<>'N' and isnull(adjt,'')<>'Y'  order by VehicleNo"
                    Else
                        ' A row is listed once RunningKM reaches NextFix minus RemainderIntervel;
                        ' e.g. NextFix 10000 and interval 500 shows from 9500 km.
                        SqlCmd = "Select " & _
                               "V.MaintainType," & _
                               "(select Top 1 SubProName from " & MAINDB & ".Dbo.SubProduct where subcode=c.subcode) VehicleNo," & _
                               "isnull(C.PartsName,'') + ' ' + isnull(C.eancode,'') PartsName," & _
                               "MainTainName," & _
                               "Null DueDate," & _
                               "Intervel," & _
                               "CurrFix Previous," & _
                               "NextFix NextDue," & _
                               "RunningKM CurStatus," & _
                               "Null StartDate," & _
                               "Charges,C.Rno " & _
                               "from VehicleExpenses C " & _
                               "inner join " & MAINDB & ".Dbo.VehicleMaintain V on V.Code=C.MaintainCode where isnull(c.de,'')<>'Y' and V.maintaintype='KILO METER' and isnull(v.de,'')<>'Y' and isnull(v.active,'')<>'N' and isnull(adjt,'')<>'Y' and isnull(RunningKM,0)>=isnull(c.NextFix,0)-isnull(RemainderIntervel,0) order by VehicleNo"
                    End If
                Else
                    MsgBox("Kindly Select Maintain Type")
                    CboMaintain.Focus()
                    CN.Dispose()
                    Exit Sub
                End If
                Dim DaAcc As New SqlClient.SqlDataAdapter(SqlCmd, CN)
                ' The kilometre queries fix the type in their text, so this parameter is only
                ' referenced by the DATE queries.
                DaAcc.SelectCommand.Parameters.AddWithValue("@MaintainType", Trim(CboMaintain.Text))
                Dim DsAcc As New DataSet
                ' The table name carries Node_Id so the same name is read back when binding the
                ' grid.
                DaAcc.Fill(DsAcc, "SKACCOUNTSDue" & Node_Id)
                CN.Dispose()
                With Msf
                    .DataSource = Nothing
                    .DataSource = DsAcc.Tables("SKACCOUNTSDue" & Node_Id)
                    ' Only the first four columns (type, vehicle, part, maintenance name) get
                    ' fixed widths; the rest keep their defaults.
                    .Cols(0).Width = 75
                    .Cols(1).Width = 125 : .Cols(2).Width = 200 : .Cols(3).Width = 200
                    .Refresh()
                End With

                Dim StyLeft As C1.Win.C1FlexGrid.CellStyle
                StyLeft = Nothing : StyLeft = .Styles.Add("CLeft") : StyLeft.TextAlign = C1.Win.C1FlexGrid.TextAlignEnum.LeftCenter
                Dim StyCenter As C1.Win.C1FlexGrid.CellStyle
                StyCenter = Nothing : StyCenter = .Styles.Add("CCenter") : StyCenter.TextAlign = C1.Win.C1FlexGrid.TextAlignEnum.CenterCenter
                Dim StyRight As C1.Win.C1FlexGrid.CellStyle
                StyRight = Nothing : StyRight = .Styles.Add("CRight") : StyRight.TextAlign = C1.Win.C1FlexGrid.TextAlignEnum.RightCenter

                Dim YellowStyle, StyCyan, StyGray, BlueStyle, GreenStyle, OrangeStyle, GreenStyle1, RedStyle As C1.Win.C1FlexGrid.CellStyle

                ' Generate Style for Highlighting the varried field
                YellowStyle = Nothing : YellowStyle = .Styles.Add("Yellow") : YellowStyle.BackColor = Color.Yellow
                StyCyan = Nothing : StyCyan = .Styles.Add("Cyan") : StyCyan.BackColor = Color.Cyan
                GreenStyle1 = Nothing : GreenStyle1 = .Styles.Add("White") : GreenStyle1.BackColor = Color.White
                BlueStyle = Nothing : BlueStyle = .Styles.Add("Blue") : BlueStyle.BackColor = Color.MediumPurple
                GreenStyle = Nothing : GreenStyle = .Styles.Add("Green") : GreenStyle.BackColor = Color.LimeGreen
                RedStyle = Nothing : RedStyle = .Styles.Add("Rose") : RedStyle.BackColor = Color.LightPink
                StyGray = Nothing : StyGray = .Styles.Add("Gray") : StyGray.BackColor = Color.LightGray
                OrangeStyle = Nothing : OrangeStyle = .Styles.Add("Orange") : OrangeStyle.BackColor = Color.Orange

                ' Row 0 is the fixed header row, so data starts at row 1.
                For R As Integer = 1 To .Rows.Count - 1

                    If Trim(CboMaintain.Text) = "DATE" Then
                        ' DtpDue is used as a holder for the raw DueDate1 value. DueDate itself is
                        ' text in day/month/year form and is meant for display.
                        DtpDue.Value = Format(.Item(R, "DueDate1"), "dd/MMM/yyyy")
                        ' DtpCur holds the date set when Enter was last pressed in the combo, so a
                        ' row goes pink once its due date is earlier than that date.
                        If DtpCur.Value > DtpDue.Value Then
                            For c As Integer = 0 To .Cols.Count - 1
                                .SetCellStyle(R, c, RedStyle)
                            Next
                        End If
                    Else
                        ' Compares running km with the next fix point as numbers; e.g. 10200
                        ' against 10000 turns the row pink, while 9600 keeps its normal colour.
                        If Val(.Item(R, "CurStatus")) > Val(.Item(R, "NextDue")) Then
                            For c As Integer = 0 To .Cols.Count - 1
                                .SetCellStyle(R, c, RedStyle)
                            Next
                        End If
                    End If
                Next
            End With
        End If
    End Sub

    Private Sub CboMaintain_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CboMaintain.KeyDown
        ' F1 reloads the combo list from the database and does nothing else.
        If e.KeyCode = Keys.F1 Then CboMaintain = FillComboBoxNormal(CboMaintain, "Select distinct MaintainType Name from VehicleMaintain order by maintaintype", MainCon, "") : Exit Sub
        If e.KeyCode = Keys.Enter Then
            ' Sets the reference date used by the overdue highlighting before any query can run.
            DtpCur.Value = Now.ToString("dd/MMM/yyyy")
            If Trim(CboMaintain.Text) = "" Then
                MsgBox("Kindly Select Maintain Type")
                CboMaintain.Focus()
                Exit Sub
            End If
            If Trim(CboMaintain.Text) <> "DATE" Then
                ' Passing the Enter key event on makes DtpTranDate_KeyDown run the kilometre query
                ' immediately, since no date range is needed.
                DtpTranDate_KeyDown(DtpTranDate, e)
            Else
                DtpFrDate.Focus()
            End If
        End If
    End Sub

    Private Sub CboMaintain_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CboMaintain.SelectedIndexChanged

    End Sub

    Private Sub DtpTranDate_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles DtpTranDate.ValueChanged

    End Sub

    Private Sub DtpFrDate_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles DtpFrDate.KeyDown
        If e.KeyCode = Keys.Enter Then
            ' Starts the to-date at the chosen from-date so the range is one day until the user
            ' changes it.
            DtpTranDate.Value = Format(DtpFrDate.Value, "dd/MMM/yyyy")
            DtpTranDate.Focus()
        End If
    End Sub

    Private Sub SkTimer_Tick(ByVal sender As Object, ByVal e As System.EventArgs) Handles SkTimer.Tick
        ' When the main form's from-date passes its to-date, the timer is disabled first so no
        ' further tick repeats the check. End then stops the whole application, not just this
        ' form.
        If MainForm.DtpFrDate.Value > MainForm.DtpToDate.Value Then
            SkTimer.Enabled = False
            MsgBox("License Expired")
            End
        End If
    End Sub

    Private Sub Msf_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Msf.KeyDown
        If e.KeyCode = Keys.F4 Then
            Dim SaveFile As New SaveFileDialog, SPath As String = ""
            SaveFile.Filter = "(*.xls)|*.xls"
            If SaveFile.ShowDialog = Windows.Forms.DialogResult.OK Then SPath = SaveFile.FileName
            SaveFile.Dispose()
            If Trim(SPath) = "" Then MsgBox("InValid File") : Exit Sub
            ' The file is written with the header row before Excel is looked for, so it remains on
            ' disk even when Excel cannot be started.
            Msf.SaveExcel(SPath, "SKQuery", C1.Win.C1FlexGrid.FileFlags.IncludeFixedCells)

            Dim objApp As Object
            ' Late-bound Excel object; a Nothing result is treated as Excel being unavailable.
            objApp = NewExcel()
            If objApp Is Nothing Then
                MsgBox("It appears that Excel is not installed on this machine. This operation requires MS Excel to be installed on this machine.", MsgBoxStyle.Critical)
                Exit Sub
            End If
            objApp.Workbooks.Open(SPath)
            objApp.Visible = True
        ElseIf e.KeyCode = Keys.P And e.Modifiers = Keys.Control Then
            '<<<-------- Print Option
            Msf.PrintGrid("Maintain", C1.Win.C1FlexGrid.PrintGridFlags.ShowPageSetupDialog)
        ElseIf e.KeyCode = Keys.R Then
            If MsgBox("Confrim Release", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
                ' DATE rows carry Rno 0 from their query, so only kilometre rows can be released.
                If Val(Msf.Item(Msf.Row, "Rno")) = 0 Then MsgBox("Invalid Selection") : Exit Sub

                ' Marks the expense as adjusted with the user, date and unpadded time (e.g.
                ' 9:5:3); such rows drop out of later kilometre queries. SKCREATE's Boolean result
                ' decides between the success and retry messages.
                If SKCREATE("Update VehicleExpenses Set Adjt='Y',Adjtstaff=" & Val(UserCode) & ",Adjtdate='" & Now.ToString("dd/MMM/yyyy") & "',Adjttime='" & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "' where rno=" & Val(Msf.Item(Msf.Row, "Rno")), TranCon) Then
                    MsgBox("Release Over ")
                    ' Removes the released row from the grid directly instead of running the query
                    ' again.
                    Msf.Rows.Remove(Msf.Row)
                Else
                    MsgBox("Failed Kindly Retry")
                End If

            End If
        End If
    End Sub

End Class
