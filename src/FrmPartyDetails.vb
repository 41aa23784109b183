' Lists customers that are not flagged de = 'Y' and have an area code, one grid row each, ordered
' by route and then name, with contact, activity dates and representative. Double-clicking a party
' name opens that customer on the party marketing screen. Load only builds a placeholder header
' and blank styled rows; CmdView replaces them by binding a query result and numbering the rows.
' Activated and the two buttons' hover and leave events restart Timer1, whose ticks repaint both
' buttons with gradients chosen by StrBut.
Imports C1.Win.C1FlexGrid

Public Class FrmPartyDetails
    Dim StartI As Integer
    Dim StrBut As String
    Dim PrjCode As Integer
    Dim DtpOrderDates As Date
    Dim addressShow As Boolean
    Dim EntMode As Integer
    Dim AddressMode As Integer
    Dim Ecuscode As Double
    Dim CusCode As Double
    Dim ViewDate As Boolean
    Dim BulkRateRandom As Boolean
    Dim EIntLineSet As Integer
    Dim AddLessFlag As String
    Dim SearchStr As String = ""
    Dim AddLessCode As Double
    Dim IntLineSet As Integer
    Dim CreditBalAllow As Boolean
    Dim ActRate As Double
    Dim BottomPrint As String
    Dim PurRate As Double
    Dim AgentCode As Double
    Dim R As Integer
    Dim SkChk As Boolean
    Dim DefaultWt As Double
    Dim StrColumn As String
    Dim StrInsert As String
    Dim TRANS As SqlClient.SqlTransaction
    Dim MAINS As SqlClient.SqlTransaction
    Dim YearNo As String
    Dim cmd1 As New SqlClient.SqlCommandBuilder
    Dim ada1 As New SqlClient.SqlDataAdapter
    Dim rsc As New DataTable
    Dim WholeSale1 As Double
    Dim WholeSale2 As Double
    Dim WholeSale3 As Double
    Dim WholeSale4 As Double
    Dim WholeSale5 As Double
    Dim TxtOrderNo As String
    Dim OrderRecIssNo As Long

    ''' <summary>
    ''' With StartI at 0, the timer paints twice. The first tick paints and sets StartI to 1; the
    ''' second disables the timer and paints again.
    ''' </summary>
    Private Sub FrmPartyDetails_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Activated
        StartI = 0
        Timer1.Enabled = True
    End Sub

    ''' <summary>
    ''' Exit only minimises the form, so VFrmPartyDetails is cleared only when the form is really
    ''' closed.
    ''' </summary>
    Private Sub FrmPartyDetails_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        MainForm.Picture1.Visible = True
        VFrmPartyDetails = False
        MainForm.ViewSet()
    End Sub

    Private Sub FrmPartyDetails_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        CmdView.ForeColor = Color.White
        CmdView.BackColor = Color.Blue
        CmdExit.ForeColor = Color.White
        CmdExit.BackColor = Color.Blue
        With Msf
            .Clear()
            .Cols.Count = 12
            .Rows.Count = 1
            .Row = .Rows.Count - 1
            .Item(.Row, 0) = "S.NO"
            .Cols.Item(0).Width = 45
            .Item(.Row, 1) = "ROUTE NO"
            .Cols.Item(1).Width = 65
            .Item(.Row, 2) = "PARTY NAME"
            .Cols.Item(2).Width = 150
            .Item(.Row, 3) = "MOBILE NO"
            .Cols.Item(3).Width = 100
            .Item(.Row, 4) = "LOCATION"
            .Cols.Item(4).Width = 90
            .Item(.Row, 5) = "BUSINESS"
            .Cols.Item(5).Width = 90
            .Item(.Row, 6) = "LAST TRANSACTION"
            .Cols.Item(6).Width = 120
            .Item(.Row, 7) = "ORDER CONFIRMATION"
            .Cols.Item(7).Width = 130
            .Item(.Row, 8) = "LAST VISIT"
            .Cols.Item(8).Width = 75
            .Item(.Row, 9) = "LAST CALL"
            .Cols.Item(9).Width = 75
            .Item(.Row, 10) = "REMARKS"
            .Cols.Item(10).Width = 100
            .Item(.Row, 11) = "REPRESENTATIVE"
            .Cols.Item(11).Width = 150
            Dim StyleData As CellStyle = Nothing
            StyleData = .Styles.Add("WordWrap")
            StyleData.WordWrap = True
            StyleData.TextAlign = TextAlignEnum.CenterCenter
            ' The 25 blank rows just give the empty grid a styled look. CmdView discards them when
            ' it sets DataSource.
            .Rows.Count = 25
            ' R is the form-level field, also used as the loop counter in CmdView_Click; it holds
            ' no state between calls.
            For R = 0 To .Rows.Count - 1
                For I = 0 To .Cols.Count - 1
                    .SetCellStyle(R, I, StyleData)
                Next
            Next
            .AutoSizeRows()
        End With
    End Sub
    ''' <summary>
    ''' Pattern 0 gives both buttons the yellow gradient with blue text, which is their idle look.
    ''' </summary>
    Private Sub but()
        ButtonGradient(CmdView, 0)
        ButtonGradient(CmdExit, 0)
    End Sub
    Private Sub CmdView_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmdView.Click
        With Msf
            Dim StyleData As CellStyle = Nothing
            StyleData = .Styles.Add("WordWrap")
            StyleData.WordWrap = True
            StyleData.TextAlign = TextAlignEnum.CenterCenter

            Dim Str As String
            ' S.NO comes back as 0 and is renumbered after binding, and ORDER CONFIRMATION is
            ' always Null. TOP 1 keeps a duplicated AreaCode or AgentCode from adding rows.
            ' CusCode is read by name on double-click, and RouteOrder exists only for sorting.
            ' Style 103 renders dates as dd/mm/yyyy text.
            Str = "Select 0 [S.NO],AreaCode [ROUTE NO],CusName [PARTY NAME],Cell MOBILENO,(Select top 1 AreaName from AreaMaster where AreaCode=D.AreaCode) LOCATION,"
            Str = Str & " MemberClass BUSINESS,convert(Varchar,LastEntryDate,103) [LAST TRANSACTION],Null [ORDER CONFIRMATION],"
            Str = Str & " convert(varchar,LastVisitTime,103) [LAST VISIT],convert(varchar,KYCAppDateTime,103) [LAST CALL],"
            Str = Str & " (Select Top 1 AgentName from AgentMaster where AgentCode=D.AgentCode) REPRESENTATIVE,OtherRemarks REMARKS,CusCode,(Select top 1 AreaOrder from AreaMaster where AreaCode=D.AreaCode) RouteOrder "
            Str = Str & " from Customer D where isnull(de,'')<>'Y' and isnull(AreaCode,'')<>'' Order by RouteOrder,CusName "
            ' The connection opens outside the Try, so a failed Open skips the Finally. Once open,
            ' it is closed even if Fill throws, and the exception still reaches the caller.
            Dim cn As New SqlClient.SqlConnection
            cn.ConnectionString = MainStr
            cn.Open()
            Dim ad As New SqlClient.SqlDataAdapter(Str, cn)
            Dim DSUser As New DataSet
            Try
                ' The table name carries Node_Id. DataSource is cleared first so the grid drops
                ' any earlier binding before taking the new table.
                ad.Fill(DSUser, "SKPartyDetails" & Node_Id)
                .DataSource = Nothing
                .DataSource = DSUser.Tables("SKPartyDetails" & Node_Id)
            Finally
                cn.Close()
            End Try
            .Cols.Item(0).Width = 45
            .Cols.Item(1).Width = 65
            .Cols.Item(2).Width = 150
            .Cols.Item(3).Width = 100
            .Cols.Item(4).Width = 90
            .Cols.Item(5).Width = 90
            .Cols.Item(6).Width = 120
            .Cols.Item(7).Width = 130
            .Cols.Item(8).Width = 75
            .Cols.Item(9).Width = 75
            .Cols.Item(10).Width = 150
            ' Hiding column 12 removes it from view only; its cells still hold data.
            .Cols.Item(12).Visible = False
            .Refresh()
            ' Row 0 is the header, so it gets the style but no number. Each data row's first cell
            ' is overwritten with its row index; for example, the third data row shows 3 instead
            ' of the query's 0.
            For R = 0 To .Rows.Count - 1
                For I = 0 To .Cols.Count - 1
                    .SetCellStyle(R, I, StyleData)
                Next
                If R > 0 Then
                    .Item(R, 0) = R
                End If
            Next
            .AutoSizeRows()
            .AutoSizeCol(11)
        End With
    End Sub
    ''' <summary>
    ''' Str is late-bound, so any object with CreateGraphics, Width, Height, Font and Text works.
    ''' The drawing goes straight onto the control's surface outside its Paint event. Pattern 1
    ''' draws a white-to-blue gradient with white text; any other value draws white-to-yellow with
    ''' blue text. The caption starts at half the width and a quarter of the height; for a 100×40
    ''' button that is (50, 10). Any error is shown in a message box rather than thrown.
    ''' </summary>
    Private Sub ButtonGradient(ByVal Str As Object, ByVal Pattern As Integer)
        Try
            Dim g As Graphics = Str.CreateGraphics()
            Dim Rec As New Rectangle(0, 0, Str.Width, Str.Height)
            Dim RectBounds As RectangleF = New RectangleF(Rec.Location, New SizeF(Str.Height, Str.Height))
            If Pattern = 1 Then
                Dim Color1 As Color = Color.Blue
                Dim grBrush As New Drawing2D.LinearGradientBrush(Rec, Color.White, Color1, Drawing2D.LinearGradientMode.Horizontal)
                Dim LeftLoc As Single = Str.Width / 2
                Dim RightLoc As Single = Str.Height / 4
                Dim S As New SolidBrush(Color.White)
                Dim StrFont As Font = Str.Font
                Dim StrCaption As String = Str.Text
                g.FillRectangle(grBrush, Rec)
                g.DrawString(StrCaption, StrFont, S, LeftLoc, RightLoc)
                grBrush.Dispose()
                S.Dispose()
            Else
                Dim Color1 As Color = Color.Yellow
                Dim grBrush As New Drawing2D.LinearGradientBrush(Rec, Color.White, Color1, Drawing2D.LinearGradientMode.Horizontal)
                Dim LeftLoc As Single = Str.Width / 2
                Dim RightLoc As Single = Str.Height / 4
                Dim S As New SolidBrush(Color.Blue)
                Dim StrFont As Font = Str.Font
                Dim StrCaption As String = Str.Text
                g.FillRectangle(grBrush, Rec)
                g.DrawString(StrCaption, StrFont, S, LeftLoc, RightLoc)
                grBrush.Dispose()
                S.Dispose()
            End If
            g.Dispose()
        Catch Ex As Exception
            MsgBox(Ex.Message)
        End Try
    End Sub
    Private Sub Timer1_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer1.Tick
        ' The check comes before the increment, so the tick that finds StartI already above 0
        ' still paints once more after disabling the timer.
        If StartI > 0 Then Timer1.Enabled = False
        StartI = StartI + 1
        If StrBut = "" Then
            but()
        ElseIf StrBut = "VIEW" Then
            ButtonGradient(CmdView, 0)
            ButtonGradient(CmdExit, 1)
        ElseIf StrBut = "EXIT" Then
            ButtonGradient(CmdView, 1)
            ButtonGradient(CmdExit, 0)
        End If
    End Sub
    ''' <summary>
    ''' Hovering over View sets "EXIT". The tick then keeps View yellow and turns Exit blue;
    ''' hovering over Exit does the reverse.
    ''' </summary>
    Private Sub CmdView_MouseHover(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmdView.MouseHover
        StrBut = "EXIT"
        StartI = 0
        Timer1.Enabled = True
    End Sub
    ''' <summary>
    ''' An empty StrBut makes the next ticks call but(), returning both buttons to the yellow
    ''' pattern.
    ''' </summary>
    Private Sub CmdView_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmdView.MouseLeave
        StrBut = ""
        StartI = 0
        Timer1.Enabled = True
    End Sub
    Private Sub CmdExit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdExit.Click
        MainForm.Picture1.Visible = True
        ' The form is minimised, not closed, so FormClosed does not run here and VFrmPartyDetails
        ' keeps its value.
        Me.WindowState = FormWindowState.Minimized
        MainForm.ViewSet()
    End Sub
    Private Sub CmdExit_MouseHover(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmdExit.MouseHover
        StrBut = "VIEW"
        StartI = 0
        Timer1.Enabled = True
    End Sub
    Private Sub CmdExit_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmdExit.MouseLeave
        StrBut = ""
        StartI = 0
        Timer1.Enabled = True
    End Sub

    Private Sub Msf_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Msf.Click

    End Sub

    ''' <summary>
    ''' Only a double-click in column 2 with a positive CusCode acts. Appending "" before Val turns
    ''' a null cell into 0, so blank rows and the header are ignored.
    ''' </summary>
    Private Sub Msf_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles Msf.DoubleClick
        With Msf
            If .Col = 2 Then
                If Val(.Item(.Row, "CusCode") & "") > 0 Then
                    ' ReturnSet is set before the party master opens, so it is already in place
                    ' while that menu handler and the calls after it run.
                    ReturnSet = "PARTYDETAILS"
                    MainForm.MnuPartyMaster_Click(MainForm.MnuPartyMaster, SKClick)
                    ' These calls drive FrmPartyMarketting in order: Add, View, all parties
                    ' checked, then TxtName cleared and set to the numeric code. Clearing first
                    ' means the text always changes, even when the same code is entered twice.
                    FrmPartyMarketting.CmdAdd_Click(FrmPartyMarketting.CmdAdd, SKClick)
                    FrmPartyMarketting.CmdView_Click(FrmPartyMarketting.CmdView, SKClick)
                    FrmPartyMarketting.ChkAllParty.Checked = True
                    FrmPartyMarketting.TxtName.Text = ""
                    FrmPartyMarketting.TxtName.Text = Val(.Item(.Row, "CusCode") & "")
                    FrmPartyMarketting.cusflx.Focus()
                    ' Items(0) requires cusflx to hold at least one item after the name is set.
                    ' The KeyDown handler is then called directly with E1.
                    FrmPartyMarketting.cusflx.Items(0).Selected = True
                    FrmPartyMarketting.cusflx_KeyDown(FrmPartyMarketting.cusflx, E1)
                End If
            End If
        End With
    End Sub
End Class
