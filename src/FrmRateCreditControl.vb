' Shows and edits each customer's credit limit and per-product sales rates in one grid, then
' writes the edits to the head-office database and, when HeadOffice is False, also to the local
' one. Load fills the party combo and calls FillDatas, which builds the grid from SubProduct,
' Customer and RateMaster. The save button checks SKAccess and then calls save, which runs each
' database's writes in its own transaction. Both transactions are committed or both rolled back,
' and the grid is reloaded after a successful commit. Closing the window shows MainForm's picture
' and calls ViewSet, while the exit button only minimizes the form.
Imports System.Data.SqlClient
Public Class FrmRateCreditControl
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
    Private StrColumn As String
    Private StrInsert As String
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
    ''' Does not close the form: it is only minimized, so the grid and fields keep their values.
    ''' </summary>
    Private Sub CmdExit_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmdExit.Click
        MainForm.Picture1.Visible = True
        Me.WindowState = FormWindowState.Minimized
        MainForm.ViewSet()
    End Sub

    Private Sub FrmRateCreditControl_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Activated
    End Sub

    Private Sub FrmRateCreditControl_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        MainForm.Picture1.Visible = True
        ' Clears this global flag only on a real close, not on the minimize done by CmdExit.
        VFrmRateCreditControl = False
        MainForm.ViewSet()
    End Sub

    Private Sub FrmRateCreditControl_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Lists only CUSTOMER-category rows whose de flag is not 'Y', by name, and then selects
        ' the first entry.
        CmbParty = FillComboBox1(CmbParty, "select CusName Name,CusCode Code from Customer where isnull(de,'')<>'Y'  and Category in('CUSTOMER')  Order by Name", MainCon, "ALL", 1)

        If CmbParty.Items.Count > 0 Then CmbParty.Text = CmbParty.Items(0)
        FillDatas()
    End Sub
    ''' <summary>
    ''' Rebuilds the grid from scratch. Columns 0 to 3 are Sno, hidden CusCode, Party Name and
    ''' CreditLimit. Each sales sub-product then adds a triplet at column c: c holds the hidden
    ''' SubCode, c+1 the rate and c+2 the from-date. With two sub-products, Cols.Count is 4+6=10 and
    ''' the triplets start at columns 4 and 7.
    ''' </summary>
    Private Sub FillDatas()

        Dim Dr As SqlDataReader
        Dim CmdStr As String = ""
        Dim R As Integer
        Dim c As Integer

        With MsfReport
            .Clear()
            .Rows.Count = 1
            .Row = .Rows.Count - 1

            .Cols.Count = 4
            .Item(.Row, 0) = "Sno"
            .Cols(0).Width = 50
            .Item(.Row, 1) = "CusCode" : .Cols(1).Visible = False

            .Item(.Row, 2) = "Party Name" : .Cols(2).Width = 250
            .Item(.Row, 3) = "CreditLimit" : .Cols(3).Width = 100

            CmdStr = "select * from SubProduct where isnull(Sales,'')='Y' and isnull(Active,'')<>'N' Order by SOrder,SubProName"
            Dr = SKDATA(CmdStr, MainCon)
            Do While Dr.Read = True
                .Cols.Count = .Cols.Count + 3
                .Row = .Rows.Count - 1
                ' The header cell of the hidden column holds the numeric SubCode; both the match
                ' below and save read it with Val to find the product.
                .Item(.Row, .Cols.Count - 3) = Val(Dr.Item("SubCode") & "") : .Cols(.Cols.Count - 3).Visible = False
                .Item(.Row, .Cols.Count - 2) = Trim(Dr.Item("SubProName") & "") : .Cols(.Cols.Count - 2).Width = 75
                ' The rate and date headers share the product name, so the free merging set next
                ' joins them into one caption over the pair. The date column uses DtpDate as its
                ' editor.
                .Item(.Row, .Cols.Count - 1) = Trim(Dr.Item("SubProName") & "") : .Cols(.Cols.Count - 1).Width = 80 : .Cols(.Cols.Count - 1).Editor = DtpDate
            Loop
            .AllowMerging = C1.Win.C1FlexGrid.AllowMergingEnum.Free
            .Rows(.Row).AllowMerging = True

            ' Row 1 is an "ALL" row with CusCode 0. RateMaster rows whose CusCode is 0 load into
            ' it, and save writes its rates back with CusCode 0.
            .Rows.Count = .Rows.Count + 1
            .Row = .Rows.Count - 1
            .Item(.Row, 0) = .Row
            .Item(.Row, 1) = 0
            .Item(.Row, 2) = "ALL"

            CmdStr = "select CusName Name,CusCode Code,CreditAmtLimit from Customer where isnull(de,'')<>'Y'  and Category in('CUSTOMER')  Order by Name"
            Dr = SKDATA(CmdStr, MainCon)
            Do While Dr.Read = True
                .Rows.Count = .Rows.Count + 1
                .Row = .Rows.Count - 1
                .Item(.Row, 0) = .Row
                .Item(.Row, 1) = Val(Dr.Item("Code") & "")
                .Item(.Row, 2) = Trim(Dr.Item("Name") & "")
                .Item(.Row, 3) = Trim(Dr.Item("CreditAmtLimit") & "")

            Loop
            ' Each row, including ALL, is filled from its active, non-deleted RateMaster rows
            ' ordered by SubCode and FrDate. If one product has several such rows, each overwrites
            ' the last, so the cell ends up showing the latest FrDate.
            For R = 1 To .Rows.Count - 1
                Dr = SKDATA("Select * from RateMaster where CusCode=" & Val(.Item(R, 1) & "") & " and isnull(Active,'')<>'N' and isnull(de,'')<>'Y' Order by SubCode,FrDate ", MainCon)
                Do While Dr.Read = True
                    ' Steps through triplet starts only, 4, 7, … up to Cols.Count-3, and matches
                    ' the row's SubCode against the header code.
                    For c = 4 To .Cols.Count - 3 Step 3
                        If Val(.Item(0, c) & "") = Val(Dr.Item("SubCode") & "") Then
                            .Item(R, c + 1) = Val(Dr.Item("Rate") & "")
                            .Item(R, c + 2) = Format(Dr.Item("FrDate"), "dd/MMM/yyyy")
                        End If
                    Next
                Loop
            Next
            ' Leaves the ALL row selected.
            .Row = 1
        End With
    End Sub
    ''' <summary>
    ''' Sets HoCon to True only if HeadMainCon reopens with HeadMainStr. On failure the message is
    ''' shown and HoCon stays False, which makes save exit before any write.
    ''' </summary>
    Private Sub HoConChk()
        On Error GoTo ERR1
        HoCon = False
        If HeadMainCon.State <> ConnectionState.Closed Then HeadMainCon.Close()
        HeadMainCon.ConnectionString = HeadMainStr
        HeadMainCon.Open()
        HoCon = True
        Exit Sub
ERR1:
        MsgBox(Err.Description)
    End Sub
    Private Sub save()
        Dim r As Integer
        Dim c As Integer
        If MsgBox("Do You Want SAVE", MsgBoxStyle.YesNo + MsgBoxStyle.Question, "Lantalor Question?") = MsgBoxResult.Yes Then


            On Error GoTo ERR1
            Dim Dr As SqlDataReader
            HoConChk()
            If Not HoCon Then Exit Sub
            Dr = SKDATA("Select * from Code ", HeadMainCon)
            If Dr.IsClosed = False Then Dr.Close()

            Dim HeadCmnd As SqlCommand
            ' A separate connection that carries every head-office write inside THead. MainCon1 on
            ' MainStr is opened only when HeadOffice is False.
            Dim HeadCon As New SqlConnection(HeadMainStr)
            HeadCon.Open()
            HeadCmnd = New SqlCommand("Select * from sysobjects", HeadCon)
            Dr = HeadCmnd.ExecuteReader
            If Dr.IsClosed = False Then Dr.Close()

            Dim MainCmnd As SqlCommand
            Dim MainCon1 As SqlConnection
            If HeadOffice = False Then
                MainCon1 = New SqlConnection(MainStr)
                MainCon1.Open()
                MainCmnd = New SqlCommand("Select * from sysobjects", MainCon1)
                Dr = MainCmnd.ExecuteReader
                If Dr.IsClosed = False Then Dr.Close()
            End If

            Dim THead As SqlTransaction
            Dim TMain As SqlTransaction
            THead = HeadCon.BeginTransaction()
            ' The transaction must be attached to the command, because a command on a connection
            ' with a pending transaction cannot execute without it.
            HeadCmnd.Transaction = THead

            If HeadOffice = False Then
                TMain = MainCon1.BeginTransaction()
                MainCmnd.Transaction = TMain
            End If


            With MsfReport
                For r = 1 To .Rows.Count - 1
                    ' The credit limit is written only for rows with CusCode > 0, so the ALL row
                    ' is skipped. Non-numeric text becomes 0.00 through Val.
                    If Val(Trim(.Item(r, 1) & "")) > 0 Then
                        HeadCmnd.CommandText = "Update Customer set CreditAmtLimit=" & Format(Val(.Item(r, 3) & ""), "0.00") & " where Cuscode=" & Val(Trim(.Item(r, 1) & "")) & " "
                        HeadCmnd.ExecuteNonQuery()
                        If HeadOffice = False Then
                            MainCmnd.CommandText = "Update Customer set CreditAmtLimit=" & Format(Val(.Item(r, 3) & ""), "0.00") & " where Cuscode=" & Val(Trim(.Item(r, 1) & "")) & " "
                            MainCmnd.ExecuteNonQuery()
                        End If
                    End If

                    ' Uses the same triplet stepping as FillDatas. Only cells with a product code
                    ' and a rate above zero are written; blank or zero rate cells leave any
                    ' existing RateMaster rows untouched.
                    For c = 4 To .Cols.Count - 1 Step 3
                        If Val(Trim(.Item(0, c) & "")) > 0 And Val(Trim(.Item(r, c + 1) & "")) > 0 Then
                            StrColumn = "ProCode,"
                            StrInsert = Val(Trim(.Item(0, c) & "")) & ","
                            StrColumn = StrColumn + "Rate,"
                            StrInsert = StrInsert & Val(.Item(r, c + 1) & "") & ","
                            StrColumn = StrColumn + "FrDate,"
                            ' An empty date cell is saved as today's date, written as a literal in
                            ' the insert. Otherwise the insert uses @FrDate, bound below to the
                            ' cell text.
                            Dim Refdate As String = ""
                            If Trim(.Item(r, c + 2) & "") = "" Then
                                StrInsert = StrInsert + "'" & Now.ToString("dd/MMM/yyyy") & "',"
                                Refdate = Now.ToString("dd/MMM/yyyy")
                            Else
                                StrInsert = StrInsert + "@FrDate,"
                                Refdate = Trim(.Item(r, c + 2) & "")
                            End If
                            StrColumn = StrColumn + "CusCode,"
                            StrInsert = StrInsert & Val(Trim(.Item(r, 1) & "")) & ","
                            StrColumn = StrColumn + "SubCode,"
                            StrInsert = StrInsert & Val(Trim(.Item(0, c) & "")) & ","
                            StrColumn = StrColumn + "Active,"
                            StrInsert = StrInsert + "'Y',"
                            StrColumn = StrColumn + "updated,"
                            StrInsert = StrInsert + "'" & Now.ToString("dd/MMM/yyyy") & "',"
                            StrColumn = StrColumn + "uptime,"
                            ' Hour, minute and second are joined without zero padding, e.g. 9:5:3.
                            StrInsert = StrInsert + "'" & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "',"
                            StrColumn = StrColumn + "upstaff,"
                            StrInsert = StrInsert + "" & Val(Trim(frmSKSUNMAIN.lblusercode.Text)) & ","
                            StrColumn = StrColumn + "de"
                            StrInsert = StrInsert + "'N'"

                            ' @FrDate is bound before the soft delete and is still bound when the
                            ' insert below runs, so the insert must stay on this command after
                            ' this step.
                            HeadCmnd.Parameters.Clear()
                            HeadCmnd.Parameters.AddWithValue("@FrDate", Trim(Refdate))
                            ' Retires any active row for the same customer, product and FrDate, so
                            ' re-saving a date replaces its rate instead of duplicating it. Rows
                            ' with other dates stay active: with rows dated 01/Apr and 10/Apr,
                            ' saving 10/Apr retires only the 10/Apr row.
                            HeadCmnd.CommandText = "Update RateMaster set Active='N',de='Y',destaff=" & Val(Trim(frmSKSUNMAIN.lblusercode.Text)) & ",dedated='" & Now.ToString("dd/MMM/yyyy") & "',detime='" & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "' where isnull(Active,'')<>'N' and SubCode=" & Val(Trim(.Item(0, c) & "")) & " and Cuscode=" & Val(Trim(.Item(r, 1) & "")) & " and FrDate=@FrDate "
                            HeadCmnd.ExecuteNonQuery()

                            If HeadOffice = False Then
                                MainCmnd.Parameters.Clear()
                                MainCmnd.Parameters.AddWithValue("@FrDate", Trim(Refdate))
                                MainCmnd.CommandText = "Update RateMaster set Active='N',de='Y',destaff=" & Val(Trim(frmSKSUNMAIN.lblusercode.Text)) & ",dedated='" & Now.ToString("dd/MMM/yyyy") & "',detime='" & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "' where isnull(Active,'')<>'N' and SubCode=" & Val(Trim(.Item(0, c) & "")) & " and Cuscode=" & Val(Trim(.Item(r, 1) & "")) & " and FrDate=@FrDate "
                                MainCmnd.ExecuteNonQuery()
                            End If

                            ' The new active row gets the same column list and values in both
                            ' databases.
                            HeadCmnd.CommandText = "insert into RateMaster(" & StrColumn & ") values (" & StrInsert & ")"
                            HeadCmnd.ExecuteNonQuery()
                            If HeadOffice = False Then
                                MainCmnd.CommandText = "insert into RateMaster(" & StrColumn & ") values (" & StrInsert & ")"
                                MainCmnd.ExecuteNonQuery()
                            End If
                        End If
                    Next

                Next
            End With

' Reached both by falling out of the loop and by any runtime error; an empty Err.Description marks
' success. On error, each transaction that still has its connection is rolled back.
ERR1:         If Trim(Err.Description) <> "" Then
                MsgBox(Err.Description)
                If Not THead Is Nothing AndAlso Not THead.Connection Is Nothing Then THead.Rollback()
                If HeadOffice = False AndAlso Not TMain Is Nothing AndAlso Not TMain.Connection Is Nothing Then TMain.Rollback()
            Else
                ' The head-office transaction is committed before the local one, and the grid is
                ' reloaded from MainCon afterwards.
                THead.Commit()
                If HeadOffice = False Then TMain.Commit()
                MsgBox("Rate Master UpDate Success", MsgBoxStyle.Information + MsgBoxStyle.MsgBoxSetForeground, "T.Raman")
                FillDatas()
            End If
            ' Both connections are disposed whether the save succeeded or failed.
            If Not HeadCon Is Nothing Then HeadCon.Dispose()
            If Not MainCon1 Is Nothing Then MainCon1.Dispose()
        End If

    End Sub

    Private Sub CmdView_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdView.Click
        FillDatas()
    End Sub

    Private Sub cmdSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdSave.Click
        ' Saving requires the MnuRateMaster right for the user code shown on frmSKSUNMAIN. Viewing
        ' needs no such check.
        If SKAccess("MnuRateMaster", Val(Trim(frmSKSUNMAIN.lblusercode.Text))) = False Then
            MsgBox("You are not Authorised")
            Exit Sub
        End If
        save()
    End Sub
End Class
