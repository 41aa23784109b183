' Copies master tables between a head-office SQL Server database and branch databases in both
' directions, one table at a time, and uses flag columns named BR plus a branch number to record
' which rows each side has already received. CmdStart_Click is the entry point: it sends certain
' company codes to MasterImport or MasterImport1, which work between fixed database names, and
' otherwise runs the general exchange between the databases named by HeadMainDB, HeadTranDB,
' MAINDB and TRANDB. Each step checks for unsent rows and snapshots them into a scratch table
' called CentralizedData. Then, inside transactions on both connections, it marks the old target
' rows, inserts fresh copies, deletes the marked rows and flags the source rows as sent. Any error
' jumps to the PushErr label, where RollbackOpen undoes open transactions before the message is
' shown. A successful run ends by closing the form, which hands control back to MainForm.
Imports System.Data.SqlClient
Imports System.ComponentModel
Public Class FrmMasterImport
    Dim RecTotal As Double
    Dim R As Integer
    Dim SkChk As Boolean
    Dim DefaultWt As Double
    Dim StrColumn As String, StrInsert As String
    Dim TRANS As SqlTransaction
    Dim MAINS As SqlTransaction
    Dim EntMode As Integer
    Dim EReceiptNo As Long
    Dim EYearNo As String
    Dim ERefNo As Double
    ''' <summary>
    ''' Sets the window to 440 by 195 each time the form is activated, and keeps KeyPreview on so
    ''' the form sees key presses before its controls do.
    ''' </summary>
    Private Sub FrmMasterImport_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Activated
        Me.Width = 440 : Me.Height = 195
        Me.KeyPreview = True
    End Sub

    ''' <summary>
    ''' Clears VFrmMasterImport, shows MainForm's picture again and calls MainForm.ViewSet. This
    ''' runs on every close, including the one CmdExit_Click triggers after a successful import.
    ''' </summary>
    Private Sub FrmMasterImport_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        VFrmMasterImport = False
        MainForm.Picture1.Visible = True
        MainForm.ViewSet()
    End Sub

    Private Sub FrmMasterImport_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.Width = 440 : Me.Height = 195
        ' Starts the timer whose tick handler compares MainForm's two date pickers for as long as
        ' this form is open.
        SkTimer.Enabled = True
        Me.KeyPreview = True
        ' The To box holds the server that MainCn and TranCn connect to in CmdStart_Click and
        ' MasterImport, so editing it before pressing Start changes which head-side server is
        ' used.
        TxtFromDataBase.Text = TRANDB
        TxtToDataBase.Text = HOServer
    End Sub
    ''' <summary>
    ''' Runs a fixed sequence of transfers between named databases. Master tables on the server in
    ''' the To box are pushed into two branch databases on the local server, flagged first with BR2
    ''' and then with BR1. After that, customer and account-head rows are exchanged both ways.
    ''' </summary>
    Private Sub MasterImport()
        ' compcode is trimmed and upper-cased before the comparison, so these two codes are
        ' refused in any letter case and with surrounding spaces, before any connection is opened.
        If UCase(Trim(compcode)) = "LANVALIO53" Or UCase(Trim(compcode)) = "LANVALIO54" Then
            MsgBox("Import Not Allowed")
            Exit Sub
        End If
        Dim Bl As Integer
        Dim MainCn As New ADODB.Connection
        Dim TranCn As New ADODB.Connection
        Dim M, s1, s2 As String, Oraval As String, OraDAte As String, oraTime As String
        Dim ExDate1, extime As String, SStr As String, rs4 As ADODB.Recordset, rs7 As ADODB.Recordset, Sndate As String, rs2 As ADODB.Recordset
        M = ""
        Dim SaleCn As New ADODB.Connection, SaleTranCn As New ADODB.Connection
        Dim Cc1, NewMain As String, NewTran As String
        Dim sCode As String, SName As String
        Dim CNS As ADODB.Connection
        Dim CnT As ADODB.Connection
        Dim rs As New ADODB.Recordset
        Dim rs1 As ADODB.Recordset
        Dim RsTemp As ADODB.Recordset
        Dim SItemCode As String, CCode As String, SItemName As String, SStock As String, Scitemcode As String, SCItemName As String

        Dim stmain As String, sttran As String
        ' Bl is set to 1 here and never changes afterwards in this method, so the PushErr handler
        ' always takes the branch that rolls back both MainCn and SaleCn.
        On Error GoTo PushErr
        Bl = 1
        Cc1 = "LANVALIO54MAIN"
        NewMain = "LANVALIO541617"

        If MainCn.State <> 0 Then MainCn.Close()
        ' MainCn and TranCn open on the server typed in the To box, while SaleCn opens on the
        ' local server. Every cross-database statement below names the other side as
        ' database.Dbo.table, and SQL Server resolves such a name on the instance of the
        ' connection that runs it, so both databases must live on that one instance.
        MainCn = SKADODBConnection(Cc1, Trim(TxtToDataBase.Text))
        If TranCn.State <> 0 Then TranCn.Close()
        TranCn = SKADODBConnection(NewMain, Trim(TxtToDataBase.Text))

        ' Progress counts against 17 steps. Each table step adds one whether or not it had rows to
        ' move, and the bar is forced to the maximum at the end.
        SKBar.Maximum = 17
        SKBar.Value = 1
        SKBar.Refresh()


        On Error GoTo PushErr
        If SaleCn.State <> 0 Then SaleCn.Close()
        SaleCn = SKADODBConnection("LANVALIO51MAIN", server)

        ' Each command may run for up to 320 seconds instead of ADO's default 30, so copying a
        ' large table is not cut off part-way.
        MainCn.CommandTimeout = 320
        TranCn.CommandTimeout = 320
        SaleCn.CommandTimeout = 320
        SaleTranCn.CommandTimeout = 320

        Dim Fld1 As String
        'From Operator 
        LBLPROCESS.Text = "PROCESSING OPERATOR DOWNLOAD"
        LBLPROCESS.Refresh()
        If rs.State <> 0 Then rs.Close()
        ' Checks for at least one operator not yet flagged Y in BR2. A freshly opened recordset
        ' has BOF true only when it is empty, so BOF False means there is work to do, and an empty
        ' result skips the whole step.
        rs.Open("Select Top 1 Rno From OPERATOR  with (nolock) Where isnull(BR2,'')<>'Y' ", MainCn)
        If rs.BOF = False Then
            ' Fld1 receives the text that is spliced in as the column list of both the insert and
            ' the select. It is fetched for MAINDB on the local server, so the same list must fit
            ' both the target table and the snapshot.
            Fld1 = FetchColADODB("Operator", "", MAINDB, server, 1)
            ' Drops any leftover CentralizedData, whether it is a view or a table, because SELECT
            ' INTO fails when its target already exists. This runs outside any transaction, so a
            ' snapshot left behind by a failed run is simply dropped here on the next run.
            MainCn.Execute("if exists (select * from sysobjects where type='v' and name='CentralizedData') drop view CentralizedData else if exists (select * from sysobjects where type='u' and name='CentralizedData') drop table CentralizedData")
            ' The insert and the Transfered update read this frozen copy of the unsent operators
            ' rather than the live table.
            MainCn.Execute("Select * into CentralizedData from OPERATOR B with (NoLock) Where isnull(B.BR2,'')<>'Y'  ")
            rs4 = New ADODB.Recordset
            ' Transactions open on both connections, so PushErr can roll back both the copy on
            ' SaleCn and the sent flags on MainCn if any statement fails. The snapshot itself is
            ' in neither transaction.
            SaleCn.BeginTrans() : MainCn.BeginTrans()

            ' Rewrites every Code row with its own value. Nothing changes, but inside the open
            ' transaction SQL Server holds write locks on those rows until commit or rollback, so
            ' another session updating Code waits for this step to finish.
            MainCn.Execute("Update Code set ParamCode=ParamCode ")

            ' Replacement takes three statements: operators whose Oper_Code is in the snapshot are
            ' marked de='T', fresh copies are inserted, and the marked rows are deleted. Inserting
            ' before deleting lets the marker tell old rows from new. Example: local A1 with
            ' snapshot rows A1 and B2 leaves the old A1 marked, inserts the new A1 and B2, then
            ' deletes the old A1.
            SaleCn.Execute("Update OPERATOR set de='T' where Oper_Code in(Select Oper_Code From " & MainCn.DefaultDatabase & ".Dbo.CentralizedData Where isnull(BR2,'')<>'Y')")
            SaleCn.Execute("Insert into OPERATOR (" & Fld1 & ") " &
                           "Select " & Fld1 & " From " & MainCn.DefaultDatabase & ".Dbo." & "CentralizedData Where isnull(BR2,'')<>'Y' ")
            SaleCn.Execute("Delete from OPERATOR where de='T' ")
            ' Marks the freshly inserted local copies as transferred, using the same snapshot key
            ' list that chose them.
            SaleCn.Execute("Update OPERATOR set Transfered='Y' where Oper_Code in(Select Oper_Code From " & MainCn.DefaultDatabase & ".Dbo." & "CentralizedData Where isnull(BR2,'')<>'Y')")

            ' Flags every unsent head-side operator with BR2='Y', sets Transfered and stamps the
            ' date and time as text, so the next run's check finds nothing for these rows.
            MainCn.Execute("Update OPERATOR set BR2='Y',Transfered='Y',TransferedDate='" & Format(Now, "dd/MMM/yyyy") & "',TransferedTime='" & Format(Now, "hh:mm:ss") & "' Where isnull(BR2,'')<>'Y'  ")
            SaleCn.CommitTrans() : MainCn.CommitTrans()
        End If


        SKBar.Value = SKBar.Value + 1
        SKBar.Refresh()

        'From OperDepartment 
        LBLPROCESS.Text = "PROCESSING OPERDEPARTMENT DOWNLOAD"
        LBLPROCESS.Refresh()
        If rs.State <> 0 Then rs.Close()
        ' Same check, snapshot, mark, insert, delete and flag sequence as the operator step, again
        ' keyed on Oper_Code.
        rs.Open("Select Top 1 Rno From OPERDEPARTMENT  with (nolock) Where isnull(BR2,'')<>'Y' ", MainCn)
        If rs.BOF = False Then
            Fld1 = FetchColADODB("OPERDEPARTMENT", "", MAINDB, server, 1)
            MainCn.Execute("if exists (select * from sysobjects where type='v' and name='CentralizedData') drop view CentralizedData else if exists (select * from sysobjects where type='u' and name='CentralizedData') drop table CentralizedData")
            MainCn.Execute("Select * into CentralizedData from OPERDEPARTMENT B with (NoLock) Where isnull(B.BR2,'')<>'Y'  ")
            rs1 = New ADODB.Recordset
            SaleCn.BeginTrans() : MainCn.BeginTrans()

            MainCn.Execute("Update Code set ParamCode=ParamCode ")

            SaleCn.Execute("Update OPERDEPARTMENT set de='T' where Oper_Code in(Select Oper_Code From " & MainCn.DefaultDatabase & ".Dbo.CentralizedData Where isnull(BR2,'')<>'Y')")
            SaleCn.Execute("Insert into OPERDEPARTMENT (" & Fld1 & ") " &
                           "Select " & Fld1 & " From " & MainCn.DefaultDatabase & ".Dbo." & "CentralizedData Where isnull(BR2,'')<>'Y' ")
            SaleCn.Execute("Delete from OPERDEPARTMENT where de='T' ")
            SaleCn.Execute("Update OPERDEPARTMENT set Transfered='Y' where Oper_Code in(Select Oper_Code From " & MainCn.DefaultDatabase & ".Dbo." & "CentralizedData Where isnull(BR2,'')<>'Y')")

            MainCn.Execute("Update OPERDEPARTMENT set BR2='Y',Transfered='Y',TransferedDate='" & Format(Now, "dd/MMM/yyyy") & "',TransferedTime='" & Format(Now, "hh:mm:ss") & "' Where isnull(BR2,'')<>'Y'  ")
            SaleCn.CommitTrans() : MainCn.CommitTrans()
        End If


        SKBar.Value = SKBar.Value + 1
        SKBar.Refresh()
       

        '     'Master FOR CUSTOMER
        LBLPROCESS.Text = "PROCESSING CUSTOMER DOWNLOAD"
        LBLPROCESS.Refresh()
        If rs.State <> 0 Then rs.Close()
        ' Customers go through the same sequence, keyed on cuscode, with one extra pass over the
        ' snapshot's branch flags before copying.
        rs.Open("Select Top 1 Rno From CUSTOMER  with (nolock) Where isnull(BR2,'')<>'Y' ", MainCn)
        If rs.BOF = False Then
            Fld1 = FetchColADODB("CUSTOMER", "", MAINDB, server, 1)
            MainCn.Execute("if exists (select * from sysobjects where type='v' and name='CentralizedData') drop view CentralizedData else if exists (select * from sysobjects where type='u' and name='CentralizedData') drop table CentralizedData")
            MainCn.Execute("Select * into CentralizedData from CUSTOMER B with (NoLock) Where isnull(B.BR2,'')<>'Y'  ")


            Dim rcus As New ADODB.Recordset

            M = ""
            ' Builds a SET list that blanks the BR column of every branch except code 4, read from
            ' SaleCn's Branch table. Example: codes 2, 3 and 5 give BR2='',BR3='',BR5=''. Val
            ' reduces the stored code to a number first, so 02 still yields BR2. If no branch rows
            ' come back, M stays empty and no update runs.
            rcus.Open("Select * from Branch with (nolock) where Branchcode not in(4)", SaleCn, 3, 3)
            Do Until rcus.EOF
                If Trim(M) <> "" Then M = M + ","
                M = M + "BR" + Trim(Val(Trim(rcus.Fields("BranchCode").Value))) + "=''"
                rcus.MoveNext()
            Loop

            If Trim(M) <> "" Then
                ' Only the snapshot is changed, so the customers arrive in the target with those
                ' branch flags empty while the head-side rows keep theirs.
                MainCn.Execute("UpDate CentralizedData set " & Trim(M) & "")
            End If
            rcus.Close()


            SaleCn.BeginTrans() : MainCn.BeginTrans()

            MainCn.Execute("Update Code set ParamCode=ParamCode ")


            SaleCn.Execute("Update CUSTOMER set de='T' where cuscode in(Select cuscode From " & MainCn.DefaultDatabase & ".Dbo." & "CentralizedData Where isnull(BR2,'')<>'Y')")
            SaleCn.Execute("Insert into CUSTOMER (" & Fld1 & ") " &
                           "Select " & Fld1 & " From " & MainCn.DefaultDatabase & ".Dbo." & "CentralizedData Where isnull(BR2,'')<>'Y' ")
            SaleCn.Execute("Delete from CUSTOMER where de='T' ")
            SaleCn.Execute("Update CUSTOMER set Transfered='Y' where cuscode in(Select cuscode From " & MainCn.DefaultDatabase & ".Dbo." & "CentralizedData Where isnull(BR2,'')<>'Y')")

            MainCn.Execute("Update CUSTOMER set BR2='Y',Transfered='Y',TransferedDate='" & Format(Now, "dd/MMM/yyyy") & "',TransferedTime='" & Format(Now, "hh:mm:ss") & "' Where isnull(BR2,'')<>'Y'  ")


            SaleCn.CommitTrans() : MainCn.CommitTrans()
        End If


        SKBar.Value = SKBar.Value + 1
        SKBar.Refresh()

        '    'Master FOR Department
        LBLPROCESS.Text = "PROCESSING DEPARTMENT DOWNLOAD"
        LBLPROCESS.Refresh()
        If rs.State <> 0 Then rs.Close()
        ' Departments follow the operator pattern, keyed on departmentcode and flagged in BR2.
        rs.Open("Select Top 1 Rno From DEPARTMENT  with (nolock) Where isnull(BR2,'')<>'Y' ", MainCn)
        If rs.BOF = False Then
            Fld1 = FetchColADODB("DEPARTMENT", "", MAINDB, server, 1)
            MainCn.Execute("if exists (select * from sysobjects where type='v' and name='CentralizedData') drop view CentralizedData else if exists (select * from sysobjects where type='u' and name='CentralizedData') drop table CentralizedData")
            MainCn.Execute("Select * into CentralizedData from DEPARTMENT B with (NoLock) Where isnull(B.BR2,'')<>'Y'  ")

            Dim rsde As New ADODB.Recordset
            SaleCn.BeginTrans() : MainCn.BeginTrans()

            MainCn.Execute("Update Code set ParamCode=ParamCode ")

            SaleCn.Execute("Update DEPARTMENT set de='T' where departmentcode in(Select departmentcode From " & MainCn.DefaultDatabase & ".Dbo." & "CentralizedData Where isnull(BR2,'')<>'Y')")
            SaleCn.Execute("Insert into DEPARTMENT (" & Fld1 & ") " &
                           "Select " & Fld1 & " From " & MainCn.DefaultDatabase & ".Dbo." & "CentralizedData Where isnull(BR2,'')<>'Y' ")
            SaleCn.Execute("Delete from DEPARTMENT where de='T' ")
            SaleCn.Execute("Update DEPARTMENT set Transfered='Y' where departmentcode in(Select departmentcode From " & MainCn.DefaultDatabase & ".Dbo." & "CentralizedData Where isnull(BR2,'')<>'Y')")
            MainCn.Execute("Update DEPARTMENT set BR2='Y',Transfered='Y',TransferedDate='" & Format(Now, "dd/MMM/yyyy") & "',TransferedTime='" & Format(Now, "hh:mm:ss") & "' Where isnull(BR2,'')<>'Y'  ")

            SaleCn.CommitTrans() : MainCn.CommitTrans()
        End If


        SKBar.Value = SKBar.Value + 1
        SKBar.Refresh()

        '    'Master FOR designation
        LBLPROCESS.Text = "PROCESSING DESIGNATION DOWNLOAD"
        LBLPROCESS.Refresh()
        If rs.State <> 0 Then rs.Close()
        ' Unlike the other steps, this check and the snapshot ignore the BR flags, so any row at
        ' all triggers a full replacement. Since no flag is written back, DESIGNATION is copied
        ' again on every run.
        rs.Open("Select Top 1 Rno From DESIGNATION  with (nolock)  ", MainCn)

        If rs.BOF = False Then
            Fld1 = FetchColADODB("DESIGNATION", "", MAINDB, server, 1)
            MainCn.Execute("if exists (select * from sysobjects where type='v' and name='CentralizedData') drop view CentralizedData else if exists (select * from sysobjects where type='u' and name='CentralizedData') drop table CentralizedData")
            MainCn.Execute("Select * into CentralizedData from DESIGNATION B  ")
            RsTemp = New ADODB.Recordset

            SaleCn.BeginTrans() : MainCn.BeginTrans()

            MainCn.Execute("Update Code set ParamCode=ParamCode ")

            ' Uses Active='T' as the marker instead of de. A local designation whose code is not
            ' in the snapshot is never marked and so survives the delete.
            SaleCn.Execute("Update DESIGNATION set Active='T' where designationcode in(Select designationcode From " & MainCn.DefaultDatabase & ".Dbo." & "CentralizedData )")
            SaleCn.Execute("Insert into DESIGNATION (" & Fld1 & ") " &
                           "Select " & Fld1 & " From " & MainCn.DefaultDatabase & ".Dbo." & "CentralizedData ")
            SaleCn.Execute("Delete from DESIGNATION where Active='T' ")

            SaleCn.CommitTrans() : MainCn.CommitTrans()
        End If


        SKBar.Value = SKBar.Value + 1
        SKBar.Refresh()
        If SaleCn.State <> 0 Then SaleCn.Close()
        ' Second pass: SaleCn reopens on another branch database on the local server, and the same
        ' four tables are sent again using BR1 instead of BR2. This gives each branch database its
        ' own sent marker on the head side.
        SaleCn = SKADODBConnection("LANVALIO52MAIN", server)

        SaleCn.CommandTimeout = 320
        SaleTranCn.CommandTimeout = 320
        'From Operator 
        LBLPROCESS.Text = "PROCESSING OPERATOR DOWNLOAD"
        LBLPROCESS.Refresh()
        If rs.State <> 0 Then rs.Close()
        ' Unsent rows for this branch database are those not flagged in BR1. The BR2 flags written
        ' in the first pass do not affect this check.
        rs.Open("Select Top 1 Rno From OPERATOR  with (nolock) Where isnull(BR1,'')<>'Y' ", MainCn)
        If rs.BOF = False Then
            Fld1 = FetchColADODB("Operator", "", MAINDB, server, 1)
            MainCn.Execute("if exists (select * from sysobjects where type='v' and name='CentralizedData') drop view CentralizedData else if exists (select * from sysobjects where type='u' and name='CentralizedData') drop table CentralizedData")
            MainCn.Execute("Select * into CentralizedData from OPERATOR B with (NoLock) Where isnull(B.BR1,'')<>'Y'  ")
            rs4 = New ADODB.Recordset
            SaleCn.BeginTrans() : MainCn.BeginTrans()

            MainCn.Execute("Update Code set ParamCode=ParamCode ")

            SaleCn.Execute("Update OPERATOR set de='T' where Oper_Code in(Select Oper_Code From " & MainCn.DefaultDatabase & ".Dbo.CentralizedData Where isnull(BR1,'')<>'Y')")
            SaleCn.Execute("Insert into OPERATOR (" & Fld1 & ") " & _
                           "Select " & Fld1 & " From " & MainCn.DefaultDatabase & ".Dbo." & "CentralizedData Where isnull(BR1,'')<>'Y' ")
            SaleCn.Execute("Delete from OPERATOR where de='T' ")
            SaleCn.Execute("Update OPERATOR set Transfered='Y' where Oper_Code in(Select Oper_Code From " & MainCn.DefaultDatabase & ".Dbo." & "CentralizedData Where isnull(BR1,'')<>'Y')")

            ' Only BR1 is set here, so the two passes flag the same head-side rows independently.
            MainCn.Execute("Update OPERATOR set BR1='Y',Transfered='Y',TransferedDate='" & Format(Now, "dd/MMM/yyyy") & "',TransferedTime='" & Format(Now, "hh:mm:ss") & "' Where isnull(BR1,'')<>'Y'  ")

            SaleCn.CommitTrans() : MainCn.CommitTrans()
        End If

        SKBar.Value = SKBar.Value + 1
        SKBar.Refresh()

        'From OperDepartment 
        LBLPROCESS.Text = "PROCESSING OPERDEPARTMENT DOWNLOAD"
        LBLPROCESS.Refresh()
        If rs.State <> 0 Then rs.Close()
        rs.Open("Select Top 1 Rno From OPERDEPARTMENT  with (nolock) Where isnull(BR1,'')<>'Y' ", MainCn)
        If rs.BOF = False Then
            Fld1 = FetchColADODB("OPERDEPARTMENT", "", MAINDB, server, 1)
            MainCn.Execute("if exists (select * from sysobjects where type='v' and name='CentralizedData') drop view CentralizedData else if exists (select * from sysobjects where type='u' and name='CentralizedData') drop table CentralizedData")
            MainCn.Execute("Select * into CentralizedData from OPERDEPARTMENT B with (NoLock) Where isnull(B.BR1,'')<>'Y'  ")
            rs1 = New ADODB.Recordset
            SaleCn.BeginTrans() : MainCn.BeginTrans()

            MainCn.Execute("Update Code set ParamCode=ParamCode ")

            SaleCn.Execute("Update OPERDEPARTMENT set de='T' where Oper_Code in(Select Oper_Code From " & MainCn.DefaultDatabase & ".Dbo.CentralizedData Where isnull(BR1,'')<>'Y')")
            SaleCn.Execute("Insert into OPERDEPARTMENT (" & Fld1 & ") " & _
                           "Select " & Fld1 & " From " & MainCn.DefaultDatabase & ".Dbo." & "CentralizedData Where isnull(BR1,'')<>'Y' ")
            SaleCn.Execute("Delete from OPERDEPARTMENT where de='T' ")
            SaleCn.Execute("Update OPERDEPARTMENT set Transfered='Y' where Oper_Code in(Select Oper_Code From " & MainCn.DefaultDatabase & ".Dbo." & "CentralizedData Where isnull(BR1,'')<>'Y')")
            MainCn.Execute("Update OPERDEPARTMENT set BR1='Y',Transfered='Y',TransferedDate='" & Format(Now, "dd/MMM/yyyy") & "',TransferedTime='" & Format(Now, "hh:mm:ss") & "' Where isnull(BR1,'')<>'Y'  ")

            SaleCn.CommitTrans() : MainCn.CommitTrans()
        End If


        SKBar.Value = SKBar.Value + 1
        SKBar.Refresh()


        'Master FOR Department
        LBLPROCESS.Text = "PROCESSING DEPARTMENT DOWNLOAD"
        LBLPROCESS.Refresh()
        If rs.State <> 0 Then rs.Close()
        ' Same department sequence as the first pass, keyed on DepartmentCode and flagged in BR1.
        rs.Open("Select Top 1 Rno From DEPARTMENT  with (nolock) Where isnull(BR1,'')<>'Y' ", MainCn)
        If rs.BOF = False Then
            Fld1 = FetchColADODB("DEPARTMENT", "", MAINDB, server, 1)
            MainCn.Execute("if exists (select * from sysobjects where type='v' and name='CentralizedData') drop view CentralizedData else if exists (select * from sysobjects where type='u' and name='CentralizedData') drop table CentralizedData")
            MainCn.Execute("Select * into CentralizedData from DEPARTMENT B with (NoLock) Where isnull(B.BR1,'')<>'Y'  ")

            Dim rsde As New ADODB.Recordset

            SaleCn.BeginTrans() : MainCn.BeginTrans()

            MainCn.Execute("Update Code set ParamCode=ParamCode ")

            SaleCn.Execute("Update DEPARTMENT set de='T' where DepartmentCode in(Select DepartmentCode From " & MainCn.DefaultDatabase & ".Dbo." & "CentralizedData Where isnull(BR1,'')<>'Y')")
            SaleCn.Execute("Insert into DEPARTMENT (" & Fld1 & ") " & _
                           "Select " & Fld1 & " From " & MainCn.DefaultDatabase & ".Dbo." & "CentralizedData Where isnull(BR1,'')<>'Y' ")
            SaleCn.Execute("Delete from DEPARTMENT where de='T' ")
            SaleCn.Execute("Update DEPARTMENT set Transfered='Y' where DepartmentCode in(Select DepartmentCode From " & MainCn.DefaultDatabase & ".Dbo." & "CentralizedData Where isnull(BR1,'')<>'Y')")
            MainCn.Execute("Update DEPARTMENT set BR1='Y',Transfered='Y',TransferedDate='" & Format(Now, "dd/MMM/yyyy") & "',TransferedTime='" & Format(Now, "hh:mm:ss") & "' Where isnull(BR1,'')<>'Y'  ")

            SaleCn.CommitTrans() : MainCn.CommitTrans()
        End If

        SKBar.Value = SKBar.Value + 1
        SKBar.Refresh()


        'Master FOR designation
        LBLPROCESS.Text = "PROCESSING DESIGNATION DOWNLOAD"
        LBLPROCESS.Refresh()
        If rs.State <> 0 Then rs.Close()
        ' As in the first pass, DESIGNATION is fully replaced whenever the head side has any rows.
        rs.Open("Select Top 1 Rno From DESIGNATION  with (nolock) ", MainCn)

        If rs.BOF = False Then
            Fld1 = FetchColADODB("DESIGNATION", "", MAINDB, server, 1)
            MainCn.Execute("if exists (select * from sysobjects where type='v' and name='CentralizedData') drop view CentralizedData else if exists (select * from sysobjects where type='u' and name='CentralizedData') drop table CentralizedData")
            MainCn.Execute("Select * into CentralizedData from DESIGNATION B with (NoLock) ")
            Dim rsde As New ADODB.Recordset

            SaleCn.BeginTrans() : MainCn.BeginTrans()

            MainCn.Execute("Update Code set ParamCode=ParamCode ")

            SaleCn.Execute("Update DESIGNATION set Active='T' where DesignationCode in(Select DesignationCode From " & MainCn.DefaultDatabase & ".Dbo." & "CentralizedData )")
            SaleCn.Execute("Insert into DESIGNATION (" & Fld1 & ") " & _
                           "Select " & Fld1 & " From " & MainCn.DefaultDatabase & ".Dbo." & "CentralizedData ")
            SaleCn.Execute("Delete from DESIGNATION where Active='T' ")

            SaleCn.CommitTrans() : MainCn.CommitTrans()
        End If


        SKBar.Value = SKBar.Value + 1
        SKBar.Refresh()


        '~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~
        'For Other Transaction Tables

        'UPLOAD First From Subdealer To Main DataBase


        If MainCn.State <> 0 Then MainCn.Close()
        ' Third pass reverses direction. MainCn now points at a different main database on the To
        ' server and SaleCn goes back to the first branch database. Customers go up first and then
        ' come down, so new rows on either side are exchanged in one run.
        MainCn = SKADODBConnection("LANVALIO52MAIN", Trim(TxtToDataBase.Text))

        LBLPROCESS.Text = "PROCESSING CUSTOMER UPLOAD"
        LBLPROCESS.Refresh()
        If SaleCn.State <> 0 Then SaleCn.Close()
        SaleCn = SKADODBConnection("LANVALIO51MAIN", server)

        SaleCn.CommandTimeout = 320
        SaleTranCn.CommandTimeout = 320
        M = ""
        If rs.State <> 0 Then rs.Close()
        ' The upload check runs on the branch side, where BR1 marks customers already sent up.
        rs.Open("Select Top 1 Rno From CUSTOMER with (nolock)  Where isnull(BR1,'')<>'Y' ", SaleCn)
        If rs.BOF = False Then

            rs.Close()
            Fld1 = FetchColADODB("Customer", "", MAINDB, server, 1)
            SaleCn.Execute("if exists (select * from sysobjects where type='v' and name='CentralizedData') drop view CentralizedData else if exists (select * from sysobjects where type='u' and name='CentralizedData') drop table CentralizedData")
            ' The snapshot is created on SaleCn this time, because the branch database is the
            ' source.
            SaleCn.Execute("Select * into CentralizedData from CUSTOMER with (nolock) Where isnull(BR1,'')<>'Y' ")
            M = ""

            Dim rcus As New ADODB.Recordset

            ' The branch list comes from the head side and leaves out code 1, so every other
            ' branch column in the snapshot is blanked before the upload.
            rcus.Open("Select * from Branch with (nolock) where Branchcode not in(1)", MainCn, 3, 3)
            Do Until rcus.EOF
                If Trim(M) <> "" Then M = M + ","
                M = M + "BR" + Trim(Val(Trim(rcus.Fields("BranchCode").Value))) + "=''"
                rcus.MoveNext()
            Loop
            If Trim(M) <> "" Then
                SaleCn.Execute("UpDate CentralizedData set " & Trim(M) & "")
            End If
            rcus.Close()

            SaleCn.BeginTrans() : MainCn.BeginTrans()

            ' Both sides rewrite their Code rows, so each holds write locks on Code until its
            ' transaction ends.
            SaleCn.Execute("Update Code set ParamCode=ParamCode ")

            MainCn.Execute("Update Code set ParamCode=ParamCode ")
            'Insert Main Table

            MainCn.Execute("Update CUSTOMER set de='T' where cuscode in(Select cuscode From " & SaleCn.DefaultDatabase & ".Dbo." & "CentralizedData Where isnull(BR1,'')<>'Y')")
            ' The head side inserts from SaleCn's snapshot by its three-part name after the
            ' matching cuscode rows were marked de='T'. The marked rows are deleted right after.
            MainCn.Execute("Insert into CUSTOMER (" & Fld1 & ") " & _
                           "Select " & Fld1 & " From " & SaleCn.DefaultDatabase & ".Dbo." & "CentralizedData Where isnull(BR1,'')<>'Y' ")
            MainCn.Execute("Delete from CUSTOMER where de='T' ")

            ' Setting BR2='Y' on the uploaded copies stops the download step that follows from
            ' sending these customers straight back. Example: a customer created in the branch
            ' arrives upstream with BR2 blanked if branch 2 is listed, this update flips it to Y,
            ' and the BR2 check below then skips it.
            MainCn.Execute("Update CUSTOMER set BR2='Y' where cuscode in(Select cuscode From " & SaleCn.DefaultDatabase & ".Dbo." & "CentralizedData Where isnull(BR1,'')<>'Y')")
            ' Flags the branch-side source rows as sent in BR1 and stamps Transfered with the date
            ' and time.
            SaleCn.Execute("Update CUSTOMER set BR1='Y',Transfered='Y',TransferedDate='" & Format(Now, "dd/MMM/yyyy") & "',TransferedTime='" & Format(Now, "hh:mm:ss") & "' Where isnull(BR1,'')<>'Y'  ")

            ' Commits the head side first and the branch side second.
            MainCn.CommitTrans() : SaleCn.CommitTrans()
        End If


        SKBar.Value = SKBar.Value + 1
        SKBar.Refresh()


        'Download Master
        LBLPROCESS.Text = "PROCESSING CUSTOMER DOWNLOAD"
        LBLPROCESS.Refresh()
        If rs.State <> 0 Then rs.Close()
        ' The download reads the live head-side CUSTOMER table with no snapshot. The key
        ' subqueries and the final flag update all filter on BR2 again.
        rs.Open("Select Top 1 Rno From CUSTOMER  with (nolock) Where isnull(BR2,'')<>'Y' ", MainCn)
        If rs.BOF = False Then
            Fld1 = FetchColADODB("Customer", "", MAINDB, server, 1)

            SaleCn.BeginTrans() : MainCn.BeginTrans()

            MainCn.Execute("Update Code set ParamCode=ParamCode ")

            SaleCn.Execute("Update Code set ParamCode=ParamCode ")


            SaleCn.Execute("Update CUSTOMER set de='T' where cuscode in(Select cuscode From " & MainCn.DefaultDatabase & ".Dbo.CUSTOMER Where isnull(BR2,'')<>'Y')")
            SaleCn.Execute("Insert into CUSTOMER (" & Fld1 & ") " & _
                           "Select " & Fld1 & " From " & MainCn.DefaultDatabase & ".Dbo.CUSTOMER Where isnull(BR2,'')<>'Y' ")
            SaleCn.Execute("Delete from CUSTOMER where de='T' ")

            ' BR1='Y' on the downloaded copies stops the next run's upload check from sending them
            ' back to the head side.
            SaleCn.Execute("Update CUSTOMER set Transfered='Y',BR1='Y' where cuscode in(Select cuscode From " & MainCn.DefaultDatabase & ".Dbo.CUSTOMER Where isnull(BR2,'')<>'Y')")


            MainCn.Execute("Update CUSTOMER set BR2='Y',Transfered='Y',TransferedDate='" & Format(Now, "dd/MMM/yyyy") & "',TransferedTime='" & Format(Now, "hh:mm:ss") & "' Where isnull(BR2,'')<>'Y'  ")

            SaleCn.CommitTrans() : MainCn.CommitTrans()
        End If


        SKBar.Value = SKBar.Value + 1
        SKBar.Refresh()


        'Download Params
        LBLPROCESS.Text = "PROCESSING PARAMS DOWNLOAD"
        LBLPROCESS.Refresh()
        If rs.State <> 0 Then rs.Close()
        ' PARAMS has no flags: if the head table has any rows, the whole table is replaced on
        ' every run.
        rs.Open("Select Top 1 Rno From PARAMS   ", MainCn)
        If rs.BOF = False Then
            Fld1 = FetchColADODB("PARAMS", "", MAINDB, server, 1)

            SaleCn.BeginTrans() : MainCn.BeginTrans()

            MainCn.Execute("Update Code set ParamCode=ParamCode ")

            SaleCn.Execute("Update Code set ParamCode=ParamCode ")


            ' Every local PARAMS row is marked, not just matching ones, so after the delete the
            ' local table holds exactly the rows copied from the head side.
            SaleCn.Execute("Update PARAMS set Active='T' ")
            SaleCn.Execute("Insert into PARAMS (" & Fld1 & ") " & _
                           "Select " & Fld1 & " From " & MainCn.DefaultDatabase & ".Dbo.PARAMS ")
            SaleCn.Execute("Delete from PARAMS where Active='T' ")


            SaleCn.CommitTrans() : MainCn.CommitTrans()
        End If
        SKBar.Value = SKBar.Value + 1
        SKBar.Refresh()

        If MainCn.State <> 0 Then MainCn.Close()
        ' Fourth pass moves to account databases on both servers and exchanges AcHeadMaster the
        ' same way customers were exchanged.
        MainCn = SKADODBConnection("LANVALIO521617", Trim(TxtToDataBase.Text))


        'UPLOAD First From Subdealer To Main DataBase
        LBLPROCESS.Text = "PROCESSING ACHEAD UPLOAD"
        LBLPROCESS.Refresh()
        If SaleCn.State <> 0 Then SaleCn.Close()
        SaleCn = SKADODBConnection("LANVALIO511617", server)

        SaleCn.CommandTimeout = 320
        SaleTranCn.CommandTimeout = 320
        M = ""
        If rs.State <> 0 Then rs.Close()
        rs.Open("Select Top 1 Rno From AcHeadMaster with (nolock)  Where isnull(BR1,'')<>'Y' ", SaleCn)
        If rs.BOF = False Then

            rs.Close()
            ' The column list for account heads is fetched for TRANDB, where AcHeadMaster lives on
            ' the local server.
            Fld1 = FetchColADODB("AcHeadMaster", "", TRANDB, server, 1)
            SaleCn.Execute("if exists (select * from sysobjects where type='v' and name='CentralizedData') drop view CentralizedData else if exists (select * from sysobjects where type='u' and name='CentralizedData') drop table CentralizedData")
            SaleCn.Execute("Select * into CentralizedData from AcHeadMaster with (nolock) Where isnull(BR1,'')<>'Y' ")
            M = ""

            Dim rcus As New ADODB.Recordset

            ' Branch lives in the main database, so it is read through MAINDB's three-part name on
            ' MainCn's server. Code 1 is again left out.
            rcus.Open("Select * from " & MAINDB & ".Dbo.Branch with (nolock) where Branchcode not in(1)", MainCn, 3, 3)
            Do Until rcus.EOF
                If Trim(M) <> "" Then M = M + ","
                M = M + "BR" + Trim(Val(Trim(rcus.Fields("BranchCode").Value))) + "=''"
                rcus.MoveNext()
            Loop
            If Trim(M) <> "" Then
                SaleCn.Execute("UpDate CentralizedData set " & Trim(M) & "")
            End If
            rcus.Close()

            SaleCn.BeginTrans() : MainCn.BeginTrans()

            ' BControl rows are rewritten with their own RefNo, locking them in each transaction
            ' the way the Code update does in the master steps.
            SaleCn.Execute("Update BControl set RefNo=RefNo ")

            MainCn.Execute("Update BControl set RefNo=RefNo ")
            'Insert Main Table

            MainCn.Execute("Update AcHeadMaster set de='T' where cuscode in(Select cuscode From " & SaleCn.DefaultDatabase & ".Dbo.CentralizedData Where isnull(BR1,'')<>'Y')")
            ' Inserts fresh account heads after the matching cuscode rows were marked de='T'. The
            ' marked rows are deleted right after.
            MainCn.Execute("Insert into AcHeadMaster (" & Fld1 & ") " & _
                           "Select " & Fld1 & " From " & SaleCn.DefaultDatabase & ".Dbo.CentralizedData Where isnull(BR1,'')<>'Y' ")
            MainCn.Execute("Delete from AcHeadMaster where de='T' ")

            ' BR2='Y' on the uploaded copies keeps the download step below from returning them,
            ' just as in the customer exchange.
            MainCn.Execute("Update AcHeadMaster set BR2='Y' where cuscode in(Select cuscode From " & SaleCn.DefaultDatabase & ".Dbo.CentralizedData Where isnull(BR1,'')<>'Y')")
            SaleCn.Execute("Update AcHeadMaster set BR1='Y',Transfered='Y',TransferedDate='" & Format(Now, "dd/MMM/yyyy") & "',TransferedTime='" & Format(Now, "hh:mm:ss") & "' Where isnull(BR1,'')<>'Y'  ")
            MainCn.CommitTrans() : SaleCn.CommitTrans()
        End If
        SKBar.Value = SKBar.Value + 1
        SKBar.Refresh()

        'Download Master
        LBLPROCESS.Text = "PROCESSING ACHEAD DOWNLOAD"
        LBLPROCESS.Refresh()
        If rs.State <> 0 Then rs.Close()
        ' Downloads from the live head-side AcHeadMaster, then sets BR1 and Transfered on the
        ' branch copies so the next upload skips them.
        rs.Open("Select Top 1 Rno From AcHeadMaster  with (nolock) Where isnull(BR2,'')<>'Y' ", MainCn)
        If rs.BOF = False Then
            Fld1 = FetchColADODB("AcHeadMaster", "", TRANDB, server, 1)
            SaleCn.BeginTrans() : MainCn.BeginTrans()

            MainCn.Execute("Update BControl set RefNo=RefNo ")
            SaleCn.Execute("Update BControl set RefNo=RefNo ")

            SaleCn.Execute("Update AcHeadMaster set de='T' where cuscode in(Select cuscode From " & MainCn.DefaultDatabase & ".Dbo.AcHeadMaster Where isnull(BR2,'')<>'Y')")
            SaleCn.Execute("Insert into AcHeadMaster (" & Fld1 & ") " & _
                           "Select " & Fld1 & " From " & MainCn.DefaultDatabase & ".Dbo.AcHeadMaster Where isnull(BR2,'')<>'Y' ")
            SaleCn.Execute("Delete from AcHeadMaster where de='T' ")
            SaleCn.Execute("Update AcHeadMaster set Transfered='Y',BR1='Y' where cuscode in(Select cuscode From " & MainCn.DefaultDatabase & ".Dbo.AcHeadMaster Where isnull(BR2,'')<>'Y')")

            MainCn.Execute("Update AcHeadMaster set BR2='Y',Transfered='Y',TransferedDate='" & Format(Now, "dd/MMM/yyyy") & "',TransferedTime='" & Format(Now, "hh:mm:ss") & "' Where isnull(BR2,'')<>'Y'  ")

            SaleCn.CommitTrans() : MainCn.CommitTrans()
        End If
        SKBar.Value = SKBar.Value + 1
        SKBar.Refresh()
        ' Forces the bar full, because fewer steps may have incremented it than the maximum of 17.
        SKBar.Value = SKBar.Maximum
        SKBar.Refresh()
        If MainCn.State <> 0 Then MainCn.Close()
        If TranCn.State <> 0 Then TranCn.Close()
        If SaleCn.State <> 0 Then SaleCn.Close()
        MsgBox("Finished")
        ' Closing through CmdExit_Click fires FormClosed, which returns control to MainForm.
        CmdExit_Click(CmdExit, SKClick)
        Exit Sub
' Reached by On Error from any failing statement. Err.Description is tested so that falling into
' the label with no error pending shows nothing. Exit Sub just above keeps a successful run from
' reaching it.
PushErr:
        If Trim(Err.Description) <> "" Then
            M = Err.Description
            If Bl = 1 Then
                RollbackOpen(MainCn) : RollbackOpen(SaleCn)
            ElseIf Bl = 2 Then
                RollbackOpen(SaleCn)
            End If
            MsgBox(M)
        End If
    End Sub
    ''' <summary>
    ''' Exchanges customers with a fixed pair of databases on the local server. BR104 is the
    ''' head-side flag and BR9 the branch-side flag, and one company code selects a different fixed
    ''' pair.
    ''' </summary>
    Private Sub MasterImport1()
        Dim Bl As Integer
        Dim MainCn As New ADODB.Connection
        Dim TranCn As New ADODB.Connection
        Dim M, s1, s2 As String, Oraval As String, OraDAte As String, oraTime As String
        Dim ExDate1, extime As String, SStr As String, rs4 As ADODB.Recordset, rs7 As ADODB.Recordset, Sndate As String, rs2 As ADODB.Recordset
        M = ""
        Dim SaleCn As New ADODB.Connection, SaleTranCn As New ADODB.Connection
        Dim Cc1, NewMain As String, NewTran As String
        Dim sCode As String, SName As String
        Dim CNS As ADODB.Connection
        Dim CnT As ADODB.Connection
        Dim rs As New ADODB.Recordset
        Dim rs1 As ADODB.Recordset
        Dim RsTemp As ADODB.Recordset
        Dim SItemCode As String, CCode As String, SItemName As String, SStock As String, Scitemcode As String, SCItemName As String

        Dim stmain As String, sttran As String
        On Error GoTo PushErr
        Bl = 1
        Cc1 = "LANVALIO20MAIN"
        NewMain = "LANVALIO201718"
        ' The match is on the trimmed, upper-cased compcode. Any other code reaching this method
        ' keeps the default pair.
        If UCase(Trim(compcode)) = "LANVALIO80" Then
            Cc1 = "LANVALIO81MAIN"
            NewMain = "LANVALIO811718"
        End If


        If MainCn.State <> 0 Then MainCn.Close()
        ' Overwrites the To box with the local server name, so MainCn, TranCn and SaleCn all
        ' connect to the same instance and the three-part names below resolve. The user sees the
        ' box change.
        TxtToDataBase.Text = server
        MainCn = SKADODBConnection(Cc1, Trim(TxtToDataBase.Text))
        If TranCn.State <> 0 Then TranCn.Close()
        TranCn = SKADODBConnection(NewMain, Trim(TxtToDataBase.Text))

        SKBar.Maximum = 17
        SKBar.Value = 1
        SKBar.Refresh()


        On Error GoTo PushErr
        If SaleCn.State <> 0 Then SaleCn.Close()
        SaleCn = SKADODBConnection(MAINDB, server)

        MainCn.CommandTimeout = 320
        TranCn.CommandTimeout = 320
        SaleCn.CommandTimeout = 320
        SaleTranCn.CommandTimeout = 320

        Dim Fld1 As String
        'Master FOR CUSTOMER
        LBLPROCESS.Text = "PROCESSING CUSTOMER DOWNLOAD"
        LBLPROCESS.Refresh()
        If rs.State <> 0 Then rs.Close()
        ' The download check looks on the fixed main database for customers not yet flagged in
        ' BR104.
        rs.Open("Select Top 1 Rno From CUSTOMER  with (nolock) Where isnull(BR104,'')<>'Y' ", MainCn)
        If rs.BOF = False Then
            Fld1 = FetchColADODB("CUSTOMER", "", MAINDB, server, 1)
            MainCn.Execute("if exists (select * from sysobjects where type='v' and name='CentralizedData') drop view CentralizedData else if exists (select * from sysobjects where type='u' and name='CentralizedData') drop table CentralizedData")
            MainCn.Execute("Select * into CentralizedData from CUSTOMER B with (NoLock) Where isnull(B.BR104,'')<>'Y'  ")


            Dim rcus As New ADODB.Recordset

            M = ""
            ' This Branch read has no exclusion, so the column of every listed branch is blanked
            ' in the snapshot.
            rcus.Open("Select * from Branch with (nolock) ", SaleCn, 3, 3)
            Do Until rcus.EOF
                If Trim(M) <> "" Then M = M + ","
                M = M + "BR" + Trim(Val(Trim(rcus.Fields("BranchCode").Value))) + "=''"
                rcus.MoveNext()
            Loop
            If Trim(M) <> "" Then
                MainCn.Execute("UpDate CentralizedData set " & Trim(M) & "")
            End If
            rcus.Close()


            SaleCn.BeginTrans() : MainCn.BeginTrans()

            MainCn.Execute("Update Code set ParamCode=ParamCode ")


            SaleCn.Execute("Update CUSTOMER set de='T' where cuscode in(Select cuscode From " & MainCn.DefaultDatabase & ".Dbo." & "CentralizedData Where isnull(BR104,'')<>'Y')")
            SaleCn.Execute("Insert into CUSTOMER (" & Fld1 & ") " & _
                           "Select " & Fld1 & " From " & MainCn.DefaultDatabase & ".Dbo." & "CentralizedData Where isnull(BR104,'')<>'Y' ")
            SaleCn.Execute("Delete from CUSTOMER where de='T' ")

            ' BR9='Y' on the downloaded copies keeps the upload step just below from sending them
            ' straight back.
            SaleCn.Execute("Update CUSTOMER set BR9='Y' where cuscode in(Select cuscode From " & MainCn.DefaultDatabase & ".Dbo." & "CentralizedData Where isnull(BR104,'')<>'Y')")

            ' Only the BR104 flag is set here. This method writes no Transfered stamp on either
            ' side.
            MainCn.Execute("Update CUSTOMER set BR104='Y' Where isnull(BR104,'')<>'Y'  ")
            SaleCn.CommitTrans() : MainCn.CommitTrans()
        End If


        SKBar.Value = SKBar.Value + 1
        SKBar.Refresh()

        'Master FOR CUSTOMER
        If rs.State <> 0 Then rs.Close()
        ' The upload check runs on SaleCn and looks for customers whose BR9 flag is not yet Y.
        rs.Open("Select Top 1 Rno From CUSTOMER  with (nolock) Where isnull(BR9,'')<>'Y' ", SaleCn)
        If rs.BOF = False Then
            Fld1 = FetchColADODB("CUSTOMER", "", MAINDB, server, 1)
            SaleCn.Execute("if exists (select * from sysobjects where type='v' and name='CentralizedData') drop view CentralizedData else if exists (select * from sysobjects where type='u' and name='CentralizedData') drop table CentralizedData")
            SaleCn.Execute("Select * into CentralizedData from CUSTOMER B with (NoLock) Where isnull(B.BR9,'')<>'Y'  ")


            Dim rcus As New ADODB.Recordset

            M = ""
            rcus.Open("Select * from Branch with (nolock) ", SaleCn, 3, 3)
            Do Until rcus.EOF
                If Trim(M) <> "" Then M = M + ","
                M = M + "BR" + Trim(Val(Trim(rcus.Fields("BranchCode").Value))) + "=''"
                rcus.MoveNext()
            Loop
            If Trim(M) <> "" Then
                SaleCn.Execute("UpDate CentralizedData set " & Trim(M) & "")
            End If
            rcus.Close()

            ' SaleCn is closed and reopened on MAINDB after the snapshot and the Branch read, so
            ' the transaction below starts on a fresh connection to the same database.
            If SaleCn.State <> 0 Then SaleCn.Close()
            SaleCn = SKADODBConnection(MAINDB, server)

            ' Only SaleCn takes the Code lock in this step. MainCn's transaction holds just what
            ' the customer statements lock.
            MainCn.BeginTrans() : SaleCn.BeginTrans()

            SaleCn.Execute("Update Code set ParamCode=ParamCode ")


            ' Same mark, insert and delete sequence, now writing into the fixed main database from
            ' SaleCn's snapshot.
            MainCn.Execute("Update CUSTOMER set de='T' where cuscode in(Select cuscode From " & SaleCn.DefaultDatabase & ".Dbo." & "CentralizedData Where isnull(BR9,'')<>'Y')")
            MainCn.Execute("Insert into CUSTOMER (" & Fld1 & ") " & _
                           "Select " & Fld1 & " From " & SaleCn.DefaultDatabase & ".Dbo." & "CentralizedData Where isnull(BR9,'')<>'Y' ")
            MainCn.Execute("Delete from CUSTOMER where de='T' ")

            ' BR104='Y' on the uploaded copies stops the next download step from returning them.
            MainCn.Execute("Update CUSTOMER set BR104='Y' where cuscode in(Select cuscode From " & SaleCn.DefaultDatabase & ".Dbo." & "CentralizedData Where isnull(BR9,'')<>'Y')")


            ' Flags the branch-side rows as sent in BR9 so the next upload check skips them.
            SaleCn.Execute("Update CUSTOMER set BR9='Y' Where isnull(BR9,'')<>'Y'  ")

            MainCn.CommitTrans() : SaleCn.CommitTrans()
        End If


        SKBar.Value = SKBar.Value + 1
        SKBar.Refresh()

        SKBar.Value = SKBar.Maximum
        SKBar.Refresh()
        MsgBox("Finished")
        CmdExit_Click(CmdExit, SKClick)
        Exit Sub
PushErr:
        If Trim(Err.Description) <> "" Then
            M = Err.Description
            If Bl = 1 Then
                RollbackOpen(MainCn) : RollbackOpen(SaleCn)
            ElseIf Bl = 2 Then
                RollbackOpen(SaleCn)
            End If
            MsgBox(M)
        End If
    End Sub
    ''' <summary>
    ''' Routes certain company codes to the fixed-database imports and returns. Every other company
    ''' runs the general exchange below between the head-office databases on the To server and this
    ''' branch's MAINDB and TRANDB. The branch's flag column is BR plus the number in DefaultBranch.
    ''' </summary>
    Private Sub CmdStart_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmdStart.Click
        If UCase(Trim(compcode)) = "LANVALIO51" Or UCase(Trim(compcode)) = "LANVALIO52" Then
            MasterImport()
            Exit Sub
        ElseIf UCase(Trim(compcode)) = "LANVALIO72" Then
            MasterImport1()
            Exit Sub
        End If
        
        ' This check runs only after the dispatch, so the two fixed-database routines run even
        ' when HeadOffice is set.
        If HeadOffice = True Then
            MsgBox("Import Not Allowed in Head Office")
            Exit Sub
        End If

        Dim Bl As Integer
        Dim MainCn As New ADODB.Connection
        Dim TranCn As New ADODB.Connection
        Dim M, s1, s2 As String, Oraval As String, OraDAte As String, oraTime As String
        Dim ExDate1, extime As String, SStr As String, rs4 As ADODB.Recordset, rs7 As ADODB.Recordset, Sndate As String, rs2 As ADODB.Recordset, bstate As Integer
        M = ""
        Dim CNS As New ADODB.Connection
        Dim CnT As New ADODB.Connection
        Dim rs As New ADODB.Recordset
        On Error GoTo PushErr

        If MainCn.State <> 0 Then MainCn.Close()
        ' MainCn and TranCn reach the head-office main and transaction databases on the To server,
        ' while cns and CnT reach this branch's own databases on the local server.
        MainCn = SKADODBConnection(HeadMainDB, Trim(TxtToDataBase.Text))
        If TranCn.State <> 0 Then TranCn.Close()
        TranCn = SKADODBConnection(HeadTranDB, Trim(TxtToDataBase.Text))
        If cns.State <> 0 Then cns.Close()
        cns = SKADODBConnection(MAINDB, server)
        If CnT.State <> 0 Then CnT.Close()
        CnT = SKADODBConnection(TRANDB, server)

        MainCn.CommandTimeout = 320
        TranCn.CommandTimeout = 320
        cns.CommandTimeout = 320
        cnT.CommandTimeout = 320

        ' When either server box is blank the whole block is skipped and control falls through to
        ' PushErr. With no error pending, Err.Description is empty, so the method ends silently.
        If Trim(TxtToDataBase.Text) <> "" And Trim(TxtFromDataBase.Text) <> "" Then
            SKBar.Maximum = 50
            SKBar.Value = 1
            SKBar.Refresh()

            Dim Fld1 As String
            On Error GoTo PushErr
            'From Operator Table into Operator
            Bl = 1
            LBLPROCESS.Text = "PROCESSING OPERATOR DOWNLOAD"
            LBLPROCESS.Refresh()
            If rs.State <> 0 Then rs.Close()
            ' The flag column name comes from DefaultBranch: Val of 3 gives BR3, and text that
            ' does not begin with a number gives Val 0 and so BR0.
            rs.Open("Select Top 1 Rno From OPERATOR  with (nolock) Where isnull(BR" & Val(DefaultBranch) & ",'')<>'Y' ", MainCn)
            If rs.BOF = False Then
                Fld1 = FetchColADODB("Operator", "", MAINDB, server, 1)
                MainCn.Execute("if exists (select * from sysobjects where type='v' and name='CentralizedData') drop view CentralizedData else if exists (select * from sysobjects where type='u' and name='CentralizedData') drop table CentralizedData")
                MainCn.Execute("Select * into CentralizedData from OPERATOR B with (NoLock) Where isnull(B.BR" & Val(DefaultBranch) & ",'')<>'Y'  ")
                rs4 = New ADODB.Recordset
                cns.BeginTrans() : MainCn.BeginTrans()

                MainCn.Execute("Update Code set ParamCode=ParamCode ")

                ' Statements on cns reach the head office through a four-part name,
                ' [HOServer].database.Dbo.table. SQL Server resolves this through a linked server
                ' of that name on the local instance, and MainCn.DefaultDatabase supplies the
                ' database part.
                cns.Execute("Update OPERATOR set de='T' where Oper_Code in(Select Oper_Code From [" & Trim(HOServer) & "]." & MainCn.DefaultDatabase & ".Dbo.CentralizedData Where isnull(BR" & Val(DefaultBranch) & ",'')<>'Y')")
                cns.Execute("Insert into OPERATOR (" & Fld1 & ") " & _
                            "Select " & Fld1 & " From " & "[" & Trim(HOServer) & "]." & MainCn.DefaultDatabase & ".Dbo." & "CentralizedData Where isnull(BR" & Val(DefaultBranch) & ",'')<>'Y' ")
                cns.Execute("Delete from OPERATOR where de='T' ")
                cns.Execute("Update OPERATOR set Transfered='Y' where Oper_Code in(Select Oper_Code From [" & Trim(HOServer) & "]." & MainCn.DefaultDatabase & ".Dbo." & "CentralizedData Where isnull(BR" & Val(DefaultBranch) & ",'')<>'Y')")

                ' The head-side operator rows are flagged sent for this branch only. Other
                ' branches' BR columns stay as they were.
                MainCn.Execute("Update OPERATOR set BR" & Val(DefaultBranch) & "='Y',Transfered='Y',TransferedDate='" & Format(Now, "dd/MMM/yyyy") & "',TransferedTime='" & Format(Now, "hh:mm:ss") & "' Where isnull(BR" & Val(DefaultBranch) & ",'')<>'Y'  ")
                cns.CommitTrans() : MainCn.CommitTrans()
            End If
            SKBar.Value = SKBar.Value + 1
            SKBar.Refresh()

            'From PDepartment Table into PDepartment
            LBLPROCESS.Text = "PROCESSING PRODUCT DEPARTMENT DOWNLOAD"
            LBLPROCESS.Refresh()
            If rs.State <> 0 Then rs.Close()
            ' PDEPARTMENT has no snapshot. The mark and insert read the live head-side table
            ' across the linked server, both filtered on this branch's flag.
            rs.Open("Select Top 1 Rno From PDEPARTMENT  with (nolock) Where isnull(BR" & Val(DefaultBranch) & ",'')<>'Y' ", MainCn)
            If rs.BOF = False Then
                Fld1 = FetchColADODB("PDEPARTMENT", "", MAINDB, server, 1)
                cns.BeginTrans() : MainCn.BeginTrans()

                MainCn.Execute("Update Code set ParamCode=ParamCode ")

                cns.Execute("Update Code set ParamCode=ParamCode ")
                ' Marks the matching product departments Active='X' so the delete after the insert
                ' removes only the old copies.
                cns.Execute("Update PDEPARTMENT set Active='X' where PDEPARTMENTCODE in(Select PDEPARTMENTCODE From [" & conset.HOServer & "]." & MainCn.DefaultDatabase & ".Dbo.PDEPARTMENT Where isnull(BR" & Val(DefaultBranch) & ",'')<>'Y')")
                cns.Execute("Insert into PDEPARTMENT (" & Fld1 & ") " & _
                            "Select " & Fld1 & " From " & "[" & HOServer & "]." & MainCn.DefaultDatabase & ".Dbo." & "PDEPARTMENT Where isnull(BR" & Val(DefaultBranch) & ",'')<>'Y' ")
                cns.Execute("Delete from PDEPARTMENT where active='X' ")

                ' This step leaves the local copies' Transfered column alone and only flags the
                ' head-side rows.
                MainCn.Execute("Update PDEPARTMENT set BR" & Val(DefaultBranch) & "='Y',Transfered='Y',TransferedDate='" & Format(Now, "dd/MMM/yyyy") & "',TransferedTime='" & Format(Now, "hh:mm:ss") & "' Where isnull(BR" & Val(DefaultBranch) & ",'')<>'Y'  ")
                cns.CommitTrans() : MainCn.CommitTrans()
            End If
            SKBar.Value = SKBar.Value + 1
            SKBar.Refresh()

            'From Params Table into Params

            LBLPROCESS.Text = "PROCESSING PARAMS DOWNLOAD"
            LBLPROCESS.Refresh()
            ' PARAMS has no check: it is replaced on every run. Only the local connection has a
            ' transaction, so nothing is written to the head side.
            Fld1 = FetchColADODB("PARAMS", "", MAINDB, server, 1)
            cns.BeginTrans()
            ' Every local PARAMS row is marked, so after the delete the local table matches the
            ' head-office table exactly.
            cns.Execute("Update PARAMS set Active='X' ")
            cns.Execute("Insert Into PARAMS (" & Fld1 & ") " & _
                           "Select " & Fld1 & " From " & "[" & HOServer & "]." & MainCn.DefaultDatabase & ".Dbo.PARAMS ")

            cns.Execute("Delete from PARAMS where Active='X' ")
            cns.CommitTrans()
           
            SKBar.Value = SKBar.Value + 1
            SKBar.Refresh()

            'From Divison Table into Divison
            LBLPROCESS.Text = "PROCESSING DIVISION DOWNLOAD"
            LBLPROCESS.Refresh()
            If rs.State <> 0 Then rs.Close()
            ' DIVISION is optional. The step runs only when sysobjects on the head-office database
            ' lists a user table of that name, so a head database without it skips the step
            ' instead of failing.
            rs.Open("Select * from sysobjects where name='DIVISION' and xtype='U'", MainCn)
            If rs.BOF = False Then

                If rs.State <> 0 Then rs.Close()
                rs.Open("Select Top 1 Rno From DIVISION  with (nolock) Where isnull(BR" & Val(DefaultBranch) & ",'')<>'Y' ", MainCn)
                If rs.BOF = False Then
                    Fld1 = FetchColADODB("division", "", MAINDB, server, 1)
                    cns.BeginTrans() : MainCn.BeginTrans()

                    MainCn.Execute("Update Code set ParamCode=ParamCode ")


                    cns.Execute("Update Code set ParamCode=ParamCode ")

                    ' Marks the matching divisions by divisioncode, then inserts fresh copies from
                    ' the live head-side DIVISION table.
                    cns.Execute("Update DIVISION set Active='X' where divisioncode in(Select divisioncode From [" & HOServer & "]." & MainCn.DefaultDatabase & ".Dbo.DIVISION Where isnull(BR" & Val(DefaultBranch) & ",'')<>'Y')")
                    cns.Execute("Insert into DIVISION (" & Fld1 & ") " & _
                                 "Select " & Fld1 & " From " & "[" & HOServer & "]." & MainCn.DefaultDatabase & ".Dbo." & "DIVISION Where isnull(BR" & Val(DefaultBranch) & ",'')<>'Y' ")
                    cns.Execute("Delete from DIVISION where active='X' ")
                   
                    MainCn.Execute("Update DIVISION set BR" & Val(DefaultBranch) & "='Y',Transfered='Y',TransferedDate='" & Format(Now, "dd/MMM/yyyy") & "',TransferedTime='" & Format(Now, "hh:mm:ss") & "' Where isnull(BR" & Val(DefaultBranch) & ",'')<>'Y'  ")
                    cns.CommitTrans() : MainCn.CommitTrans()
                End If
            End If
            SKBar.Value = SKBar.Value + 1
            SKBar.Refresh()

            ''From Bank_Master Table into Bank_Master
            LBLPROCESS.Text = "PROCESSING BANK MASTER DOWNLOAD"
            LBLPROCESS.Refresh()
            If rs.State <> 0 Then rs.Close()
            ' Bank masters follow the same live-table pattern, keyed on CODE with the de marker.
            rs.Open("Select Top 1 Rno From BANKMASTER  with (nolock) Where isnull(BR" & Val(DefaultBranch) & ",'')<>'Y' ", MainCn)
            If rs.BOF = False Then
                Fld1 = FetchColADODB("BankMaster", "", MAINDB, server, 1)
                cns.BeginTrans() : MainCn.BeginTrans()

                MainCn.Execute("Update Code set ParamCode=ParamCode ")

                cns.Execute("Update Code set ParamCode=ParamCode ")
                cns.Execute("Update BANKMASTER set de='T' where CODE in(Select CODE From [" & HOServer & "]." & MainCn.DefaultDatabase & ".Dbo.BANKMASTER Where isnull(BR" & Val(DefaultBranch) & ",'')<>'Y')")
                cns.Execute("Insert into BANKMASTER (" & Fld1 & ") " & _
                            "Select " & Fld1 & " From " & "[" & HOServer & "]." & MainCn.DefaultDatabase & ".Dbo.BANKMASTER Where isnull(BR" & Val(DefaultBranch) & ",'')<>'Y' ")
                cns.Execute("Delete from BANKMASTER where de='T' ")

                MainCn.Execute("Update BANKMASTER set BR" & Val(DefaultBranch) & "='Y',Transfered='Y',TransferedDate='" & Format(Now, "dd/MMM/yyyy") & "',TransferedTime='" & Format(Now, "hh:mm:ss") & "' Where isnull(BR" & Val(DefaultBranch) & ",'')<>'Y'  ")
                cns.CommitTrans() : MainCn.CommitTrans()
            End If


            SKBar.Value = SKBar.Value + 1
            SKBar.Refresh()


            'to Download Collectionmaster Table
            LBLPROCESS.Text = "PROCESSING COLLECTION MASTER DOWNLOAD"
            LBLPROCESS.Refresh()
            If rs.State <> 0 Then rs.Close()
            ' Collection masters follow the same live-table pattern, keyed on CODE with the de
            ' marker.
            rs.Open("Select Top 1 Rno From COLLECTIONMASTER  with (nolock) Where isnull(BR" & Val(DefaultBranch) & ",'')<>'Y' ", MainCn)
            If rs.BOF = False Then
                Fld1 = FetchColADODB("COLLECTIONMASTER", "", MAINDB, server, 1)
                cns.BeginTrans() : MainCn.BeginTrans()

                MainCn.Execute("Update Code set ParamCode=ParamCode ")
                cns.Execute("Update Code set ParamCode=ParamCode ")

                cns.Execute("Update COLLECTIONMASTER set de='T' where CODE in(Select CODE From [" & HOServer & "]." & MainCn.DefaultDatabase & ".Dbo.COLLECTIONMASTER Where isnull(BR" & Val(DefaultBranch) & ",'')<>'Y')")
                cns.Execute("Insert into COLLECTIONMASTER (" & Fld1 & ") " & _
                            "Select " & Fld1 & " From " & "[" & HOServer & "]." & MainCn.DefaultDatabase & ".Dbo.COLLECTIONMASTER Where isnull(BR" & Val(DefaultBranch) & ",'')<>'Y' ")
                cns.Execute("Delete from COLLECTIONMASTER where de='T' ")

                MainCn.Execute("Update COLLECTIONMASTER set BR" & Val(DefaultBranch) & "='Y',Transfered='Y',TransferedDate='" & Format(Now, "dd/MMM/yyyy") & "',TransferedTime='" & Format(Now, "hh:mm:ss") & "' Where isnull(BR" & Val(DefaultBranch) & ",'')<>'Y'  ")
                cns.CommitTrans() : MainCn.CommitTrans()
            End If
            SKBar.Value = SKBar.Value + 1
            SKBar.Refresh()

            LBLPROCESS.Text = "PROCESSING SUB DIVISION DOWNLOAD"
            LBLPROCESS.Refresh()
            If rs.State <> 0 Then rs.Close()
            ' Products get a snapshot, because the TagNo column is changed before the copy.
            rs.Open("Select Top 1 Rno From Product  with (nolock) Where isnull(BR" & Val(DefaultBranch) & ",'')<>'Y' ", MainCn)
            If rs.BOF = False Then
                Fld1 = FetchColADODB("Product", "", MAINDB, server, 1)
                MainCn.Execute("if exists (select * from sysobjects where type='v' and name='CentralizedData') drop view CentralizedData else if exists (select * from sysobjects where type='u' and name='CentralizedData') drop table CentralizedData")
                MainCn.Execute("Select * into CentralizedData from Product with (NoLock) Where isnull(BR" & Val(DefaultBranch) & ",'')<>'Y'")
                ' Zeroes TagNo in the snapshot only, so incoming products bring no tag number from
                ' the head office.
                MainCn.Execute("Update CentralizedData set TagNo=0")
                cns.BeginTrans() : MainCn.BeginTrans()

                MainCn.Execute("Update Code set ParamCode=ParamCode ")

                cns.Execute("Update Code set ParamCode=ParamCode ")
                cns.Execute("Update Product set Active='X' where procode in(Select procode From [" & HOServer & "]." & MainCn.DefaultDatabase & ".Dbo.CentralizedData Where isnull(BR" & Val(DefaultBranch) & ",'')<>'Y')")
                cns.Execute("Insert into Product (" & Fld1 & ") " & _
                            "Select " & Fld1 & " From " & "[" & HOServer & "]." & MainCn.DefaultDatabase & ".Dbo.CentralizedData Where isnull(BR" & Val(DefaultBranch) & ",'')<>'Y' ")
                ' Copies each old row's TagNo onto the new row with the same procode before the
                ' old rows are deleted. Example: local P1 has TagNo 57 and the incoming P1 carries
                ' 0, the join matches on procode, both rows take 57, and the delete then leaves
                ' the new P1 with 57. A product new to this branch has no X row and keeps 0.
                cns.Execute("Update Product set TagNo=B.TagNo from Product A,(select ProCode,TagNo from Product where Active='X') B where A.procode=B.Procode ")

                cns.Execute("Delete from Product where active='X' ")
                ' The head-side flag is set only for procodes in the snapshot, so a product that
                ' became unsent after the snapshot was taken stays unsent for the next run.
                MainCn.Execute("Update Product set BR" & Val(DefaultBranch) & "='Y',Transfered='Y',TransferedDate='" & Format(Now, "dd/MMM/yyyy") & "',TransferedTime='" & Format(Now, "hh:mm:ss") & "' Where procode in(Select procode From CentralizedData Where isnull(BR" & Val(DefaultBranch) & ",'')<>'Y')  ")
                cns.CommitTrans() : MainCn.CommitTrans()
            End If


            SKBar.Value = SKBar.Value + 1
            SKBar.Refresh()


            'to Download Subproduct Table
            LBLPROCESS.Text = "PROCESSING ITEM MASTER DOWNLOAD"
            LBLPROCESS.Refresh()
            If rs.State <> 0 Then rs.Close()
            ' Items (SubProduct) use a snapshot so the RateMaster update and the final flag work
            ' from one fixed set of subcodes.
            rs.Open("Select Top 1 Rno From SubProduct  with (nolock) Where isnull(BR" & Val(DefaultBranch) & ",'')<>'Y' ", MainCn)
            If rs.BOF = False Then
                Fld1 = FetchColADODB("SubProduct", "", MAINDB, server, 1)
                MainCn.Execute("if exists (select * from sysobjects where type='v' and name='CentralizedData') drop view CentralizedData else if exists (select * from sysobjects where type='u' and name='CentralizedData') drop table CentralizedData")
                MainCn.Execute("Select * into CentralizedData from SubProduct with (nolock) Where isnull(BR" & Val(DefaultBranch) & ",'')<>'Y' ")
                cns.BeginTrans() : MainCn.BeginTrans()

                MainCn.Execute("Update Code set ParamCode=ParamCode ")

                cns.Execute("Update Code set ParamCode=ParamCode ")

                cns.Execute("Update SubProduct set Active='X' where subcode in(Select subcode From [" & HOServer & "]." & MainCn.DefaultDatabase & ".Dbo.CentralizedData Where isnull(BR" & Val(DefaultBranch) & ",'')<>'Y')")
                cns.Execute("Insert into SubProduct (" & Fld1 & ") " & _
                            "Select " & Fld1 & " From " & "[" & HOServer & "]." & MainCn.DefaultDatabase & ".Dbo.CentralizedData Where isnull(BR" & Val(DefaultBranch) & ",'')<>'Y' ")
                ' The listed company codes skip the RateMaster update.
                If UCase(Trim(compcode)) = "LANVALIO69" Or UCase(Trim(compcode)) = "LANVALIO70" Or UCase(Trim(compcode)) = "LANVALIO11" Or UCase(Trim(compcode)) = "DDDDD" Then
                Else
                    ' Rewrites RateMaster.ProCode from the snapshot for each matching SubCode, so
                    ' rate rows follow an item that has been moved to another product.
                    cns.Execute("Update RateMaster Set ProCode=B.ProCode from RateMaster A, [" & HOServer & "]." & MainCn.DefaultDatabase & ".Dbo.CentralizedData B Where isnull(b.BR" & Val(DefaultBranch) & ",'')<>'Y' and A.SubCode=B.SubCode")
                End If
                cns.Execute("Delete from SubProduct where active='X' ")
                ' As with products, only subcodes in the snapshot are flagged sent on the head
                ' side.
                MainCn.Execute("Update SubProduct set BR" & Val(DefaultBranch) & "='Y',Transfered='Y',TransferedDate='" & Format(Now, "dd/MMM/yyyy") & "',TransferedTime='" & Format(Now, "hh:mm:ss") & "' Where subcode in(Select subcode From CentralizedData Where isnull(BR" & Val(DefaultBranch) & ",'')<>'Y')  ")
                cns.CommitTrans() : MainCn.CommitTrans()
            End If


            SKBar.Value = SKBar.Value + 1
            SKBar.Refresh()

            'From CATEGORY Table into CATEGORY
            LBLPROCESS.Text = "PROCESSING CATEGORY DOWNLOAD"
            LBLPROCESS.Refresh()
            If rs.State <> 0 Then rs.Close()
            rs.Open("Select Top 1 Rno From CATEGORY  with (nolock) Where isnull(BR" & Val(DefaultBranch) & ",'')<>'Y' ", MainCn)
            If rs.BOF = False Then
                Fld1 = FetchColADODB("category", "", MAINDB, server, 1)
                MainCn.Execute("if exists (select * from sysobjects where type='v' and name='CentralizedData') drop view CentralizedData else if exists (select * from sysobjects where type='u' and name='CentralizedData') drop table CentralizedData")
                MainCn.Execute("Select * into CentralizedData from category with (NoLock) Where isnull(BR" & Val(DefaultBranch) & ",'')<>'Y'")
                ' Zeroes the six bill-number columns in the snapshot so incoming categories bring
                ' no numbering from the head office.
                MainCn.Execute("Update CentralizedData set SaleBillNo=0,SaleReturnBillNo=0,PurchaseBillNo=0,PurchaseReturnBillNo=0,ReceiptBillNo=0,IssueBillNo=0")

                cns.BeginTrans() : MainCn.BeginTrans()

                MainCn.Execute("Update Code set ParamCode=ParamCode ")

                cns.Execute("Update Code set ParamCode=ParamCode ")

                ' COLLATE puts both CategoryCode values into one case- and accent-insensitive
                ' collation, so codes from servers with different default collations can be
                ' compared instead of raising a collation conflict.
                cns.Execute("Update Category set Active='X' from Category A,[" & HOServer & "]." & MainCn.DefaultDatabase & ".Dbo.CentralizedData B where isnull(B.BR" & Val(DefaultBranch) & ",'')<>'Y' and A.CategoryCode=B.CategoryCode COLLATE Latin1_General_CI_AI ")
                cns.Execute("Insert into Category (" & Fld1 & ") " & _
                            "Select " & Fld1 & " From " & "[" & HOServer & "]." & MainCn.DefaultDatabase & ".Dbo.CentralizedData Where isnull(BR" & Val(DefaultBranch) & ",'')<>'Y' ")

                ' Restores each category's local bill numbers from its marked old row before the
                ' delete. Example: local C1 has SaleBillNo 120 and the incoming C1 carries 0, both
                ' rows match on CategoryCode and take 120, and the old row is then removed, so
                ' local numbering continues from 120.
                cns.Execute("Update Category set SaleBillNo=B.SaleBillNo,SaleReturnBillNo=b.SaleReturnBillNo,PurchaseBillNo=b.PurchaseBillNo,PurchaseReturnBillNo=b.PurchaseReturnBillNo,ReceiptBillNo=b.ReceiptBillNo,IssueBillNo=b.IssueBillNo from Category A,(select CategoryCode,IssueBillNo,ReceiptBillNo,PurchaseReturnBillNo,SaleBillNo,SaleReturnBillNo,PurchaseBillNo from Category where Active='X') B where A.CategoryCode=B.CategoryCode ")
                cns.Execute("Delete from Category where active='X' ")

                ' Flags only the categories held in the snapshot as sent for this branch.
                MainCn.Execute("Update Category set BR" & Val(DefaultBranch) & "='Y',Transfered='Y',TransferedDate='" & Format(Now, "dd/MMM/yyyy") & "',TransferedTime='" & Format(Now, "hh:mm:ss") & "' Where CategoryCode in(Select CategoryCode From CentralizedData Where isnull(BR" & Val(DefaultBranch) & ",'')<>'Y')  ")
                cns.CommitTrans() : MainCn.CommitTrans()
            End If


            SKBar.Value = SKBar.Value + 1
            SKBar.Refresh()

            'From Customer Table into Customer
            LBLPROCESS.Text = "PROCESSING CUSTOMER UPLOAD"
            LBLPROCESS.Refresh()
            M = ""
            If rs.State <> 0 Then rs.Close()
            ' The customer upload checks the branch's own CUSTOMER table for rows whose flag for
            ' this branch is not yet Y.
            rs.Open("Select Top 1 Rno From CUSTOMER with (nolock)  Where isnull(BR" & Val(DefaultBranch) & ",'')<>'Y' ", cns)
            If rs.BOF = False Then

                rs.Close()
                Fld1 = FetchColADODB("Customer", "", MAINDB, server, 1)
                cns.Execute("if exists (select * from sysobjects where type='v' and name='CentralizedData') drop view CentralizedData else if exists (select * from sysobjects where type='u' and name='CentralizedData') drop table CentralizedData")
                cns.Execute("Select * into CentralizedData from CUSTOMER with (nolock) Where isnull(BR" & Val(DefaultBranch) & ",'')<>'Y' ")
                M = ""
                Dim rcus As New ADODB.Recordset
                ' Blanks the snapshot column of every other branch, read from the local Branch
                ' table. The own-branch column is left unchanged.
                rcus.Open("Select * from Branch with (nolock) where Branchcode not in(" & Val(DefaultBranch) & ")", cns, 3, 3)
                Do Until rcus.EOF
                    If Trim(M) <> "" Then M = M + ","
                    M = M + "BR" + Trim(Val(Trim(rcus.Fields("BranchCode").Value))) + "=''"
                    rcus.MoveNext()
                Loop
                If Trim(M) <> "" Then
                    cns.Execute("UpDate CentralizedData set " & Trim(M) & "")
                End If
                rcus.Close()
                ' cns is closed and reopened on MAINDB after the snapshot work, so the transaction
                ' starts on a fresh connection.
                If cns.State <> 0 Then cns.Close()
                cns = SKADODBConnection(MAINDB, server)
                cns.BeginTrans() : MainCn.BeginTrans()

                cns.Execute("Update Code set ParamCode=ParamCode ")

                MainCn.Execute("Update Code set ParamCode=ParamCode ")

                ' The head side reads the snapshot back through [conset.server], so the
                ' head-office instance must have a linked server of that name pointing at this
                ' branch's server.
                MainCn.Execute("Update CUSTOMER set de='T' where cuscode in(Select cuscode From [" & conset.server & "]." & cns.DefaultDatabase & ".Dbo.CentralizedData Where isnull(BR" & Val(DefaultBranch) & ",'')<>'Y')")
                MainCn.Execute("Insert into CUSTOMER (" & Fld1 & ") " & _
                               "Select " & Fld1 & " From " & "[" & conset.server & "]." & cns.DefaultDatabase & ".Dbo." & "CentralizedData Where isnull(BR" & Val(DefaultBranch) & ",'')<>'Y' ")
                MainCn.Execute("Delete from CUSTOMER where de='T' ")

                ' Flags the uploaded head-side copies for this branch, so the download step below
                ' does not send them back.
                MainCn.Execute("Update CUSTOMER set BR" & Val(DefaultBranch) & "='Y' where cuscode in(Select cuscode From [" & conset.server & "]." & cns.DefaultDatabase & ".Dbo.CentralizedData Where isnull(BR" & Val(DefaultBranch) & ",'')<>'Y')")
                cns.Execute("Update CUSTOMER set BR" & Val(DefaultBranch) & "='Y',Transfered='Y',TransferedDate='" & Format(Now, "dd/MMM/yyyy") & "',TransferedTime='" & Format(Now, "hh:mm:ss") & "' Where isnull(BR" & Val(DefaultBranch) & ",'')<>'Y'  ")
                ' Commits the head side first and the branch side second.
                MainCn.CommitTrans() : cns.CommitTrans()
            End If


            SKBar.Value = SKBar.Value + 1
            SKBar.Refresh()


            
            LBLPROCESS.Text = "PROCESSING CUSTOMER DOWNLOAD"
            LBLPROCESS.Refresh()
            If rs.State <> 0 Then rs.Close()
            ' The download reads the live head-side CUSTOMER table, filtered on this branch's
            ' flag, with no snapshot.
            rs.Open("Select Top 1 Rno From CUSTOMER  with (nolock) Where isnull(BR" & Val(DefaultBranch) & ",'')<>'Y' ", MainCn)
            If rs.BOF = False Then
                Fld1 = FetchColADODB("Customer", "", MAINDB, server, 1)


                cns.BeginTrans() : MainCn.BeginTrans()

                MainCn.Execute("Update Code set ParamCode=ParamCode ")

                cns.Execute("Update Code set ParamCode=ParamCode ")


                cns.Execute("Update CUSTOMER set de='T' where cuscode in(Select cuscode From [" & HOServer & "]." & MainCn.DefaultDatabase & ".Dbo.CUSTOMER Where isnull(BR" & Val(DefaultBranch) & ",'')<>'Y')")
                cns.Execute("Insert into CUSTOMER (" & Fld1 & ") " & _
                               "Select " & Fld1 & " From " & "[" & HOServer & "]." & MainCn.DefaultDatabase & ".Dbo.CUSTOMER Where isnull(BR" & Val(DefaultBranch) & ",'')<>'Y' ")
                cns.Execute("Delete from CUSTOMER where de='T' ")

                ' Only Transfered is set on the local copies. This branch's BR column on them
                ' keeps the value copied from the head side.
                cns.Execute("Update CUSTOMER set Transfered='Y' where cuscode in(Select cuscode From [" & HOServer & "]." & MainCn.DefaultDatabase & ".Dbo.CUSTOMER Where isnull(BR" & Val(DefaultBranch) & ",'')<>'Y')")


                ' Flags the head-side customers as sent to this branch and stamps the date and
                ' time.
                MainCn.Execute("Update CUSTOMER set BR" & Val(DefaultBranch) & "='Y',Transfered='Y',TransferedDate='" & Format(Now, "dd/MMM/yyyy") & "',TransferedTime='" & Format(Now, "hh:mm:ss") & "' Where isnull(BR" & Val(DefaultBranch) & ",'')<>'Y'  ")


                cns.CommitTrans() : MainCn.CommitTrans()
            End If


            SKBar.Value = SKBar.Value + 1
            SKBar.Refresh()

            'Master FOR AcHeadMaster
            LBLPROCESS.Text = "PROCESSING ACHEAD UPLOAD"
            LBLPROCESS.Refresh()
            If rs.State <> 0 Then rs.Close()
            ' The account-head upload runs on CnT, because AcHeadMaster lives in the branch's
            ' transaction database.
            rs.Open("Select Top 1 Rno From ACHEADMASTER with (nolock)  Where isnull(BR" & Val(DefaultBranch) & ",'')<>'Y' ", CnT)
            If rs.BOF = False Then

                Fld1 = FetchColADODB("AcHeadMaster", "", TRANDB, server, 1)
                CnT.Execute("if exists (select * from sysobjects where type='v' and name='CentralizedData') drop view CentralizedData else if exists (select * from sysobjects where type='u' and name='CentralizedData') drop table CentralizedData")
                CnT.Execute("Select * into CentralizedData from ACHEADMASTER with (nolock) Where isnull(BR" & Val(DefaultBranch) & ",'')<>'Y' ")
                Dim rcus As New ADODB.Recordset
                M = ""
                ' Branch lives in the main database, so the list of other branches is read through
                ' cns even though the snapshot is on CnT.
                rcus.Open("Select * from Branch with (nolock) where Branchcode not in(" & Val(DefaultBranch) & ")", cns, 3, 3)
                Do Until rcus.EOF
                    If Trim(M) <> "" Then M = M + ","
                    M = M + "BR" + Trim(Val(Trim(rcus.Fields("BranchCode").Value))) + "=''"
                    rcus.MoveNext()
                Loop
                If Trim(M) <> "" Then
                    CnT.Execute("UpDate CentralizedData set " & Trim(M) & "")
                End If
                rcus.Close()

                CnT.BeginTrans() : TranCn.BeginTrans()

                ' Rewrites the Lok column of every BControl row with its own value on both sides,
                ' so each side holds locks on BControl for the length of its transaction.
                CnT.Execute("Update Bcontrol set Lok=Lok ")

                TranCn.Execute("Update BControl set Lok=Lok ")

                ' Marks the head-side account heads by cuscode, reading the snapshot back from the
                ' branch through [conset.server].
                TranCn.Execute("Update ACHEADMASTER set de='T' where cuscode in(Select cuscode From [" & conset.server & "]." & CnT.DefaultDatabase & ".Dbo.CentralizedData Where isnull(BR" & Val(DefaultBranch) & ",'')<>'Y')")
                TranCn.Execute("Insert into ACHEADMASTER (" & Fld1 & ") " & _
                               "Select " & Fld1 & " From " & "[" & conset.server & "]." & CnT.DefaultDatabase & ".Dbo." & "CentralizedData Where isnull(BR" & Val(DefaultBranch) & ",'')<>'Y' ")
                TranCn.Execute("Delete from ACHEADMASTER where de='T' ")

                ' Flags the uploaded head-side copies for this branch so the download step below
                ' skips them.
                TranCn.Execute("Update ACHEADMASTER set BR" & Val(DefaultBranch) & "='Y' where cuscode in(Select cuscode From [" & conset.server & "]." & CnT.DefaultDatabase & ".Dbo.CentralizedData Where isnull(BR" & Val(DefaultBranch) & ",'')<>'Y')")

                CnT.Execute("Update ACHEADMASTER set BR" & Val(DefaultBranch) & "='Y',Transfered='Y',TransferedDate='" & Format(Now, "dd/MMM/yyyy") & "',TransferedTime='" & Format(Now, "hh:mm:ss") & "' Where isnull(BR" & Val(DefaultBranch) & ",'')<>'Y'  ")

                TranCn.CommitTrans() : CnT.CommitTrans()
            End If


            SKBar.Value = SKBar.Value + 1
            SKBar.Refresh()

            'Download Master
            LBLPROCESS.Text = "PROCESSING ACHEAD DOWNLOAD"
            LBLPROCESS.Refresh()
            If rs.State <> 0 Then rs.Close()
            ' The download check runs on TranCn, the head-office transaction database.
            rs.Open("Select Top 1 Rno From ACHEADMASTER  with (nolock) Where isnull(BR" & Val(DefaultBranch) & ",'')<>'Y' ", TranCn)
            If rs.BOF = False Then
                Fld1 = FetchColADODB("AcHeadMaster", "", TRANDB, server, 1)
                TranCn.Execute("if exists (select * from sysobjects where type='v' and name='CentralizedData') drop view CentralizedData else if exists (select * from sysobjects where type='u' and name='CentralizedData') drop table CentralizedData")
                ' This time the snapshot is built on the head-office side, so the branch reads it
                ' through [conset.HOServer].
                TranCn.Execute("Select * into CentralizedData from ACHEADMASTER B with (NoLock) Where isnull(B.BR" & Val(DefaultBranch) & ",'')<>'Y'  ")
                ' Only TranCn takes the BControl lock in this step.
                CnT.BeginTrans() : TranCn.BeginTrans()

                TranCn.Execute("Update BControl set Lok=Lok ")

                ' Marks, inserts and deletes local account heads by cuscode, then sets Transfered
                ' on the new copies.
                CnT.Execute("Update ACHEADMASTER set de='T' where cuscode in(Select cuscode From [" & conset.HOServer & "]." & TranCn.DefaultDatabase & ".Dbo.CentralizedData Where isnull(BR" & Val(DefaultBranch) & ",'')<>'Y')")
                CnT.Execute("Insert into ACHEADMASTER (" & Fld1 & ") " & _
                               "Select " & Fld1 & " From " & "[" & conset.HOServer & "]." & TranCn.DefaultDatabase & ".Dbo.CentralizedData Where isnull(BR" & Val(DefaultBranch) & ",'')<>'Y' ")
                CnT.Execute("Delete from ACHEADMASTER where de='T' ")
                CnT.Execute("Update ACHEADMASTER set Transfered='Y' where cuscode in(Select cuscode From [" & conset.HOServer & "]." & TranCn.DefaultDatabase & ".Dbo.CentralizedData Where isnull(BR" & Val(DefaultBranch) & ",'')<>'Y')")

                TranCn.Execute("Update ACHEADMASTER set BR" & Val(DefaultBranch) & "='Y',Transfered='Y',TransferedDate='" & Format(Now, "dd/MMM/yyyy") & "',TransferedTime='" & Format(Now, "hh:mm:ss") & "' Where isnull(BR" & Val(DefaultBranch) & ",'')<>'Y'  ")
                CnT.CommitTrans() : TranCn.CommitTrans()
            End If
            SKBar.Value = SKBar.Value + 1
            SKBar.Refresh()
            ' Forces the bar full and closes all four connections before the closing message.
            SKBar.Value = SKBar.Maximum
            SKBar.Refresh()
            If MainCn.State <> 0 Then MainCn.Close()
            If TranCn.State <> 0 Then TranCn.Close()
            If cns.State <> 0 Then cns.Close()
            If CnT.State <> 0 Then CnT.Close()
            MsgBox("Finished")
            ' Closing through CmdExit_Click fires FormClosed, which returns control to MainForm.
            CmdExit_Click(CmdExit, SKClick)
            Exit Sub
        End If
' Bl is 1 once the steps start, so all four connections go through RollbackOpen. Those without an
' open transaction are left as they are.
PushErr:
        If Trim(Err.Description) <> "" Then
            M = Err.Description
            If Bl = 1 Then
                RollbackOpen(MainCn) : RollbackOpen(cns) : RollbackOpen(TranCn) : RollbackOpen(CnT)
            ElseIf Bl = 2 Then
                RollbackOpen(cns)
            End If
            MsgBox(M)
        End If
    End Sub

    ''' <summary>
    ''' On each tick the timer compares MainForm's two date pickers. Once the from date is later
    ''' than the to date, the timer stops, the message is shown and End terminates the application
    ''' at once.
    ''' </summary>
    Private Sub SkTimer_Tick(ByVal sender As Object, ByVal e As System.EventArgs) Handles SkTimer.Tick
        If MainForm.DtpFrDate.value <= MainForm.DtpToDate.Value Then Else SkTimer.Enabled = False : MsgBox("License Expired") : End
    End Sub

    ''' <summary>
    ''' Used both by the button and by each import routine after a successful run. Closing the form
    ''' fires FormClosed.
    ''' </summary>
    Private Sub CmdExit_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmdExit.Click
        Me.Close()
    End Sub

    ' Rolls back the connection's transaction if one is open; does nothing otherwise.
    Private Sub RollbackOpen(ByVal Cn As ADODB.Connection)
        Try
            ' The empty Catch discards any error from RollbackTrans. Calling this on an open
            ' connection with no pending transaction, as PushErr can, therefore does not raise a
            ' second error inside the handler.
            If Cn IsNot Nothing AndAlso Cn.State <> 0 Then Cn.RollbackTrans()
        Catch
        End Try
    End Sub
End Class
