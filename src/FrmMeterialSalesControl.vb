' Edits a sales rate percentage for each pair of customer and sales-enabled sub-product, stored in
' MeterialSalesControl. FillDatas builds a grid with one row per customer and a block of columns
' per product, then fills the cells from active, non-deleted records. save walks every row and
' product block. For each pair it soft-deletes the active record and inserts a new one. It writes
' to the head-office database in one transaction and, when HeadOffice is False, to the local
' database in a second transaction; both are committed or rolled back together at the end.
Imports System.Data.SqlClient
Public Class FrmMeterialSalesControl
    Dim PrjCode As Integer
    Dim DtpOrderDates As Date
    Dim addressShow As Boolean
    Dim EntMode As Integer
    Dim AddressMode As Integer
    Dim Ecuscode As Double, CusCode As Double
    Dim ViewDate As Boolean
    Dim HoCon As Boolean, BulkRateRandom As Boolean
    Dim EIntLineSet As Integer, AddLessFlag As String, SearchStr As String = ""
    Dim AddLessCode As Double
    Dim IntLineSet As Integer, CreditBalAllow As Boolean
    Dim ActRate As Double
    Dim BottomPrint As String
    Dim PurRate As Double
    Dim AgentCode As Double
    Dim R As Integer, SkChk As Boolean
    Dim DefaultWt As Double
    Dim StrColumn As String, StrInsert As String
    Dim TRANS As SqlClient.SqlTransaction
    Dim MAINS As SqlClient.SqlTransaction
    Dim YearNo As String
    Dim cmd1 As New SqlCommandBuilder
    Dim ada1 As New SqlDataAdapter
    Dim rsc As New DataTable
    Dim WholeSale1 As Double, WholeSale2 As Double, WholeSale3 As Double, WholeSale4 As Double, WholeSale5 As Double
    Dim TxtOrderNo As String, OrderRecIssNo As Long
    ''' <summary>
    ''' Minimizes the form instead of closing it, so the form and its grid stay loaded for the next
    ''' time it is shown.
    ''' </summary>
    Private Sub CmdExit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdExit.Click
        My.Forms.MainForm.Picture1.Visible = True
        WindowState = FormWindowState.Minimized
        My.Forms.MainForm.ViewSet()
    End Sub

    Private Sub FrmMeterialSalesControl_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Activated
    End Sub

    ''' <summary>
    ''' Sets VFrmMeterialSalesControl back to False and restores the main form's picture once the
    ''' form has really closed.
    ''' </summary>
    Private Sub FrmMeterialSalesControl_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        My.Forms.MainForm.Picture1.Visible = True
        VFrmMeterialSalesControl = False
        My.Forms.MainForm.ViewSet()
    End Sub


    Private Sub FrmMeterialSalesControl_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        ' Fills the party combo with non-deleted customers and selects the first entry when the
        ' list is not empty.
        CmbParty = FillComboBox1(CmbParty, "select CusName Name,CusCode Code from Customer where isnull(de,'')<>'Y'  and Category in('CUSTOMER')  Order by Name", conset.MainCon, "ALL", 1)
        If CmbParty.Items.Count > 0 Then
            CmbParty.Text = CmbParty.Items(0)
        End If
        FillDatas()
    End Sub
    ''' <summary>
    ''' Rebuilds the whole grid. Columns 0–3 are fixed: Sno, hidden CusCode, Party Name and hidden
    ''' CreditLimit. From column 4 on, each product takes three columns: a hidden SubCode, a visible
    ''' rate column headed by the product name, and a hidden copy of the name. For example, two
    ''' products give 10 columns, at 4–6 and 7–9.
    ''' </summary>
    Private Sub FillDatas()
        Dim DRPRO As Data.SqlClient.SqlDataReader, StrQry As String = ""
        With MsfReport
            ' Clearing and cutting back to one row leaves only the header row, so repeated calls
            ' start fresh.
            .Clear()
            .Rows.Count = 1
            .Row = .Rows.Count - 1
            .Cols.Count = 4
            .Item(.Row, 0) = "Sno"
            .Cols.Item(0).Width = 50
            .Item(.Row, 1) = "CusCode"
            .Cols.Item(1).Visible = False
            .Item(.Row, 2) = "Party Name"
            .Cols.Item(2).Width = 250
            .Item(.Row, 3) = "CreditLimit"
            .Cols.Item(3).Visible = False

            StrQry = "select * from SubProduct where isnull(Sales,'')='Y' and isnull(Active,'')<>'N' Order by SOrder,SubProName"
            DRPRO = SKDATA(StrQry, MainCon)
            Do While DRPRO.Read
                ' Header row 0 holds the product values, so the hidden SubCode sits at
                ' Cols.Count-3 after each three-column step.
                .Cols.Count += 3
                .Row = .Rows.Count - 1

                .Item(.Row, .Cols.Count - 3) = Val(DRPRO("SubCode") & "")
                .Cols.Item(.Cols.Count - 3).Visible = False
                .Item(.Row, .Cols.Count - 2) = Trim(DRPRO("SubProName") & "")
                .Cols.Item(.Cols.Count - 2).Width = 75
                .Item(.Row, .Cols.Count - 1) = Trim(DRPRO("SubProName") & "")
                .Cols.Item(.Cols.Count - 1).Visible = False
            Loop

            ' .Row is still the header row here, so merging is switched on for the header only.
            .AllowMerging = C1.Win.C1FlexGrid.AllowMergingEnum.Free
            .Rows.Item(.Row).AllowMerging = True
            ' Row 1 is the "ALL" row with CusCode 0. It loads and saves rates under CusCode 0 just
            ' like a customer row.
            .Rows.Count = .Rows.Count + 1
            .Row = .Rows.Count - 1
            .Item(.Row, 0) = .Row
            .Item(.Row, 1) = 0
            .Item(.Row, 2) = "ALL"

            StrQry = "select CusName Name,CusCode Code,CreditAmtLimit from Customer where isnull(de,'')<>'Y'  and Category in('CUSTOMER')  Order by Name"
            DRPRO = SKDATA(StrQry, MainCon)

            Do While DRPRO.Read
                .Rows.Count = .Rows.Count + 1
                .Row = .Rows.Count - 1
                .Item(.Row, 0) = .Row
                .Item(.Row, 1) = Val(DRPRO("Code") & "")
                .Item(.Row, 2) = Trim(DRPRO("Name") & "")
                ' The credit limit is kept in the hidden column 3 and is not read anywhere else in
                ' this form.
                .Item(.Row, 3) = Trim(DRPRO("CreditAmtLimit") & "")

            Loop
            ' For each grid row, reads that customer's active records and matches each record's
            ' SubCode against the header SubCode columns 4, 7, 10 and so on. The matching
            ' SalRatePer goes into the column after it. With 10 columns the loop checks 4 and 7,
            ' since the bound is 10-3=7. A product with no record leaves its cell empty.
            For R As Integer = 1 To .Rows.Count - 1
                DRPRO = SKDATA("Select * from MeterialSalesControl where CusCode=" & Val(.Item(R, 1) & "") & " and isnull(Active,'')<>'N' and isnull(de,'')<>'Y' Order by SubCode", MainCon)
                Do While DRPRO.Read
                    For ColNo As Integer = 4 To .Cols.Count - 3 Step 3
                        If Val(.Item(0, ColNo) & "") = Val(DRPRO("SubCode") & "") Then
                            .Item(R, ColNo + 1) = Val(DRPRO("SalRatePer") & "")
                        End If
                    Next
                Loop

            Next
            ' Puts the cursor back on the ALL row after loading.
            .Row = 1
        End With
    End Sub

    ''' <summary>
    ''' Reopens HeadMainCon from HeadMainStr. HoCon becomes True only if Open succeeds. On failure
    ''' the error is shown and HoCon stays False, which makes save stop.
    ''' </summary>
    Private Sub HoConChk()
        On Error GoTo L0
        HoCon = False

        If HeadMainCon.State Then HeadMainCon.Close()
        HeadMainCon.ConnectionString = HeadMainStr
        HeadMainCon.Open()
        HoCon = True
        Exit Sub
L0:
        MsgBox(Err.Description)
    End Sub

    Private Sub save()
        If MsgBox("Do You Want SAVE", MsgBoxStyle.Question + MsgBoxStyle.YesNo, "Lantalor Question?") <> MsgBoxResult.Yes Then
            Exit Sub
        End If
        On Error GoTo L0
        Dim BackCon As SqlConnection, DepoCmd As SqlCommand, DepoTrans As SqlTransaction
        Dim BackCon1 As SqlConnection, DepoCmd1 As SqlCommand, DepoTrans1 As SqlTransaction
        Dim DRNO As SqlDataReader, DRNO1 As SqlDataReader
        HoConChk()
        If Not HoCon Then Exit Sub

        DRNO = conset.SKDATA("Select * from Code ", HeadMainCon)
        If Not DRNO.IsClosed Then DRNO.Close()
        ' Uses a separate head-office connection for the transaction. Each reader opened here is
        ' closed before BeginTransaction, because a connection with an open reader cannot run
        ' other commands.
        BackCon = New SqlConnection(HeadMainStr)
        BackCon.Open()
        DepoCmd = New SqlCommand("Select * from sysobjects", BackCon)
        DRNO = DepoCmd.ExecuteReader
        If Not DRNO.IsClosed Then DRNO.Close()
        ' The local database is written only when this site is not the head office.
        If HeadOffice = False Then
            BackCon1 = New SqlConnection(MainStr)
            BackCon1.Open()

            DepoCmd1 = New SqlCommand("Select * from sysobjects", BackCon1)
            DRNO1 = DepoCmd1.ExecuteReader
            If Not DRNO1.IsClosed Then DRNO1.Close()
        End If
        ' DepoCmd and DepoCmd1 are reused for every statement, so binding each one to its
        ' transaction once covers the whole loop.
        DepoTrans = BackCon.BeginTransaction

        DepoCmd.Transaction = DepoTrans
        If HeadOffice = False Then
            DepoTrans1 = BackCon1.BeginTransaction
            DepoCmd1.Transaction = DepoTrans1
        End If

        With MsfReport

            ' Visits every row, including the ALL row, and every product block whose header
            ' SubCode is above 0. The rate is read from ColNo+1. An empty rate cell becomes 0
            ' through Val, so a record is written for every customer and product pair.
            For R As Integer = 1 To .Rows.Count - 1
                For ColNo As Integer = 4 To .Cols.Count - 1 Step 3
                    If Val(Trim(.Item(0, ColNo) & "")) > 0 Then
                        ' The header SubCode is written to both ProCode and SubCode.
                        StrColumn = "ProCode,"
                        StrInsert = Val(Trim(.Item(0, ColNo) & "")) & ","

                        StrColumn = StrColumn & "SalRatePer,"
                        StrInsert = StrInsert & Val(.Item(R, ColNo + 1) & "") & ","

                        StrColumn = StrColumn & "CusCode,"
                        StrInsert = StrInsert & Val(Trim(.Item(R, 1) & "")) & ","

                        StrColumn = StrColumn & "SubCode,"
                        StrInsert = StrInsert & Val(Trim(.Item(0, ColNo) & "")) & ","

                        StrColumn = StrColumn & "Active,"
                        StrInsert = StrInsert & "'Y',"

                        StrColumn = StrColumn & "updated,"
                        StrInsert = StrInsert & "'" & Now.ToString("dd/MMM/yyyy") & "',"

                        StrColumn = StrColumn & "uptime,"
                        ' The time is built from unpadded parts, so 09:05:03 is stored as "9:5:3".
                        StrInsert = StrInsert & "'" & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "',"

                        StrColumn = StrColumn & "upstaff,"
                        StrInsert = StrInsert & "" & Val(Trim(My.Forms.frmSKSUNMAIN.lblusercode.Text)) & ","

                        StrColumn = StrColumn & "de"
                        StrInsert = StrInsert & "'N'"

                        ' Marks any existing active record for this SubCode and CusCode as deleted
                        ' before the insert. After save, each pair has exactly one active row.
                        DepoCmd.CommandText = "Update MeterialSalesControl set Active='N',de='Y',destaff=" & Val(Trim(My.Forms.frmSKSUNMAIN.lblusercode.Text)) & ",dedated='" & Now.ToString("dd/MMM/yyyy") & "',detime='" & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "' where isnull(Active,'')<>'N' and SubCode=" & Val(Trim(.Item(0, ColNo) & "")) & " and Cuscode=" & Val(Trim(.Item(R, 1) & "")) & " "
                        DepoCmd.ExecuteNonQuery()

                        If HeadOffice = False Then
                            DepoCmd1.CommandText = "Update MeterialSalesControl set Active='N',de='Y',destaff=" & Val(Trim(My.Forms.frmSKSUNMAIN.lblusercode.Text)) & ",dedated='" & Now.ToString("dd/MMM/yyyy") & "',detime='" & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "' where isnull(Active,'')<>'N' and SubCode=" & Val(Trim(.Item(0, ColNo) & "")) & " and Cuscode=" & Val(Trim(.Item(R, 1) & "")) & " "
                            DepoCmd1.ExecuteNonQuery()
                        End If

                        DepoCmd.CommandText = "insert into MeterialSalesControl(" & StrColumn & ") values (" & StrInsert & ")"
                        DepoCmd.ExecuteNonQuery()
                        If HeadOffice = False Then
                            DepoCmd1.CommandText = "insert into MeterialSalesControl(" & StrColumn & ") values (" & StrInsert & ")"
                            DepoCmd1.ExecuteNonQuery()
                        End If
                    End If
                Next
            Next
        End With
' Both normal completion and errors arrive here. An empty Err.Description means the loop finished
' without error.
L0:
        If Trim(Err.Description) <> "" Then
            MsgBox(Err.Description)
            ' Rolls back only a transaction that still has a connection, meaning one that was
            ' started and not yet completed.
            If DepoTrans IsNot Nothing AndAlso DepoTrans.Connection IsNot Nothing Then DepoTrans.Rollback()
            If HeadOffice = False AndAlso DepoTrans1 IsNot Nothing AndAlso DepoTrans1.Connection IsNot Nothing Then
                DepoTrans1.Rollback()
            End If
        Else
            ' The head-office commit runs first, then the local one. After that the grid is
            ' reloaded from the stored rows.
            DepoTrans.Commit()
            If HeadOffice = False Then
                DepoTrans1.Commit()
            End If
            MsgBox("Sales Rate Control Master UpDate Success", MsgBoxStyle.Information + MsgBoxStyle.MsgBoxSetForeground, "R.Kannan")
            FillDatas()
        End If
        ' Disposes whichever connections were created, on both the success and error paths.
        If BackCon IsNot Nothing Then BackCon.Dispose()
        If BackCon1 IsNot Nothing Then BackCon1.Dispose()
    End Sub

    ''' <summary>
    ''' Reloads the grid from the database and discards any unsaved edits.
    ''' </summary>
    Private Sub CmdView_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdView.Click
        FillDatas()
    End Sub


    ''' <summary>
    ''' Saving goes through save, which asks for confirmation before writing.
    ''' </summary>
    Private Sub cmdSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdSave.Click
        save()
    End Sub

End Class
