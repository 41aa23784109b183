' Copies branch data from a source SQL Server database into the local transaction and main
' databases, then flags or deletes the copied rows at the source. The source is reached through a
' linked server whose name the user types. Load fills the source code and server from parameter
' values. The Start button either hands the work to DataTransfer for a few company codes or runs
' its own longer sequence. Both routines open one ADODB connection to the source and one to the
' target, first on the transaction database and then on the matching MAIN database, and handle one
' table per step inside paired transactions. A timer compares two dates on the main form and ends
' the application when the from date passes the to date.
Imports CrystalDecisions.Shared
Imports CrystalDecisions.CrystalReports.Engine
Imports System.Math
Imports System.Data.SqlClient
Imports System.Management

''' <summary>
''' Transfer state lives in locals of DataTransfer and CmdStart_Click, so each run opens fresh
''' connections and starts with no transaction flagged as open.
''' </summary>
Public Class FrmDataReceive
    Inherits System.Windows.Forms.Form
    Dim RecTotal As Double
    Dim R As Integer
    Dim SkChk As Boolean
    Dim DefaultWt As Double
    Dim StrColumn As String
    Dim StrInsert As String
    Dim TRANS As SqlTransaction
    Dim MAINS As SqlTransaction
    Dim EntMode As Integer
    Dim EReceiptNo As Long
    Dim EYearNo As String
    Dim ERefNo As Double

    ''' <summary>
    ''' Runs every time the form regains focus, so the fixed 440 by 195 size is restored even if the
    ''' window was resized, and KeyPreview stays on so the form sees key events before its controls.
    ''' </summary>
    Private Sub FrmDataReceive_Activated(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Activated
        Me.Width = 440
        Me.Height = 195
        Me.KeyPreview = True
    End Sub

    ''' <summary>
    ''' Sets the same fixed size as Activated and starts the licence timer before any transfer can
    ''' begin.
    ''' </summary>
    Private Sub FrmDataReceive_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.Width = 440
        Me.Height = 195
        Me.SkTimer.Enabled = True
        Me.KeyPreview = True
        ' The source code comes from the ESTIMATECODE parameter. Both transfer routines build the
        ' source database names from this text, so it has to pass their letters, digits and
        ' underscore check.
        Me.TxtFromDataBase.Text = Trim(SKPARAMCONTROL("ESTIMATECODE", "ParamText"))
        ' The server name from ESTIMATESERVER is placed inside square brackets in every
        ' cross-server query, which is why the transfer routines reject a name containing "]".
        Me.TxtServerName.Text = Trim(SKPARAMCONTROL("ESTIMATESERVER", "ParamText"))
        ' The target box only shows COMPCODE. The queries write into TRANDB and MAINDB, and this
        ' box is only checked for being non-empty here and for length 5 when it loses focus.
        Me.TxtToDataBase.Text = Trim(COMPCODE)
    End Sub

    ''' <summary>
    ''' Short transfer used for a few company codes. It moves sales, collection, purchase and
    ''' outstanding rows out of the source transaction database, deleting them there once copied. It
    ''' then refreshes master tables from the source MAIN database. Every step follows the same
    ''' shape: read the column list, begin transactions, flag source rows, copy through the linked
    ''' server on the target connection, flag or delete at the source, commit, and advance the
    ''' progress bar.
    ''' </summary>
    Private Sub DataTransfer()
        Dim VSql As String
        Dim FROMDB As String
        Dim FROMMAINDB As String
        Dim SqlMainTable As New ADODB.Connection
        Dim VErrValue As Integer
        Dim Intable As New ADODB.Connection
        Dim TranDt As String
        TranDt = ""
        On Error GoTo ERR1
        ' Mid from Len-3 keeps the last four characters of TRANDB. For example, TRANDB "BRNCH0001"
        ' with source text "SRC01" gives FROMDB "SRC010001". If TRANDB is shorter than four
        ' characters, the start position falls below 1, Mid raises an error, and control goes to
        ' ERR1 with VErrValue still 0, so nothing is rolled back.
        FROMDB = Trim(Me.TxtFromDataBase.Text) + Mid(Trim(TRANDB), Len(Trim(TRANDB)) - 3)
        If Intable.State <> 0 Then Intable.Close()
        ' Both connections are opened before the input checks below, so every early exit goes
        ' through CLOSECONN to close them again.
        Intable = SKADODBCONNECTION(FROMDB, Trim(Me.TxtServerName.Text))
        If SqlMainTable.State <> 0 Then SqlMainTable.Close()
        SqlMainTable = SKADODBCONNECTION(TRANDB, Trim(SERVER))
        ' The 320-second command timeout applies to every Execute on these connections, including
        ' the cross-server inserts that can move many rows.
        Intable.CommandTimeout = 320
        SqlMainTable.CommandTimeout = 320
        ' An empty source or target box ends the run quietly without a message, after closing both
        ' connections.
        If Trim(Me.TxtToDataBase.Text) = "" Or Trim(Me.TxtFromDataBase.Text) = "" Then GoTo CLOSECONN
        ' The server name goes between brackets and FROMDB is joined unquoted into SQL, so a "]"
        ' in the server or any character outside A-Z, a-z, 0-9 and _ in the source code stops the
        ' run. The Like pattern matches when at least one such character appears anywhere in the
        ' text.
        If InStr(Me.TxtServerName.Text, "]") > 0 Or Trim(Me.TxtFromDataBase.Text) Like "*[!A-Za-z0-9_]*" Then
            MsgBox("Invalid Server Or DataBase Name")
            GoTo CLOSECONN
        End If
        ' Maximum 40 leaves room for every step. This routine advances at most 24 times from the
        ' starting value of 1, reaching 25 at most, before the end sets the bar to Maximum.
        SKBar.Maximum = 40 : SKBar.Value = 1 : SKBar.Refresh()
        On Error GoTo ERR1
        ' VErrValue tells ERR1 what to undo: 0 means no transaction is open, 1 means both
        ' connections have one, and 2 means only the target has one. Each step sets it only after
        ' its BeginTrans calls succeed.
        VErrValue = 1
        VErrValue = 0
        ' When the source and target transaction databases have the same name (compared
        ' case-insensitively), the account head step is skipped, because copying a table onto
        ' itself would duplicate and then delete rows.
        If UCase(Trim(TRANDB)) <> UCase(Trim(FROMDB)) Then
            LBLPROCESS.Text = "PROCESSING ACHEAD DOWNLOAD" : LBLPROCESS.Refresh()
            ' FetchColADODB returns the column list for the table in BACKDB. The same list is used
            ' for both the insert and the select, so the source table must contain every column it
            ' names.
            VSql = FetchColADODB("AcHeadMaster", "", BACKDB, SERVER, 1)
            Intable.BeginTrans() : SqlMainTable.BeginTrans()
            VErrValue = 1
            ' For the listed source codes and company codes, unsent account heads are flagged
            ' Transfered='Y'. Otherwise the flag is set to empty. The copy below filters on BckUp,
            ' so this branch only changes what Transfered holds at the source.
            If UCase(Trim(Me.TxtFromDataBase.Text)) = "SRILJ" Or UCase(Trim(COMPCODE)) = "SRR69" Or UCase(Trim(COMPCODE)) = "SRR70" Or UCase(Trim(COMPCODE)) = "SRR11" Or UCase(Trim(Me.TxtFromDataBase.Text)) = "SRIKA" Or UCase(Trim(Me.TxtFromDataBase.Text)) = "SRR10" Then
                Intable.Execute("Update AcHeadMaster set Transfered='Y' where isnull(Transfered,'')<>'Y' ")
            Else
                Intable.Execute("Update AcHeadMaster set Transfered='' where isnull(Transfered,'')<>'Y' ")
            End If
            ' Marks with de='T' each target account head whose cuscode matches an unsent source
            ' row. Those old copies are deleted after the fresh rows are inserted, which replaces
            ' them by key.
            SqlMainTable.Execute("UpDate AcHeadMaster Set de='T' from AcHeadMaster A,[" + Me.TxtServerName.Text + "]." + FROMDB + ".Dbo.AcHeadMaster B WITH (NOLOCK) where b.cuscode=a.cuscode and isnull(b.bckup,'')<>'Y' ")
            ' Inserts every source row not yet backed up. The target connection reads the source
            ' through the linked-server four-part name.
            SqlMainTable.Execute("Insert Into AcHeadMaster (" + VSql + ") Select " + VSql + " From [" + Me.TxtServerName.Text + "]." + FROMDB + ".Dbo.AcHeadMaster  WITH (NOLOCK) where isnull(bckup,'')<>'Y' ")
            ' Deletes only the rows marked two statements earlier. The freshly inserted rows keep
            ' the de value they carried at the source.
            SqlMainTable.Execute("Delete from AcHeadMaster where de='T'")
            ' Flagging the source rows as backed up is what stops the next run from copying them
            ' again.
            Intable.Execute("Update AcHeadMaster set BckUp='Y' where isnull(BckUp,'')<>'Y' ")
            ' The target commits before the source. Both commits come after all statements of the
            ' step have run, so an error anywhere earlier rolls back both sides through ERR1.
            SqlMainTable.CommitTrans() : Intable.CommitTrans()
            SKBar.Value = SKBar.Value + 1 : SKBar.Refresh()
        End If
        VErrValue = 0
        LBLPROCESS.Text = "PROCESSING SALES DOWNLOAD" : LBLPROCESS.Refresh()
        ' From here on, steps run even when the account head step was skipped.
        VSql = FetchColADODB("Sales", "", BACKDB, SERVER, 1)
        Intable.BeginTrans() : SqlMainTable.BeginTrans()
        VErrValue = 1
        ' Flags every unsent sales row at the source as 'Y' inside the source transaction, so the
        ' insert and delete below both act on exactly the flagged set.
        Intable.Execute("Update Sales set Transfered='Y' where isnull(Transfered,'')<>'Y' ")
        ' WITH (NOLOCK) reads uncommitted data. That lets the target see the Transfered='Y' flags
        ' just written by the still-open source transaction instead of waiting on its locks.
        SqlMainTable.Execute("Insert Into Sales (" + VSql + ") Select " + VSql + " From [" + Me.TxtServerName.Text + "]." + FROMDB + ".Dbo.Sales  WITH (NOLOCK) where isnull(Transfered,'')='Y' ")
        ' Sales rows are moved rather than kept: once copied they are deleted from the source, and
        ' a rollback through ERR1 restores them.
        Intable.Execute("Delete from Sales where isnull(Transfered,'')='Y' ")
        SqlMainTable.CommitTrans() : Intable.CommitTrans()
        SKBar.Value = SKBar.Value + 1 : SKBar.Refresh()
        VErrValue = 0
        LBLPROCESS.Text = "PROCESSING SALESTMP DOWNLOAD" : LBLPROCESS.Refresh()
        ' SalesTmp is moved the same way: flag, copy the flagged rows, delete them at the source.
        VSql = FetchColADODB("SalesTmp", "", BACKDB, SERVER, 1)
        Intable.BeginTrans() : SqlMainTable.BeginTrans()
        VErrValue = 1
        Intable.Execute("Update SalesTmp set Transfered='Y' where isnull(Transfered,'')<>'Y' ")
        SqlMainTable.Execute("Insert Into SalesTmp (" + VSql + ") Select " + VSql + " From [" + Me.TxtServerName.Text + "]." + FROMDB + ".Dbo.SalesTmp  WITH (NOLOCK) where isnull(Transfered,'')='Y' ")
        Intable.Execute("Delete from SalesTmp where isnull(Transfered,'')='Y' ")
        SqlMainTable.CommitTrans() : Intable.CommitTrans()
        SKBar.Value = SKBar.Value + 1 : SKBar.Refresh()
        VErrValue = 0
        LBLPROCESS.Text = "PROCESSING ESTSALES DOWNLOAD" : LBLPROCESS.Refresh()
        VSql = FetchColADODB("EstSales", "", BACKDB, SERVER, 1)
        Intable.BeginTrans() : SqlMainTable.BeginTrans()
        VErrValue = 1
        ' All unsent EstSales rows are flagged so that both inserts below read the same set.
        Intable.Execute("Update EstSales set Transfered='Y' where isnull(Transfered,'')<>'Y' ")
        SqlMainTable.Execute("Insert Into EstSales (" + VSql + ") Select " + VSql + " From [" + Me.TxtServerName.Text + "]." + FROMDB + ".Dbo.EstSales  WITH (NOLOCK) where isnull(Transfered,'')='Y' ")
        ' A second copy of the same flagged rows goes into the EstSales table of BACKDB, inside
        ' the same target transaction.
        SqlMainTable.Execute("Insert Into " & BACKDB & ".Dbo.EstSales (" + VSql + ") Select " + VSql + " From [" + Me.TxtServerName.Text + "]." + FROMDB + ".Dbo.EstSales  WITH (NOLOCK) where isnull(Transfered,'')='Y' ")
        Intable.Execute("Delete from EstSales where isnull(Transfered,'')='Y' ")
        SqlMainTable.CommitTrans() : Intable.CommitTrans()
        SKBar.Value = SKBar.Value + 1 : SKBar.Refresh()

        VErrValue = 0
        LBLPROCESS.Text = "PROCESSING ESTSALES DOWNLOAD" : LBLPROCESS.Refresh()
        ' The previous step deleted every flagged row, so this pass only finds EstSales rows added
        ' to the source in between. It copies them into the BACKDB table only, not into the
        ' transaction database.
        VSql = FetchColADODB("EstSales", "", BACKDB, SERVER, 1)
        Intable.BeginTrans() : SqlMainTable.BeginTrans()
        VErrValue = 1
        Intable.Execute("Update EstSales set Transfered='Y' where isnull(Transfered,'')<>'Y' ")
        SqlMainTable.Execute("Insert Into " & BACKDB & ".Dbo.EstSales (" + VSql + ") Select " + VSql + " From [" + Me.TxtServerName.Text + "]." + FROMDB + ".Dbo.EstSales  WITH (NOLOCK) where isnull(Transfered,'')='Y' ")
        Intable.Execute("Delete from EstSales where isnull(Transfered,'')='Y' ")
        SqlMainTable.CommitTrans() : Intable.CommitTrans()
        SKBar.Value = SKBar.Value + 1 : SKBar.Refresh()

        VErrValue = 0
        LBLPROCESS.Text = "PROCESSING SALESSTONE DOWNLOAD" : LBLPROCESS.Refresh()
        VSql = FetchColADODB("SalesStone", "", BACKDB, SERVER, 1)
        Intable.BeginTrans() : SqlMainTable.BeginTrans()
        VErrValue = 1
        ' SalesStone is moved: flagged, copied, then deleted at the source.
        Intable.Execute("Update SalesStone set Transfered='Y' where isnull(Transfered,'')<>'Y' ")
        SqlMainTable.Execute("Insert Into SALESSTONE (" + VSql + ") Select " + VSql + " From [" + Me.TxtServerName.Text + "]." + FROMDB + ".Dbo.SALESSTONE  WITH (NOLOCK) where isnull(Transfered,'')='Y' ")
        Intable.Execute("Delete from SALESSTONE where isnull(Transfered,'')='Y' ")
        SqlMainTable.CommitTrans() : Intable.CommitTrans()
        SKBar.Value = SKBar.Value + 1 : SKBar.Refresh()
        VErrValue = 0
        LBLPROCESS.Text = "PROCESSING COLLECTION DOWNLOAD" : LBLPROCESS.Refresh()
        VSql = FetchColADODB("Collection", "", BACKDB, SERVER, 1)
        Intable.BeginTrans() : SqlMainTable.BeginTrans()
        VErrValue = 1
        ' Collection rows are moved the same way, in their own pair of transactions, so a failure
        ' here leaves the earlier committed steps in place.
        Intable.Execute("Update Collection set Transfered='Y' where isnull(Transfered,'')<>'Y' ")
        SqlMainTable.Execute("Insert Into COLLECTION (" + VSql + ") Select " + VSql + " From [" + Me.TxtServerName.Text + "]." + FROMDB + ".Dbo.COLLECTION  WITH (NOLOCK) where isnull(Transfered,'')='Y' ")
        Intable.Execute("Delete from COLLECTION where isnull(Transfered,'')='Y' ")
        SqlMainTable.CommitTrans() : Intable.CommitTrans()
        SKBar.Value = SKBar.Value + 1 : SKBar.Refresh()
        VErrValue = 0
        LBLPROCESS.Text = "PROCESSING COLLECTIONTMP DOWNLOAD" : LBLPROCESS.Refresh()
        VSql = FetchColADODB("CollectionTmp", "", BACKDB, SERVER, 1)
        Intable.BeginTrans() : SqlMainTable.BeginTrans()
        VErrValue = 1
        ' CollectionTmp follows the same move pattern as Collection.
        Intable.Execute("Update CollectionTmp set Transfered='Y' where isnull(Transfered,'')<>'Y' ")
        SqlMainTable.Execute("Insert Into CollectionTmp (" + VSql + ") Select " + VSql + " From [" + Me.TxtServerName.Text + "]." + FROMDB + ".Dbo.CollectionTmp  WITH (NOLOCK) where isnull(Transfered,'')='Y' ")
        Intable.Execute("Delete from CollectionTmp where isnull(Transfered,'')='Y' ")
        SqlMainTable.CommitTrans() : Intable.CommitTrans()
        SKBar.Value = SKBar.Value + 1 : SKBar.Refresh()
        VErrValue = 0
        LBLPROCESS.Text = "PROCESSING DPURCHASE DOWNLOAD" : LBLPROCESS.Refresh()
        VSql = FetchColADODB("DPurchase", "", BACKDB, SERVER, 1)
        Intable.BeginTrans() : SqlMainTable.BeginTrans()
        VErrValue = 1
        ' DPurchase rows are moved: flagged, copied to the target, then deleted at the source.
        Intable.Execute("Update DPurchase set Transfered='Y' where isnull(Transfered,'')<>'Y' ")
        SqlMainTable.Execute("Insert Into DPURCHASE (" + VSql + ") Select " + VSql + " From [" + Me.TxtServerName.Text + "]." + FROMDB + ".Dbo.DPURCHASE  WITH (NOLOCK) where isnull(Transfered,'')='Y' ")
        Intable.Execute("Delete from DPURCHASE where isnull(Transfered,'')='Y' ")
        SqlMainTable.CommitTrans() : Intable.CommitTrans()
        SKBar.Value = SKBar.Value + 1 : SKBar.Refresh()
        VErrValue = 0
        LBLPROCESS.Text = "PROCESSING OUTSTANDING DOWNLOAD" : LBLPROCESS.Refresh()
        ' The outstanding column list is read from TRANDB, not BACKDB, so the source table must
        ' match the live transaction database layout.
        VSql = FetchColADODB("OutStanding", "", TRANDB, SERVER, 1)
        Intable.BeginTrans() : SqlMainTable.BeginTrans()
        VErrValue = 1
        Intable.Execute("Update Outstanding set Transfered='Y' where isnull(Transfered,'')<>'Y' ")
        SqlMainTable.Execute("Insert Into OUTSTANDING (" + VSql + ") Select " + VSql + " From [" + Me.TxtServerName.Text + "]." + FROMDB + ".Dbo.OUTSTANDING  WITH (NOLOCK) where isnull(Transfered,'')='Y' ")
        Intable.Execute("Delete from OUTSTANDING where isnull(Transfered,'')='Y' ")
        SqlMainTable.CommitTrans() : Intable.CommitTrans()
        SKBar.Value = SKBar.Value + 1 : SKBar.Refresh()

        ' The transaction database steps are done. Both connections are reopened on the master
        ' databases: the source on its MAIN database and the target on MAINDB.
        If Intable.State <> 0 Then Intable.Close()
        ' The source master name is the source code plus "MAIN", for example "SRC01" becomes
        ' "SRC01MAIN". It is made only of text that already passed the character check.
        FROMMAINDB = Trim(Me.TxtFromDataBase.Text) + "MAIN"
        Intable = SKADODBCONNECTION(FROMMAINDB, Trim(Me.TxtServerName.Text))
        If SqlMainTable.State <> 0 Then SqlMainTable.Close()
        SqlMainTable = SKADODBCONNECTION(MAINDB, SERVER)
        Intable.CommandTimeout = 320
        SqlMainTable.CommandTimeout = 320
        ' Master tables are refreshed only when the two MAIN databases differ by name, compared
        ' case-insensitively.
        If UCase(Trim(MAINDB)) <> UCase(Trim(FROMMAINDB)) Then
            VErrValue = 0
            LBLPROCESS.Text = "PROCESSING CUSTOMER DOWNLOAD" : LBLPROCESS.Refresh()
            VSql = FetchColADODB("Customer", "", MAINDB, SERVER, 1)
            Intable.BeginTrans() : SqlMainTable.BeginTrans()
            VErrValue = 1
            ' Turns NULL BckUp values into empty strings. The filters below treat NULL and empty
            ' alike through isnull, so the set of rows picked up does not change.
            Intable.Execute("Update Customer set BckUp='' where isnull(BckUp,'')<>'Y' ")
            ' Marks target customers that are about to be replaced. Matching is on cuscode against
            ' source rows not yet backed up.
            SqlMainTable.Execute("UpDate Customer Set de='T' from Customer A,[" + Me.TxtServerName.Text + "]." + FROMMAINDB + ".Dbo.Customer B WITH (NOLOCK) where b.cuscode=a.cuscode and isnull(b.bckup,'')<>'Y' ")
            SqlMainTable.Execute("Insert Into Customer (" + VSql + ") Select " + VSql + " From [" + Me.TxtServerName.Text + "]." + FROMMAINDB + ".Dbo.Customer  WITH (NOLOCK) where isnull(bckup,'')<>'Y' ")
            SqlMainTable.Execute("Delete from Customer where de='T'")
            ' Flags the source customers as backed up once they are copied. The source keeps its
            ' rows because master data stays live there.
            Intable.Execute("Update Customer set BckUp='Y' where isnull(BckUp,'')<>'Y' ")
            SqlMainTable.CommitTrans() : Intable.CommitTrans()
            SKBar.Value = SKBar.Value + 1 : SKBar.Refresh()
            VErrValue = 0
            ' The first customer pass has flagged every source row 'Y', so this pass copies only
            ' customers added to the source since then.
            LBLPROCESS.Text = "PROCESSING CUSTOMER DOWNLOAD" : LBLPROCESS.Refresh()
            VSql = FetchColADODB("Customer", "", MAINDB, SERVER, 1)
            Intable.BeginTrans() : SqlMainTable.BeginTrans()
            VErrValue = 1
            Intable.Execute("Update Customer set BckUp='' where isnull(BckUp,'')<>'Y' ")
            SqlMainTable.Execute("UpDate Customer Set de='T' from Customer A,[" + Me.TxtServerName.Text + "]." + FROMMAINDB + ".Dbo.Customer B WITH (NOLOCK) where b.cuscode=a.cuscode and isnull(b.bckup,'')<>'Y' ")
            SqlMainTable.Execute("Insert Into Customer (" + VSql + ") Select " + VSql + " From [" + Me.TxtServerName.Text + "]." + FROMMAINDB + ".Dbo.Customer  WITH (NOLOCK) where isnull(bckup,'')<>'Y' ")
            SqlMainTable.Execute("Delete from Customer where de='T'")
            Intable.Execute("Update Customer set BckUp='Y' where isnull(BckUp,'')<>'Y' ")
            SqlMainTable.CommitTrans() : Intable.CommitTrans()
            SKBar.Value = SKBar.Value + 1 : SKBar.Refresh()
            VErrValue = 0
            LBLPROCESS.Text = "PROCESSING CUSTOMERDETAILS DOWNLOAD" : LBLPROCESS.Refresh()
            ' Customer details are replaced by cuscode in the same way as customers, with the same
            ' normalise, mark, insert, delete and flag order.
            VSql = FetchColADODB("CustomerDetails", "", MAINDB, SERVER, 1)
            Intable.BeginTrans() : SqlMainTable.BeginTrans()
            VErrValue = 1
            Intable.Execute("Update CUSTOMERDETAILS set BckUp='' where isnull(BckUp,'')<>'Y' ")
            SqlMainTable.Execute("UpDate CUSTOMERDETAILS Set de='T' from CUSTOMERDETAILS A,[" + Me.TxtServerName.Text + "]." + FROMMAINDB + ".Dbo.CUSTOMERDETAILS B WITH (NOLOCK) where b.cuscode=a.cuscode and isnull(b.bckup,'')<>'Y' ")
            SqlMainTable.Execute("Insert Into CUSTOMERDETAILS (" + VSql + ") Select " + VSql + " From [" + Me.TxtServerName.Text + "]." + FROMMAINDB + ".Dbo.CUSTOMERDETAILS  WITH (NOLOCK) where isnull(bckup,'')<>'Y' ")
            SqlMainTable.Execute("Delete from CUSTOMERDETAILS where de='T'")
            Intable.Execute("Update CUSTOMERDETAILS set BckUp='Y' where isnull(BckUp,'')<>'Y' ")
            SqlMainTable.CommitTrans() : Intable.CommitTrans()
            SKBar.Value = SKBar.Value + 1 : SKBar.Refresh()
            VErrValue = 0
            LBLPROCESS.Text = "PROCESSING OPERATOR DOWNLOAD" : LBLPROCESS.Refresh()
            VSql = FetchColADODB("Operator", "", MAINDB, SERVER, 1)
            ' Operator is a full refresh that touches only the target, so only the target
            ' transaction is opened and VErrValue is set to 2.
            SqlMainTable.BeginTrans()
            VErrValue = 2
            ' Every existing target operator is marked. After the source rows are inserted, all
            ' the old ones are deleted, leaving exactly the source rows whose de is not 'Y'.
            SqlMainTable.Execute("Update Operator set de='T' ")
            SqlMainTable.Execute("Insert Into Operator (" + VSql + ") Select " + VSql + " From [" + Me.TxtServerName.Text + "]." + FROMMAINDB + ".Dbo.Operator where isnull(de,'')<>'Y' ")
            SqlMainTable.Execute("Delete from Operator where de='T' ")
            ' Applies to all target operators after the refresh: each is set as transferred and
            ' its Lok value is cleared.
            SqlMainTable.Execute("Update Operator set Transfered='Y',Lok='' ")
            SqlMainTable.CommitTrans()
            SKBar.Value = SKBar.Value + 1 : SKBar.Refresh()
            VErrValue = 0
            LBLPROCESS.Text = "PROCESSING BANK MASTER DOWNLOAD" : LBLPROCESS.Refresh()
            VSql = FetchColADODB("BankMaster", "", MAINDB, SERVER, 1)
            ' Bank master is fully replaced from the source without a filter. The source is not
            ' modified.
            SqlMainTable.BeginTrans()
            VErrValue = 2
            SqlMainTable.Execute("Update BankMaster set de='T' ")
            SqlMainTable.Execute("Insert Into BankMaster (" + VSql + ") Select " + VSql + " From [" + Me.TxtServerName.Text + "]." + FROMMAINDB + ".Dbo.BankMaster  ")
            SqlMainTable.Execute("Delete from BankMaster where de='T' ")
            SqlMainTable.Execute("Update BankMaster set Transfered='Y' ")
            SqlMainTable.CommitTrans()
            SKBar.Value = SKBar.Value + 1 : SKBar.Refresh()
            VErrValue = 0
            LBLPROCESS.Text = "PROCESSING COLLECTION MASTER DOWNLOAD" : LBLPROCESS.Refresh()
            VSql = FetchColADODB("CollectionMaster", "", MAINDB, SERVER, 1)
            ' Collection master is fully replaced from the source in the same way as bank master,
            ' and every target row is then set to Transfered='Y'.
            SqlMainTable.BeginTrans()
            VErrValue = 2
            SqlMainTable.Execute("Update CollectionMaster set de='T' ")
            SqlMainTable.Execute("Insert Into CollectionMaster (" + VSql + ") Select " + VSql + " From [" + Me.TxtServerName.Text + "]." + FROMMAINDB + ".Dbo.CollectionMaster ")
            SqlMainTable.Execute("Delete from CollectionMaster where de='T' ")
            SqlMainTable.Execute("Update CollectionMaster set Transfered='Y' ")
            SqlMainTable.CommitTrans()
            SKBar.Value = SKBar.Value + 1 : SKBar.Refresh()
            VErrValue = 0
            LBLPROCESS.Text = "PROCESSING CASHCOUNTER DOWNLOAD" : LBLPROCESS.Refresh()
            VSql = FetchColADODB("CashCounter", "", MAINDB, SERVER, 1)
            Intable.BeginTrans() : SqlMainTable.BeginTrans()
            VErrValue = 1
            Intable.Execute("Update CashCounter set BckUp='' where isnull(BckUp,'')<>'Y' ")
            ' COLLATE Latin1_General_CI_AI makes the code comparison case- and accent-insensitive.
            ' It also avoids a collation conflict when the two servers' columns use different
            ' collations. Rows due for replacement are marked ACTIVE='X' instead of de='T'.
            SqlMainTable.Execute("UpDate CashCounter Set ACTIVE='X' from CashCounter A,[" + Me.TxtServerName.Text + "]." + FROMMAINDB + ".Dbo.CashCounter B WITH (NOLOCK) where b.cashcountercode=a.cashcountercode  COLLATE Latin1_General_CI_AI and isnull(b.bckup,'')<>'Y' ")
            SqlMainTable.Execute("Insert Into CashCounter (" + VSql + ") Select " + VSql + " From [" + Me.TxtServerName.Text + "]." + FROMMAINDB + ".Dbo.CashCounter  WITH (NOLOCK) where isnull(bckup,'')<>'Y' ")
            SqlMainTable.Execute("Delete from CashCounter where ACTIVE='X'")
            Intable.Execute("Update CashCounter set BckUp='Y' where isnull(BckUp,'')<>'Y' ")
            SqlMainTable.CommitTrans() : Intable.CommitTrans()
            SKBar.Value = SKBar.Value + 1 : SKBar.Refresh()
            VErrValue = 0
            LBLPROCESS.Text = "PROCESSING CATEGORY DOWNLOAD" : LBLPROCESS.Refresh()
            VSql = FetchColADODB("CATEGORY", "", MAINDB, SERVER, 1)
            Intable.BeginTrans() : SqlMainTable.BeginTrans()
            VErrValue = 1
            Intable.Execute("Update CATEGORY set BckUp='' where isnull(BckUp,'')<>'Y' ")
            ' Category uses the same ACTIVE='X' replacement as cash counter, keyed on CATEGORYcode
            ' with the same collation override.
            SqlMainTable.Execute("UpDate CATEGORY Set ACTIVE='X' from CATEGORY A,[" + Me.TxtServerName.Text + "]." + FROMMAINDB + ".Dbo.CATEGORY B WITH (NOLOCK) where b.CATEGORYcode=a.CATEGORYcode  COLLATE Latin1_General_CI_AI and isnull(b.bckup,'')<>'Y' ")
            SqlMainTable.Execute("Insert Into CATEGORY (" + VSql + ") Select " + VSql + " From [" + Me.TxtServerName.Text + "]." + FROMMAINDB + ".Dbo.CATEGORY  WITH (NOLOCK) where isnull(bckup,'')<>'Y' ")
            SqlMainTable.Execute("Delete from CATEGORY where ACTIVE='X'")
            Intable.Execute("Update CATEGORY set BckUp='Y' where isnull(BckUp,'')<>'Y' ")
            SqlMainTable.CommitTrans() : Intable.CommitTrans()
            SKBar.Value = SKBar.Value + 1 : SKBar.Refresh()

            VErrValue = 0
            LBLPROCESS.Text = "PROCESSING TAGTYPE DOWNLOAD" : LBLPROCESS.Refresh()
            VSql = FetchColADODB("TAGTYPE", "", MAINDB, SERVER, 1)
            ' Tag types are fully replaced with only a target transaction. The marker is
            ' ACTIVE='X' on every existing row, and no transfer flag is set afterwards.
            SqlMainTable.BeginTrans()
            VErrValue = 2
            SqlMainTable.Execute("Update TAGTYPE set ACTIVE='X' ")
            SqlMainTable.Execute("Insert Into TAGTYPE (" + VSql + ") Select " + VSql + " From [" + Me.TxtServerName.Text + "]." + FROMMAINDB + ".Dbo.TAGTYPE ")
            SqlMainTable.Execute("Delete from TAGTYPE where ACTIVE='X' ")
            SqlMainTable.CommitTrans()
            SKBar.Value = SKBar.Value + 1 : SKBar.Refresh()


            VErrValue = 0
            LBLPROCESS.Text = "PROCESSING PRODUCT DOWNLOAD" : LBLPROCESS.Refresh()
            VSql = FetchColADODB("PRODUCT", "", MAINDB, SERVER, 1)
            ' For product, the target transaction begins before the source one. There is no BckUp
            ' normalising step at the source, and VErrValue becomes 1 only after both have begun.
            SqlMainTable.BeginTrans() : Intable.BeginTrans()
            VErrValue = 1
            ' Target products are marked ACTIVE='X' when an unsent source product shares their
            ' procode, so they are dropped after the fresh copies arrive.
            SqlMainTable.Execute("UpDate PRODUCT Set active='X' from PRODUCT A,[" + Me.TxtServerName.Text + "]." + FROMMAINDB + ".Dbo.PRODUCT B WITH (NOLOCK) where b.procode=a.procode and isnull(b.bckup,'')<>'Y' ")
            SqlMainTable.Execute("Insert Into PRODUCT (" + VSql + ") Select " + VSql + " From [" + Me.TxtServerName.Text + "]." + FROMMAINDB + ".Dbo.PRODUCT where isnull(bckup,'')<>'Y'")
            SqlMainTable.Execute("Delete from PRODUCT where ACTIVE='X' ")
            ' Flags the source products as backed up, so an unchanged product is not sent again
            ' until something at the source clears its BckUp.
            Intable.Execute("Update PRODUCT set bckup='Y' where isnull(bckup,'')<>'Y' ")
            SqlMainTable.CommitTrans() : Intable.CommitTrans()
            SKBar.Value = SKBar.Value + 1 : SKBar.Refresh()

            VErrValue = 0
            LBLPROCESS.Text = "PROCESSING SUBPRODUCT DOWNLOAD" : LBLPROCESS.Refresh()
            VSql = FetchColADODB("SUBPRODUCT", "", MAINDB, SERVER, 1)
            SqlMainTable.BeginTrans() : Intable.BeginTrans()
            VErrValue = 1
            ' Sub-products are replaced by subcode using the same ACTIVE='X' marker and source
            ' flagging as products.
            SqlMainTable.Execute("UpDate SUBPRODUCT Set active='X' from SUBPRODUCT A,[" + Me.TxtServerName.Text + "]." + FROMMAINDB + ".Dbo.SUBPRODUCT B WITH (NOLOCK) where b.subcode=a.subcode and isnull(b.bckup,'')<>'Y' ")
            SqlMainTable.Execute("Insert Into SUBPRODUCT (" + VSql + ") Select " + VSql + " From [" + Me.TxtServerName.Text + "]." + FROMMAINDB + ".Dbo.SUBPRODUCT where isnull(bckup,'')<>'Y'")
            SqlMainTable.Execute("Delete from SUBPRODUCT where ACTIVE='X' ")
            Intable.Execute("Update SUBPRODUCT set bckup='Y' where isnull(bckup,'')<>'Y' ")
            SqlMainTable.CommitTrans() : Intable.CommitTrans()
            SKBar.Value = SKBar.Value + 1 : SKBar.Refresh()


            VErrValue = 0
            LBLPROCESS.Text = "PROCESSING SIZEMASTER DOWNLOAD" : LBLPROCESS.Refresh()
            VSql = FetchColADODB("SIZEMASTER", "", MAINDB, SERVER, 1)
            SqlMainTable.BeginTrans() : Intable.BeginTrans()
            VErrValue = 1
            ' Size master is replaced by SIZEcode in the same way.
            SqlMainTable.Execute("UpDate SIZEMASTER Set active='X' from SIZEMASTER A,[" + Me.TxtServerName.Text + "]." + FROMMAINDB + ".Dbo.SIZEMASTER B WITH (NOLOCK) where b.SIZEcode=a.SIZEcode and isnull(b.bckup,'')<>'Y' ")
            SqlMainTable.Execute("Insert Into SIZEMASTER (" + VSql + ") Select " + VSql + " From [" + Me.TxtServerName.Text + "]." + FROMMAINDB + ".Dbo.SIZEMASTER where isnull(bckup,'')<>'Y'")
            SqlMainTable.Execute("Delete from SIZEMASTER where ACTIVE='X' ")
            Intable.Execute("Update SIZEMASTER set bckup='Y' where isnull(bckup,'')<>'Y' ")
            SqlMainTable.CommitTrans() : Intable.CommitTrans()
            SKBar.Value = SKBar.Value + 1 : SKBar.Refresh()

            VErrValue = 0
            LBLPROCESS.Text = "PROCESSING LINKPRODUCT DOWNLOAD" : LBLPROCESS.Refresh()
            VSql = FetchColADODB("LINKPRODUCT", "", MAINDB, SERVER, 1)
            SqlMainTable.BeginTrans() : Intable.BeginTrans()
            VErrValue = 1
            ' Linked products are matched on procode, so all target link rows for a procode are
            ' replaced when any unsent source row has that procode.
            SqlMainTable.Execute("UpDate LINKPRODUCT Set active='X' from LINKPRODUCT A,[" + Me.TxtServerName.Text + "]." + FROMMAINDB + ".Dbo.LINKPRODUCT B WITH (NOLOCK) where b.procode=a.procode and isnull(b.bckup,'')<>'Y' ")
            SqlMainTable.Execute("Insert Into LINKPRODUCT (" + VSql + ") Select " + VSql + " From [" + Me.TxtServerName.Text + "]." + FROMMAINDB + ".Dbo.LINKPRODUCT where isnull(bckup,'')<>'Y'")
            SqlMainTable.Execute("Delete from LINKPRODUCT where ACTIVE='X' ")
            Intable.Execute("Update LINKPRODUCT set bckup='Y' where isnull(bckup,'')<>'Y' ")
            SqlMainTable.CommitTrans() : Intable.CommitTrans()
            SKBar.Value = SKBar.Value + 1 : SKBar.Refresh()


            VErrValue = 0
            LBLPROCESS.Text = "PROCESSING LINKACHEAD DOWNLOAD" : LBLPROCESS.Refresh()
            VSql = FetchColADODB("LINKACHEAD", "", MAINDB, SERVER, 1)
            SqlMainTable.BeginTrans() : Intable.BeginTrans()
            VErrValue = 1
            ' Linked account heads are matched on CUSCODE, so every target link row for a customer
            ' code is replaced by the source's unsent rows for that code.
            SqlMainTable.Execute("UpDate LINKACHEAD Set active='X' from LINKACHEAD A,[" + Me.TxtServerName.Text + "]." + FROMMAINDB + ".Dbo.LINKACHEAD B WITH (NOLOCK) where b.CUSCODE=a.CUSCODE and isnull(b.bckup,'')<>'Y' ")
            SqlMainTable.Execute("Insert Into LINKACHEAD (" + VSql + ") Select " + VSql + " From [" + Me.TxtServerName.Text + "]." + FROMMAINDB + ".Dbo.LINKACHEAD where isnull(bckup,'')<>'Y'")
            SqlMainTable.Execute("Delete from LINKACHEAD where ACTIVE='X' ")
            Intable.Execute("Update LINKACHEAD set bckup='Y' where isnull(bckup,'')<>'Y' ")
            SqlMainTable.CommitTrans() : Intable.CommitTrans()
            SKBar.Value = SKBar.Value + 1 : SKBar.Refresh()


        End If
        ' Jumps to the end even if fewer steps ran, for example when both master sections were
        ' skipped.
        SKBar.Value = SKBar.Maximum : SKBar.Refresh()
        MsgBox("Finished")
        ' Closes the form through the exit handler. Execution still continues to CLOSECONN, so the
        ' connections are closed after the form is gone.
        CmdExit_Click(CmdExit, SKClick)
        GoTo CLOSECONN
' Reached by any runtime error after On Error GoTo ERR1. VErrValue decides which open transactions
' are rolled back before the message is shown.
ERR1:
        ' An empty error description skips both the rollback and the message.
        If Trim(Err.Description) <> "" Then
            If VErrValue = 1 Then
                ' Rolls back both sides for a paired step, so neither the copy on the target nor
                ' the flags at the source remain from the failed step.
                Intable.RollbackTrans() : SqlMainTable.RollbackTrans()
            ElseIf VErrValue = 2 Then
                ' Target-only steps (operator, bank, collection master, tag type) have no source
                ' transaction to roll back.
                SqlMainTable.RollbackTrans()
            End If
            MsgBox(Err.Description)
        End If
' Common exit for success, failure and early validation stops. The State checks avoid closing a
' connection that never opened.
CLOSECONN:
        If Intable.State <> 0 Then Intable.Close()
        If SqlMainTable.State <> 0 Then SqlMainTable.Close()
    End Sub

    ''' <summary>
    ''' Main transfer entry point. For most company codes it copies sales, stones, collections,
    ''' purchases and outstanding rows while keeping them at the source. It moves estimates, lots
    ''' and tagged items out of the source. It collapses non-tagged stock at the source into one
    ''' balance row per item, and then refreshes master tables and bullion rates from the source
    ''' MAIN database.
    ''' </summary>
    Private Sub CmdStart_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdStart.Click
        Dim VSql As String
        Dim FROMDB As String
        Dim FROMMAINDB As String
        Dim SqlMainTable As New ADODB.Connection
        Dim VErrValue As Integer
        Dim Intable As New ADODB.Connection
        Dim TranDt As String
        ' The default button is No, so pressing Enter on the prompt cancels the transfer.
        If MsgBox("Do You Confirm DataPosting", MsgBoxStyle.Critical + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, "A.Raman") = vbNo Then Exit Sub
        ' These three company codes use the shorter DataTransfer routine and return without
        ' running the steps below.
        If UCase(Trim(COMPCODE)) = "SRR65" Or UCase(Trim(COMPCODE)) = "SRR77" Or UCase(Trim(COMPCODE)) = "SRR78" Then
            DataTransfer() : Exit Sub
        ElseIf UCase(Trim(COMPCODE)) = "SRR64" Then
            MsgBox("This is Head Office")
        End If

        TranDt = ""
        On Error GoTo ERR1
        ' FROMDB is built the same way as in DataTransfer: the source code plus the last four
        ' characters of TRANDB.
        FROMDB = Trim(Me.TxtFromDataBase.Text) + Mid(Trim(TRANDB), Len(Trim(TRANDB)) - 3)
        If Intable.State <> 0 Then Intable.Close()
        Intable = SKADODBCONNECTION(FROMDB, Trim(Me.TxtServerName.Text))
        If SqlMainTable.State <> 0 Then SqlMainTable.Close()
        SqlMainTable = SKADODBCONNECTION(TRANDB, Trim(SERVER))
        Intable.CommandTimeout = 320
        SqlMainTable.CommandTimeout = 320
        If Trim(Me.TxtToDataBase.Text) = "" Or Trim(Me.TxtFromDataBase.Text) = "" Then GoTo CLOSECONN
        ' Same server and database name check as in DataTransfer. The message names neither field,
        ' so the user has to check both.
        If InStr(Me.TxtServerName.Text, "]") > 0 Or Trim(Me.TxtFromDataBase.Text) Like "*[!A-Za-z0-9_]*" Then
            MsgBox("Invalid Server Or DataBase Name")
            GoTo CLOSECONN
        End If
        ' Progress starts at 1 and can advance up to 28 times here (13 transaction steps and 15
        ' master steps), reaching 29 of 40 before the end jumps to Maximum.
        SKBar.Maximum = 40 : SKBar.Value = 1 : SKBar.Refresh()
        On Error GoTo ERR1
        VErrValue = 1
        VErrValue = 0
        ' The account head step matches DataTransfer: replace target rows by cuscode, then flag
        ' the source rows as backed up.
        If UCase(Trim(TRANDB)) <> UCase(Trim(FROMDB)) Then
            LBLPROCESS.Text = "PROCESSING ACHEAD DOWNLOAD" : LBLPROCESS.Refresh()
            VSql = FetchColADODB("AcHeadMaster", "", BACKDB, SERVER, 1)
            Intable.BeginTrans() : SqlMainTable.BeginTrans()
            VErrValue = 1
            If UCase(Trim(Me.TxtFromDataBase.Text)) = "SRILJ" Or UCase(Trim(COMPCODE)) = "SRR69" Or UCase(Trim(COMPCODE)) = "SRR70" Or UCase(Trim(COMPCODE)) = "SRR11" Or UCase(Trim(Me.TxtFromDataBase.Text)) = "SRIKA" Or UCase(Trim(Me.TxtFromDataBase.Text)) = "SRR10" Then
                Intable.Execute("Update AcHeadMaster set Transfered='Y' where isnull(Transfered,'')<>'Y' ")
            Else
                Intable.Execute("Update AcHeadMaster set Transfered='' where isnull(Transfered,'')<>'Y' ")
            End If
            SqlMainTable.Execute("UpDate AcHeadMaster Set de='T' from AcHeadMaster A,[" + Me.TxtServerName.Text + "]." + FROMDB + ".Dbo.AcHeadMaster B WITH (NOLOCK) where b.cuscode=a.cuscode and isnull(b.bckup,'')<>'Y' ")
            SqlMainTable.Execute("Insert Into AcHeadMaster (" + VSql + ") Select " + VSql + " From [" + Me.TxtServerName.Text + "]." + FROMDB + ".Dbo.AcHeadMaster  WITH (NOLOCK) where isnull(bckup,'')<>'Y' ")
            SqlMainTable.Execute("Delete from AcHeadMaster where de='T'")
            Intable.Execute("Update AcHeadMaster set BckUp='Y' where isnull(BckUp,'')<>'Y' ")
            SqlMainTable.CommitTrans() : Intable.CommitTrans()
            SKBar.Value = SKBar.Value + 1 : SKBar.Refresh()
        End If
        VErrValue = 0
        LBLPROCESS.Text = "PROCESSING SALES DOWNLOAD" : LBLPROCESS.Refresh()
        VSql = FetchColADODB("Sales", "", BACKDB, SERVER, 1)
        Intable.BeginTrans() : SqlMainTable.BeginTrans()
        VErrValue = 1
        ' The Transfered branch decides what the source rows carry afterwards. The copy below
        ' filters on BckUp, so sales rows are copied and kept at the source, flagged BckUp='Y'
        ' rather than deleted.
        If UCase(Trim(Me.TxtFromDataBase.Text)) = "SRILJ" Or UCase(Trim(COMPCODE)) = "SRR69" Or UCase(Trim(COMPCODE)) = "SRR70" Or UCase(Trim(COMPCODE)) = "SRR11" Or UCase(Trim(Me.TxtFromDataBase.Text)) = "SRIKA" Or UCase(Trim(Me.TxtFromDataBase.Text)) = "SRR10" Then
            Intable.Execute("Update Sales set Transfered='Y' where isnull(Transfered,'')<>'Y' ")
        Else
            Intable.Execute("Update Sales set Transfered='' where isnull(Transfered,'')<>'Y' ")
        End If
        SqlMainTable.Execute("Insert Into Sales (" + VSql + ") Select " + VSql + " From [" + Me.TxtServerName.Text + "]." + FROMDB + ".Dbo.Sales  WITH (NOLOCK) where isnull(bckup,'')<>'Y' ")
        ' Only the rows just copied are still unflagged, so this marks exactly the copied set, as
        ' long as no new sales row arrives between the two statements.
        Intable.Execute("Update Sales Set BckUp='Y' where isnull(bckup,'')<>'Y' ")
        SqlMainTable.CommitTrans() : Intable.CommitTrans()
        SKBar.Value = SKBar.Value + 1 : SKBar.Refresh()
        VErrValue = 0
        LBLPROCESS.Text = "PROCESSING SALESSTONE DOWNLOAD" : LBLPROCESS.Refresh()
        VSql = FetchColADODB("SalesStone", "", BACKDB, SERVER, 1)
        Intable.BeginTrans() : SqlMainTable.BeginTrans()
        VErrValue = 1
        If UCase(Trim(Me.TxtFromDataBase.Text)) = "SRILJ" Or UCase(Trim(COMPCODE)) = "SRR69" Or UCase(Trim(COMPCODE)) = "SRR70" Or UCase(Trim(COMPCODE)) = "SRR11" Or UCase(Trim(Me.TxtFromDataBase.Text)) = "SRIKA" Or UCase(Trim(Me.TxtFromDataBase.Text)) = "SRR10" Then
            Intable.Execute("Update SalesStone set Transfered='Y' where isnull(Transfered,'')<>'Y' ")
        Else
            Intable.Execute("Update SalesStone set Transfered='' where isnull(Transfered,'')<>'Y' ")
        End If
        ' Sales stone rows follow the sales pattern: copy unsent rows, then flag them as backed up
        ' at the source.
        SqlMainTable.Execute("Insert Into SALESSTONE (" + VSql + ") Select " + VSql + " From [" + Me.TxtServerName.Text + "]." + FROMDB + ".Dbo.SALESSTONE  WITH (NOLOCK) where isnull(bckup,'')<>'Y' ")
        Intable.Execute("Update SALESSTONE Set BckUp='Y' where isnull(bckup,'')<>'Y' ")
        SqlMainTable.CommitTrans() : Intable.CommitTrans()
        SKBar.Value = SKBar.Value + 1 : SKBar.Refresh()
        ' For these four company codes, the estimate and estimate-stone steps are skipped entirely
        ' and their rows stay at the source.
        If UCase(Trim(COMPCODE)) = "SRR21" Or UCase(Trim(COMPCODE)) = "SRR22" Or UCase(Trim(COMPCODE)) = "SRR23" Or UCase(Trim(COMPCODE)) = "SRR72" Then
        Else
            VErrValue = 0
            LBLPROCESS.Text = "PROCESSING ESTIMATE DOWNLOAD" : LBLPROCESS.Refresh()
            VSql = FetchColADODB("ESTIMATE", "", BACKDB, SERVER, 1)
            Intable.BeginTrans() : SqlMainTable.BeginTrans()
            VErrValue = 1
            ' For the listed codes, unsent estimates become 'Y' and are moved. For any other code
            ' they are set to empty, so only estimates already flagged 'Y' before this run are
            ' copied and deleted.
            If UCase(Trim(Me.TxtFromDataBase.Text)) = "SRILJ" Or UCase(Trim(COMPCODE)) = "SRR69" Or UCase(Trim(COMPCODE)) = "SRR70" Or UCase(Trim(COMPCODE)) = "SRR11" Or UCase(Trim(Me.TxtFromDataBase.Text)) = "SRIKA" Or UCase(Trim(Me.TxtFromDataBase.Text)) = "SRR10" Then
                Intable.Execute("Update Estimate set Transfered='Y' where isnull(Transfered,'')<>'Y' ")
            Else
                Intable.Execute("Update Estimate set Transfered='' where isnull(Transfered,'')<>'Y' ")
            End If
            ' Estimates are selected on Transfered rather than BckUp, and the delete below uses
            ' the same condition, so exactly the copied rows leave the source.
            SqlMainTable.Execute("Insert Into ESTIMATE (" + VSql + ") Select " + VSql + " From [" + Me.TxtServerName.Text + "]." + FROMDB + ".Dbo.ESTIMATE  WITH (NOLOCK) where isnull(Transfered,'')='Y' ")
            Intable.Execute("Delete from ESTIMATE where isnull(Transfered,'')='Y' ")
            SqlMainTable.CommitTrans() : Intable.CommitTrans()
            SKBar.Value = SKBar.Value + 1 : SKBar.Refresh()
            VErrValue = 0
            LBLPROCESS.Text = "PROCESSING ESTIMATESTONE DOWNLOAD" : LBLPROCESS.Refresh()
            VSql = FetchColADODB("ESTIMATESTONE", "", BACKDB, SERVER, 1)
            Intable.BeginTrans() : SqlMainTable.BeginTrans()
            VErrValue = 1
            If UCase(Trim(Me.TxtFromDataBase.Text)) = "SRILJ" Or UCase(Trim(COMPCODE)) = "SRR69" Or UCase(Trim(COMPCODE)) = "SRR70" Or UCase(Trim(COMPCODE)) = "SRR11" Or UCase(Trim(Me.TxtFromDataBase.Text)) = "SRIKA" Or UCase(Trim(Me.TxtFromDataBase.Text)) = "SRR10" Then
                Intable.Execute("Update EstimateStone set Transfered='Y' where isnull(Transfered,'')<>'Y' ")
            Else
                Intable.Execute("Update EstimateStone set Transfered='' where isnull(Transfered,'')<>'Y' ")
            End If
            SqlMainTable.Execute("Insert Into ESTIMATESTONE (" + VSql + ") Select " + VSql + " From [" + Me.TxtServerName.Text + "]." + FROMDB + ".Dbo.ESTIMATESTONE  WITH (NOLOCK) where isnull(Transfered,'')='Y' ")
            Intable.Execute("Delete from ESTIMATESTONE where isnull(Transfered,'')='Y' ")
            ' After the estimate stones are moved, EstNo in the source BControl table is reset to
            ' 0 in the same transaction, so it is rolled back together with the moved rows on
            ' failure.
            Intable.Execute("Update BControl set EstNo=0")
            SqlMainTable.CommitTrans() : Intable.CommitTrans()
            SKBar.Value = SKBar.Value + 1 : SKBar.Refresh()
        End If
        VErrValue = 0
        LBLPROCESS.Text = "PROCESSING LOT DOWNLOAD" : LBLPROCESS.Refresh()
        VSql = FetchColADODB("LOT", "", BACKDB, SERVER, 1)
        Intable.BeginTrans() : SqlMainTable.BeginTrans()
        VErrValue = 1
        If UCase(Trim(Me.TxtFromDataBase.Text)) = "SRILJ" Or UCase(Trim(COMPCODE)) = "SRR69" Or UCase(Trim(COMPCODE)) = "SRR70" Or UCase(Trim(COMPCODE)) = "SRR11" Or UCase(Trim(Me.TxtFromDataBase.Text)) = "SRIKA" Or UCase(Trim(Me.TxtFromDataBase.Text)) = "SRR10" Then
            Intable.Execute("Update LOT set Transfered='Y' where isnull(Transfered,'')<>'Y' ")
        Else
            Intable.Execute("Update LOT set Transfered='' where isnull(Transfered,'')<>'Y' ")
        End If
        ' Only lots that are both flagged and completed are moved. Lots still open stay at the
        ' source whatever their Transfered flag holds.
        SqlMainTable.Execute("Insert Into Lot (" + VSql + ") Select " + VSql + " From [" + Me.TxtServerName.Text + "]." + FROMDB + ".Dbo.Lot  WITH (NOLOCK) where isnull(Transfered,'')='Y' and isnull(completed,'')='Y' ")
        Intable.Execute("Delete from Lot where isnull(Transfered,'')='Y'  and isnull(completed,'')='Y' ")
        SqlMainTable.CommitTrans() : Intable.CommitTrans()
        SKBar.Value = SKBar.Value + 1 : SKBar.Refresh()
        VErrValue = 0
        LBLPROCESS.Text = "PROCESSING COLLECTION DOWNLOAD" : LBLPROCESS.Refresh()
        VSql = FetchColADODB("Collection", "", BACKDB, SERVER, 1)
        Intable.BeginTrans() : SqlMainTable.BeginTrans()
        VErrValue = 1
        If UCase(Trim(Me.TxtFromDataBase.Text)) = "SRILJ" Or UCase(Trim(COMPCODE)) = "SRR69" Or UCase(Trim(COMPCODE)) = "SRR70" Or UCase(Trim(COMPCODE)) = "SRR11" Or UCase(Trim(Me.TxtFromDataBase.Text)) = "SRIKA" Or UCase(Trim(Me.TxtFromDataBase.Text)) = "SRR10" Then
            Intable.Execute("Update Collection set Transfered='Y' where isnull(Transfered,'')<>'Y' ")
        Else
            Intable.Execute("Update Collection set Transfered='' where isnull(Transfered,'')<>'Y' ")
        End If
        ' Collections are copied and kept at the source, selected by BckUp as in the sales step.
        SqlMainTable.Execute("Insert Into COLLECTION (" + VSql + ") Select " + VSql + " From [" + Me.TxtServerName.Text + "]." + FROMDB + ".Dbo.COLLECTION  WITH (NOLOCK) where isnull(bckup,'')<>'Y' ")
        Intable.Execute("Update COLLECTION Set BckUp='Y' where isnull(bckup,'')<>'Y' ")
        SqlMainTable.CommitTrans() : Intable.CommitTrans()
        SKBar.Value = SKBar.Value + 1 : SKBar.Refresh()
        VErrValue = 0
        LBLPROCESS.Text = "PROCESSING DPURCHASE DOWNLOAD" : LBLPROCESS.Refresh()
        VSql = FetchColADODB("DPurchase", "", BACKDB, SERVER, 1)
        Intable.BeginTrans() : SqlMainTable.BeginTrans()
        VErrValue = 1
        If UCase(Trim(Me.TxtFromDataBase.Text)) = "SRILJ" Or UCase(Trim(COMPCODE)) = "SRR69" Or UCase(Trim(COMPCODE)) = "SRR70" Or UCase(Trim(COMPCODE)) = "SRR11" Or UCase(Trim(Me.TxtFromDataBase.Text)) = "SRIKA" Or UCase(Trim(Me.TxtFromDataBase.Text)) = "SRR10" Then
            Intable.Execute("Update DPurchase set Transfered='Y' where isnull(Transfered,'')<>'Y' ")
        Else
            Intable.Execute("Update DPurchase set Transfered='' where isnull(Transfered,'')<>'Y' ")
        End If
        ' Direct purchases use the same copy-and-flag pattern as collections.
        SqlMainTable.Execute("Insert Into DPURCHASE (" + VSql + ") Select " + VSql + " From [" + Me.TxtServerName.Text + "]." + FROMDB + ".Dbo.DPURCHASE  WITH (NOLOCK) where isnull(bckup,'')<>'Y' ")
        Intable.Execute("Update DPURCHASE Set BckUp='Y' where isnull(bckup,'')<>'Y' ")
        SqlMainTable.CommitTrans() : Intable.CommitTrans()
        SKBar.Value = SKBar.Value + 1 : SKBar.Refresh()
        VErrValue = 0
        LBLPROCESS.Text = "PROCESSING TAGED DOWNLOAD" : LBLPROCESS.Refresh()
        VSql = FetchColADODB("TAGED", "", BACKDB, SERVER, 1)
        Intable.BeginTrans() : SqlMainTable.BeginTrans()
        VErrValue = 1
        If UCase(Trim(Me.TxtFromDataBase.Text)) = "SRILJ" Or UCase(Trim(COMPCODE)) = "SRR69" Or UCase(Trim(COMPCODE)) = "SRR70" Or UCase(Trim(COMPCODE)) = "SRR11" Or UCase(Trim(Me.TxtFromDataBase.Text)) = "SRIKA" Or UCase(Trim(Me.TxtFromDataBase.Text)) = "SRR10" Then
            Intable.Execute("Update TAGED set Transfered='Y' where isnull(Transfered,'')<>'Y' ")
        Else
            Intable.Execute("Update TAGED set Transfered='' where isnull(Transfered,'')<>'Y' ")
        End If
        ' A tagged item moves only once its IDATE is non-empty. Flagged rows with a NULL or empty
        ' IDATE stay at the source for a later run.
        SqlMainTable.Execute("Insert Into TAGED (" + VSql + ") Select " + VSql + " From [" + Me.TxtServerName.Text + "]." + FROMDB + ".Dbo.TAGED  WITH (NOLOCK) where isnull(Transfered,'')='Y'  AND ISNULL(IDATE,'')<>''  ")
        Intable.Execute("Delete from TAGED where isnull(Transfered,'')='Y' AND ISNULL(IDATE,'')<>''  ")
        SqlMainTable.CommitTrans() : Intable.CommitTrans()
        SKBar.Value = SKBar.Value + 1 : SKBar.Refresh()
        VErrValue = 0
        LBLPROCESS.Text = "PROCESSING TAGSTONE DOWNLOAD" : LBLPROCESS.Refresh()
        VSql = FetchColADODB("TAGSTONE", "", BACKDB, SERVER, 1)
        Intable.BeginTrans() : SqlMainTable.BeginTrans()
        VErrValue = 1
        If UCase(Trim(Me.TxtFromDataBase.Text)) = "SRILJ" Or UCase(Trim(COMPCODE)) = "SRR69" Or UCase(Trim(COMPCODE)) = "SRR70" Or UCase(Trim(COMPCODE)) = "SRR11" Or UCase(Trim(Me.TxtFromDataBase.Text)) = "SRIKA" Or UCase(Trim(Me.TxtFromDataBase.Text)) = "SRR10" Then
            Intable.Execute("Update TAGSTONE set Transfered='Y' where isnull(Transfered,'')<>'Y' ")
        Else
            Intable.Execute("Update TAGSTONE set Transfered='' where isnull(Transfered,'')<>'Y' ")
        End If
        ' Tag stones use the same IDATE condition as tagged items, so stones with an empty IDATE
        ' stay at the source.
        SqlMainTable.Execute("Insert Into TAGSTONE (" + VSql + ") Select " + VSql + " From [" + Me.TxtServerName.Text + "]." + FROMDB + ".Dbo.TAGSTONE  WITH (NOLOCK) where isnull(Transfered,'')='Y'  AND ISNULL(IDATE,'')<>'' ")
        Intable.Execute("Delete from TAGSTONE where isnull(Transfered,'')='Y' AND ISNULL(IDATE,'')<>''  ")
        SqlMainTable.CommitTrans() : Intable.CommitTrans()
        SKBar.Value = SKBar.Value + 1 : SKBar.Refresh()
        VErrValue = 0
        LBLPROCESS.Text = "PROCESSING NONTAGED DOWNLOAD" : LBLPROCESS.Refresh()
        VSql = FetchColADODB("NONTAGED", "", BACKDB, SERVER, 1)
        Intable.BeginTrans() : SqlMainTable.BeginTrans()
        VErrValue = 1
        If UCase(Trim(Me.TxtFromDataBase.Text)) = "SRILJ" Or UCase(Trim(COMPCODE)) = "SRR69" Or UCase(Trim(COMPCODE)) = "SRR70" Or UCase(Trim(COMPCODE)) = "SRR11" Or UCase(Trim(Me.TxtFromDataBase.Text)) = "SRIKA" Or UCase(Trim(Me.TxtFromDataBase.Text)) = "SRR10" Then
            Intable.Execute("Update NONTAGED set Transfered='Y' where isnull(Transfered,'')<>'Y' ")
        Else
            Intable.Execute("Update NONTAGED set Transfered='' where isnull(Transfered,'')<>'Y' ")
        End If
        ' Empty or NULL certificates become 'N' before copying, so the target gets 'N' for rows
        ' that had no value.
        Intable.Execute("Update NONTAGED set Certificate='N' where isnull(Certificate,'')='' ")
        ' Copies flagged non-tagged rows that are not yet backed up, excluding ITYPE 'IP'. The
        ' BckUp filter keeps earlier balance rows, which carry BckUp='Y', from being sent again.
        SqlMainTable.Execute("Insert Into NONTAGED (" + VSql + ") Select " + VSql + " From [" + Me.TxtServerName.Text + "]." + FROMDB + ".Dbo.NONTAGED  WITH (NOLOCK) where isnull(Transfered,'')='Y'  AND ISNULL(BckUp,'')<>'Y' AND ISNULL(ITYPE,'')<>'IP' ")
        ' Marks for deletion every flagged non-IP row at the source, including earlier balance
        ' rows. All of them are summed into the new balance below and then deleted, so old
        ' balances are not counted twice.
        Intable.Execute("UpDate NONTAGED Set BckUp='X' where isnull(ITYPE,'')<>'IP' and isnull(Transfered,'')='Y'")
        ' Sets transfer and certificate defaults on the target copy in the same target
        ' transaction.
        SqlMainTable.Execute("Update NONTAGED set Transfered='Y' where isnull(Transfered,'')<>'Y' ")
        SqlMainTable.Execute("Update NONTAGED set Certificate='N' where isnull(Certificate,'')='' ")
        ' Drops any view or table already named NonTagedPsot plus NODE_ID, so the staging table
        ' can be rebuilt. The name includes the node id, which gives each node its own staging
        ' table.
        Intable.Execute("if exists (select * from sysobjects where type='v' and name='NonTagedPsot" & Trim(NODE_ID) & "') drop view NonTagedPsot" & Trim(NODE_ID) & " else if exists (select * from sysobjects where type='u' and name='NonTagedPsot" & Trim(NODE_ID) & "') drop table NonTagedPsot" & Trim(NODE_ID) & "")
        ' SELECT INTO with the always-false 1=2 creates an empty table with NonTaged's columns. It
        ' stays in the source database after the run and is dropped at the start of the next one.
        Intable.Execute("select * into NonTagedPsot" & Trim(NODE_ID) & " from NonTaged where 1=2")

        ' Builds one balance row per item in the staging table. The item key is procode, subcode,
        ' tag id, order repair number, counter, certificate, tag number, tag type, size,
        ' open/close set, maker, order number, dealer tag id and rate id.
        TranDt = "insert into NonTagedPsot" & Trim(NODE_ID) & " (RDate,Counter,Certificate,TagNo,ProCode,SubCode,TagId,Pieces,GrsWeight,NetWeight,LessWeight,RateId,StoneAmt,DiamondAmt,OrderRepairNo,TagType,Branch,SizeCode,StoneWt,DiamondWt,"
        TranDt += "OpenCloseSet,StonePcs,DiamondPcs,StnWt,DiaWt,StnWtCt,DiaWtCt,StnWtGm,DiaWtGm,Maker,RecIss,OrderNo,DealerTagId,BckUp,PRG,PurRate) "
        ' Every balance row is dated with the To date picker, formatted as dd/MMM/yyyy.
        TranDt = TranDt + " Select '" & Format(DtpTrandateTo.Value, "dd/MMM/yyyy") & "' RDate,isnull(Counter,0) Counter,isnull(Certificate,'') Certificate,isnull(TagNo,0) TagNo,isnull(ProCode,0) ProCode,isnull(SubCode,0) SubCode,isnull(TagId,'') TagId,"
        ' Receipts (RecIss 'R') add and every other RecIss value subtracts. For example, receiving
        ' 10 pieces of 50 g and issuing 4 pieces of 20 g gives one row of 6 pieces and 30 g.
        TranDt += "sum(Case when RecIss='R' then t.Pieces else -t.Pieces end) Pieces,sum(Case when RecIss='R' then t.GrsWeight else -t.GrsWeight end) GrsWeight,"
        TranDt += "sum(Case when RecIss='R' then t.NetWeight else -t.NetWeight end) NetWeight,sum(Case when RecIss='R' then t.LessWeight else -t.LessWeight end) LessWeight,"
        TranDt += "isnull(RateId,0) RateId,sum(Case when RecIss='R' then t.StoneAmt else -t.StoneAmt end) StoneAmt,sum(Case when RecIss='R' then t.DiamondAmt else -t.DiamondAmt end) DiamondAmt,isnull(OrderRepairNo,'') OrderRepairNo,"
        ' The branch code comes from MAINDB.Branch, using the first five characters of the source
        ' connection's database name as CompCode. It falls back to 0 when no branch matches.
        TranDt = TranDt + "isnull(TagType,0) TagType,isnull((Select Top 1 BranchCode from " & MAINDB & ".Dbo.Branch where CompCode='" & Mid(Trim(Intable.DefaultDatabase), 1, 5) & "'),0) Branch,isnull(SizeCode,0) SizeCode,sum(Case when RecIss='R' then t.StoneWt else -t.StoneWt end) StoneWt,"
        TranDt += "sum(Case when RecIss='R' then t.DiamondWt else -t.DiamondWt end) DiamondWt,isnull(OpenCloseSet,'') OpenCloseSet,sum(Case when RecIss='R' then t.StonePcs else -t.StonePcs end) StonePcs,"
        TranDt += "sum(Case when RecIss='R' then t.DiamondPcs else -t.DiamondPcs end) DiamondPcs,sum(Case when RecIss='R' then t.StnWt else -t.StnWt end) StnWt,"
        TranDt += "sum(Case when RecIss='R' then t.DiaWt else -t.DiaWt end) DiaWt,sum(Case when RecIss='R' then t.StnWtCt else -t.StnWtCt end) StnWtCt,sum(Case when RecIss='R' then t.DiaWtCt else -t.DiaWtCt end) DiaWtCt,"
        ' Each balance row is written as a receipt with BckUp='Y', so the next run neither copies
        ' it (BckUp filter) nor misreads its sign. PRG starts as NULL and is filled in by the
        ' update below.
        TranDt += "sum(Case when RecIss='R' then t.StnWtGm else -t.StnWtGm end) StnWtGm,sum(Case when RecIss='R' then t.DiaWtGm else -t.DiaWtGm end) DiaWtGm,isnull(maker,0) Maker,'R' RecIss,isnull(OrderNo,'') OrderNo,isnull(DealerTagId,'') DealerTagId,'Y' BckUp,Null PRG,min(PurRate) "
        ' Rows with De='Y' or ITYPE 'IP', and rows not flagged as transferred, are left out of the
        ' balance. The 'IP' rows are not marked 'X' either, so they remain untouched.
        TranDt += " from NonTaged T where isnull(T.De,'')<>'Y'  and isnull(ITYPE,'')<>'IP' and isnull(Transfered,'')='Y' group by isnull(procode,0),isnull(subcode,0),isnull(tagid,''),isnull(OrderRepairNo,''),"
        TranDt += "isnull(Counter,0),isnull(Certificate,''),isnull(TagNo,0),isnull(TagType,0),isnull(SizeCode,0),isnull(OpenCloseSet,''),isnull(maker,0),isnull(OrderNo,''),isnull(DealerTagId,''),isnull(RateId,0)"
        ' Groups whose pieces, gross weight and net weight all net to zero are dropped. For
        ' example, 5 received and 5 issued at equal weights leave no balance row.
        TranDt += "having (isnull(sum(Case when RecIss='R' then t.Pieces else -t.Pieces end) ,0) <>0 or isnull(sum(Case when RecIss='R' then t.GrsWeight else -t.GrsWeight end) ,0) <>0 or isnull(sum(Case when RecIss='R' then t.NetWeight else -t.NetWeight end) ,0) <>0)"
        Intable.Execute(TranDt)
        ' Replaces PurRate and PRG with those of the highest-rate receipt for the same tag id and
        ' subcode. The correlated subquery keeps only the source rows whose PurRate equals that
        ' maximum.
        Intable.Execute("Update NonTagedPsot" & Trim(NODE_ID) & " set PurRate=B.PurRate,PRG=B.PRG from NonTagedPsot" & Trim(NODE_ID) & " A,(Select SubCode,PRG,max(PurRate) PurRate,TagId from NonTaged  where reciss='R' and isnull(de,'')<>'Y' group by TagId,PRG,SubCode,RDate ) B where isnull(A.TagID,'')=isnull(B.TagID,'') and A.SubCode=B.SubCode and B.PurRate=(Select max(C.PurRate) from NonTaged C where C.reciss='R' and isnull(C.de,'')<>'Y' and isnull(C.TagID,'')=isnull(A.TagID,'') and C.SubCode=A.SubCode) ")

        ' Copies the balance rows from staging back into NonTaged before the marked detail rows
        ' are deleted, so the stock never disappears from the table within the transaction.
        TranDt = "Insert into NonTaged (RDate,Counter,Certificate,TagNo,ProCode,SubCode,TagId,Pieces,GrsWeight,NetWeight,LessWeight,RateId,StoneAmt,DiamondAmt,OrderRepairNo,TagType,Branch,SizeCode,StoneWt,DiamondWt,"
        TranDt += "OpenCloseSet,StonePcs,DiamondPcs,StnWt,DiaWt,StnWtCt,DiaWtCt,StnWtGm,DiaWtGm,Maker,RecIss,OrderNo,DealerTagId,BckUp,PRG,PurRate) select RDate,Counter,Certificate,TagNo,ProCode,SubCode,TagId,Pieces,GrsWeight,NetWeight,LessWeight,RateId,StoneAmt,DiamondAmt,OrderRepairNo,TagType,Branch,SizeCode,StoneWt,DiamondWt,"
        TranDt += "OpenCloseSet,StonePcs,DiamondPcs,StnWt,DiaWt,StnWtCt,DiaWtCt,StnWtGm,DiaWtGm,Maker,RecIss,OrderNo,DealerTagId,BckUp,PRG,PurRate from NontagedPsot" & Trim(NODE_ID) & " "
        Intable.Execute(TranDt)

        ' Removes the detail and old balance rows marked 'X' earlier. This leaves the new balance
        ' rows plus any rows outside the consolidation, such as 'IP' items.
        Intable.Execute("Delete from NonTaged where isnull(BckUp,'')='X'")

        ' Both transactions commit together. The staging table rows are left in place inside the
        ' source database.
        SqlMainTable.CommitTrans() : Intable.CommitTrans()
        SKBar.Value = SKBar.Value + 1 : SKBar.Refresh()
        VErrValue = 0
        LBLPROCESS.Text = "PROCESSING NONTAGSTONE DOWNLOAD" : LBLPROCESS.Refresh()
        VSql = FetchColADODB("NONTAGSTONE", "", BACKDB, SERVER, 1)
        Intable.BeginTrans() : SqlMainTable.BeginTrans()
        VErrValue = 1
        If UCase(Trim(Me.TxtFromDataBase.Text)) = "SRILJ" Or UCase(Trim(COMPCODE)) = "SRR69" Or UCase(Trim(COMPCODE)) = "SRR70" Or UCase(Trim(COMPCODE)) = "SRR11" Or UCase(Trim(Me.TxtFromDataBase.Text)) = "SRIKA" Or UCase(Trim(Me.TxtFromDataBase.Text)) = "SRR10" Then
            Intable.Execute("Update NONTAGSTONE set Transfered='Y' where isnull(Transfered,'')<>'Y' ")
        Else
            Intable.Execute("Update NONTAGSTONE set Transfered='' where isnull(Transfered,'')<>'Y' ")
        End If
        ' Non-tagged stones get the same certificate default, copy and 'X' marking as non-tagged
        ' items.
        Intable.Execute("Update NONTAGSTONE set Certificate='N' where isnull(Certificate,'')='' ")
        SqlMainTable.Execute("Insert Into NONTAGSTONE (" + VSql + ") Select " + VSql + " From [" + Me.TxtServerName.Text + "]." + FROMDB + ".Dbo.NONTAGSTONE  WITH (NOLOCK) where isnull(Transfered,'')='Y'  AND ISNULL(BckUp,'')<>'Y'  AND ISNULL(ITYPE,'')<>'IP' ")
        Intable.Execute("UpDate NonTagStone Set BckUp='X' where isnull(ITYPE,'')<>'IP' and isnull(Transfered,'')='Y'")

        ' The stone staging table is named NonTagedStonePsot plus NODE_ID and is rebuilt empty
        ' from NonTagStone's columns.
        Intable.Execute("if exists (select * from sysobjects where type='v' and name='NonTagedStonePsot" & Trim(NODE_ID) & "') drop view NonTagedStonePsot" & Trim(NODE_ID) & " else if exists (select * from sysobjects where type='u' and name='NonTagedStonePsot" & Trim(NODE_ID) & "') drop table NonTagedStonePsot" & Trim(NODE_ID) & "")
        Intable.Execute("select * into NonTagedStonePsot" & Trim(NODE_ID) & " from NonTagStone where 1=2")

        TranDt = "insert into NonTagedStonePsot" & Trim(NODE_ID) & " (RDate,Counter,Certificate,TagNo,ProCode,StoneProCode,SubCode,StoneSubCode,TagId,Pieces,GrsWeight,OrderRepairNo,TagType,StTagType,Branch,SizeCode,StSizeCode,OpenCloseSet,StnWt,"
        TranDt += "DiaWt,DiaStnWt,DiaStnWtCt,DiaStnWtGm,Maker,RecIss,OrderNo,DealerTagId,BckUp,DiaStone,PCG,PRG,PurRate) "
        TranDt = TranDt + " Select '" & Format(DtpTrandateTo.Value, "dd/MMM/yyyy") & "' RDate,isnull(Counter,0) Counter,isnull(Certificate,'') Certificate,isnull(TagNo,0) TagNo,isnull(ProCode,0) ProCode,isnull(StoneProCode,0) StoneProCode,isnull(SubCode,0) SubCode,"
        TranDt += "isnull(StoneSubCode,0) StoneSubCode,isnull(TagId,'') TagId,sum(Case when RecIss='R' then t.Pieces else -t.Pieces end) Pieces,"
        TranDt += "sum(Case when RecIss='R' then t.GrsWeight else -t.GrsWeight end) GrsWeight,isnull(OrderRepairNo,'') OrderRepairNo,"
        TranDt = TranDt + "isnull(TagType,0) TagType,isnull(StTagType,0) StTagType,isnull((Select Top 1 BranchCode from " & MAINDB & ".Dbo.Branch where CompCode='" & Mid(Trim(Intable.DefaultDatabase), 1, 5) & "'),0) Branch,isnull(SizeCode,0) SizeCode,isnull(StSizeCode,0) StSizeCode,"
        TranDt += "isnull(OpenCloseSet,'') OpenCloseSet,sum(Case when RecIss='R' then t.StnWt else -t.StnWt end) StnWt,sum(Case when RecIss='R' then t.DiaWt else -t.DiaWt end) DiaWt,"
        TranDt += "sum(Case when RecIss='R' then t.DiaStnWt else -t.DiaStnWt end) DiaStnWt,sum(Case when RecIss='R' then t.DiaStnWtCt else -t.DiaStnWtCt end) DiaStnWtCt,sum(Case when RecIss='R' then t.DiaStnWtGm else -t.DiaStnWtGm end) DiaStnWtGm,"
        TranDt += "isnull(maker,0) Maker,'R' RecIss,isnull(OrderNo,'') OrderNo,isnull(DealerTagId,'') DealerTagId,'Y' BckUp,isnull(DiaStone,'') DiaStone,isnull(PCG,'') PCG,Null Prg,min(PurRate) PurRate "
        ' Stone balances are also grouped by diamond/stone flag, stone size, stone tag type, PCG
        ' and the stone product and subproduct codes. Each stone kind inside an item therefore
        ' keeps its own balance row.
        TranDt += " from NONTAGSTONE T where isnull(T.De,'')<>'Y'  and isnull(ITYPE,'')<>'IP' and isnull(Transfered,'')='Y' group by DIASTONE,STSIZECODE,STTAGTYPE,PCG,StoneProCode,StoneSubCode,isnull(procode,0),isnull(subcode,0),isnull(tagid,''),isnull(OrderRepairNo,''),"
        TranDt += "isnull(Counter,0),isnull(Certificate,''),isnull(TagNo,0),isnull(TagType,0),isnull(SizeCode,0),isnull(OpenCloseSet,''),isnull(maker,0),isnull(OrderNo,''),isnull(DealerTagId,''),isnull(RateId,0)"
        ' Unlike the item balance, only pieces and gross weight decide whether a stone balance row
        ' is kept.
        TranDt += "having (isnull(sum(Case when RecIss='R' then t.Pieces else -t.Pieces end) ,0) <>0 or isnull(sum(Case when RecIss='R' then t.GrsWeight else -t.GrsWeight end) ,0) <>0 )"
        Intable.Execute(TranDt)
        ' Sets PurRate and PRG from the per-tag, per-subcode, per-date maximum receipt rates
        ' without a further restriction, so a staging row can match more than one group in B.
        Intable.Execute("Update NonTagedStonePsot" & Trim(NODE_ID) & " set PurRate=B.PurRate,PRG=B.PRG from NonTagedStonePsot" & Trim(NODE_ID) & " A,(Select SubCode,PRG,max(PurRate) PurRate,TagId from NonTagStone where reciss='R' and isnull(de,'')<>'Y' group by TagId,PRG,SubCode,RDate ) B where isnull(A.TagID,'')=isnull(B.TagID,'') and A.SubCode=B.SubCode ")

        TranDt = "Insert into NonTagStone (RDate,Counter,Certificate,TagNo,ProCode,StoneProCode,SubCode,StoneSubCode,TagId,Pieces,GrsWeight,OrderRepairNo,TagType,StTagType,Branch,SizeCode,StSizeCode,OpenCloseSet,StnWt,"
        TranDt += "DiaWt,DiaStnWt,DiaStnWtCt,DiaStnWtGm,Maker,RecIss,OrderNo,DealerTagId,BckUp,DiaStone,PCG,PRG,PurRate) select RDate,Counter,Certificate,TagNo,ProCode,StoneProCode,SubCode,StoneSubCode,TagId,Pieces,GrsWeight,OrderRepairNo,TagType,StTagType,Branch,SizeCode,StSizeCode,OpenCloseSet,StnWt,"
        TranDt += "DiaWt,DiaStnWt,DiaStnWtCt,DiaStnWtGm,Maker,RecIss,OrderNo,DealerTagId,BckUp,DiaStone,PCG,PRG,PurRate from NontagedStonePsot" & Trim(NODE_ID) & " "
        ' The stone balance rows are written back before the marked stone rows are removed, as in
        ' the non-tagged item step.
        Intable.Execute(TranDt)

        Intable.Execute("Delete from NONTAGSTONE where isnull(BckUp,'')='X'")

        SqlMainTable.CommitTrans() : Intable.CommitTrans()
        SKBar.Value = SKBar.Value + 1 : SKBar.Refresh()
        VErrValue = 0
        LBLPROCESS.Text = "PROCESSING OUTSTANDING DOWNLOAD" : LBLPROCESS.Refresh()
        ' Outstanding rows are copied and kept at the source, selected and flagged through BckUp.
        ' The column list is read from TRANDB.
        VSql = FetchColADODB("OutStanding", "", TRANDB, SERVER, 1)
        Intable.BeginTrans() : SqlMainTable.BeginTrans()
        VErrValue = 1
        If UCase(Trim(Me.TxtFromDataBase.Text)) = "SRILJ" Or UCase(Trim(COMPCODE)) = "SRR69" Or UCase(Trim(COMPCODE)) = "SRR70" Or UCase(Trim(COMPCODE)) = "SRR11" Or UCase(Trim(Me.TxtFromDataBase.Text)) = "SRIKA" Or UCase(Trim(Me.TxtFromDataBase.Text)) = "SRR10" Then
            Intable.Execute("Update OutStanding set Transfered='Y' where isnull(Transfered,'')<>'Y' ")
        Else
            Intable.Execute("Update Outstanding set Transfered='' where isnull(Transfered,'')<>'Y' ")
        End If
        SqlMainTable.Execute("Insert Into OUTSTANDING (" + VSql + ") Select " + VSql + " From [" + Me.TxtServerName.Text + "]." + FROMDB + ".Dbo.OUTSTANDING  WITH (NOLOCK) where isnull(bckup,'')<>'Y' ")
        Intable.Execute("UpDate OUTSTANDING set bckup='Y' where isnull(bckup,'')<>'Y' ")
        SqlMainTable.CommitTrans() : Intable.CommitTrans()
        SKBar.Value = SKBar.Value + 1 : SKBar.Refresh()

        ' The master section below mirrors the one in DataTransfer and adds a final bullion step.
        If Intable.State <> 0 Then Intable.Close()
        FROMMAINDB = Trim(Me.TxtFromDataBase.Text) + "MAIN"
        Intable = SKADODBCONNECTION(FROMMAINDB, Trim(Me.TxtServerName.Text))
        If SqlMainTable.State <> 0 Then SqlMainTable.Close()
        SqlMainTable = SKADODBCONNECTION(MAINDB, SERVER)
        Intable.CommandTimeout = 320
        SqlMainTable.CommandTimeout = 320
        ' When both MAIN database names match, all master steps including bullion are skipped.
        If UCase(Trim(MAINDB)) <> UCase(Trim(FROMMAINDB)) Then
            VErrValue = 0
            LBLPROCESS.Text = "PROCESSING CUSTOMER DOWNLOAD" : LBLPROCESS.Refresh()
            ' Customers are replaced by cuscode: normalise the source flags, mark the matching
            ' target rows, insert the unsent rows, delete the marked ones, then flag the source.
            VSql = FetchColADODB("Customer", "", MAINDB, SERVER, 1)
            Intable.BeginTrans() : SqlMainTable.BeginTrans()
            VErrValue = 1
            Intable.Execute("Update Customer set BckUp='' where isnull(BckUp,'')<>'Y' ")
            SqlMainTable.Execute("UpDate Customer Set de='T' from Customer A,[" + Me.TxtServerName.Text + "]." + FROMMAINDB + ".Dbo.Customer B WITH (NOLOCK) where b.cuscode=a.cuscode and isnull(b.bckup,'')<>'Y' ")
            SqlMainTable.Execute("Insert Into Customer (" + VSql + ") Select " + VSql + " From [" + Me.TxtServerName.Text + "]." + FROMMAINDB + ".Dbo.Customer  WITH (NOLOCK) where isnull(bckup,'')<>'Y' ")
            SqlMainTable.Execute("Delete from Customer where de='T'")
            Intable.Execute("Update Customer set BckUp='Y' where isnull(BckUp,'')<>'Y' ")
            SqlMainTable.CommitTrans() : Intable.CommitTrans()
            SKBar.Value = SKBar.Value + 1 : SKBar.Refresh()
            VErrValue = 0
            LBLPROCESS.Text = "PROCESSING CUSTOMER DOWNLOAD" : LBLPROCESS.Refresh()
            ' By this point the previous pass has flagged every source customer, so this pass only
            ' picks up customers added since.
            VSql = FetchColADODB("Customer", "", MAINDB, SERVER, 1)
            Intable.BeginTrans() : SqlMainTable.BeginTrans()
            VErrValue = 1
            Intable.Execute("Update Customer set BckUp='' where isnull(BckUp,'')<>'Y' ")
            SqlMainTable.Execute("UpDate Customer Set de='T' from Customer A,[" + Me.TxtServerName.Text + "]." + FROMMAINDB + ".Dbo.Customer B WITH (NOLOCK) where b.cuscode=a.cuscode and isnull(b.bckup,'')<>'Y' ")
            SqlMainTable.Execute("Insert Into Customer (" + VSql + ") Select " + VSql + " From [" + Me.TxtServerName.Text + "]." + FROMMAINDB + ".Dbo.Customer  WITH (NOLOCK) where isnull(bckup,'')<>'Y' ")
            SqlMainTable.Execute("Delete from Customer where de='T'")
            Intable.Execute("Update Customer set BckUp='Y' where isnull(BckUp,'')<>'Y' ")
            SqlMainTable.CommitTrans() : Intable.CommitTrans()
            SKBar.Value = SKBar.Value + 1 : SKBar.Refresh()
            VErrValue = 0
            LBLPROCESS.Text = "PROCESSING CUSTOMERDETAILS DOWNLOAD" : LBLPROCESS.Refresh()
            ' Customer details follow the customer pattern and are keyed on cuscode.
            VSql = FetchColADODB("CustomerDetails", "", MAINDB, SERVER, 1)
            Intable.BeginTrans() : SqlMainTable.BeginTrans()
            VErrValue = 1
            Intable.Execute("Update CUSTOMERDETAILS set BckUp='' where isnull(BckUp,'')<>'Y' ")
            SqlMainTable.Execute("UpDate CUSTOMERDETAILS Set de='T' from CUSTOMERDETAILS A,[" + Me.TxtServerName.Text + "]." + FROMMAINDB + ".Dbo.CUSTOMERDETAILS B WITH (NOLOCK) where b.cuscode=a.cuscode and isnull(b.bckup,'')<>'Y' ")
            SqlMainTable.Execute("Insert Into CUSTOMERDETAILS (" + VSql + ") Select " + VSql + " From [" + Me.TxtServerName.Text + "]." + FROMMAINDB + ".Dbo.CUSTOMERDETAILS  WITH (NOLOCK) where isnull(bckup,'')<>'Y' ")
            SqlMainTable.Execute("Delete from CUSTOMERDETAILS where de='T'")
            Intable.Execute("Update CUSTOMERDETAILS set BckUp='Y' where isnull(BckUp,'')<>'Y' ")
            SqlMainTable.CommitTrans() : Intable.CommitTrans()
            SKBar.Value = SKBar.Value + 1 : SKBar.Refresh()
            VErrValue = 0
            LBLPROCESS.Text = "PROCESSING OPERATOR DOWNLOAD" : LBLPROCESS.Refresh()
            VSql = FetchColADODB("Operator", "", MAINDB, SERVER, 1)
            ' Operator is replaced wholesale with only a target transaction open (VErrValue 2),
            ' skipping source rows whose de is 'Y'.
            SqlMainTable.BeginTrans()
            VErrValue = 2
            SqlMainTable.Execute("Update Operator set de='T' ")
            SqlMainTable.Execute("Insert Into Operator (" + VSql + ") Select " + VSql + " From [" + Me.TxtServerName.Text + "]." + FROMMAINDB + ".Dbo.Operator where isnull(de,'')<>'Y' ")
            SqlMainTable.Execute("Delete from Operator where de='T' ")
            SqlMainTable.Execute("Update Operator set Transfered='Y',Lok='' ")
            SqlMainTable.CommitTrans()
            SKBar.Value = SKBar.Value + 1 : SKBar.Refresh()
            VErrValue = 0
            LBLPROCESS.Text = "PROCESSING BANK MASTER DOWNLOAD" : LBLPROCESS.Refresh()
            VSql = FetchColADODB("BankMaster", "", MAINDB, SERVER, 1)
            ' Bank master rows are all replaced by the source's full table, and the source is not
            ' touched.
            SqlMainTable.BeginTrans()
            VErrValue = 2
            SqlMainTable.Execute("Update BankMaster set de='T' ")
            SqlMainTable.Execute("Insert Into BankMaster (" + VSql + ") Select " + VSql + " From [" + Me.TxtServerName.Text + "]." + FROMMAINDB + ".Dbo.BankMaster  ")
            SqlMainTable.Execute("Delete from BankMaster where de='T' ")
            SqlMainTable.Execute("Update BankMaster set Transfered='Y' ")
            SqlMainTable.CommitTrans()
            SKBar.Value = SKBar.Value + 1 : SKBar.Refresh()
            VErrValue = 0
            LBLPROCESS.Text = "PROCESSING COLLECTION MASTER DOWNLOAD" : LBLPROCESS.Refresh()
            VSql = FetchColADODB("CollectionMaster", "", MAINDB, SERVER, 1)
            ' Collection master is replaced wholesale and then flagged as transferred on the
            ' target.
            SqlMainTable.BeginTrans()
            VErrValue = 2
            SqlMainTable.Execute("Update CollectionMaster set de='T' ")
            SqlMainTable.Execute("Insert Into CollectionMaster (" + VSql + ") Select " + VSql + " From [" + Me.TxtServerName.Text + "]." + FROMMAINDB + ".Dbo.CollectionMaster ")
            SqlMainTable.Execute("Delete from CollectionMaster where de='T' ")
            SqlMainTable.Execute("Update CollectionMaster set Transfered='Y' ")
            SqlMainTable.CommitTrans()
            SKBar.Value = SKBar.Value + 1 : SKBar.Refresh()
            VErrValue = 0
            LBLPROCESS.Text = "PROCESSING CASHCOUNTER DOWNLOAD" : LBLPROCESS.Refresh()
            VSql = FetchColADODB("CashCounter", "", MAINDB, SERVER, 1)
            ' Cash counters are matched with a case- and accent-insensitive collation and replaced
            ' through the ACTIVE='X' marker.
            Intable.BeginTrans() : SqlMainTable.BeginTrans()
            VErrValue = 1
            Intable.Execute("Update CashCounter set BckUp='' where isnull(BckUp,'')<>'Y' ")
            SqlMainTable.Execute("UpDate CashCounter Set ACTIVE='X' from CashCounter A,[" + Me.TxtServerName.Text + "]." + FROMMAINDB + ".Dbo.CashCounter B WITH (NOLOCK) where b.cashcountercode=a.cashcountercode  COLLATE Latin1_General_CI_AI and isnull(b.bckup,'')<>'Y' ")
            SqlMainTable.Execute("Insert Into CashCounter (" + VSql + ") Select " + VSql + " From [" + Me.TxtServerName.Text + "]." + FROMMAINDB + ".Dbo.CashCounter  WITH (NOLOCK) where isnull(bckup,'')<>'Y' ")
            SqlMainTable.Execute("Delete from CashCounter where ACTIVE='X'")
            Intable.Execute("Update CashCounter set BckUp='Y' where isnull(BckUp,'')<>'Y' ")
            SqlMainTable.CommitTrans() : Intable.CommitTrans()
            SKBar.Value = SKBar.Value + 1 : SKBar.Refresh()
            VErrValue = 0
            LBLPROCESS.Text = "PROCESSING CATEGORY DOWNLOAD" : LBLPROCESS.Refresh()
            VSql = FetchColADODB("CATEGORY", "", MAINDB, SERVER, 1)
            ' Categories are replaced the same way as cash counters, keyed on CATEGORYcode.
            Intable.BeginTrans() : SqlMainTable.BeginTrans()
            VErrValue = 1
            Intable.Execute("Update CATEGORY set BckUp='' where isnull(BckUp,'')<>'Y' ")
            SqlMainTable.Execute("UpDate CATEGORY Set ACTIVE='X' from CATEGORY A,[" + Me.TxtServerName.Text + "]." + FROMMAINDB + ".Dbo.CATEGORY B WITH (NOLOCK) where b.CATEGORYcode=a.CATEGORYcode  COLLATE Latin1_General_CI_AI and isnull(b.bckup,'')<>'Y' ")
            SqlMainTable.Execute("Insert Into CATEGORY (" + VSql + ") Select " + VSql + " From [" + Me.TxtServerName.Text + "]." + FROMMAINDB + ".Dbo.CATEGORY  WITH (NOLOCK) where isnull(bckup,'')<>'Y' ")
            SqlMainTable.Execute("Delete from CATEGORY where ACTIVE='X'")
            Intable.Execute("Update CATEGORY set BckUp='Y' where isnull(BckUp,'')<>'Y' ")
            SqlMainTable.CommitTrans() : Intable.CommitTrans()
            SKBar.Value = SKBar.Value + 1 : SKBar.Refresh()

            VErrValue = 0
            LBLPROCESS.Text = "PROCESSING TAGTYPE DOWNLOAD" : LBLPROCESS.Refresh()
            VSql = FetchColADODB("TAGTYPE", "", MAINDB, SERVER, 1)
            ' Tag types are a target-only full refresh. A failure rolls back the target alone.
            SqlMainTable.BeginTrans()
            VErrValue = 2
            SqlMainTable.Execute("Update TAGTYPE set ACTIVE='X' ")
            SqlMainTable.Execute("Insert Into TAGTYPE (" + VSql + ") Select " + VSql + " From [" + Me.TxtServerName.Text + "]." + FROMMAINDB + ".Dbo.TAGTYPE ")
            SqlMainTable.Execute("Delete from TAGTYPE where ACTIVE='X' ")
            SqlMainTable.CommitTrans()
            SKBar.Value = SKBar.Value + 1 : SKBar.Refresh()


            VErrValue = 0
            LBLPROCESS.Text = "PROCESSING PRODUCT DOWNLOAD" : LBLPROCESS.Refresh()
            VSql = FetchColADODB("PRODUCT", "", MAINDB, SERVER, 1)
            ' Products are replaced by procode and flagged at the source, with the target
            ' transaction begun first.
            SqlMainTable.BeginTrans() : Intable.BeginTrans()
            VErrValue = 1
            SqlMainTable.Execute("UpDate PRODUCT Set active='X' from PRODUCT A,[" + Me.TxtServerName.Text + "]." + FROMMAINDB + ".Dbo.PRODUCT B WITH (NOLOCK) where b.procode=a.procode and isnull(b.bckup,'')<>'Y' ")
            SqlMainTable.Execute("Insert Into PRODUCT (" + VSql + ") Select " + VSql + " From [" + Me.TxtServerName.Text + "]." + FROMMAINDB + ".Dbo.PRODUCT where isnull(bckup,'')<>'Y'")
            SqlMainTable.Execute("Delete from PRODUCT where ACTIVE='X' ")
            Intable.Execute("Update PRODUCT set bckup='Y' where isnull(bckup,'')<>'Y' ")
            SqlMainTable.CommitTrans() : Intable.CommitTrans()
            SKBar.Value = SKBar.Value + 1 : SKBar.Refresh()

            VErrValue = 0
            LBLPROCESS.Text = "PROCESSING SUBPRODUCT DOWNLOAD" : LBLPROCESS.Refresh()
            VSql = FetchColADODB("SUBPRODUCT", "", MAINDB, SERVER, 1)
            ' Sub-products are replaced by subcode.
            SqlMainTable.BeginTrans() : Intable.BeginTrans()
            VErrValue = 1
            SqlMainTable.Execute("UpDate SUBPRODUCT Set active='X' from SUBPRODUCT A,[" + Me.TxtServerName.Text + "]." + FROMMAINDB + ".Dbo.SUBPRODUCT B WITH (NOLOCK) where b.subcode=a.subcode and isnull(b.bckup,'')<>'Y' ")
            SqlMainTable.Execute("Insert Into SUBPRODUCT (" + VSql + ") Select " + VSql + " From [" + Me.TxtServerName.Text + "]." + FROMMAINDB + ".Dbo.SUBPRODUCT where isnull(bckup,'')<>'Y'")
            SqlMainTable.Execute("Delete from SUBPRODUCT where ACTIVE='X' ")
            Intable.Execute("Update SUBPRODUCT set bckup='Y' where isnull(bckup,'')<>'Y' ")
            SqlMainTable.CommitTrans() : Intable.CommitTrans()
            SKBar.Value = SKBar.Value + 1 : SKBar.Refresh()


            VErrValue = 0
            LBLPROCESS.Text = "PROCESSING SIZEMASTER DOWNLOAD" : LBLPROCESS.Refresh()
            VSql = FetchColADODB("SIZEMASTER", "", MAINDB, SERVER, 1)
            ' Size master is replaced by SIZEcode.
            SqlMainTable.BeginTrans() : Intable.BeginTrans()
            VErrValue = 1
            SqlMainTable.Execute("UpDate SIZEMASTER Set active='X' from SIZEMASTER A,[" + Me.TxtServerName.Text + "]." + FROMMAINDB + ".Dbo.SIZEMASTER B WITH (NOLOCK) where b.SIZEcode=a.SIZEcode and isnull(b.bckup,'')<>'Y' ")
            SqlMainTable.Execute("Insert Into SIZEMASTER (" + VSql + ") Select " + VSql + " From [" + Me.TxtServerName.Text + "]." + FROMMAINDB + ".Dbo.SIZEMASTER where isnull(bckup,'')<>'Y'")
            SqlMainTable.Execute("Delete from SIZEMASTER where ACTIVE='X' ")
            Intable.Execute("Update SIZEMASTER set bckup='Y' where isnull(bckup,'')<>'Y' ")
            SqlMainTable.CommitTrans() : Intable.CommitTrans()
            SKBar.Value = SKBar.Value + 1 : SKBar.Refresh()

            VErrValue = 0
            LBLPROCESS.Text = "PROCESSING LINKPRODUCT DOWNLOAD" : LBLPROCESS.Refresh()
            VSql = FetchColADODB("LINKPRODUCT", "", MAINDB, SERVER, 1)
            ' Linked products are replaced per procode.
            SqlMainTable.BeginTrans() : Intable.BeginTrans()
            VErrValue = 1
            SqlMainTable.Execute("UpDate LINKPRODUCT Set active='X' from LINKPRODUCT A,[" + Me.TxtServerName.Text + "]." + FROMMAINDB + ".Dbo.LINKPRODUCT B WITH (NOLOCK) where b.procode=a.procode and isnull(b.bckup,'')<>'Y' ")
            SqlMainTable.Execute("Insert Into LINKPRODUCT (" + VSql + ") Select " + VSql + " From [" + Me.TxtServerName.Text + "]." + FROMMAINDB + ".Dbo.LINKPRODUCT where isnull(bckup,'')<>'Y'")
            SqlMainTable.Execute("Delete from LINKPRODUCT where ACTIVE='X' ")
            Intable.Execute("Update LINKPRODUCT set bckup='Y' where isnull(bckup,'')<>'Y' ")
            SqlMainTable.CommitTrans() : Intable.CommitTrans()
            SKBar.Value = SKBar.Value + 1 : SKBar.Refresh()


            VErrValue = 0
            LBLPROCESS.Text = "PROCESSING LINKACHEAD DOWNLOAD" : LBLPROCESS.Refresh()
            VSql = FetchColADODB("LINKACHEAD", "", MAINDB, SERVER, 1)
            ' Linked account heads are replaced per CUSCODE.
            SqlMainTable.BeginTrans() : Intable.BeginTrans()
            VErrValue = 1
            SqlMainTable.Execute("UpDate LINKACHEAD Set active='X' from LINKACHEAD A,[" + Me.TxtServerName.Text + "]." + FROMMAINDB + ".Dbo.LINKACHEAD B WITH (NOLOCK) where b.CUSCODE=a.CUSCODE and isnull(b.bckup,'')<>'Y' ")
            SqlMainTable.Execute("Insert Into LINKACHEAD (" + VSql + ") Select " + VSql + " From [" + Me.TxtServerName.Text + "]." + FROMMAINDB + ".Dbo.LINKACHEAD where isnull(bckup,'')<>'Y'")
            SqlMainTable.Execute("Delete from LINKACHEAD where ACTIVE='X' ")
            Intable.Execute("Update LINKACHEAD set bckup='Y' where isnull(bckup,'')<>'Y' ")
            SqlMainTable.CommitTrans() : Intable.CommitTrans()
            SKBar.Value = SKBar.Value + 1 : SKBar.Refresh()

            VErrValue = 0
            LBLPROCESS.Text = "PROCESSING GOLDRATEMASTER DOWNLOAD" : LBLPROCESS.Refresh()
            ' Bullion rows carry the rate table. Only this routine transfers them.
            VSql = FetchColADODB("Bullion", "", MAINDB, SERVER, 1)
            Intable.BeginTrans() : SqlMainTable.BeginTrans()
            VErrValue = 1
            ' Copies Rno into TmpRno where TmpRno is NULL or 0, so each source row has a stable
            ' key for matching. Rows that already have a TmpRno keep it.
            Intable.Execute("Update Bullion set TmpRno=Rno where isnull(TmpRno,0)=0 ")
            ' A target bullion row is replaced only when both TmpRno and branch match an unsent
            ' source row. Rows from other branches with the same TmpRno stay.
            SqlMainTable.Execute("UpDate Bullion Set de='T' from Bullion A,[" + Me.TxtServerName.Text + "]." + FROMMAINDB + ".Dbo.Bullion B WITH (NOLOCK) where b.TmpRno=a.TmpRno and b.branch=a.branch and isnull(b.bckup,'')<>'Y' ")
            SqlMainTable.Execute("Insert Into Bullion (" + VSql + ") Select " + VSql + " From [" + Me.TxtServerName.Text + "]." + FROMMAINDB + ".Dbo.Bullion  WITH (NOLOCK) where isnull(bckup,'')<>'Y' ")
            SqlMainTable.Execute("Delete from Bullion where de='T'")
            Intable.Execute("Update Bullion set BckUp='Y' where isnull(BckUp,'')<>'Y' ")
            SqlMainTable.CommitTrans() : Intable.CommitTrans()
            SKBar.Value = SKBar.Value + 1 : SKBar.Refresh()
        End If
        ' Success path: fill the bar, report, close the form, then close the connections.
        SKBar.Value = SKBar.Maximum : SKBar.Refresh()
        MsgBox("Finished")
        CmdExit_Click(CmdExit, SKClick)
        GoTo CLOSECONN
' Same rollback rules as in DataTransfer: VErrValue 1 undoes both transactions and 2 undoes the
' target only.
ERR1:
        If Trim(Err.Description) <> "" Then
            If VErrValue = 1 Then
                Intable.RollbackTrans() : SqlMainTable.RollbackTrans()
            ElseIf VErrValue = 2 Then
                SqlMainTable.RollbackTrans()
            End If
            MsgBox(Err.Description)
        End If
' Reached after success, failure or an early stop. Each connection is closed only if it is open.
CLOSECONN:
        If Intable.State <> 0 Then Intable.Close()
        If SqlMainTable.State <> 0 Then SqlMainTable.Close()
    End Sub

    ''' <summary>
    ''' Compares the main form's From and To dates on each tick. Once From is later than To, the
    ''' timer stops so the message is not repeated.
    ''' </summary>
    Private Sub SkTimer_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SkTimer.Tick
        If My.Forms.MainForm.DtpFrDate.Value > My.Forms.MainForm.DtpToDate.Value Then
            Me.SkTimer.Enabled = False
            ' After the message, End stops the whole application at once, without running further
            ' form closing code.
            MsgBox("License Expired")
            End
        End If
    End Sub

    ''' <summary>
    ''' Designer constructor. InitializeComponent must run before Load touches the controls.
    ''' </summary>
    Public Sub New()
        MyBase.New()
        InitializeComponent()
    End Sub
    ''' <summary>
    ''' Also called directly by both transfer routines after a successful run to close the form.
    ''' </summary>
    Private Sub CmdExit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdExit.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Enter moves focus to the target box. Every other key is marked handled, which blocks Delete
    ''' and other editing keys.
    ''' </summary>
    Private Sub TxtFromDataBase_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtFromDataBase.KeyDown
        If e.KeyCode = Keys.Enter Then
            Me.TxtToDataBase.Focus()
        Else
            e.Handled = True
        End If
    End Sub
    ''' <summary>
    ''' Suppresses every typed character, so the source code can only come from the value set in
    ''' Load.
    ''' </summary>
    Private Sub TxtFromDataBase_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtFromDataBase.KeyPress
        e.Handled = True
    End Sub
    ''' <summary>
    ''' Enter moves on to the server box, continuing the From, To, Server, Date, Start focus chain.
    ''' </summary>
    Private Sub TxtToDataBase_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtToDataBase.KeyDown
        If e.KeyCode = Keys.Enter Then Me.TxtServerName.Focus()
    End Sub
    ''' <summary>
    ''' Enter moves on to the transfer date picker, whose date stamps the stock balance rows.
    ''' </summary>
    Private Sub TxtServerName_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtServerName.KeyDown
        If e.KeyCode = Keys.Enter Then Me.DtpTrandateTo.Focus()
    End Sub
    ''' <summary>
    ''' Enter moves focus to Start. The transfer only begins when Start is clicked and confirmed.
    ''' </summary>
    Private Sub DtpTrandateTo_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles DtpTrandateTo.KeyDown
        If e.KeyCode = Keys.Enter Then Me.CmdStart.Focus()
    End Sub

    Private Sub TxtToDataBase_Leave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtToDataBase.Leave
        ' Only warns when the trimmed target text is not exactly five characters. Focus still
        ' leaves and the transfer can still start.
        If Len(Trim(Me.TxtToDataBase.Text)) <> 5 Then
            MsgBox("Invalid DataBase")
        Else
        End If
    End Sub

    Private Sub TxtToDataBase_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtToDataBase.TextChanged
    End Sub

End Class
