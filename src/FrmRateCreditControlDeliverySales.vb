' Shows every undeleted sales customer with its credit limit, plus the current delivery-sales rate
' and effective date for each active sales sub-product, and writes edits back. FillDatas builds
' the grid from the Customer, SubProduct and RateMasterDeliverySales tables. save walks the same
' three-column-per-product layout to update credit limits and to retire and re-insert rate rows.
' Changes go to the head-office database and, when HeadOffice is False, also to the local one,
' each in its own transaction, committed only if no error was raised. After a successful save the
' grid is rebuilt from the stored data.
Imports CrystalDecisions.CrystalReports.Engine
Imports System.Data.SqlClient


Public Class FrmRateCreditControlDeliverySales
    Dim PrjCode As Integer
    Dim DtpOrderDates As Date
    Dim addressShow As Boolean
    Dim EntMode As Integer
    Dim AddressMode As Integer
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
    Dim StrColumn As String
    Dim StrInsert As String
    Dim TRANS As SqlTransaction
    Dim MAINS As SqlTransaction
    Dim YearNo As String
    Private cmd1 As New SqlCommandBuilder
    Private ada1 As New SqlDataAdapter
    Private rsc As New DataTable

    Dim WholeSale1 As Double
    Dim WholeSale2 As Double
    Dim WholeSale3 As Double
    Dim WholeSale4 As Double
    Dim WholeSale5 As Double

    Dim TxtOrderNo As String
    Dim OrderRecIssNo As Long


    Private Sub FrmRateCreditControlDeliverySales_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Activated
    End Sub

    ''' <summary>
    ''' Closing clears the open-form flag and restores the main form, while CmdExit only minimizes,
    ''' so this runs only on a real close.
    ''' </summary>
    Private Sub FrmRateCreditControlDeliverySales_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        MainForm.Picture1.Visible = True
        VFrmRateCreditControlDeliverySales = False
        MainForm.ViewSet()
    End Sub

    Private Sub FrmRateCreditControlDeliverySales_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        ' The party combo lists undeleted CUSTOMER-category customers by name and selects the
        ' first entry; FillDatas does not read it.
        CmbParty = FillComboBox1(CmbParty, "select CusName Name,CusCode Code from Customer where isnull(de,'')<>'Y'  and Category in('CUSTOMER')  Order by Name", MainCon, "ALL", 1)
        If CmbParty.Items.Count > 0 Then
            CmbParty.Text = CmbParty.Items.Item(0)
        End If
        FillDatas()
    End Sub
    Private Sub FillDatas()
        Dim mSql As String = ""
        Dim Rss As SqlDataReader
        Dim R As Integer, K As Integer
        ' Row 0 is the header row: Sno, a hidden customer code, the name, and the credit limit in
        ' column 3; product columns follow from column 4.
        With MsfReport
            .Clear()
            .Rows.Count = 1
            .Row = .Rows.Count - 1
            .Cols.Count = 4
            .Item(.Row, 0) = "Sno" : .Cols(0).Width = 50
            .Item(.Row, 1) = "CusCode" : .Cols(1).Visible = False
            .Item(.Row, 2) = "Party Name" : .Cols(2).Width = 250
            .Item(.Row, 3) = "CreditLimit" : .Cols(3).Width = 100

            mSql = "select * from SubProduct where isnull(Sales,'')='Y' and isnull(Active,'')<>'N' Order by SOrder,SubProName"
            Rss = SKDATA(mSql, MainCon)
            Do While Rss.Read
                ' Each product adds a triple: a hidden column holding SubCode in the header, then
                ' a rate column and a date column edited through DtpDate. With two products
                ' Cols.Count becomes 10, and the triples sit at 4-6 and 7-9.
                .Cols.Count = .Cols.Count + 3
                .Row = .Rows.Count - 1
                .Item(.Row, .Cols.Count - 3) = Val(Rss("SubCode") & "") : .Cols(.Cols.Count - 3).Visible = False
                .Item(.Row, .Cols.Count - 2) = Trim(Rss("SubProName") & "") : .Cols(.Cols.Count - 2).Width = 75
                .Item(.Row, .Cols.Count - 1) = Trim(Rss("SubProName") & "") : .Cols(.Cols.Count - 1).Width = 80 : .Cols(.Cols.Count - 1).Editor = DtpDate
            Loop
            ' The rate and date headers carry the same product name, so free merging on the header
            ' row joins them under one caption.
            .AllowMerging = C1.Win.C1FlexGrid.AllowMergingEnum.Free
            .Rows(.Row).AllowMerging = True
            ' Row 1 is "ALL" with code 0. save skips its credit limit because the code is not
            ' above 0, but it still stores that row's rates under CusCode 0.
            .Rows.Count = .Rows.Count + 1
            .Row = .Rows.Count - 1
            .Item(.Row, 0) = .Row
            .Item(.Row, 1) = 0
            .Item(.Row, 2) = "ALL"
            mSql = "select CusName Name,CusCode Code,CreditAmtLimit from Customer where isnull(de,'')<>'Y'  and Category in('CUSTOMER')  Order by Name"
            Rss = SKDATA(mSql, MainCon)
            Do While Rss.Read
                .Rows.Count = .Rows.Count + 1
                .Row = .Rows.Count - 1
                .Item(.Row, 0) = .Row
                .Item(.Row, 1) = Val(Rss("Code") & "")
                .Item(.Row, 2) = Trim(Rss("Name") & "")
                .Item(.Row, 3) = Trim(Rss("CreditAmtLimit") & "")

            Loop

            ' Rates arrive ordered by SubCode then FrDate, so a later date overwrites an earlier
            ' one in the same cells, and the grid ends up showing the rate with the latest FrDate.
            For R = 1 To .Rows.Count - 1
                Rss = SKDATA("Select * from RateMasterDeliverySales where CusCode=" & Val(.Item(R, 1) & "") & " and isnull(Active,'')<>'N' and isnull(de,'')<>'Y' Order by SubCode,FrDate", MainCon)
                Do While Rss.Read
                    ' K steps over the start of each triple; the last one starts at Cols.Count-3,
                    ' e.g. 7 when Cols.Count is 10.
                    For K = 4 To .Cols.Count - 3 Step 3

                        ' A rate is matched to its product through the SubCode stored in the
                        ' hidden header cell of the triple.
                        If Val(.Item(0, K) & "") = Val(Rss("SubCode") & "") Then
                            .Item(R, K + 1) = Val(Rss("Rate") & "")
                            .Item(R, K + 2) = Format(Rss("FrDate"), "dd/MMM/yyyy")
                        End If
                    Next K
                Loop
            Next R
            .Row = 1
        End With

    End Sub

    ''' <summary>
    ''' Closes HeadMainCon if it is open and reopens it with HeadMainStr. HoCon becomes True only if
    ''' the open succeeds; on failure the error is shown and HoCon stays False, which makes save
    ''' stop.
    ''' </summary>
    Private Sub HoConChk()
        On Error GoTo 1
        HoCon = False
        If HeadMainCon.State Then HeadMainCon.Close()
        HeadMainCon.ConnectionString = HeadMainStr
        HeadMainCon.Open()
        HoCon = True
        Exit Sub
1:
        MsgBox(Err.Description)
    End Sub

    Private Sub save()
        If MsgBox("Do You Want SAVE", vbQuestion + vbYesNo, "Lantalor Question?") <> vbYes Then Exit Sub
        Dim i As Integer, k As Integer

        Dim tCon As SqlConnection, tTrans As SqlTransaction, tCmd As SqlCommand, RsH As SqlDataReader
        Dim mCon As SqlConnection, mTrans As SqlTransaction, mCmd As SqlCommand, RsM As SqlDataReader
        Dim Rs As SqlDataReader, mSql As String

        On Error GoTo 1
        HoConChk()
        If Not HoCon Then Exit Sub

        ' The reader is closed at once. Its only effect is to jump to the error handler early if
        ' the head-office Code table cannot be read.
        Rs = SKDATA("Select * from Code ", HeadMainCon)
        If Rs.IsClosed = False Then Rs.Close()

        ' Writes use these dedicated connections and their transactions, not HeadMainCon.
        tCon = New SqlConnection(HeadMainStr) : tCon.Open()
        tCmd = New SqlCommand("Select * from sysobjects", tCon)
        RsH = tCmd.ExecuteReader
        If RsH.IsClosed = False Then RsH.Close()


        If HeadOffice = False Then
            mCon = New SqlConnection(MainStr) : mCon.Open()
            mCmd = New SqlCommand("Select * from sysobjects", mCon)
            RsM = mCmd.ExecuteReader
            If RsM.IsClosed = False Then RsM.Close()
        End If

        tTrans = tCon.BeginTransaction : tCmd.Transaction = tTrans

        If HeadOffice = False Then mTrans = mCon.BeginTransaction : mCmd.Transaction = mTrans
        With MsfReport
            For i = 1 To .Rows.Count - 1
                ' Val turns a blank limit cell into 0, so blanking a limit stores 0.00.
                If Val(Trim(.Item(i, 1) & "")) > 0 Then
                    tCmd.CommandText = "Update Customer set CreditAmtLimit=" & Format(Val(.Item(i, 3) & ""), "0.00") & " where Cuscode=" & Val(Trim(.Item(i, 1) & "")) & " "
                    tCmd.ExecuteNonQuery()
                    If HeadOffice = False Then
                        mCmd.CommandText = "Update Customer set CreditAmtLimit=" & Format(Val(.Item(i, 3) & ""), "0.00") & " where Cuscode=" & Val(Trim(.Item(i, 1) & "")) & " "
                        mCmd.ExecuteNonQuery()
                    End If
                End If
                ' Columns without a SubCode, and cells whose rate is blank or zero, are skipped.
                ' Clearing a rate therefore leaves stored rows untouched.
                For k = 4 To .Cols.Count - 1 Step 3
                    If Val(Trim(.Item(0, k) & "")) > 0 And Val(Trim(.Item(i, k + 1) & "")) > 0 Then
                        StrColumn = "ProCode," : StrInsert = Val(Trim(.Item(0, k) & "")) & ","
                        StrColumn = StrColumn & "Rate," : StrInsert = StrInsert & Val(.Item(i, k + 1) & "") & ","
                        StrColumn = StrColumn & "FrDate," : Dim v = ""
                        ' A blank date falls back to today in the same dd/MMM/yyyy form that
                        ' FillDatas displays.
                        If Trim(.Item(i, k + 2) & "") = "" Then
                            StrInsert = StrInsert & "@FrDate," : v = Now.ToString("dd/MMM/yyyy")
                        Else
                            StrInsert = StrInsert & "@FrDate," : v = Trim(.Item(i, k + 2) & "")
                        End If
                        ' Both commands are reused for every cell, so the parameters are cleared
                        ' before @FrDate is set for this cell's update and insert.
                        tCmd.Parameters.Clear() : tCmd.Parameters.AddWithValue("@FrDate", Trim(v))
                        If HeadOffice = False Then mCmd.Parameters.Clear() : mCmd.Parameters.AddWithValue("@FrDate", Trim(v))
                        StrColumn = StrColumn & "CusCode," : StrInsert = StrInsert & Val(Trim(.Item(i, 1) & "")) & ","
                        StrColumn = StrColumn & "SubCode," : StrInsert = StrInsert & Val(Trim(.Item(0, k) & "")) & ","

                        ' ProCode and SubCode both receive the sub-product code.
                        StrColumn = StrColumn & "Active," : StrInsert = StrInsert & "'Y',"
                        StrColumn = StrColumn & "updated," : StrInsert = StrInsert & "'" & Now.ToString("dd/MMM/yyyy") & "',"
                        StrColumn = StrColumn & "uptime," : StrInsert = StrInsert & "'" & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "',"

                        StrColumn = StrColumn & "upstaff," : StrInsert = StrInsert & Val(Trim(frmSKSUNMAIN.lblusercode.Text)) & ","
                        StrColumn = StrColumn & "de" : StrInsert = StrInsert & "'N'"

                        ' Only the active row with the same product, customer and exact FrDate is
                        ' retired, so rows with other dates stay active as history. Saving an
                        ' unchanged grid retires and re-inserts each displayed rate.
                        tCmd.CommandText = "Update RateMasterDeliverySales set Active='N',de='Y',destaff=" & Val(Trim(frmSKSUNMAIN.lblusercode.Text)) & ",dedated='" & Now.ToString("dd/MMM/yyyy") & "',detime='" & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "'" & " where isnull(Active,'')<>'N' and SubCode=" & Val(Trim(.Item(0, k) & "")) & " and Cuscode=" & Val(Trim(.Item(i, 1) & "")) & " and FrDate=@FrDate "
                        tCmd.ExecuteNonQuery()
                        If HeadOffice = False Then
                            mCmd.CommandText = "Update RateMasterDeliverySales set Active='N',de='Y',destaff=" & Val(Trim(frmSKSUNMAIN.lblusercode.Text)) & ",dedated='" & Now.ToString("dd/MMM/yyyy") & "',detime='" & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "'" & " where isnull(Active,'')<>'N' and SubCode=" & Val(Trim(.Item(0, k) & "")) & " and Cuscode=" & Val(Trim(.Item(i, 1) & "")) & " and FrDate=@FrDate "
                            mCmd.ExecuteNonQuery()
                        End If

                        tCmd.CommandText = "insert into RateMasterDeliverySales(" & StrColumn & ") values (" & StrInsert & ")" : tCmd.ExecuteNonQuery()
                        If HeadOffice = False Then mCmd.CommandText = "insert into RateMasterDeliverySales(" & StrColumn & ") values (" & StrInsert & ")" : mCmd.ExecuteNonQuery()
                    End If
                Next
            Next
        End With
1:
        ' Label 1 is reached both by an error jump and by falling through after the loop. An empty
        ' Err.Description is what marks success.
        If Trim(Err.Description) <> "" Then
            MsgBox(Err.Description)
            ' A transaction that has already finished has no Connection, so the check avoids
            ' calling Rollback a second time.
            If tTrans IsNot Nothing AndAlso tTrans.Connection IsNot Nothing Then tTrans.Rollback()
            If HeadOffice = False AndAlso mTrans IsNot Nothing AndAlso mTrans.Connection IsNot Nothing Then mTrans.Rollback()
        Else
            tTrans.Commit()
            If HeadOffice = False Then mTrans.Commit()
            ' The grid is refilled so it shows stored values, including the default dates that
            ' were filled in.
            MsgBox("Rate Master UpDate Success", vbInformation + vbMsgBoxSetForeground, "S.Solsatro") : FillDatas()
        End If
        If tCon IsNot Nothing Then tCon.Dispose()
        If mCon IsNot Nothing Then mCon.Dispose()


    End Sub

    Private Sub CmdView_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdView.Click
        FillDatas()
    End Sub

    Private Sub cmdSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdSave.Click
        ' The save runs only if SKAccess grants the current user the rate-master menu right.
        If SKAccess("MnuRateMasterDeliverySales", Val(Trim(frmSKSUNMAIN.lblusercode.Text))) = True Then
            save()
        Else
            MsgBox("You are not Authorised") : Exit Sub
        End If
    End Sub

    ''' <summary>
    ''' Exit only minimizes the form, so it stays loaded and FormClosed does not run.
    ''' </summary>
    Private Sub CmdExit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdExit.Click
        MainForm.Picture1.Visible = True
        Me.WindowState = FormWindowState.Minimized
        MainForm.ViewSet()
    End Sub



End Class
