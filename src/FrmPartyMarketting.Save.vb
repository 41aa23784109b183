' Saves the party form as a customer record, adding a new one or editing an existing one, and
' keeps its account-head row in step. Save is the single entry point: it asks for confirmation,
' builds SQL fragments from the form controls and runs them under two SqlTransactions, one on the
' MainStr connection and one on the TranStr connection. Every Customer write is repeated in the
' current database and three other named databases. Every AcHeadMaster write is repeated in the
' current transaction database and three others. Errors jump to a label that shows the message and
' rolls back both transactions; otherwise both are committed and the form is reset.
Imports System.Data.SqlClient
Partial Public Class FrmPartyMarketting
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' The shared flag ad selects the mode: 1 adds and 2 edits, and any other value after the first
    ''' check writes nothing. SkCon holds the Yes/No answer, and nothing is saved unless it is
    ''' vbYes.
    ''' </summary>
    Private Sub Save()
        ProjectC = 0
        ' An unset mode of 0 is treated as an add, so a fresh form can be saved without first
        ' choosing Add.
        If ad = 0 Then
            ad = 1
        End If

        If ad = 1 Then
            SkCon = MsgBox("Do You Want Add Record", MsgBoxStyle.Question + MsgBoxStyle.YesNo, "Lantalor Question?")
        End If
        If ad = 2 Then
            SkCon = MsgBox("Do You Want Edit Record", MsgBoxStyle.Question + MsgBoxStyle.YesNo, "Lantalor Question?")
        End If

        If SkCon = vbYes Then
            If ad = 1 Then

                StrColumn = "cusname,"
                ' Column names and values are built as two parallel comma-separated lists, so each
                ' field must be appended to both at the same step to keep their positions aligned.
                ' Doubling single quotes keeps a value such as O'NEIL inside its SQL literal as
                ' 'O''NEIL'.
                StrInsert = "'" & Replace(UCase(Trim(TxtName.Text)), "'", "''") & "',"

                StrColumn = StrColumn & "doorno,"
                StrInsert = StrInsert & "'" & Replace(UCase(Trim(TxtDoorNo.Text)), "'", "''") & "',"

                StrColumn = StrColumn & "add1,"
                StrInsert = StrInsert & "'" & Replace(UCase(Trim(TxtAddress1.Text)), "'", "''") & "',"

                StrColumn = StrColumn & "add2,"
                StrInsert = StrInsert & "'" & Replace(UCase(Trim(TxtAddress2.Text)), "'", "''") & "',"

                StrColumn = StrColumn & "add3,"
                StrInsert = StrInsert & "'" & Replace(UCase(Trim(TxtAddress3.Text)), "'", "''") & "',"

                StrColumn = StrColumn & "area,"
                StrInsert = StrInsert & "'" & Replace(UCase(Trim(CboArea.Text)), "'", "''") & "',"

                StrColumn = StrColumn & "city,"
                StrInsert = StrInsert & "'" & Replace(UCase(Trim(CboCity.Text)), "'", "''") & "',"

                StrColumn = StrColumn & "State,"
                StrInsert = StrInsert & "'" & Replace(UCase(Trim(CboState.Text)), "'", "''") & "',"

                StrColumn = StrColumn & "pincode,"
                StrInsert = StrInsert & "'" & Replace(UCase(Trim(TxtPincode.Text)), "'", "''") & "',"

                StrColumn = StrColumn & "cell,"
                StrInsert = StrInsert & "'" & Replace(UCase(Trim(TxtCellNo.Text)), "'", "''") & "',"

                StrColumn = StrColumn & "category,"
                StrInsert = StrInsert & "'" & Replace(UCase(Trim(CboCategory.Text)), "'", "''") & "',"

                StrColumn = StrColumn & "MemberClass,"
                ' MemberClass, MemberOrganisation and OtherRemarks are trimmed and quote-escaped
                ' but keep their case. The fields above are upper-cased.
                StrInsert = StrInsert & "'" & Replace(Trim(CboBusiness.Text), "'", "''") & "',"

                StrColumn = StrColumn & "MemberOrganisation,"
                StrInsert = StrInsert & "'" & Replace(Trim(TxtBusinessWith.Text), "'", "''") & "',"

                StrColumn = StrColumn & "OtherRemarks,"
                StrInsert = StrInsert & "'" & Replace(Trim(TxtRemarks.Text), "'", "''") & "',"

                ' A date picker adds its column only when its check box is ticked. An unticked
                ' picker leaves the column out of the insert entirely.
                If DtpLastEntry.Checked Then
                    StrColumn = StrColumn & "LastEntryDate,"
                    StrInsert = StrInsert & "'" & Format(DtpLastEntry.Value, "dd/MMM/yyyy hh:mm:ss tt") & "',"
                End If
                If DtpLastCall.Checked Then
                    StrColumn = StrColumn & "KYCAppDateTime,"
                    StrInsert = StrInsert & "'" & Format(DtpLastCall.Value, "dd/MMM/yyyy hh:mm:ss tt") & "',"
                End If
                If DtpLastVisit.Checked Then
                    StrColumn = StrColumn & "LastVisitTime,"
                    StrInsert = StrInsert & "'" & Format(DtpLastVisit.Value, "dd/MMM/yyyy hh:mm:ss tt") & "',"
                End If

                StrColumn = StrColumn & "updated,"
                ' The update date is written as day, abbreviated month name and four-digit year.
                ' The time goes into its own column as unpadded parts, so 09:05:03 is stored as
                ' 9:5:3.
                StrInsert = StrInsert & "'" & Now().ToString("dd/MMM/yyyy") & "',"

                StrColumn = StrColumn & "upstaff,"
                StrInsert = StrInsert & Val(Trim(frmSKSUNMAIN.lblusercode.Text)) & ","

                StrColumn = StrColumn & "uptime,"
                StrInsert = StrInsert & "'" & Now().Hour & ":" & Now().Minute & ":" & Now().Second & "',"

                StrColumn = StrColumn & "edi,"
                StrInsert = StrInsert & "'N',"

                StrColumn = StrColumn & "de,"
                StrInsert = StrInsert & "'N',"

                StrColumn = StrColumn & "Accounts,"
                StrInsert = StrInsert & "'Y',"

                StrColumn = StrColumn & "AgentCode,"
                ' The agent combo text carries its code after a backtick. For example, NAME`12
                ' gives Mid from position 6, so Val returns 12. If there is no backtick, InStr
                ' returns 0, Mid starts at 1 and Val reads any leading digits of the whole text.
                StrInsert = StrInsert & Val(Mid(cboAgent.Text, InStr(Trim(cboAgent.Text), "`") + 1)) & ","

                StrColumn = StrColumn & "AreaCode,"
                ' The area code is taken from the text after the backtick in the same way. It
                ' stays a quoted string and is not passed through Val.
                StrInsert = StrInsert & "'" & Replace(Trim(Mid(CboAreaMaster.Text, InStr(Trim(CboAreaMaster.Text), "`") + 1)), "'", "''") & "',"

                StrColumn = StrColumn & "Branch,"
                StrInsert = StrInsert & Val(DefaultBranch) & ","

                ' Cuscode is the last column and has no trailing comma. Its value is appended to
                ' StrInsert only once the free code is known, just before the insert.
                StrColumn = StrColumn & "Cuscode"

                ' With On Error GoTo, any failure from here on jumps to AddFail. When no error
                ' occurs, execution simply falls through to that label, and the empty
                ' Err.Description there tells the two outcomes apart.
                On Error GoTo AddFail

                Dim RsCode As SqlDataReader
                ' The candidate code is one more than the counter in the Code table, and 1 when
                ' the table has no row or the value is empty. For example, a stored 57 gives 58.
                ' This read uses the shared MainCon connection, not the transactional one opened
                ' below.
                RsCode = SKDATA("Select * from code", MainCon)
                cuscode = 1
                If RsCode.Read Then
                    cuscode = If((RsCode.Item("cuscode") & "") = "", 1, RsCode.Item("cuscode") + 1)
                End If
                If RsCode.IsClosed = False Then RsCode.Close()
                ' Two fresh connections are opened for this save so that each can carry its own
                ' transaction. Both are closed at the end whether or not the save succeeded.
                Dim SqlMainCon = New SqlConnection(MainStr)
                Dim SqlTranCon = New SqlConnection(TranStr)
                SqlMainCon.Open()
                SqlTranCon.Open()
                ' A throwaway select on sysobjects is run and its reader closed before any
                ' transaction starts. The same command objects are then reused for every
                ' transactional statement.
                Dim CmdMain = New SqlCommand("Select * from sysobjects", SqlMainCon)
                Dim MainDr As SqlDataReader
                MainDr = CmdMain.ExecuteReader()
                If MainDr.IsClosed = False Then MainDr.Close()

                Dim CmdTran = New SqlCommand("select * from sysobjects", SqlTranCon)
                Dim TranDr As SqlDataReader
                TranDr = CmdTran.ExecuteReader()
                If TranDr.IsClosed = False Then TranDr.Close()
                Dim mainTrans As SqlTransaction
                mainTrans = SqlMainCon.BeginTransaction
                CmdMain.Transaction = mainTrans
                ' The counter is bumped inside the main transaction, so a rollback restores it.
                CmdMain.CommandText = "Update Code set cuscode=cuscode+1"
                CmdMain.ExecuteNonQuery()

Start:
                ' Customer is probed, with a nolock hint, until an unused code is found. For
                ' example, if 58 and 59 already exist, the loop moves on to 60. The counter is
                ' then set to that exact value so the next save starts from it.
                RsCode = SKDATA("Select * from Customer with (nolock) where CusCode=" & cuscode, MainCon)
                If RsCode.Read Then
                    cuscode = cuscode + 1
                    GoTo Start
                End If
                If RsCode.IsClosed = False Then RsCode.Close()

                CmdMain.CommandText = "Update Code set cuscode=" & cuscode
                CmdMain.ExecuteNonQuery()

                StrInsert = StrInsert & cuscode

                ' The same column and value strings go into the local Customer table and the three
                ' named Main databases. All four inserts share mainTrans, so they either all
                ' commit or all roll back.
                CmdMain.CommandText = "insert into Customer(" & StrColumn & ") values (" & StrInsert & ")"
                CmdMain.ExecuteNonQuery()

                CmdMain.CommandText = "insert into LANVALIO80Main.Dbo.Customer(" & StrColumn & ") values (" & StrInsert & ")"
                CmdMain.ExecuteNonQuery()

                CmdMain.CommandText = "insert into LANVALIO81Main.Dbo.Customer(" & StrColumn & ") values (" & StrInsert & ")"
                CmdMain.ExecuteNonQuery()

                CmdMain.CommandText = "insert into LANVALIO82Main.Dbo.Customer(" & StrColumn & ") values (" & StrInsert & ")"
                CmdMain.ExecuteNonQuery()

                'Ac Head Master


                StrColumn = "AcGroup,"
                ' The account-head row always starts with group ASSETS and subgroup SUNDRY
                ' DEBTORS, stamped with the same user and time columns as the customer.
                StrInsert = "'ASSETS',"

                StrColumn = StrColumn & "AcSubGroup,"
                StrInsert = StrInsert & "'SUNDRY DEBTORS',"


                StrColumn = StrColumn & "updated,"
                StrInsert = StrInsert & "'" & Now().ToString("dd/MMM/yyyy") & "',"

                StrColumn = StrColumn & "upstaff,"
                StrInsert = StrInsert & Val(Trim(frmSKSUNMAIN.lblusercode.Text)) & ","

                StrColumn = StrColumn & "uptime,"
                StrInsert = StrInsert & "'" & Now().Hour & ":" & Now().Minute & ":" & Now().Second & "',"

                StrColumn = StrColumn & "edi,"
                StrInsert = StrInsert & "'N',"

                StrColumn = StrColumn & "Branch,"
                StrInsert = StrInsert & Val(DefaultBranch) & ","

                StrColumn = StrColumn & "de,"
                StrInsert = StrInsert & "'N',"

                ' The account head is keyed by the same cuscode just assigned to the customer,
                ' which links the two records.
                StrColumn = StrColumn & "Cuscode"
                StrInsert = StrInsert & cuscode
                ' The second transaction starts only after all the Customer inserts have run. An
                ' error before this point leaves TranTrans as Nothing, so the rollback below skips
                ' it.
                Dim TranTrans As SqlTransaction
                TranTrans = SqlTranCon.BeginTransaction
                CmdTran.Transaction = TranTrans
                CmdTran.CommandText = "insert into AcHeadMaster(" & StrColumn & ") values (" & StrInsert & ")"
                CmdTran.ExecuteNonQuery()

                ' The other databases' names are a fixed prefix plus four characters of TRANDB,
                ' taken from position 6 after trimming. For example, ABCDEFGHIJ gives FGHI.
                CmdTran.CommandText = "insert into LANVALIO80" & Mid(Trim(TRANDB), 6, 4) & ".Dbo.AcHeadMaster(" & StrColumn & ") values (" & StrInsert & ")"
                CmdTran.ExecuteNonQuery()

                CmdTran.CommandText = "insert into LANVALIO81" & Mid(Trim(TRANDB), 6, 4) & ".Dbo.AcHeadMaster(" & StrColumn & ") values (" & StrInsert & ")"
                CmdTran.ExecuteNonQuery()

                CmdTran.CommandText = "insert into LANVALIO82" & Mid(Trim(TRANDB), 6, 4) & ".Dbo.AcHeadMaster(" & StrColumn & ") values (" & StrInsert & ")"
                CmdTran.ExecuteNonQuery()

' This label is reached either by an error jump or by normal flow. Only an empty error description
' leads to commit, and each transaction is rolled back only if it was started.
AddFail:
                If Trim(Err.Description) <> "" Then
                    MsgBox(Err.Description)
                    If TranTrans IsNot Nothing Then TranTrans.Rollback()
                    If mainTrans IsNot Nothing Then mainTrans.Rollback()
                Else
                    ' The transaction database is committed before the main one. ReturnText
                    ' exposes the new code to callers, and the Add handler is then invoked as if
                    ' the button had been clicked.
                    TranTrans.Commit()
                    mainTrans.Commit()
                    ReturnText = cuscode
                    MsgBox("Saved Party Code " & cuscode, MsgBoxStyle.Information + MsgBoxStyle.MsgBoxSetForeground, "J.Smith")
                    CmdAdd.Focus()
                    CmdAdd_Click(CmdAdd, SKClick)
                End If
                If SqlTranCon IsNot Nothing Then SqlTranCon.Close()
                If SqlMainCon IsNot Nothing Then SqlMainCon.Close()
            ElseIf ad = 2 Then
                ' Edit mode first loads every branch row from the HeadMainStr database. This is
                ' used to clear each branch's flag column on the edited record.
                Dim DaBr As New SqlDataAdapter
                Dim CBr As New SqlCommandBuilder
                Dim DtBr As New DataTable
                Dim conBr As New SqlConnection

                conBr.ConnectionString = HeadMainStr
                conBr.Open()

                Dim VBr As String = ""
                DtBr = New DataTable
                DaBr = New SqlDataAdapter("Select * from branch Order by BranchCode", conBr)
                CBr = New SqlCommandBuilder(DaBr)
                DaBr.Fill(DtBr)
                conBr.Close()

                ' Each non-zero BranchCode becomes an empty-string assignment. For example, codes
                ' 0, 1 and 3 give BR1='',BR3='',. Code 0, or a non-numeric code, is skipped.
                For R = 0 To DtBr.Rows.Count - 1
                    If Val(DtBr.Rows(R).Item("BranchCode") & "") <> 0 Then
                        VBr = VBr & "BR" & Val(DtBr.Rows(R).Item("BranchCode") & "") & "='',"
                    End If
                Next

                ' For an edit, the same form fields are built as column=value pairs for a single
                ' SET clause, escaped and upper-cased as in the add branch. Accounts is forced
                ' back to Y.
                StrColumn = "cusname='" & Replace(UCase(Trim(TxtName.Text)), "'", "''") & "',"
                StrColumn = StrColumn & "doorno='" & Replace(UCase(Trim(TxtDoorNo.Text)), "'", "''") & "',"
                StrColumn = StrColumn & "add1='" & Replace(UCase(Trim(TxtAddress1.Text)), "'", "''") & "',"
                StrColumn = StrColumn & "add2='" & Replace(UCase(Trim(TxtAddress2.Text)), "'", "''") & "',"
                StrColumn = StrColumn & "add3='" & Replace(UCase(Trim(TxtAddress3.Text)), "'", "''") & "',"
                StrColumn = StrColumn & "area='" & Replace(UCase(Trim(CboArea.Text)), "'", "''") & "',"
                StrColumn = StrColumn & "city='" & Replace(UCase(Trim(CboCity.Text)), "'", "''") & "',"
                StrColumn = StrColumn & "State='" & Replace(UCase(Trim(CboState.Text)), "'", "''") & "',"
                StrColumn = StrColumn & "pincode='" & Replace(UCase(Trim(TxtPincode.Text)), "'", "''") & "',"
                StrColumn = StrColumn & "cell='" & Replace(UCase(Trim(TxtCellNo.Text)), "'", "''") & "',"
                StrColumn = StrColumn & "Accounts='Y',"
                StrColumn = StrColumn & "category='" & Replace(UCase(Trim(CboCategory.Text)), "'", "''") & "',"
                StrColumn = StrColumn & "MemberClass='" & Replace(Trim(CboBusiness.Text), "'", "''") & "',"
                StrColumn = StrColumn & "MemberOrganisation='" & Replace(Trim(TxtBusinessWith.Text), "'", "''") & "',"
                StrColumn = StrColumn & "OtherRemarks='" & Replace(Trim(TxtRemarks.Text), "'", "''") & "',"
                If DtpLastEntry.Checked Then
                    StrColumn = StrColumn & "LastEntryDate='" & Format(DtpLastEntry.Value, "dd/MMM/yyyy hh:mm:ss tt") & "',"
                End If
                ' Unlike the other two dates, an unticked last-call picker actively sets
                ' KYCAppDateTime to Null. Unticked entry and visit pickers leave their stored
                ' values as they are.
                If DtpLastCall.Checked Then
                    StrColumn = StrColumn & "KYCAppDateTime='" & Format(DtpLastCall.Value, "dd/MMM/yyyy hh:mm:ss tt") & "',"
                Else
                    StrColumn = StrColumn & "KYCAppDateTime=Null,"
                End If
                If DtpLastVisit.Checked Then
                    StrColumn = StrColumn & "LastVisitTime='" & Format(DtpLastVisit.Value, "dd/MMM/yyyy hh:mm:ss tt") & "',"
                End If
                StrColumn = StrColumn & "AgentCode=" & Val(Mid(cboAgent.Text, InStr(Trim(cboAgent.Text), "`") + 1)) & ","
                StrColumn = StrColumn & "AreaCode='" & Replace(Trim(Mid(CboAreaMaster.Text, InStr(Trim(CboAreaMaster.Text), "`") + 1)), "'", "''") & "',"

                ' Edits stamp the Edidated, Edistaff and editime columns rather than the created
                ' columns, and set edi to Y.
                StrColumn = StrColumn & "Edidated='" & Now().ToString("dd/MMM/yyyy") & "',"
                StrColumn = StrColumn & "Edistaff=" & Val(Trim(frmSKSUNMAIN.lblusercode.Text)) & ","
                StrColumn = StrColumn & "editime='" & Now().Hour & ":" & Now().Minute & ":" & Now().Second & "',"
                StrColumn = StrColumn & "edi='Y',"

                ' Transfered, BckUp and every branch column are blanked on each edit, together
                ' with the de flag.
                StrColumn = StrColumn & "Transfered='',BckUp='',"

                StrColumn = StrColumn & VBr

                StrColumn = StrColumn & "de='N'"

                ' In the edit path, failures jump to Gaga, which decides between commit and
                ' rollback in the same way as AddFail.
                On Error GoTo Gaga

                ' The shared reader on MainForm is closed first if it is open.
                If MainForm.RSS.IsClosed = False Then
                    MainForm.RSS.Close()
                End If

                Dim RsCode As SqlDataReader
                RsCode = SKDATA("Select * from code", MainCon)
                If RsCode.IsClosed = False Then RsCode.Close()

                Dim SqlMainCon = New SqlConnection(MainStr)
                Dim SqlTranCon = New SqlConnection(TranStr)
                SqlMainCon.Open()
                SqlTranCon.Open()
                Dim CmdMain = New SqlCommand("Select * from sysobjects", SqlMainCon)
                Dim MainDr As SqlDataReader
                MainDr = CmdMain.ExecuteReader()
                If MainDr.IsClosed = False Then MainDr.Close()

                Dim CmdTran = New SqlCommand("select * from sysobjects", SqlTranCon)
                Dim TranDr As SqlDataReader
                TranDr = CmdTran.ExecuteReader()
                If TranDr.IsClosed = False Then TranDr.Close()
                Dim mainTrans As SqlTransaction
                Dim TranTrans As SqlTransaction
                mainTrans = SqlMainCon.BeginTransaction
                CmdMain.Transaction = mainTrans
                ' Ecuscode identifies the record being edited. All four Customer copies are
                ' updated under mainTrans with the same SET clause.
                CmdMain.CommandText = "update Customer set " & StrColumn & " where cuscode=" & Ecuscode
                CmdMain.ExecuteNonQuery()

                CmdMain.CommandText = "update LANVALIO80Main.Dbo.Customer set " & StrColumn & " where cuscode=" & Ecuscode
                CmdMain.ExecuteNonQuery()

                CmdMain.CommandText = "update LANVALIO81Main.Dbo.Customer set " & StrColumn & " where cuscode=" & Ecuscode
                CmdMain.ExecuteNonQuery()

                CmdMain.CommandText = "update LANVALIO82Main.Dbo.Customer set " & StrColumn & " where cuscode=" & Ecuscode
                CmdMain.ExecuteNonQuery()

                Dim Aa As SqlDataReader
                ' This lookup runs on the shared TranCon connection and decides between updating
                ' the existing account head and creating a missing one.
                Aa = SKDATA("select * from acheadmaster where cuscode=" & Val(Ecuscode), TranCon)
ReEditTran:
                On Error GoTo Gaga
                ' An existing account head is refreshed with the same group, subgroup, edit stamps
                ' and branch clears as the customer.
                If Aa.Read Then
                    StrColumn = "AcGroup='ASSETS',"
                    StrColumn = StrColumn & "AcSubGroup='SUNDRY DEBTORS',"
                    StrColumn = StrColumn & "Edidated='" & Now().ToString("dd/MMM/yyyy") & "',"
                    StrColumn = StrColumn & "Edistaff=" & Val(Trim(frmSKSUNMAIN.lblusercode.Text)) & ","
                    StrColumn = StrColumn & "editime='" & Now().Hour & ":" & Now().Minute & ":" & Now().Second & "',"
                    StrColumn = StrColumn & "edi='Y',"
                    StrColumn = StrColumn & "Transfered='',BckUp='',"
                    StrColumn = StrColumn & VBr
                    StrColumn = StrColumn & "de='N'"

                    ' The transaction connection is closed and reopened before its transaction
                    ' begins. The sysobjects read is then repeated on the new connection, as in
                    ' the add path.
                    SqlTranCon.Close()
                    SqlTranCon = New SqlConnection(TranStr)
                    SqlTranCon.Open()
                    CmdTran = New SqlCommand("select * from sysobjects", SqlTranCon)
                    TranDr = CmdTran.ExecuteReader()
                    If TranDr.IsClosed = False Then TranDr.Close()
                    TranTrans = SqlTranCon.BeginTransaction
                    CmdTran.Transaction = TranTrans
                    CmdTran.CommandText = "update AcHeadMaster set " & StrColumn & " where cuscode=" & Val(Ecuscode)
                    CmdTran.ExecuteNonQuery()

                    CmdTran.CommandText = "update LANVALIO80" & Mid(Trim(TRANDB), 6, 4) & ".Dbo.AcHeadMaster set " & StrColumn & " where cuscode=" & Val(Ecuscode)
                    CmdTran.ExecuteNonQuery()

                    CmdTran.CommandText = "update LANVALIO81" & Mid(Trim(TRANDB), 6, 4) & ".Dbo.AcHeadMaster set " & StrColumn & " where cuscode=" & Val(Ecuscode)
                    CmdTran.ExecuteNonQuery()

                    CmdTran.CommandText = "update LANVALIO82" & Mid(Trim(TRANDB), 6, 4) & ".Dbo.AcHeadMaster set " & StrColumn & " where cuscode=" & Val(Ecuscode)
                    CmdTran.ExecuteNonQuery()
                Else
                    ' When the customer has no account head yet, one is inserted in all four
                    ' transaction databases under the edited cuscode.
                    StrColumn = "AcGroup,"
                    StrInsert = "'ASSETS',"

                    StrColumn = StrColumn & "AcSubGroup,"
                    StrInsert = StrInsert & "'SUNDRY DEBTORS',"

                    StrColumn = StrColumn & "updated,"
                    StrInsert = StrInsert & "'" & Now().ToString("dd/MMM/yyyy") & "',"

                    StrColumn = StrColumn & "upstaff,"
                    StrInsert = StrInsert & Val(Trim(frmSKSUNMAIN.lblusercode.Text)) & ","

                    StrColumn = StrColumn & "uptime,"
                    StrInsert = StrInsert & "'" & Now().Hour & ":" & Now().Minute & ":" & Now().Second & "',"

                    StrColumn = StrColumn & "edi,"
                    StrInsert = StrInsert & "'N',"

                    StrColumn = StrColumn & "Branch,"
                    ' The new head takes its branch from EdiBranch, not from DefaultBranch as in
                    ' the add path.
                    StrInsert = StrInsert & Val(EdiBranch) & ","

                    StrColumn = StrColumn & "de,"
                    StrInsert = StrInsert & "'N',"

                    StrColumn = StrColumn & "Cuscode"
                    StrInsert = StrInsert & Ecuscode

                    SqlTranCon.Close()
                    SqlTranCon = New SqlConnection(TranStr)
                    SqlTranCon.Open()
                    CmdTran = New SqlCommand("select * from sysobjects", SqlTranCon)
                    TranDr = CmdTran.ExecuteReader()
                    If TranDr.IsClosed = False Then TranDr.Close()
                    TranTrans = SqlTranCon.BeginTransaction
                    CmdTran.Transaction = TranTrans
                    CmdTran.CommandText = "insert into AcHeadMaster(" & StrColumn & ") values (" & StrInsert & ")"
                    CmdTran.ExecuteNonQuery()

                    CmdTran.CommandText = "insert into LANVALIO80" & Mid(Trim(TRANDB), 6, 4) & ".Dbo.AcHeadMaster(" & StrColumn & ") values (" & StrInsert & ")"
                    CmdTran.ExecuteNonQuery()

                    CmdTran.CommandText = "insert into LANVALIO81" & Mid(Trim(TRANDB), 6, 4) & ".Dbo.AcHeadMaster(" & StrColumn & ") values (" & StrInsert & ")"
                    CmdTran.ExecuteNonQuery()

                    CmdTran.CommandText = "insert into LANVALIO82" & Mid(Trim(TRANDB), 6, 4) & ".Dbo.AcHeadMaster(" & StrColumn & ") values (" & StrInsert & ")"
                    CmdTran.ExecuteNonQuery()
                End If

                ' The customer's LinkAchead rows are deleted inside mainTrans, so they are removed
                ' only if the whole edit commits.
                CmdMain.CommandText = "Delete from LinkAchead where cuscode=" & Val(Ecuscode)
                CmdMain.ExecuteNonQuery()

' On success, both transactions are committed in the same order as in the add path and the Add
' handler is invoked. The edited code is not written to ReturnText.
Gaga:
                If Trim(Err.Description) <> "" Then
                    MsgBox(Err.Description)
                    If TranTrans IsNot Nothing Then TranTrans.Rollback()
                    If mainTrans IsNot Nothing Then mainTrans.Rollback()
                Else
                    TranTrans.Commit()
                    mainTrans.Commit()
                    MsgBox("Edit Sucess", MsgBoxStyle.Information + MsgBoxStyle.MsgBoxSetForeground, "J.Smith")
                    CmdAdd.Focus()
                    CmdAdd_Click(CmdAdd, SKClick)
                End If
                ' Both connections opened for the edit are closed after either commit or rollback.
                If SqlTranCon IsNot Nothing Then SqlTranCon.Close()
                If SqlMainCon IsNot Nothing Then SqlMainCon.Close()
            End If
        End If

    End Sub
End Class
