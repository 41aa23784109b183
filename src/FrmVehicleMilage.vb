' Lists the active vehicles in a grid with their current mileage and start date, and saves edited
' rows to the VehicleMilage table. FillDatas fills the grid from SubProduct and VehicleMilage.
' save walks the grid and, for each qualifying row, deactivates any active record with the same
' SubCode and FrDate, then inserts a new active one. It does this inside a transaction on the
' head-office database and, when HeadOffice is False, mirrors the same writes in a second
' transaction on the main database. Saving is allowed only after the SKAccess check in
' cmdSave_Click, and a successful save reloads the grid.
Option Strict Off
Option Explicit On

Public Class FrmVehicleMilage
    Dim PrjCode As Integer
    Dim DtpOrderDates As Date
    Dim addressShow As Boolean
    Dim EntMode, AddressMode As Integer
    Dim Ecuscode As Double
    Dim CusCode As Double
    Dim ViewDate As Boolean
    Dim HoCon As Boolean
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
    ''' <summary>
    ''' StrColumn and StrInsert are the column list and matching value list, rebuilt for each grid
    ''' row in save. They are joined into one INSERT statement.
    ''' </summary>
    Dim StrColumn, StrInsert As String
    Dim TRANS, MAINS As SqlClient.SqlTransaction
    Dim YearNo As String
    Dim cmd1 As New SqlClient.SqlCommandBuilder
    Dim ada1 As New SqlClient.SqlDataAdapter
    Dim rsc As New DataTable
    Dim WholeSale1, WholeSale2, WholeSale3, WholeSale4, WholeSale5 As Double
    Dim TxtOrderNo As String

    Dim OrderRecIssNo As Long

    Private Sub FrmVehicleMilage_Activated(sender As Object, e As EventArgs) Handles Me.Activated

    End Sub

    ''' <summary>
    ''' Restores the main form's picture, sets VFrmVehicleMilage to False and calls ViewSet on the
    ''' main form.
    ''' </summary>
    Private Sub FrmVehicleMilage_FormClosed(sender As Object, e As FormClosedEventArgs) Handles Me.FormClosed
        MainForm.Picture1.Visible = True
        VFrmVehicleMilage = False
        MainForm.ViewSet()
    End Sub
    Private Sub FrmVehicleMilage_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        FillDatas()
    End Sub
    ''' <summary>
    ''' Rebuilds the grid. Row 0 is the header, and hidden column 1 carries the SubCode that save
    ''' relies on. Columns 3 and 4 hold mileage and FromDate, and column 4 is edited through the
    ''' DtpDate control.
    ''' </summary>
    Private Sub FillDatas()
        Dim SqlStr As String = ""
        Dim RsView As SqlClient.SqlDataReader
        Dim i As Integer
        Dim Mi As Integer
        With MsfReport
            .Clear()
            .Rows.Count = 1
            .Row = .Rows.Count - 1
            .Cols.Count = 5
            .Item(.Row, 0) = "Sno"
            .Cols(0).Width = 50
            .Item(.Row, 1) = "SubCode"
            .Cols(1).Visible = False
            .Item(.Row, 2) = "Vehicle No"
            .Cols(2).Width = 250
            .Item(.Row, 3) = "Milage"
            .Cols(3).Width = 100
            .Item(.Row, 4) = "FromDate"
            .Cols(4).Width = 125
            .Cols(4).Editor = DtpDate
            .AllowMerging = C1.Win.C1FlexGrid.AllowMergingEnum.Free
            .Rows(.Row).AllowMerging = True
            ' Only SubProduct rows with Pdepartmentcode 2 that are not marked Active='N' become
            ' grid rows, sorted by SOrder and then by name.
            SqlStr = "select * from SubProduct where isnull(Pdepartmentcode,0)=2 and isnull(Active,'')<>'N' Order by SOrder,SubProName"
            RsView = SKDATA(SqlStr, MainCon)
            While RsView.Read
                .Rows.Count = .Rows.Count + 1
                .Row = .Rows.Count - 1
                ' Because the header occupies row 0, the serial number equals the row index, for
                ' example 1 for the first vehicle.
                .Item(.Row, 0) = .Row
                .Item(.Row, 1) = Val(RsView.Item("SubCode") & "")
                .Item(.Row, 2) = Trim(RsView.Item("SubProName") & "")
            End While
            Mi = 0
            For i = 1 To .Rows.Count - 1
                ' Runs one query per vehicle row and reads only active VehicleMilage records,
                ' ordered by FrDate.
                RsView = SKDATA("Select * from VehicleMilage where SubCode=" & Val(.Item(i, 1) & "") & " and isnull(Active,'')<>'N' Order by FrDate", MainCon)
                While RsView.Read
                    ' Each record read overwrites the same cells, so the latest FrDate wins. With
                    ' active records of 40 from 01/Jan and 45 from 01/Mar, the row shows 45 and
                    ' the March date.
                    .Item(i, 3) = Val(RsView.Item("Pieces") & "")
                    ' The date is stored as dd/MMM/yyyy text, and save passes that text back
                    ' unchanged as the @FrDate parameter.
                    .Item(i, 4) = Format(RsView.Item("FrDate"), "dd/MMM/yyyy")
                End While
            Next
            .Row = 1
        End With
    End Sub

    ''' <summary>
    ''' Reopens HeadMainCon with HeadMainStr. HoCon becomes True only if Open succeeds; otherwise
    ''' the error text is shown and HoCon stays False.
    ''' </summary>
    Private Sub HoConChk()
        On Error GoTo ERR
        HoCon = False
        If HeadMainCon.State <> ConnectionState.Closed Then HeadMainCon.Close()
        HeadMainCon.ConnectionString = HeadMainStr
        HeadMainCon.Open()
        HoCon = True
        Exit Sub
ERR:
        MsgBox(Err.Description)
    End Sub
    ''' <summary>
    ''' Asks for confirmation, then opens the connections and transactions and writes every
    ''' qualifying grid row. All rows are committed together, or rolled back together when any error
    ''' is raised.
    ''' </summary>
    Private Sub save()
        Dim TmpRowCount, rowCount As Integer
        Dim conm, ConmMain As SqlClient.SqlConnection
        Dim transm, TRANSMAIN As SqlClient.SqlTransaction
        Dim StkRsverify, MainRsVerify As SqlClient.SqlDataReader
        Dim cmd, cmmain As SqlClient.SqlCommand
        Dim TmpDt, ChkDate As String
        Dim tmpdtvar As Date

        If MsgBox("Do You Want SAVE", MsgBoxStyle.YesNo + MsgBoxStyle.Question, "Lantalor Question?") = MsgBoxResult.Yes Then
            On Error GoTo SaveErr
            HoConChk()
            ' Runs a probe query on the head connection and closes the reader straight away.
            StkRsverify = SKDATA("Select * from Code ", HeadMainCon)
            If StkRsverify.IsClosed = False Then StkRsverify.Close()

            conm = New SqlClient.SqlConnection(HeadMainStr)
            conm.Open()
            ' cmd is created with a probe query and then reused for every UPDATE and INSERT. This
            ' is why its Transaction is assigned after BeginTransaction.
            cmd = New SqlClient.SqlCommand("Select * from sysobjects", conm)
            StkRsverify = cmd.ExecuteReader
            If StkRsverify.IsClosed = False Then StkRsverify.Close()

            ' When HeadOffice is False, a second connection built from MainStr receives the same
            ' writes through cmmain.
            If HeadOffice = False Then
                ConmMain = New SqlClient.SqlConnection(MainStr)
                ConmMain.Open()
                cmmain = New SqlClient.SqlCommand("Select * from sysobjects", ConmMain)
                MainRsVerify = cmmain.ExecuteReader
                If MainRsVerify.IsClosed = False Then MainRsVerify.Close()
            End If

            transm = conm.BeginTransaction
            cmd.Transaction = transm
            If HeadOffice = False Then
                TRANSMAIN = ConmMain.BeginTransaction
                cmmain.Transaction = TRANSMAIN
            End If

            With MsfReport
                For TmpRowCount = 1 To .Rows.Count - 1
                    ' A row is written only when both mileage and SubCode are above zero. Setting
                    ' mileage to 0 or blank therefore leaves existing records untouched.
                    If Val(Trim(.Item(TmpRowCount, 3) & "")) > 0 And Val(Trim(.Item(TmpRowCount, 1) & "")) > 0 Then
                        StrColumn = "SubCode,"
                        StrInsert = Val(Trim(.Item(TmpRowCount, 1) & "")) & ","
                        StrColumn = StrColumn & "Pieces,"
                        StrInsert = StrInsert & Val(.Item(TmpRowCount, 3) & "") & ","
                        StrColumn = StrColumn & "FrDate,"
                        ChkDate = ""
                        ' A blank FromDate falls back to today's date in dd/MMM/yyyy form.
                        If Trim(.Item(TmpRowCount, 4) & "") = "" Then
                            StrInsert = StrInsert & "@FrDate,"
                            ChkDate = Now.ToString("dd/MMM/yyyy")
                        Else
                            StrInsert = StrInsert & "@FrDate,"
                            ChkDate = Trim(.Item(TmpRowCount, 4) & "")
                        End If
                        ' Parameters are cleared on each row because the same command objects are
                        ' reused across rows.
                        cmd.Parameters.Clear()
                        cmd.Parameters.AddWithValue("@FrDate", Trim(ChkDate))
                        If HeadOffice = False Then
                            cmmain.Parameters.Clear()
                            cmmain.Parameters.AddWithValue("@FrDate", Trim(ChkDate))
                        End If
                        StrColumn = StrColumn & "Active,"
                        StrInsert = StrInsert & "'Y',"
                        StrColumn = StrColumn & "updated,"
                        StrInsert = StrInsert & "'" & Now.ToString("dd/MMM/yyyy") & "',"
                        StrColumn = StrColumn & "uptime,"
                        ' The time is built without zero padding, so 9:05:03 becomes 9:5:3.
                        StrInsert = StrInsert & "'" & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "',"
                        StrColumn = StrColumn & "upstaff"
                        StrInsert = StrInsert & "" & Val(Trim(frmSKSUNMAIN.lblusercode.Text)) & ""
                        ' Deactivates only an active record with the same SubCode and FrDate, so
                        ' saving the same date again replaces that record instead of duplicating
                        ' it. Records with other dates stay active.
                        cmd.CommandText = "Update VehicleMilage set Active='N',destaff=" & Val(Trim(frmSKSUNMAIN.lblusercode.Text)) & ",dedated='" & Now.ToString("dd/MMM/yyyy") & "',detime='" & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "' where isnull(Active,'')<>'N' and SubCode=" & Val(Trim(.Item(TmpRowCount, 1) & "")) & " and FrDate=@FrDate "
                        cmd.ExecuteNonQuery()
                        If HeadOffice = False Then
                            ' The main-database copy also sets de='Y', which the head-office
                            ' update does not.
                            cmmain.CommandText = "Update VehicleMilage set Active='N',de='Y',destaff=" & Val(Trim(frmSKSUNMAIN.lblusercode.Text)) & ",dedated='" & Now.ToString("dd/MMM/yyyy") & "',detime='" & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "' where isnull(Active,'')<>'N' and SubCode=" & Val(Trim(.Item(TmpRowCount, 1) & "")) & " and FrDate=@FrDate "
                            cmmain.ExecuteNonQuery()
                        End If
                        ' For SubCode 12 with mileage 15, the statement becomes an insert with
                        ' values (12,15,@FrDate,'Y','today','h:m:s',usercode).
                        cmd.CommandText = "insert into VehicleMilage(" & StrColumn & ") values (" & StrInsert & ")"
                        cmd.ExecuteNonQuery()
                        If HeadOffice = False Then
                            cmmain.CommandText = "insert into VehicleMilage(" & StrColumn & ") values (" & StrInsert & ")"
                            cmmain.ExecuteNonQuery()
                        End If
                    End If
                Next
            End With
' This label is reached both through On Error and by falling out of the loop. An empty
' Err.Description marks success, leading to a commit of the head transaction, then the main one,
' followed by a grid reload.
SaveErr:    If Trim(Err.Description) <> "" Then
                MsgBox(Err.Description)
                If Not transm Is Nothing Then transm.Rollback()
                If HeadOffice = False And Not TRANSMAIN Is Nothing Then TRANSMAIN.Rollback()
            Else
                transm.Commit()
                If HeadOffice = False Then TRANSMAIN.Commit()
                MsgBox("UpDate Success", MsgBoxStyle.OkOnly + MsgBoxStyle.Information + MsgBoxStyle.MsgBoxSetForeground, "S.Solsatro")
                FillDatas()
            End If
            ' The connections are disposed on both the success and the error paths.
            If Not conm Is Nothing Then conm.Dispose()
            If Not ConmMain Is Nothing Then ConmMain.Dispose()
        End If
    End Sub
    Private Sub CmdView_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdView.Click
        FillDatas()
    End Sub
    Private Sub cmdSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdSave.Click
        ' The permission is checked against the user code shown on the main form's label before
        ' anything is saved.
        If SKAccess("MnuVehicleDetails", Val(Trim(frmSKSUNMAIN.lblusercode.Text))) = False Then MsgBox("You are not Authorised") : Exit Sub
        save()
    End Sub
    ''' <summary>
    ''' Exit only minimizes the form, so the FormClosed handler does not run and VFrmVehicleMilage
    ''' stays as it was.
    ''' </summary>
    Private Sub CmdExit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdExit.Click
        MainForm.Picture1.Visible = True
        WindowState = FormWindowState.Minimized
        MainForm.ViewSet()
    End Sub
End Class
