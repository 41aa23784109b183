' Lists pending approval requests from the authentication table in a grid and lets the user accept
' them with Y or reject them with R, which writes the decision back and reloads the list.
' CmdGenerate_Click builds and binds the grid, and both key actions call it again after a
' successful update. Double-clicking a sales row whose Details begin with "BILLNO:" opens the
' sales screen and loads that bill's summary into its view grid. A timer stops the program once
' the main form's from-date passes its to-date.
Option Explicit On
Public Class FrmAuthentication
    Dim ErrDesc As String
    Dim ScanMenu As Boolean
    Dim StrsqlN, StrsqlTN As SqlClient.SqlCommand
    Dim StrMnuName As String
    Dim StrSubMenuText As String
    Dim StrMnuText As String
    Dim R As Integer
    Dim SkChk As Boolean
    Dim DefaultWt As Double
    Dim StrColumn, StrInsert As String
    Dim TRANS, MAINS As SqlClient.SqlTransaction
    Dim StrPass As Boolean
    Dim b As String
    Dim EntMode As Integer
    Dim SkCon As String
    Private lblEOperCode As Double
    Private lblEControlCode As String
    Dim j As Integer
    ''' <summary>
    ''' Reads the list on its own connection and closes it before binding. Only rows whose AcceptYN
    ''' is 'N', empty or null are returned, so a row that has just been accepted or rejected drops
    ''' out on the next reload.
    ''' </summary>
    Private Sub CmdGenerate_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdGenerate.Click
        Dim CONLocal As New SqlClient.SqlConnection
        Dim ADOLocal As SqlClient.SqlDataAdapter
        Dim DSLocal As DataSet
        Dim StrView As String
        Dim StrPer As String
        Dim i As Integer
        CONLocal.ConnectionString = BackStr
        CONLocal.Open()
        EntMode = 3
        i = 0
        StrPer = ""
        StrView = "select (Select Top 1 OperName from " & MAINDB & ".Dbo.Operator where Oper_Code=D.Oper_Code) OperName,"
        StrView = StrView & " Details, AgentName, Node_Id, CONVERT(VARCHAR(10), InsertDate, 103) RDATE,LTrim(Right(CONVERT(VARCHAR(20), InsertTime, 100),7)) UpTime,AcceptYN,"
        StrView = StrView & " (Select Top 1 OperName from " & MAINDB & ".Dbo.Operator where Oper_Code=D.AcceptOper_Code) AccepterName,"
        StrView = StrView & " RejectReason,"
        StrView = StrView & " Oper_Code,Rno,AcceptOper_Code,ModuleName  from authentication D where isnull(AcceptYN,'') in('N','') Order by OperName,InsertDate,InsertTime "

        ADOLocal = New SqlClient.SqlDataAdapter(StrView, CONLocal)
        DSLocal = New DataSet
        ADOLocal.Fill(DSLocal, "SKAuth" & Node_Id)
        CONLocal.Dispose()

        With DataProduct.ColumnHeadersDefaultCellStyle
            .Alignment = DataGridViewContentAlignment.TopLeft
            .BackColor = Color.Yellow
            .ForeColor = Color.Red
            .Font = New Font(.Font.FontFamily, 10, .Font.Style Or FontStyle.Bold, GraphicsUnit.Point)
        End With
        With DataProduct
            .DataSource = Nothing
            .DataSource = DSLocal.Tables("SKAuth" & Node_Id)
            .Refresh()
            ' Widths follow the SELECT order: OperName, Details, AgentName, Node_Id, RDATE, UpTime
            ' and AcceptYN are shown. Columns from 7 on (AccepterName, RejectReason, Oper_Code,
            ' Rno, AcceptOper_Code, ModuleName) are hidden but stay readable by name for the key
            ' and double-click handlers.
            .Columns(0).Width = 200
            .Columns(1).Width = 1500
            .Columns(2).Width = 200
            .Columns(3).Width = 75
            .Columns(4).Width = 75
            .Columns(5).Width = 50
            .Columns(6).Width = 50
            For i = 7 To .ColumnCount - 1
                .Columns(i).Visible = False
            Next
            .Focus()
        End With

    End Sub

    Private Sub DataProduct_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles DataProduct.DoubleClick
        Dim BNO As String
        Dim Rdate As String

        If DataProduct.CurrentRow Is Nothing Then Exit Sub

        ReturnSet = "AUTHENTICATION"

        ' Acts only on SALES rows whose trimmed Details start with "BILLNO:". Other rows still set
        ' ReturnSet but do nothing else.
        If UCase(Mid(Trim(DataProduct.Item("Details", DataProduct.CurrentRow.Index).Value & ""), 1, 7)) = "BILLNO:" And UCase(Trim(DataProduct.Item("ModuleName", DataProduct.CurrentRow.Index).Value & "")) = "SALES" Then

            BNO = ""
            Rdate = ""

            ' Skips the 7-character tag plus one more character. For example, "BILLNO: 45 DATE:
            ' dd/mm/yyyy" becomes "45 DATE: dd/mm/yyyy".
            BNO = UCase(Mid(Trim(DataProduct.Item("Details", DataProduct.CurrentRow.Index).Value & ""), 9))

            ' In that example "DATE:" is found at position 4, so the date is read from position 10
            ' for up to 11 characters ("dd/mm/yyyy"), and the bill number is the first 3
            ' characters, "45 ", which Val turns into 45. Details must contain "DATE:", because a
            ' length of -1 passed to Mid raises an error.
            Rdate = Mid(BNO, InStr(UCase(BNO), "DATE:") + 6, 11)
            BNO = Mid(BNO, 1, InStr(UCase(BNO), "DATE:") - 1)

            Call MainForm.MnuSuperSales_Click(MainForm.MnuSuperSales, SKClick)
            ' ViewDate stays False while the grid is rebound and is set back to True just before
            ' FillDatas runs.
            FrmCrusherSales.ViewDate = False

            Dim ConLocal As New SqlClient.SqlConnection
            Dim ADOLocal As SqlClient.SqlDataAdapter
            Dim DSLocal As DataSet
            Dim StrView As String = ""

            ConLocal.ConnectionString = TranStr
            ConLocal.Open()

            ' Filters to one bill number, the year taken from FrDate, and a single day, because
            ' both ends of the BETWEEN are the same @RDate string. Rows are grouped so that Total
            ' is the sum of the bill's lines.
            StrView = "select BillNo,RecIssNo BillNos,RDate,Convert(varchar,RDate,103) BillDate,(Select top 1 CusName From " & MAINDB & ".Dbo.Customer where CusCode=D.TCusCode) Customername,(Select top 1 Cell From " & MAINDB & ".Dbo.Customer where CusCode=D.TCusCode) Cell,Tcuscode,sum(Total) Total,RefNo,YearControl from Sales D where isnull(de,'')<>'Y' and RecIssNo=" & Val(Trim(BNO)) & " and YearControl='" & Format(FrDate, "yyyy") & "' and Rdate between @RDate and @RDate group by BillNo,RefNo,YearControl,RecIssNo,RDate,Tcuscode  order by RDate,RecIssNo"
            ADOLocal = New SqlClient.SqlDataAdapter(StrView, ConLocal)
            ADOLocal.SelectCommand.Parameters.AddWithValue("@RDate", Trim(Rdate))
            DSLocal = New DataSet
            ADOLocal.Fill(DSLocal, "SKOrdV" & Node_Id)
            ConLocal.Dispose()

            With FrmCrusherSales.MsfView
                .DataSource = Nothing
                .DataSource = DSLocal.Tables("SKOrdV" & Node_Id)
                .Refresh()
                .Height = 515
                .Width = 565
                ' Cols indexes follow this SELECT. Only BillNos, BillDate, Customername, Cell and
                ' Total are left visible.
                .Cols(0).Visible = False
                .Cols(1).Width = 75
                .Cols(2).Visible = False
                .Cols(3).Width = 75
                .Cols(4).Width = 200
                .Cols(5).Width = 90
                .Cols(6).Visible = False
                .Cols(7).Width = 100
                .Cols(8).Visible = False
                .Cols(9).Visible = False
                FrmCrusherSales.ViewDate = True
                .Focus()
                Call FrmCrusherSales.FillDatas()
            End With

        End If

    End Sub
    Private Sub DataProduct_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles DataProduct.KeyDown
        Dim BNO As String
        Dim col, row As Integer
        With DataProduct
            If .CurrentRow Is Nothing Then Exit Sub
            If e.KeyCode = Keys.Y Then
                row = .CurrentRow.Index
                col = .SelectedCells(0).ColumnIndex
                ' Rno is the key of the row being decided. Val returns 0 when the cell is not
                ' numeric, and the UPDATE then targets Rno=0.
                lblEControlCode = Val(Trim(.Item("Rno", row).Value))

                ' Records the acceptance with the user code from the main form and the current
                ' date and time. The time is built without zero padding, for example 9:5:3. Only
                ' when SKCREATE returns True is the cell updated and the list reloaded.
                If SKCREATE("update Authentication set AcceptYN='Y' , AcceptOper_Code=" & Val(frmSKSUNMAIN.lblusercode.Text & "") & ",AcceptDate='" & Now.ToString("dd/MMM/yyyy") & "',AcceptTime='" & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "' where Rno=" & Val(lblEControlCode & "") & " ", BackCon) = True Then
                    .Item("AcceptYN", row).Value = "Y"
                    CmdGenerate_Click(CmdGenerate, SKClick)
                Else
                    MsgBox("It is not Set")
                End If

            ElseIf e.KeyCode = Keys.R Then

                BNO = ""
                ' A blank or cancelled input box leaves the row untouched.
                BNO = InputBox("Enter The Reject Reason")

                If Trim(BNO) = "" Then
                    MsgBox("Invalid Reason")
                    Exit Sub
                End If

                row = .CurrentRow.Index
                col = .SelectedCells(0).ColumnIndex
                lblEControlCode = Val(Trim(.Item("Rno", row).Value))
                ' Single quotes in the reason are doubled so they can sit inside the SQL string
                ' literal.
                If SKCREATE("update Authentication set AcceptYN='R',RejectReason='" & Replace(Trim(BNO), "'", "''") & "',AcceptOper_Code=" & Val(frmSKSUNMAIN.lblusercode.Text & "") & ",AcceptDate='" & Now.ToString("dd/MMM/yyyy") & "',AcceptTime='" & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "' where Rno=" & Val(lblEControlCode & "") & " ", BackCon) = True Then
                    .Item("AcceptYN", row).Value = "R"
                    CmdGenerate_Click(CmdGenerate, SKClick)
                Else
                    MsgBox("It is not Set")
                End If

            End If
        End With
    End Sub
    Private Sub FrmAuthentication_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Activated
        ' Re-applies the fixed 1024x768 size and top-left position every time the form is
        ' activated.
        Me.Width = 1024 : Me.Height = 768 : Me.Left = 0 : Me.Top = 0 : Me.KeyPreview = True
    End Sub

    Private Sub FrmAuthentication_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        MainForm.Picture1.Visible = True
        ' Clears the form's open flag and restores the main form's picture and view.
        VFrmAuthentication = False
        MainForm.ViewSet()
    End Sub

    Private Sub FrmAuthentication_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        Me.Width = 1024 : Me.Height = 768 : Me.Left = 0 : Me.Top = 0 : Me.KeyPreview = True
        SkTimer.Enabled = True
    End Sub
    Private Sub SkTimer_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SkTimer.Tick
        '===============Time Control======================
        If MainForm.DtpFrDate.Value > MainForm.DtpToDate.Value Then
            SkTimer.Enabled = False
            MsgBox("License Expired")
            End
        End If
        '==================================================
    End Sub
    Private Sub DataProduct_CellContentClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DataProduct.CellContentClick

    End Sub
End Class
