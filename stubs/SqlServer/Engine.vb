' SQL Server stand-in: one Engine per client connection. It holds a SQLite connection (Mono.Data.Sqlite)
' to the current database's file (<datafolder>/<db>.db) with the other databases ATTACHed under their
' names, splits a T-SQL batch into statements, handles the statement forms (USE, IF/ELSE, BEGIN/COMMIT/
' ROLLBACK, CREATE DATABASE/TABLE/VIEW/RULE, sp_bindrule/sp_unbindrule, ALTER TABLE ADD, SELECT INTO,
' UPDATE ... FROM, TRUNCATE ...) and runs the rest through Rewriter on SQLite.
Imports Mono.Data.Sqlite

''' <summary>
''' Each instance keeps its own SQLite connection and per-batch state, guarded by its own gate
''' object, while three shared fields tie the instances together. ddlVersion lets a schema change by
''' one connection invalidate every other connection's column cache. viewVersion tells the others to
''' rebuild their temporary views. openTrans lists the connections with an open transaction, so an
''' autocommit write or a NOLOCK read can be routed through the connection holding the lock.
''' </summary>
Public Class Engine
    ''' <summary>
    ''' Bump increments this counter after every CREATE, DROP, ALTER or rule change on any
    ''' connection. ColsOf compares it with seenDdl and throws its tableCache away when they differ,
    ''' so no connection keeps columns that another connection has since changed.
    ''' </summary>
    Private Shared ddlVersion As Integer = 0
    Private Shared ReadOnly SchemaLock As New Object

    ''' <summary>
    ''' The folder that holds one file per database, named &lt;db&gt;.db. DbFile scans it on each
    ''' lookup, so a file added by CREATE DATABASE is found without any registration.
    ''' </summary>
    Private ReadOnly folder As String
    ''' <summary>
    ''' Nothing until the first OpenDatabase and again after Close; every Run, Scalar and Query
    ''' assumes it is open.
    ''' </summary>
    Private conn As SqliteConnection
    ''' <summary>
    ''' The name of the file opened as SQLite's main schema. SchemaFor maps this name to "main", and
    ''' Lend and NoLockReads compare it between connections to decide whether two engines work on
    ''' the same tables.
    ''' </summary>
    Public CurrentDb As String = ""
    ''' <summary>
    ''' Attached databases keyed case-insensitively; the value is the same name, which is also the
    ''' SQLite schema name used in ATTACH ... AS. Attach keeps at most 9 entries, leaving SQLite's
    ''' limit of 10 with room.
    ''' </summary>
    Private ReadOnly attached As New Dictionary(Of String, String)(StringComparer.OrdinalIgnoreCase)
    ' SQLite attaches at most 10 databases: the least recently named one not named by the running batch makes room
    Private ReadOnly useOrder As New List(Of String)
    ''' <summary>
    ''' The databases the running batch names. AttachNamed clears and refills it at each batch
    ''' start, and SchemaFor adds to it. Attach never detaches a name in this set, and Lend checks
    ''' it against the lending connection's attachments.
    ''' </summary>
    Private ReadOnly batchDbs As New HashSet(Of String)(StringComparer.OrdinalIgnoreCase)
    Public InTran As Boolean
    ''' <summary>
    ''' The nesting count of BEGIN TRAN. An inner BEGIN only raises it, and an inner COMMIT only
    ''' lowers it; the real COMMIT runs when it reaches zero. RollbackTran sets it to zero whatever
    ''' the depth, so one ROLLBACK undoes the whole nest.
    ''' </summary>
    Private tranDepth As Integer
    ''' <summary>
    ''' The rewriter bound to this engine. PrepareDates refills its DateCols and ColScale before
    ''' each fragment is rewritten, so every call of rw.Expr reflects the tables of the statement at
    ''' hand.
    ''' </summary>
    Private rw As Rewriter
    ''' <summary>
    ''' The parameter values of the running batch, set by ExecuteBatch. AddParams binds only those
    ''' whose name appears in the SQL text being run. ExecProc reads them to resolve variable
    ''' arguments.
    ''' </summary>
    Private pars As Dictionary(Of String, Object)
    ''' <summary>
    ''' Set by SET FMTONLY. ExecSelect then returns the columns with no rows, and Query reads the
    ''' schema table to mark identity columns.
    ''' </summary>
    Private fmtOnly As Boolean
    ''' <summary>
    ''' Set by SET NO_BROWSETABLE. Query then fills the result's base tables and each column's base
    ''' table, base name and key flag.
    ''' </summary>
    Private keyInfo As Boolean
    ''' <summary>
    ''' Starts at -1, which never equals ddlVersion, so the first ColsOf call always starts from an
    ''' empty cache.
    ''' </summary>
    Private seenDdl As Integer = -1
    ''' <summary>
    ''' Table name to declared columns, keyed by the bare name whatever the schema. It holds
    ''' whatever ColsOf found first in Schemas() order, including empty lists for names that are not
    ''' tables. Those empty entries matter because PrepareDates looks up every identifier.
    ''' </summary>
    Private ReadOnly tableCache As New Dictionary(Of String, List(Of String()))(StringComparer.OrdinalIgnoreCase)
    ' the decimal scale of the running SELECT's result columns, by position and by name (see ExecSelect)
    Private resultScales As List(Of Integer?)
    ''' <summary>
    ''' Both scale fields are set by PrepareScales and cleared at the end of Query (or in
    ''' ViewScales), so scales computed for one statement never reach the next result.
    ''' </summary>
    Private resultScaleByName As Dictionary(Of String, Integer)
    ''' <summary>
    ''' True when the select list held a * or t.*. Query then may take a column's scale by name from
    ''' rw.ColScale, because positions are unknown.
    ''' </summary>
    Private resultStar As Boolean

    ''' <summary>
    ''' SqliteFunction.RegisterFunction registers the classes with Mono.Data.Sqlite for connections
    ''' opened afterwards. This must therefore run once before any engine opens a database. The date
    ''' triggers call tsql(...) and the rewritten SQL relies on what these classes provide.
    ''' </summary>
    Public Shared Sub Init()
        SqliteFunction.RegisterFunction(GetType(TsqlFunction))
        SqliteFunction.RegisterFunction(GetType(TsqlCollation))
    End Sub

    ''' <summary>
    ''' Only remembers the folder and binds a rewriter; OpenDatabase must run before the first
    ''' batch, since conn is Nothing until then.
    ''' </summary>
    Public Sub New(dataFolder As String)
        folder = dataFolder
        rw = New Rewriter(Me)
    End Sub

    ''' <summary>
    ''' Case-insensitive search by scanning the folder on every call; for example, "sales" finds
    ''' Sales.db. It returns Nothing when no file matches, which callers turn into error 911 or a
    ''' skip.
    ''' </summary>
    Private Function DbFile(db As String) As String
        For Each f In Directory.GetFiles(folder, "*.db")
            If Path.GetFileNameWithoutExtension(f).Equals(db, StringComparison.OrdinalIgnoreCase) Then Return f
        Next
        Return Nothing
    End Function

    Private Function DbName(file As String) As String
        Return Path.GetFileNameWithoutExtension(file)
    End Function

    ''' <summary>
    ''' Switching database rebuilds the whole connection. Any open transaction is rolled back first
    ''' (replaying lent writes), then the old connection is closed and the file is opened as main.
    ''' After that it sets the lock wait, attaches up to six neighbours, recreates the shared
    ''' temporary views and drops the column cache, because every schema name may now point
    ''' elsewhere.
    ''' </summary>
    Public Sub OpenDatabase(db As String)
        Dim f = DbFile(db)
        If f Is Nothing Then
            ' Only master is created on demand, with the helper tables of CreateDbFile; any other
            ' missing name fails with error 911 and leaves the current connection untouched.
            If db.Equals("master", StringComparison.OrdinalIgnoreCase) Then
                f = Path.Combine(folder, "master.db")
                CreateDbFile(f)
            Else
                Throw New SqlError(911, "Database '" & db & "' does not exist. Make sure that the name is entered correctly.")
            End If
        End If
        ' RollbackTran throws error 3903 when no transaction is open, hence the InTran test.
        If InTran Then RollbackTran()
        Close()
        ' WAL (Mono.Data.Sqlite sets the connection string's journal mode on open, Delete unless told): readers and
        ' the writer of a database do not wait on each other, as under SQL Server's row locks
        conn = New SqliteConnection("Data Source=" & f & ";Version=3;Journal Mode=WAL;")
        ' The connection string's journal mode takes effect when the connection opens.
        conn.Open()
        CurrentDb = DbName(f)
        ' A new connection has no attachments, so the bookkeeping starts empty; a stale entry
        ' would make SchemaFor return a schema SQLite does not know.
        attached.Clear() : useOrder.Clear()
        ' Makes a statement wait up to 15 seconds for another connection's lock before failing
        ' busy, which MapError reports as error 1222. NonQuery and Lend lower it to 0 for one
        ' attempt and restore it afterwards.
        Run("PRAGMA busy_timeout=15000")
        ' the databases of the conventions (the company's prefix) first; three places stay free for the ones a
        ' statement names, which a transaction (it holds the databases it used) may not be able to make room for
        Dim pre = If(CurrentDb.Length >= 6, CurrentDb.Substring(0, 6), CurrentDb)
        ' Files whose name starts with the current database's first six characters sort first,
        ' then all by name. For example, in Shop2023 the prefix is "Shop20", so Shop2022 is
        ' attached before Archive. The loop stops attaching at six, leaving three of the nine
        ' places free.
        For Each other In Directory.GetFiles(folder, "*.db").OrderBy(Function(x) If(DbName(x).StartsWith(pre, StringComparison.OrdinalIgnoreCase), 0, 1)).ThenBy(Function(x) DbName(x), StringComparer.OrdinalIgnoreCase)
            If other <> f AndAlso attached.Count < 6 Then Attach(other)
        Next
        ' Runs after the attachments because a temporary view that reads another database can only
        ' be created while that database is attached.
        SyncViews()
        ' Cached column lists were found through the old connection's schemas, so they are
        ' dropped.
        tableCache.Clear()
    End Sub

    ' views over other databases live as this connection's temporary views, recorded in __views: when any
    ' connection made or dropped one, a batch first takes the current set, as SQL Server's views are everyone's
    Private Shared viewVersion As Integer = 0
    ''' <summary>
    ''' Starts at -1 so the first batch on a connection that never called SyncViews still
    ''' resynchronizes.
    ''' </summary>
    Private seenViews As Integer = -1
    ''' <summary>
    ''' The shared views are recorded in main.__views, and a missing __views table leaves the list
    ''' empty through the first Catch. Temporary views already present are kept only when a recorded
    ''' view has the same name and the same body. sqlite_temp_master.sql holds the whole CREATE
    ''' statement, so the match is on its " AS body" ending. All others are dropped, then missing
    ''' ones are created. Each create or drop failure is ignored, for instance when a referenced
    ''' database is not attached.
    ''' </summary>
    Private Sub SyncViews()
        ' Recorded before the work, so a view made by another connection meanwhile still raises
        ' viewVersion past this value and triggers another sync.
        seenViews = viewVersion
        Dim tv = New List(Of String())
        Try
            Using c As New SqliteCommand("SELECT name, sql FROM main.__views", conn)
                Using r = c.ExecuteReader()
                    While r.Read() : tv.Add({r.GetString(0), r.GetString(1)}) : End While
                End Using
            End Using
        Catch
        End Try
        Dim have As New List(Of String())
        Using c As New SqliteCommand("SELECT name, sql FROM sqlite_temp_master WHERE type = 'view'", conn)
            Using r = c.ExecuteReader()
                While r.Read() : have.Add({r.GetString(0), r.GetString(1)}) : End While
            End Using
        End Using
        For Each h In have
            Dim keep = tv.Any(Function(v) v(0).Equals(h(0), StringComparison.OrdinalIgnoreCase) AndAlso h(1).EndsWith(" AS " & v(1)))
            If Not keep Then Try : Run("DROP VIEW temp." & Rewriter.Q(h(0))) : Catch : End Try
        Next
        For Each v In tv
            Try : Run("CREATE TEMP VIEW IF NOT EXISTS " & Rewriter.Q(v(0)) & " AS " & v(1)) : Catch : End Try
        Next
    End Sub

    Private Sub Attach(f As String)
        Dim n = DbName(f)
        ' When nine databases are attached, the least recently named one outside the running batch
        ' is detached. useOrder runs from oldest to newest, because SchemaFor moves a named
        ' database to the end. DETACH fails with a SqliteException for a database an open
        ' transaction uses, so the loop tries the next one. If none can go, error 50000 is raised
        ' before any ATTACH.
        If attached.Count >= 9 Then
            For Each victim In useOrder.Where(Function(x) Not batchDbs.Contains(x)).ToList()
                Try
                    Run("DETACH DATABASE " & Rewriter.Q(victim))
                    attached.Remove(victim) : useOrder.Remove(victim)
                    Exit For
                Catch ex As SqliteException
                    ' in the transaction: try the next
                End Try
            Next
            If attached.Count >= 9 Then Throw New SqlError(50000, "Database '" & n & "' cannot be opened beside the " & attached.Count & " others this connection uses.")
        End If
        ' Single quotes in the path are doubled because the path is written as an SQL string
        ' literal; the schema name is the file's base name.
        Run("ATTACH DATABASE '" & f.Replace("'", "''") & "' AS " & Rewriter.Q(n))
        ' Each attached file is asked for WAL on its own. A failure is ignored and the database
        ' keeps its journal mode.
        Try : Run("PRAGMA " & Rewriter.Q(n) & ".journal_mode=WAL") : Catch : End Try
        ' Recorded only after a successful ATTACH, so a failing ATTACH leaves attached and
        ' useOrder as they were.
        attached(n) = n
        useOrder.Add(n)
    End Sub

    ' attaches, before a batch runs outside a transaction, the databases its db.dbo.name / db..name parts name
    Private Sub AttachNamed(t As List(Of Tok))
        ' Cleared at every batch start, so only the current batch's databases are protected from
        ' being detached.
        batchDbs.Clear()
        ' Matches db..name (identifier, dot, dot) and db.dbo.name (identifier, dot, "dbo", dot).
        ' For example, tokens Acc . dbo . Ledger yield Acc. The loop stops three tokens before the
        ' end so i + 2 stays in range, and i + 3 is tested on its own.
        For i = 0 To t.Count - 3
            If (t(i).Kind = TK.Ident OrElse t(i).Kind = TK.QIdent) AndAlso t(i + 1).Kind = TK.Dot AndAlso
               (t(i + 2).Kind = TK.Dot OrElse (t(i + 2).Text.Equals("dbo", StringComparison.OrdinalIgnoreCase) AndAlso i + 3 < t.Count AndAlso t(i + 3).Kind = TK.Dot)) Then
                Dim db = t(i).Text
                ' The current database needs no attachment, and a name with no .db file is not
                ' collected.
                If db.Equals(CurrentDb, StringComparison.OrdinalIgnoreCase) OrElse DbFile(db) Is Nothing Then Continue For
                batchDbs.Add(db)
            End If
        Next
        ' ToList is needed because SchemaFor adds to batchDbs while the loop runs. A failed
        ' attachment is swallowed here.
        For Each db In batchDbs.ToList()
            Try : SchemaFor(db) : Catch : End Try
        Next
    End Sub

    ''' <summary>
    ''' Runs on its own short-lived connection, so it works before or beside the engine's
    ''' connection. Every helper table's name starts with "__", which SysObjectsSql, InfoTablesSql
    ''' and InfoColumnsSql filter out. __viewcols is not made here: ViewScales creates it on demand
    ''' and its readers catch its absence.
    ''' </summary>
    Private Sub CreateDbFile(f As String)
        Using c As New SqliteConnection("Data Source=" & f & ";Version=3;Journal Mode=WAL;")
            c.Open()
            For Each s In {"PRAGMA journal_mode=WAL",
                           "CREATE TABLE IF NOT EXISTS __rules (name TEXT PRIMARY KEY COLLATE NOCASE, cond TEXT)",
                           "CREATE TABLE IF NOT EXISTS __rulebind (tbl TEXT COLLATE NOCASE, col TEXT COLLATE NOCASE, rule TEXT COLLATE NOCASE)",
                           "CREATE TABLE IF NOT EXISTS __views (name TEXT PRIMARY KEY COLLATE NOCASE, sql TEXT)"}
                Using cmd As New SqliteCommand(s, c) : cmd.ExecuteNonQuery() : End Using
            Next
        End Using
    End Sub

    ''' <summary>
    ''' Rolling back first also replays the other connections' lent writes on this connection before
    ''' it goes away. conn is set to Nothing, so a second Close does nothing.
    ''' </summary>
    Public Sub Close()
        If InTran Then RollbackTran()
        If conn IsNot Nothing Then
            Try : conn.Close() : Catch : End Try
            conn.Dispose()
            conn = Nothing
        End If
    End Sub

    ''' <summary>
    ''' Takes the gate so it cannot interleave with a batch of this engine. Any failure, such as a
    ''' missing login database, is swallowed and leaves the engine on its current database. The
    ''' FMTONLY and NO_BROWSETABLE flags are reset either way, so a previous session's SET options
    ''' do not carry over.
    ''' </summary>
    Public Sub ResetSession(loginDb As String)
        SyncLock gate
            ResetSession_(loginDb)
        End SyncLock
    End Sub
    Private Sub ResetSession_(loginDb As String)
        Try
            If InTran Then RollbackTran()
            If Not CurrentDb.Equals(loginDb, StringComparison.OrdinalIgnoreCase) Then OpenDatabase(loginDb)
        Catch
        End Try
        fmtOnly = False : keyInfo = False
    End Sub

    ''' <summary>
    ''' For internally built SQL: unlike Scalar, NonQuery and Query it binds no batch parameters.
    ''' </summary>
    Private Sub Run(sql As String)
        Using c As New SqliteCommand(sql, conn)
            c.ExecuteNonQuery()
        End Using
    End Sub

    ''' <summary>
    ''' Binds the batch parameters named in the text, so IF conditions and existence checks can use
    ''' the batch's variables.
    ''' </summary>
    Private Function Scalar(sql As String) As Object
        Using c As New SqliteCommand(sql, conn)
            AddParams(c, sql, pars)
            Return c.ExecuteScalar()
        End Using
    End Function

    ' the SQLite schema name for a database named in a statement
    Public Function SchemaFor(db As String) As String
        ' The current database is always SQLite's main and is not added to batchDbs, since it can
        ' never be detached.
        If db.Equals(CurrentDb, StringComparison.OrdinalIgnoreCase) Then Return "main"
        ' Added before attaching so that Attach, if it has to make room, never detaches a database
        ' this batch has already named.
        batchDbs.Add(db)
        If attached.ContainsKey(db) Then
            ' Moving the name to the end marks it most recently used. For example, useOrder [A, B,
            ' C] becomes [B, C, A] when A is named, and Attach then tries B first.
            useOrder.Remove(attached(db)) : useOrder.Add(attached(db))
            Return Rewriter.Q(attached(db))
        End If
        Dim f = DbFile(db)
        ' The same error 911 as OpenDatabase, so a statement naming a database with no file fails
        ' like SQL Server's invalid database name.
        If f Is Nothing Then Throw New SqlError(911, "Database '" & db & "' does not exist. Make sure that the name is entered correctly.")
        Attach(f)
        Return Rewriter.Q(attached(db))
    End Function

    ''' <summary>
    ''' Emulates sysobjects: tables give type U, views V, and rules from __rules give R with
    ''' negative ids so they never equal a table's rowid. For main, the shared temporary views are
    ''' added as V with ids below -100000. SQLite's own sqlite% objects and the "__" helper tables
    ''' are left out. NOCASE makes name and type comparisons case-insensitive.
    ''' </summary>
    Public Function SysObjectsSql(schema As String) As String
        Dim ty = "(CASE type WHEN 'table' THEN 'U' WHEN 'view' THEN 'V' ELSE 'TR' END)"
        Dim s = "SELECT name COLLATE NOCASE AS name, rowid AS id, " & ty & " COLLATE NOCASE AS xtype, " & ty & " COLLATE NOCASE AS type, 1 AS uid FROM " & schema & ".sqlite_master WHERE type IN ('table','view') AND name NOT LIKE 'sqlite%' AND substr(name,1,2) <> '__'" &
                " UNION ALL SELECT name, -rowid, 'R', 'R', 1 FROM " & schema & ".__rules"
        If schema = "main" Then s &= " UNION ALL SELECT name, -100000 - rowid, 'V', 'V', 1 FROM temp.sqlite_master WHERE type = 'view'"
        Return s
    End Function

    Public Function SysColumnsSql(schema As String) As String
        Return "SELECT p.name COLLATE NOCASE AS name, m.rowid AS id, p.cid + 1 AS colid, lower(p.type) AS xtype FROM " & schema & ".sqlite_master m JOIN pragma_table_info(m.name, '" & schema.Trim(""""c) & "') p WHERE m.type IN ('table','view')"
    End Function

    Public Function InfoColumnsSql(schema As String, db As String) As String
        ' DATA_TYPE cuts the declared type at its bracket and lowercases it, so "NVARCHAR(50)"
        ' gives "nvarchar". IS_NULLABLE follows the NOT NULL flag, and TABLE_SCHEMA is always
        ' 'dbo'.
        Return "SELECT '" & db & "' AS TABLE_CATALOG, 'dbo' AS TABLE_SCHEMA, m.name COLLATE NOCASE AS TABLE_NAME, p.name COLLATE NOCASE AS COLUMN_NAME, p.cid + 1 AS ORDINAL_POSITION, " &
               "lower(CASE WHEN instr(p.type, '(') > 0 THEN substr(p.type, 1, instr(p.type, '(') - 1) ELSE p.type END) AS DATA_TYPE, CASE p.""notnull"" WHEN 1 THEN 'NO' ELSE 'YES' END AS IS_NULLABLE " &
               "FROM " & schema & ".sqlite_master m JOIN pragma_table_info(m.name, '" & schema.Trim(""""c) & "') p WHERE m.type IN ('table','view') AND substr(m.name,1,2) <> '__'"
    End Function

    Public Function InfoTablesSql(schema As String, db As String) As String
        ' Lists tables and views of one schema as BASE TABLE or VIEW, hiding SQLite's own and the
        ' "__" helper tables.
        Return "SELECT '" & db & "' AS TABLE_CATALOG, 'dbo' AS TABLE_SCHEMA, name COLLATE NOCASE AS TABLE_NAME, CASE type WHEN 'view' THEN 'VIEW' ELSE 'BASE TABLE' END AS TABLE_TYPE FROM " & schema & ".sqlite_master WHERE type IN ('table','view') AND substr(name,1,2) <> '__' AND name NOT LIKE 'sqlite%'"
    End Function

    ' ---------------- catalog ----------------
    Private Function Schemas() As List(Of String)
        ' The search order for unqualified names: temp first, then main, then the attached
        ' databases. ColsOf stops at the first hit, so a #table or a table of the current database
        ' shadows a same-named one elsewhere.
        Dim l As New List(Of String) From {"temp", "main"}
        For Each a In attached.Values : l.Add(Rewriter.Q(a)) : Next
        Return l
    End Function

    ' declared columns {name, type} of a table in the given schema, an empty list when it has none
    Private Function TableInfo(schema As String, table As String) As List(Of String())
        Dim l As New List(Of String())
        Using c As New SqliteCommand("PRAGMA " & schema & ".table_info(" & Rewriter.Q(table) & ")", conn)
            Using r = c.ExecuteReader()
                While r.Read()
                    l.Add({r.GetValue(1).ToString(), If(r.IsDBNull(2), "", r.GetValue(2).ToString())})
                End While
            End Using
        End Using
        Return l
    End Function

    ' the declared columns {name, type} of a table named in a statement (in the first database that has it)
    Private Function ColsOf(table As String) As List(Of String())
        ' Any DDL on any connection since the last call clears the whole cache.
        If seenDdl <> ddlVersion Then tableCache.Clear() : seenDdl = ddlVersion
        Dim r As List(Of String()) = Nothing
        ' A hit returns the cached list itself, including an empty one, so a name that is no table
        ' is not looked up again until the next DDL.
        If tableCache.TryGetValue(table, r) Then Return r
        r = New List(Of String())
        For Each sc In Schemas()
            Dim cols = TableInfo(sc, table)
            If cols.Count > 0 Then
                r = cols
                ' a view's decimal expressions: the scale recorded when it was made
                Try
                    ' A temporary view's scales were recorded in main's __viewcols, hence the
                    ' switch from temp to main. The EXISTS test keeps a table that merely shares a
                    ' view's name from taking the view's scales. A schema without __viewcols
                    ' raises the SqliteException caught below.
                    Using c As New SqliteCommand("SELECT col, scale FROM " & If(sc = "temp", "main", sc) & ".__viewcols WHERE view = @v AND EXISTS (SELECT 1 FROM " & sc & ".sqlite_master WHERE type = 'view' AND name = @v COLLATE NOCASE)", conn)
                        c.Parameters.Add(New SqliteParameter("@v", table))
                        Using rd = c.ExecuteReader()
                            While rd.Read()
                                Dim cn = rd.GetString(0), scale = rd.GetInt32(1)
                                For Each x In r
                                    ' Only a column whose declared type carries no decimal scale
                                    ' (TypeScale below zero) is retyped. For example, a view
                                    ' column Total with an empty type and a recorded scale of 2
                                    ' becomes "numeric(38,2)", which TypeScale and TypeColumn then
                                    ' read as a decimal.
                                    If x(0).Equals(cn, StringComparison.OrdinalIgnoreCase) AndAlso TypeScale(x(1)) < 0 Then x(1) = "numeric(38," & scale & ")"
                                Next
                            End While
                        End Using
                    End Using
                Catch ex As SqliteException
                End Try
                Exit For
            End If
        Next
        tableCache(table) = r
        Return r
    End Function

    ' records the scales of a view's decimal expressions (SQLite gives a view's expressions no type)
    Private Sub ViewScales(schema As String, view As String, t As List(Of Tok), s As Integer, e As Integer)
        ' Created on demand in the view's schema; the delete drops the scales of an earlier view
        ' of the same name so a re-created view starts clean.
        Run("CREATE TABLE IF NOT EXISTS " & schema & ".__viewcols (view TEXT COLLATE NOCASE, col TEXT COLLATE NOCASE, scale INT)")
        Run("DELETE FROM " & schema & ".__viewcols WHERE view = '" & view.Replace("'", "''") & "'")
        ' PrepareDates must come first. It reloads rw.DateCols and rw.ColScale for the tables the
        ' view body names, and PrepareScales then evaluates the select list through rw.ExactScale.
        PrepareDates(t, s, e)
        PrepareScales(t, s, e)
        ' The per-name scales are taken and both fields cleared, so the next Query does not apply
        ' this view's scales to an unrelated result.
        Dim byName = resultScaleByName
        resultScales = Nothing : resultScaleByName = Nothing
        ' Only names with a decimal scale (0 or more) are stored; integer and float expressions
        ' and unnamed columns leave no row.
        For Each kv In byName.Where(Function(x) x.Value >= 0)
            Run("INSERT INTO " & schema & ".__viewcols (view, col, scale) VALUES ('" & view.Replace("'", "''") & "', '" & kv.Key.Replace("'", "''") & "', " & kv.Value & ")")
        Next
    End Sub

    ' a declared type's scale: n for numeric/decimal(p,n), 4 for money, -1 for integers, -3 for floats, -2 for the rest
    Public Shared Function TypeScale(ty As String) As Integer
        ' Examples: "numeric(15, 2)" gives 2; "decimal(10)" and bare "numeric" give 0; "money"
        ' gives 4; "INT" gives -1; "float" gives -3; "nvarchar(50)" or "" gives -2.
        Dim b = BaseType(ty)
        Select Case b
            Case "numeric", "decimal"
                Dim m = System.Text.RegularExpressions.Regex.Match(ty, ",\s*(\d+)")
                Return If(m.Success, CInt(m.Groups(1).Value), 0)
            Case "money", "smallmoney" : Return 4
            Case "int", "integer", "bigint", "smallint", "tinyint", "bit" : Return -1
            Case "float", "real", "double" : Return -3
        End Select
        Return -2
    End Function

    Private Shared Function BaseType(t As String) As String
        ' Lowercased, cut at the first bracket and trimmed, so "NVARCHAR (50)" gives "nvarchar".
        Dim b = t.ToLowerInvariant().Trim()
        Dim p = b.IndexOf("("c)
        If p >= 0 Then b = b.Substring(0, p).Trim()
        Return b
    End Function

    Private Shared Function IsDateType(t As String) As Boolean
        Dim b = BaseType(t)
        Return b = "datetime" OrElse b = "smalldatetime" OrElse b = "date" OrElse b = "datetime2"
    End Function

    Private Shared Function IsCharType(t As String) As Boolean
        Dim b = BaseType(t)
        ' Any base type containing "char" counts (char, varchar, nchar, nvarchar), plus the text
        ' types and sysname. These columns get COLLATE NOCASE wherever a table is made.
        Return b.Contains("char") OrElse b = "text" OrElse b = "ntext" OrElse b = "sysname"
    End Function

    Private Sub Bump()
        ' Interlocked because ddlVersion is shared by engines running on different threads.
        Threading.Interlocked.Increment(ddlVersion)
    End Sub

    ' ---------------- transactions ----------------
    Public Sub BeginTran()
        SyncLock gate
            BeginTran_()
        End SyncLock
    End Sub
    Private Sub BeginTran_()
        ' An inner BEGIN TRAN only deepens the count; it takes no savepoint, so an inner COMMIT
        ' commits nothing on its own.
        If InTran Then tranDepth += 1 : Return
        ' a database the transaction has read or written cannot be let go: leave places free for the ones it names
        Dim pre = If(CurrentDb.Length >= 6, CurrentDb.Substring(0, 6), CurrentDb)
        ' Detaches down to six places before BEGIN, trying databases outside the current prefix
        ' first (order key 0) and then the prefix's own. For example, with nine attached, three
        ' are let go, leaving three places for databases the transaction will name. A DETACH that
        ' fails is skipped.
        For Each x In useOrder.OrderBy(Function(n) If(n.StartsWith(pre, StringComparison.OrdinalIgnoreCase), 1, 0)).ToList()
            If attached.Count <= 6 Then Exit For
            Try
                Run("DETACH DATABASE " & Rewriter.Q(x))
                attached.Remove(x) : useOrder.Remove(x)
            Catch ex As SqliteException
            End Try
        Next
        ' SQL Server takes no lock at BEGIN TRAN: a deferred BEGIN; the own database is locked at the first statement
        ' (OwnLock), the others when a statement writes them
        Run("BEGIN")
        ' ownLocked is reset so the transaction's first statement takes main's write lock through
        ' OwnLock.
        InTran = True : tranDepth = 1 : ownLocked = False
        ' Registering in openTrans makes this transaction visible to other engines. Their NonQuery
        ' may lend a blocked write to it, and their NoLockReads may read its uncommitted rows.
        SyncLock openTrans : openTrans.Add(Me) : End SyncLock
    End Sub

    ' the connection's own database is locked for writing at the transaction's first statement (not at BEGIN, so a
    ' transaction that never runs a statement, e.g. MainTrans in FrmTravelsOrder's save, leaves it to the others):
    ' taken before the statement reads, so a later write of the transaction never meets a snapshot that another
    ' connection's commit has made stale (SQLite refuses that write at once); another connection's autocommit write
    ' meanwhile runs through this transaction (Lend)
    Private ownLocked As Boolean
    ''' <summary>
    ''' Outside a transaction, or once the lock is held, it returns at once. Otherwise the UPDATE
    ''' matches no row, yet as a write statement on main it makes SQLite take main's write lock. The
    ''' lock is taken before the statement's reads. ExecuteBatch and ExecStatement call it before
    ''' every statement that is not transaction control.
    ''' </summary>
    Private Sub OwnLock()
        If Not InTran OrElse ownLocked Then Return
        Run("UPDATE main.__rules SET name = name WHERE 0")
        ownLocked = True
    End Sub
    Public Sub CommitTran()
        SyncLock gate
            CommitTran_()
        End SyncLock
    End Sub
    Private Sub CommitTran_()
        ' Error 3902 matches SQL Server's reply to a COMMIT with no open transaction.
        If Not InTran Then Throw New SqlError(3902, "The COMMIT TRANSACTION request has no corresponding BEGIN TRANSACTION.")
        tranDepth -= 1
        ' An inner COMMIT only lowers the depth; nothing is written until the outermost one.
        If tranDepth > 0 Then Return
        ' The lent writes become part of this commit, so there is nothing left to replay.
        InTran = False : lentWrites.Clear()
        SyncLock openTrans : openTrans.Remove(Me) : End SyncLock
        Run("COMMIT")
    End Sub
    Public Sub RollbackTran()
        ' Tested before taking the gate, so ROLLBACK without a transaction fails with 3903 without
        ' waiting.
        If Not InTran Then Throw New SqlError(3903, "The ROLLBACK TRANSACTION request has no corresponding BEGIN TRANSACTION.")
        SyncLock gate
            ' Every nesting level is undone at once. A failing ROLLBACK is ignored, so the engine
            ' always ends outside a transaction.
            InTran = False : tranDepth = 0
            SyncLock openTrans : openTrans.Remove(Me) : End SyncLock
            Try : Run("ROLLBACK") : Catch : End Try
            ' the other connections' autocommit writes this transaction ran (Lend) are kept, as SQL Server kept them
            For Each w In lentWrites
                Try
                    RunNonQuery(w.Item1, w.Item2)
                Catch ex As Exception
                    Console.Error.WriteLine("another connection's write, run again after the rollback, failed: " & ex.Message)
                End Try
            Next
            lentWrites.Clear()
        End SyncLock
    End Sub
    Public Sub SaveTran(name As String)
        ' The name is quoted; a later ROLLBACK TO undoes everything after it, including writes
        ' lent to this transaction since then.
        Run("SAVEPOINT " & Rewriter.Q(name))
    End Sub
    Public Sub RollbackTo(name As String)
        Run("ROLLBACK TO " & Rewriter.Q(name))
    End Sub

    ' ---------------- batches ----------------
    Public Function ExecuteBatch(sql As String, parameters As Dictionary(Of String, Object)) As List(Of ExecResult)
        Dim results As New List(Of ExecResult)
        ' The whole batch holds this engine's gate. Another engine's Lend or NoLockReads on this
        ' engine therefore waits at most five seconds and then gives up.
        SyncLock gate
            pars = parameters
            Try
                Dim t = Rewriter.Tokenize(sql)
                ' Takes main's write lock at the batch's first statement when a transaction is
                ' open. A batch starting with COMMIT, ROLLBACK or BEGIN is left alone.
                If t.Count > 0 AndAlso Not t(0).IsKw("COMMIT", "ROLLBACK", "BEGIN") Then OwnLock()
                ' Order matters: databases are attached before the views are synchronized, since a
                ' shared view may read them. NoLockReads rewrites the token list in place before
                ' the statements are split.
                AttachNamed(t)
                If seenViews <> viewVersion Then SyncViews()
                NoLockReads(t)
                ExecRange(t, 0, t.Count, results)
            Catch ex As BatchAbort
            Catch ex As Exception
                results.Add(ToErr(ex))
            End Try
        End SyncLock
        Return results
    End Function

    Private Function ToErr(ex As Exception) As ExecResult
        Dim se = MapError(ex)
        Return New ExecResult With {.Kind = ResultKind.Err, .ErrNumber = se.Number, .Message = se.Message}
    End Function

    Public Shared Function MapError(ex As Exception) As SqlError
        ' Conversion order matters: the T-SQL marker raised by this engine's own triggers is
        ' checked first, then SQLite's message texts in turn. Anything unrecognized becomes error
        ' 50000 with the raw message.
        If TypeOf ex Is SqlError Then Return CType(ex, SqlError)
        Dim m = ex.Message
        Dim lines = m.Split({vbCr, vbLf}, StringSplitOptions.RemoveEmptyEntries)
        ' A SqliteException's message may span several lines; its last line holds SQLite's own
        ' text.
        If lines.Length > 0 AndAlso TypeOf ex Is SqliteException Then m = lines(lines.Length - 1).Trim()
        ' textAfter returns what follows the first occurrence of a marker, trimmed. strip keeps
        ' only the last dotted part, so "main.Items" gives "Items".
        Dim textAfter = Function(p As String) m.Substring(m.IndexOf(p) + p.Length).Trim()
        Dim strip = Function(n As String)
                        Dim i = n.LastIndexOf("."c)
                        Return If(i >= 0, n.Substring(i + 1), n)
                    End Function
        ' Triggers raise "T-SQL|number|message". For example, "T-SQL|513|A column insert ..."
        ' gives error 513 with that text.
        If m.Contains("T-SQL|") Then
            Dim p = m.Substring(m.IndexOf("T-SQL|") + 6).Split({"|"c}, 2)
            Return New SqlError(CInt(p(0)), p(1))
        End If
        If m.Contains("no such table:") Then Return New SqlError(208, "Invalid object name '" & strip(textAfter("no such table:")) & "'.")
        If m.Contains("no such view:") Then Return New SqlError(3701, "Cannot drop the view '" & strip(textAfter("no such view:")) & "', because it does not exist or you do not have permission.")
        If m.Contains("no such column:") Then Return New SqlError(207, "Invalid column name '" & strip(textAfter("no such column:")) & "'.")
        If m.Contains("has no column named") Then Return New SqlError(207, "Invalid column name '" & textAfter("has no column named") & "'.")
        If m.Contains("duplicate column name:") Then Return New SqlError(2705, "Column names in each table must be unique. Column name '" & textAfter("duplicate column name:") & "' is specified more than once.")
        Dim rxExists = System.Text.RegularExpressions.Regex.Match(m, "(table|view|index|trigger) ""?([^"" ]+)""? already exists")
        If rxExists.Success Then Return New SqlError(2714, "There is already an object named '" & strip(rxExists.Groups(2).Value) & "' in the database.")
        ' For example, "UNIQUE constraint failed: Items.Code" gives error 2627 naming PK_Items and
        ' dbo.Items, since the text before the first dot is the table.
        If m.Contains("UNIQUE constraint failed:") Then
            Dim tc = textAfter("UNIQUE constraint failed:")
            Dim tb = tc.Split("."c)(0)
            Return New SqlError(2627, "Violation of PRIMARY KEY constraint 'PK_" & tb & "'. Cannot insert duplicate key in object 'dbo." & tb & "'.")
        End If
        ' For example, "NOT NULL constraint failed: Items.Code" gives error 515 for column Code of
        ' table dbo.Items.
        If m.Contains("NOT NULL constraint failed:") Then
            Dim tc = textAfter("NOT NULL constraint failed:").Split("."c)
            Return New SqlError(515, "Cannot insert the value NULL into column '" & tc(tc.Length - 1) & "', table 'dbo." & tc(0) & "'; column does not allow nulls. INSERT fails.")
        End If
        Dim rxSyn = System.Text.RegularExpressions.Regex.Match(m, "near ""(.*)"": syntax error")
        If rxSyn.Success Then Return New SqlError(102, "Incorrect syntax near '" & rxSyn.Groups(1).Value & "'.")
        If m.Contains("incomplete input") Then Return New SqlError(102, "Incorrect syntax near the end of the statement.")
        ' A statement that waited out busy_timeout, or was refused at once with busy_timeout 0,
        ' reports SQL Server's lock time-out 1222.
        If m.Contains("database is locked") OrElse m.Contains("busy") Then Return New SqlError(1222, "Lock request time out period exceeded.")
        Return New SqlError(50000, m)
    End Function

    ''' <summary>
    ''' Words that begin a statement. Batches need not separate statements with semicolons, so
    ''' StmtEnd ends a statement where the next of these words begins.
    ''' </summary>
    Private Shared ReadOnly StartKw As New HashSet(Of String)(StringComparer.OrdinalIgnoreCase) From {
        "INSERT", "UPDATE", "DELETE", "CREATE", "DROP", "ALTER", "TRUNCATE", "EXEC", "EXECUTE", "USE", "IF", "DECLARE", "PRINT",
        "BEGIN", "COMMIT", "ROLLBACK", "SET", "SELECT", "WITH"}

    Private Function IsStart(t As List(Of Tok), i As Integer) As Boolean
        Dim k = t(i)
        ' Only plain identifiers can start a statement; quoted names, strings and operators never
        ' do.
        If k.Kind <> TK.Ident Then Return False
        If k.Text.StartsWith("sp_", StringComparison.OrdinalIgnoreCase) Then Return True
        ' WITH starts a statement only as a common table expression: WITH name AS or WITH name(. A
        ' table hint such as WITH (NOLOCK) has a bracket after WITH and is not taken as a start.
        If k.IsKw("WITH") Then Return i + 1 < t.Count AndAlso t(i + 1).Kind = TK.Ident AndAlso i + 2 < t.Count AndAlso (t(i + 2).IsKw("AS") OrElse t(i + 2).Kind = TK.LP)
        Return StartKw.Contains(k.Text)
    End Function

    ' end (exclusive) of the statement that begins at i
    Private Function StmtEnd(t As List(Of Tok), i As Integer, e As Integer) As Integer
        Dim first = t(i)
        If first.IsKw("IF") Then
            Dim j = i + 1
            ' The condition runs until a statement word other than SELECT, WITH or SET, since
            ' those may sit inside the condition, as in IF EXISTS (SELECT ...). If an ELSE follows
            ' the statement after the condition, the IF ends where the ELSE branch ends. For
            ' example, IF @x = 1 UPDATE a SET b = 1 ELSE DELETE FROM a is one statement.
            While j < e AndAlso Not (IsStart(t, j) AndAlso Not t(j).IsKw("SELECT", "WITH", "SET")) : j = Rewriter.NextAt(t, j) : End While
            If j >= e Then Return e
            Dim be = StmtEnd(t, j, e)
            If be < e AndAlso t(be).IsKw("ELSE") Then Return StmtEnd(t, be + 1, e)
            Return be
        End If
        ' A BEGIN ... END block (not BEGIN TRAN) ends after its matching END. Depth counts nested
        ' blocks, and CASE ... END is skipped whole so its END does not close the block. An
        ' unbalanced block runs to the end of the range.
        If first.IsKw("BEGIN") AndAlso Not (i + 1 < e AndAlso t(i + 1).IsKw("TRAN", "TRANSACTION")) Then
            Dim d = 0, j = i
            While j < e
                If t(j).IsKw("CASE") Then j = Rewriter.CaseEnd(t, j) + 1 : Continue While
                If t(j).IsKw("BEGIN") AndAlso Not (j + 1 < e AndAlso t(j + 1).IsKw("TRAN", "TRANSACTION")) Then d += 1
                If t(j).IsKw("END") Then
                    d -= 1
                    If d = 0 Then Return j + 1
                End If
                j = Rewriter.NextAt(t, j)
            End While
            Return e
        End If
        Dim k = i + 1
        If first.IsKw("BEGIN", "COMMIT", "ROLLBACK") Then
            ' BEGIN TRAN, COMMIT and ROLLBACK take TRAN, TRANSACTION or WORK and an optional
            ' transaction name. For example, COMMIT TRAN t1 INSERT ... ends before INSERT.
            While k < e AndAlso (t(k).IsKw("TRAN", "TRANSACTION", "WORK") OrElse (t(k).Kind = TK.Ident AndAlso Not IsStart(t, k) AndAlso Not t(k).IsKw("ELSE", "END"))) : k += 1 : End While
            Return k
        End If
        Dim fu = first.Text.ToUpperInvariant()
        ' Skips the procedure's name, because a name starting with sp_ would otherwise count as
        ' the next statement's start.
        If fu = "EXEC" OrElse fu = "EXECUTE" Then k = i + 2
        While k < e
            Dim x = t(k)
            ' A semicolon, or an ELSE or END of an enclosing IF or block, ends the statement
            ' without being part of it.
            If x.Kind = TK.Semi Then Return k
            If x.IsKw("ELSE", "END") Then Return k
            If x.IsKw("CASE") Then k = Rewriter.CaseEnd(t, k) + 1 : Continue While
            If IsStart(t, k) Then
                Dim prev = t(k - 1)
                ' A SELECT continues the statement after UNION, ALL, EXCEPT, INTERSECT or AS (a
                ' set member, a CTE or a view body), and inside INSERT ... SELECT or CREATE VIEW.
                ' In any other place it starts a new statement.
                If x.IsKw("SELECT") Then
                    If prev.IsKw("UNION", "ALL", "EXCEPT", "INTERSECT", "AS") Then k += 1 : Continue While
                    If fu = "INSERT" OrElse fu = "CREATE" OrElse fu = "IF" Then k += 1 : Continue While
                    Return k
                End If
                ' SET continues an UPDATE and WITH never splits a statement; within CREATE,
                ' UPDATE, DELETE and INSERT stay part of it.
                If x.IsKw("SET") AndAlso fu = "UPDATE" Then k += 1 : Continue While
                If x.IsKw("WITH") Then k += 1 : Continue While
                If fu = "CREATE" AndAlso x.IsKw("UPDATE", "DELETE", "INSERT") Then k += 1 : Continue While
                Return k
            End If
            k = Rewriter.NextAt(t, k)
        End While
        Return e
    End Function

    Private Sub ExecRange(t As List(Of Tok), s As Integer, e As Integer, results As List(Of ExecResult))
        Dim i = s
        While i < e
            If t(i).Kind = TK.Semi Then i += 1 : Continue While
            Dim j = StmtEnd(t, i, e)
            ' Guarantees progress even when StmtEnd returns the start index.
            If j <= i Then j = i + 1
            ' The first failing statement adds its error, and BatchAbort then unwinds through any
            ' nested ExecRange calls of IF and BEGIN blocks, so the rest of the batch is skipped
            ' and no second error is added.
            Try
                ExecStatement(t, i, j, results)
            Catch ex As BatchAbort
                Throw
            Catch ex As Exception
                results.Add(ToErr(ex))
                Throw New BatchAbort()
            End Try
            i = j
            ' An END left at a statement's end is stepped over so it is not run as a statement.
            If i < e AndAlso t(i).IsKw("END") Then i += 1
        End While
    End Sub

    ''' <summary>
    ''' A marker only: it signals that the error is already in the results and the batch must stop.
    ''' </summary>
    Private Class BatchAbort
        Inherits Exception
    End Class

    ' the date columns and the numeric columns' scales of the tables a statement names
    Private Sub PrepareDates(t As List(Of Tok), s As Integer, e As Integer)
        ' Both collections are rebuilt for each fragment, so they only describe the tables of the
        ' statement at hand.
        rw.DateCols.Clear()
        rw.ColScale.Clear()
        ' Every identifier that is not a keyword and not followed by "(" is looked up as a table
        ' name, so column names and aliases are looked up too and mostly find nothing. Every date
        ' column found is collected, but the first table to define a column name decides its
        ' scale. For example, Sales(Amt numeric(15,2), Dt datetime) gives DateCols {Dt} and
        ' ColScale {Amt: 2, Dt: -2}.
        For i = s To e - 1
            If t(i).Kind = TK.Ident OrElse t(i).Kind = TK.QIdent Then
                If t(i).Kind = TK.Ident AndAlso Rewriter.Keywords.Contains(t(i).Text) Then Continue For
                If i + 1 < e AndAlso t(i + 1).Kind = TK.LP Then Continue For
                For Each c In ColsOf(t(i).Text)
                    If IsDateType(c(1)) Then rw.DateCols.Add(c(0))
                    If Not rw.ColScale.ContainsKey(c(0)) Then rw.ColScale(c(0)) = TypeScale(c(1))
                Next
            End If
        Next
    End Sub

    ' the scales of the select list's decimal expressions (SUM(amount), CAST(x AS numeric(15,2)) ...); in a UNION
    ' a position is decimal when one member has a decimal there and the others decimals, integers or NULL
    Private Sub PrepareScales(t As List(Of Tok), s As Integer, e As Integer)
        resultScales = New List(Of Integer?)
        resultScaleByName = New Dictionary(Of String, Integer)(StringComparer.OrdinalIgnoreCase)
        Dim names As New List(Of String)
        Dim star = False
        Dim first = True
        Dim ms = s, i = s
        ' Each UNION, EXCEPT or INTERSECT member is read in turn, and the names come only from the
        ' first member, as SQL Server names a set's columns. A member with a different column
        ' count or no SELECT makes the whole list unknown.
        While ms < e
            i = ms
            While i < e AndAlso Not t(i).IsKw("UNION", "EXCEPT", "INTERSECT") : i = Rewriter.NextAt(t, i) : End While
            Dim l = MemberScales(t, ms, i, If(first, names, Nothing), star)
            If first Then
                resultScales = l
            ElseIf l Is Nothing OrElse resultScales Is Nothing OrElse l.Count <> resultScales.Count Then
                resultScales = Nothing
            Else
                For k = 0 To l.Count - 1
                    Dim x = resultScales(k), y = l(k)
                    ' Two known scales merge to -3 when either is a float, else to the larger. For
                    ' example, 2 and -1 (integer) give 2, and 2 and 4 give 4. An unknown position
                    ' on either side stays unknown.
                    resultScales(k) = If(x.HasValue AndAlso y.HasValue, CType(If(x.Value = -3 OrElse y.Value = -3, -3, Math.Max(x.Value, y.Value)), Integer?), Nothing)
                Next
            End If
            first = False
            If resultScales Is Nothing Then Exit While
            ms = i + 1
            ' Skips the ALL of UNION ALL so the next member starts at its SELECT.
            If ms < e AndAlso t(ms).IsKw("ALL") Then ms += 1
        End While
        If resultScales IsNot Nothing Then
            For k = 0 To resultScales.Count - 1
                ' Only positions with both a scale and a name reach resultScaleByName, which Query
                ' and ViewScales look up by column name.
                If resultScales(k).HasValue AndAlso names(k) IsNot Nothing Then resultScaleByName(names(k)) = resultScales(k).Value
            Next
        End If
        ' a * makes the positions unknown: names only
        If star Then resultScales = Nothing
        resultStar = star
    End Sub

    ' one member's select list: per position the scale (-1 integer), Nothing for other types
    Private Function MemberScales(t As List(Of Tok), s As Integer, e As Integer, names As List(Of String), ByRef star As Boolean) As List(Of Integer?)
        Dim r As New List(Of Integer?)
        ' The first SELECT in the range; none means no select list, and PrepareScales treats that
        ' as unknown.
        Dim sel = Rewriter.FindKw(t, s, e, "SELECT")
        If sel < 0 Then Return Nothing
        Dim a = sel + 1
        ' Skips DISTINCT or ALL, then TOP with its count, which NextAt passes whether a number or
        ' a bracket, and an optional PERCENT.
        If a < e AndAlso t(a).IsKw("DISTINCT", "ALL") Then a += 1
        If a < e AndAlso t(a).IsKw("TOP") Then
            a += 1
            a = Rewriter.NextAt(t, a)
            If a < e AndAlso t(a).IsKw("PERCENT") Then a += 1
        End If
        ' The select list ends at the first FROM, INTO, WHERE, GROUP or ORDER, or at the member's
        ' end.
        Dim b = Rewriter.FindKw(t, a, e, "FROM", "INTO", "WHERE", "GROUP", "ORDER")
        If b < 0 Then b = e
        For Each it In Rewriter.SplitCommas(t, a, b)
            Dim x = it(0), y = it(1)
            Dim nm As String = Nothing
            ' An empty item, * or t.* takes no scale and no name. Only a real * sets star, which
            ' makes PrepareScales drop the positions.
            If y <= x OrElse (t(y - 1).Kind = TK.Op AndAlso t(y - 1).Text = "*" AndAlso (y - 1 = x OrElse t(y - 2).Kind = TK.Dot)) Then
                If y > x Then star = True
                r.Add(Nothing)
                If names IsNot Nothing Then names.Add(Nothing)
                Continue For
            End If
            ' The name = expression form, e.g. Total = SUM(Amt), names the item and leaves
            ' SUM(Amt) as the expression.
            If y - x > 2 AndAlso (t(x).Kind = TK.Ident OrElse t(x).Kind = TK.QIdent) AndAlso t(x + 1).Kind = TK.Op AndAlso t(x + 1).Text = "=" Then
                nm = t(x).Text : x += 2
            ElseIf y - x > 1 AndAlso (t(y - 1).Kind = TK.QIdent OrElse t(y - 1).Kind = TK.Str OrElse (t(y - 1).Kind = TK.Ident AndAlso Not Rewriter.Keywords.Contains(t(y - 1).Text))) AndAlso t(y - 2).Kind <> TK.Dot AndAlso Not (t(y - 2).Kind = TK.Op) Then
                nm = t(y - 1).Text : y -= 1
                If t(y - 1).IsKw("AS") Then y -= 1
            End If
            r.Add(rw.ExactScale(t, x, y))
            If names IsNot Nothing Then names.Add(nm)
        Next
        Return r
    End Function

    Private Function RwT(t As List(Of Tok), s As Integer, e As Integer) As String
        ' Every fragment of a statement is rewritten through here, so the rewriter knows that
        ' statement's date columns and column scales before rw.Expr runs.
        PrepareDates(t, s, e)
        Return rw.Expr(t, s, e)
    End Function

    Private Sub ExecStatement(t As List(Of Tok), s As Integer, e As Integer, results As List(Of ExecResult))
        Dim k = t(s)
        Dim u = k.Text.ToUpperInvariant()
        ' OwnLock only acts once per transaction, so repeating it per statement costs nothing
        ' after the first.
        If Not k.IsKw("BEGIN", "COMMIT", "ROLLBACK") Then OwnLock()
        ' A statement starting with something other than an identifier, such as a bracketed
        ' SELECT, is run as a query and returns rows.
        If k.Kind <> TK.Ident Then
            results.Add(New ExecResult With {.Kind = ResultKind.Rows, .Table = Query(RwT(t, s, e))})
            Return
        End If
        Select Case u
            Case "USE"
                ' The database switch rolls back any open transaction, as OpenDatabase does.
                OpenDatabase(t(s + 1).Text)
                results.Add(New ExecResult With {.Kind = ResultKind.NoCount})
            Case "IF"
                Dim j = s + 1
                While j < e AndAlso Not (IsStart(t, j) AndAlso Not t(j).IsKw("SELECT", "WITH", "SET")) : j = Rewriter.NextAt(t, j) : End While
                ' The condition is rewritten and evaluated by SQLite as SELECT CASE WHEN condition
                ' THEN 1 ELSE 0 END. For example, IF EXISTS (SELECT 1 FROM t WHERE ...) gives 1 or
                ' 0. The batch parameters are bound, so variables in the condition work.
                Dim cond = CLng(Scalar("SELECT CASE WHEN " & RwT(t, s + 1, j) & " THEN 1 ELSE 0 END"))
                ' Only the chosen branch runs; without ELSE a false condition runs nothing and
                ' adds no result.
                Dim be = StmtEnd(t, j, e)
                If cond = 1 Then
                    ExecRange(t, j, be, results)
                ElseIf be < e AndAlso t(be).IsKw("ELSE") Then
                    ExecRange(t, be + 1, e, results)
                End If
            Case "BEGIN"
                If s + 1 < e AndAlso t(s + 1).IsKw("TRAN", "TRANSACTION") Then
                    Dim was = InTran
                    BeginTran()
                    ' Only the outermost BEGIN TRAN reports TranBegin; a nested one reports
                    ' NoCount.
                    results.Add(New ExecResult With {.Kind = If(was, ResultKind.NoCount, ResultKind.TranBegin)})
                Else
                    ' A BEGIN ... END block runs its body without the BEGIN and its final END
                    ' token.
                    ExecRange(t, s + 1, e - 1, results)
                End If
            Case "COMMIT"
                CommitTran()
                ' TranEnd is reported only when this COMMIT ended the outermost level; an inner
                ' COMMIT gives NoCount.
                results.Add(New ExecResult With {.Kind = If(InTran, ResultKind.NoCount, ResultKind.TranEnd), .Count = 1})
            Case "ROLLBACK"
                RollbackTran()
                results.Add(New ExecResult With {.Kind = ResultKind.TranEnd, .Count = 0})
            Case "SET"
                ' The option is found in the upper-cased, space-joined tokens. " ON" is present
                ' for SET FMTONLY ON, but not for SET FMTONLY OFF, since " OFF" does not contain "
                ' ON". Other SET options are accepted with no effect.
                Dim txt = String.Join(" ", t.Skip(s).Take(e - s).Select(Function(x) x.Text.ToUpperInvariant()))
                If txt.Contains("FMTONLY") Then fmtOnly = txt.Contains(" ON")
                If txt.Contains("NO_BROWSETABLE") Then keyInfo = txt.Contains(" ON")
                results.Add(New ExecResult With {.Kind = ResultKind.NoCount})
            Case "DECLARE", "PRINT"
                ' DECLARE and PRINT are not evaluated: variables take their values only from the
                ' parameters passed with the batch.
                results.Add(New ExecResult With {.Kind = ResultKind.NoCount})
            Case "CREATE" : ExecCreate(t, s, e, results)
            Case "DROP" : ExecDrop(t, s, e, results)
            Case "ALTER" : ExecAlter(t, s, e, results)
            Case "TRUNCATE"
                ' The name follows TRUNCATE TABLE. Rows are removed through NonQuery, so the
                ' delete can be lent like any other write. The table's sqlite_sequence entry is
                ' then removed so an identity column starts again at 1. The schema's
                ' sqlite_sequence may not exist, and that failure is ignored.
                Dim nm = NameAt(t, s + 2)
                NonQuery("DELETE FROM " & RwT(t, s + 2, e))
                Try : Run("DELETE FROM " & nm.Item1 & ".sqlite_sequence WHERE name = '" & nm.Item2.Replace("'", "''") & "'") : Catch : End Try
                results.Add(New ExecResult With {.Kind = ResultKind.NoCount})
            Case "EXEC", "EXECUTE" : ExecProc(t, s + 1, e, results)
            Case "SELECT", "WITH" : ExecSelect(t, s, e, results)
            Case "INSERT"
                Dim sql As String
                ' INSERT without INTO gets it added, since SQLite requires the keyword.
                If s + 1 < e AndAlso Not t(s + 1).IsKw("INTO") Then
                    sql = "INSERT INTO " & RwT(t, s + 1, e)
                Else
                    sql = RwT(t, s, e)
                End If
                results.Add(New ExecResult With {.Kind = ResultKind.Count, .CurCmd = &HC3, .Count = NonQuery(sql)})
            Case "UPDATE"
                ' UpdateSql turns SQL Server's UPDATE ... FROM form into SQLite's, and NonQuery
                ' runs it or lends it to the transaction holding the lock.
                results.Add(New ExecResult With {.Kind = ResultKind.Count, .CurCmd = &HC5, .Count = NonQuery(UpdateSql(t, s, e))})
            Case "DELETE"
                Dim sql As String
                ' DELETE without FROM gets it added, since SQLite requires the keyword.
                If s + 1 < e AndAlso Not t(s + 1).IsKw("FROM") Then
                    sql = "DELETE FROM " & RwT(t, s + 1, e)
                Else
                    sql = RwT(t, s, e)
                End If
                results.Add(New ExecResult With {.Kind = ResultKind.Count, .CurCmd = &HC4, .Count = NonQuery(sql)})
            Case Else
                ' An sp_ call written without EXEC is still a procedure call; any other statement
                ' is passed through as a write and its row count is reported.
                If u.StartsWith("SP_") Then
                    ExecProc(t, s, e, results)
                Else
                    results.Add(New ExecResult With {.Kind = ResultKind.Count, .CurCmd = &HC3, .Count = NonQuery(RwT(t, s, e))})
                End If
        End Select
    End Sub

    ' the (schema, table) of a possibly qualified name at i; also returns the index after it
    Private Function NameAt(t As List(Of Tok), i As Integer, Optional ByRef after As Integer = 0) As Tuple(Of String, String)
        ' Collects the dotted parts, with an empty part for "..". For example, Acc.dbo.Ledger and
        ' Acc..Ledger give schema SchemaFor("Acc") and table Ledger. dbo.Ledger gives main, and
        ' #tmp gives temp. Naming another database may attach it here.
        Dim parts As New List(Of String)
        parts.Add(t(i).Text)
        Dim j = i + 1
        While j < t.Count AndAlso t(j).Kind = TK.Dot
            j += 1
            If j < t.Count AndAlso (t(j).Kind = TK.Ident OrElse t(j).Kind = TK.QIdent) Then
                parts.Add(t(j).Text) : j += 1
            Else
                parts.Add("")
            End If
        End While
        ' The index just after the name, where CREATE TABLE finds its bracket and ALTER TABLE its
        ' operation.
        after = j
        Dim tbl = parts(parts.Count - 1)
        Dim schema = "main"
        If parts.Count >= 3 Then schema = SchemaFor(parts(parts.Count - 3))
        If tbl.StartsWith("#") Then schema = "temp"
        Return Tuple.Create(schema, tbl)
    End Function

    Private Function QName(n As Tuple(Of String, String)) As String
        Return n.Item1 & "." & Rewriter.Q(n.Item2)
    End Function

    ' ---------------- CREATE / DROP / ALTER ----------------
    Private Sub ExecCreate(t As List(Of Tok), s As Integer, e As Integer, results As List(Of ExecResult))
        Dim what = t(s + 1).Text.ToUpperInvariant()
        Select Case what
            Case "DATABASE"
                Dim nm = t(s + 2).Text
                ' Error 1801 for a name whose file exists. The new file is not attached until a
                ' statement names it or the next OpenDatabase.
                If DbFile(nm) IsNot Nothing Then Throw New SqlError(1801, "Database '" & nm & "' already exists. Choose a different database name.")
                CreateDbFile(Path.Combine(folder, nm & ".db"))
                Bump()
            Case "TABLE"
                Dim after As Integer
                Dim nm = NameAt(t, s + 2, after)
                Dim lp = after
                Dim rp = Rewriter.MatchParen(t, lp)
                Dim defs As New List(Of String)
                Dim hasIdentity = False
                ' Table-level constraints (CONSTRAINT, PRIMARY KEY (...), UNIQUE, FOREIGN, CHECK,
                ' INDEX) are skipped, so only column definitions reach SQLite.
                For Each c In Rewriter.SplitCommas(t, lp + 1, rp)
                    If t(c(0)).IsKw("CONSTRAINT", "PRIMARY", "UNIQUE", "FOREIGN", "CHECK", "INDEX") Then Continue For
                    defs.Add(ColumnDef(t, c(0), c(1), hasIdentity, True))
                Next
                ' A #table becomes a TEMP table under its bare name.
                Run("CREATE " & If(nm.Item1 = "temp", "TEMP ", "") & "TABLE " & If(nm.Item1 = "temp", Rewriter.Q(nm.Item2), QName(nm)) & " (" & String.Join(", ", defs) & ")")
                Bump()
                ' DateTriggers reads the new table's columns, so it can only run after the table
                ' exists.
                DateTriggers(nm)
            Case "VIEW"
                Dim after As Integer
                Dim nm = NameAt(t, s + 2, after)
                Dim asI = Rewriter.FindKw(t, after, e, "AS")
                Dim body = RwT(t, asI + 1, e)
                Try
                    ' SQLite refuses a stored view that reads another attached database; the catch
                    ' turns such a view into a shared temporary view.
                    Run("CREATE VIEW " & QName(nm) & " AS " & body)
                Catch ex As SqliteException When ex.Message.Contains("cannot reference objects in database")
                    ' a view over other databases lives as a temporary view, recorded in __views
                    Scalar("SELECT 1") ' keep connection
                    ' CREATE TEMP VIEW needs its own existence check: the earlier CREATE VIEW
                    ' failed on the foreign reference, not on the name. The name is therefore
                    ' tested here and a duplicate gives error 2714.
                    If Scalar("SELECT count(*) FROM sqlite_temp_master WHERE type='view' AND name = '" & nm.Item2.Replace("'", "''") & "' COLLATE NOCASE").ToString() <> "0" Then
                        Throw New SqlError(2714, "There is already an object named '" & nm.Item2 & "' in the database.")
                    End If
                    Run("CREATE TEMP VIEW " & Rewriter.Q(nm.Item2) & " AS " & body)
                    ' The body is recorded in the view's schema's __views, and viewVersion is
                    ' raised so every other connection creates the view at its next batch.
                    ' seenViews moves with it because this connection already has it.
                    Run("INSERT OR REPLACE INTO " & nm.Item1 & ".__views (name, sql) VALUES ('" & nm.Item2.Replace("'", "''") & "', '" & body.Replace("'", "''") & "')")
                    Threading.Interlocked.Increment(viewVersion) : seenViews = viewVersion
                End Try
                ' Both kinds of view record their decimal scales, which ColsOf later applies to
                ' the view's untyped columns.
                ViewScales(nm.Item1, nm.Item2, t, asI + 1, e)
                Bump()
            Case "RULE"
                Dim nm = t(s + 2).Text
                Dim asI = Rewriter.FindKw(t, s + 3, e, "AS")
                ' The condition is stored as its tokens joined by spaces, e.g. "@v > 0" for CREATE
                ' RULE r AS @v > 0; BindRule substitutes the column for the variable later. Rules
                ' are kept in main only.
                Dim cond = String.Join(" ", t.Skip(asI + 1).Take(e - asI - 1).Select(Function(x) x.ToString()))
                ' A second rule of the same name gives error 2714 before anything is written.
                If CLng(Scalar("SELECT count(*) FROM main.__rules WHERE name = '" & nm.Replace("'", "''") & "'")) > 0 Then
                    Throw New SqlError(2714, "There is already an object named '" & nm & "' in the database.")
                End If
                Run("INSERT INTO main.__rules (name, cond) VALUES ('" & nm.Replace("'", "''") & "', '" & cond.Replace("'", "''") & "')")
                Bump()
            Case "INDEX", "UNIQUE", "CLUSTERED", "NONCLUSTERED"
                ' indexes: accepted, not needed for the answers
            Case Else
                Throw New SqlError(156, "Incorrect syntax near the keyword '" & t(s + 1).Text & "'.")
        End Select
        results.Add(New ExecResult With {.Kind = ResultKind.NoCount})
    End Sub

    ' one column definition of CREATE TABLE / ALTER TABLE ADD
    Private Function ColumnDef(t As List(Of Tok), s As Integer, e As Integer, ByRef hasIdentity As Boolean, inCreate As Boolean) As String
        Dim name = Rewriter.Q(t(s).Text)
        Dim ts = s + 1
        Dim te = ts + 1
        If te < e AndAlso t(te).Kind = TK.LP Then te = Rewriter.MatchParen(t, te) + 1
        ' The type is the token after the name plus any bracket, joined without spaces, so Amt
        ' numeric (15, 2) gives "numeric(15,2)".
        Dim ty = String.Join("", t.Skip(ts).Take(te - ts).Select(Function(x) x.Text))
        ' (max): SQLite takes only numbers in a type's brackets
        ty = System.Text.RegularExpressions.Regex.Replace(ty, "\(\s*max\s*\)", "(2147483647)", System.Text.RegularExpressions.RegexOptions.IgnoreCase)
        Dim rest As New StringBuilder
        Dim i = te
        Dim isIdentity = False, hasDefault = False, notNull = False
        While i < e
            ' IDENTITY's seed and step in brackets are skipped; the column becomes a SQLite
            ' autoincrement key below.
            If t(i).IsKw("IDENTITY") Then
                isIdentity = True
                i += 1
                If i < e AndAlso t(i).Kind = TK.LP Then i = Rewriter.MatchParen(t, i) + 1
                Continue While
            End If
            If t(i).IsKw("DEFAULT") Then
                Dim j = i + 1
                ' A default is one token, a whole bracket such as (getdate()), or a minus sign
                ' with the number after it. It is rewritten like any expression.
                Dim de = If(t(j).Kind = TK.LP, Rewriter.MatchParen(t, j) + 1, j + 1)
                If t(j).Kind = TK.Op AndAlso t(j).Text = "-" Then de = j + 2
                rest.Append(" DEFAULT (").Append(RwT(t, j, de)).Append(")")
                hasDefault = True
                i = de : Continue While
            End If
            If t(i).IsKw("NOT") AndAlso i + 1 < e AndAlso t(i + 1).IsKw("NULL") Then notNull = True : i += 2 : Continue While
            ' PRIMARY KEY and UNIQUE are kept; any other word (NULL, CONSTRAINT name, COLLATE ...)
            ' is passed over one token at a time.
            If t(i).IsKw("PRIMARY") Then rest.Append(" PRIMARY KEY") : i += 2 : Continue While
            If t(i).IsKw("UNIQUE") Then rest.Append(" UNIQUE") : i += 1 : Continue While
            i += 1
        End While
        If isIdentity Then
            hasIdentity = True
            ' In CREATE TABLE an identity becomes INTEGER PRIMARY KEY AUTOINCREMENT, whose values
            ' ascend and are never reused. Its declared type and other attributes are dropped.
            ' ALTER TABLE ADD gets a plain INTEGER, because SQLite cannot add a primary key
            ' column.
            If inCreate Then Return name & " INTEGER PRIMARY KEY AUTOINCREMENT"
            Return name & " INTEGER"
        End If
        Dim r = name & " " & ty
        ' Text columns compare case-insensitively, as under SQL Server's usual collation.
        If IsCharType(ty) Then r &= " COLLATE NOCASE"
        ' SQLite refuses ALTER TABLE ADD of a NOT NULL column without a default, so NOT NULL is
        ' kept there only with a DEFAULT.
        If notNull AndAlso (inCreate OrElse hasDefault) Then r &= " NOT NULL"
        Return r & rest.ToString()
    End Function

    ' dates are kept as 'yyyy-MM-dd HH:mm:ss.fff': triggers turn what is written into that form
    Private Sub DateTriggers(nm As Tuple(Of String, String))
        ' Rebuilds all four triggers of a table from its current date columns, so ALTER TABLE ADD
        ' can call it again after adding one. The old triggers are dropped first, and a table
        ' without date columns keeps none.
        Dim cols = TableInfo(nm.Item1, nm.Item2).Where(Function(c) IsDateType(c(1))).Select(Function(c) c(0)).ToList()
        Dim tq = Rewriter.Q(nm.Item2)
        Dim pre = nm.Item1 & "."
        For Each sfx In {"_dti", "_dtu", "_dtci", "_dtcu"}
            Run("DROP TRIGGER IF EXISTS " & pre & Rewriter.Q("__" & nm.Item2 & sfx))
        Next
        If cols.Count = 0 Then Return
        ' Each date column is set to tsql('todate', value). The bad test flags a value that is not
        ' null but gives null on conversion.
        Dim sets = String.Join(", ", cols.Select(Function(c) Rewriter.Q(c) & " = tsql('todate', " & Rewriter.Q(c) & ")"))
        Dim bad = String.Join(" OR ", cols.Select(Function(c) "(NEW." & Rewriter.Q(c) & " IS NOT NULL AND tsql('todate', NEW." & Rewriter.Q(c) & ") IS NULL)"))
        ' Raised with the T-SQL marker that MapError turns into error 241.
        Dim msg = "'T-SQL|241|Conversion failed when converting date and/or time from character string.'"
        ' The BEFORE triggers reject a row with an unconvertible date. The AFTER triggers then
        ' rewrite the row's dates into the stored form. The AFTER UPDATE trigger's own UPDATE does
        ' not fire it again, because SQLite leaves recursive triggers off unless told. The trigger
        ' bodies name the table unqualified, since a trigger's statements refer to its own schema.
        Run("CREATE TRIGGER " & pre & Rewriter.Q("__" & nm.Item2 & "_dtci") & " BEFORE INSERT ON " & tq & " WHEN " & bad & " BEGIN SELECT RAISE(ABORT, " & msg & "); END")
        Run("CREATE TRIGGER " & pre & Rewriter.Q("__" & nm.Item2 & "_dtcu") & " BEFORE UPDATE ON " & tq & " WHEN " & bad & " BEGIN SELECT RAISE(ABORT, " & msg & "); END")
        Run("CREATE TRIGGER " & pre & Rewriter.Q("__" & nm.Item2 & "_dti") & " AFTER INSERT ON " & tq & " BEGIN UPDATE " & tq & " SET " & sets & " WHERE rowid = NEW.rowid; END")
        Run("CREATE TRIGGER " & pre & Rewriter.Q("__" & nm.Item2 & "_dtu") & " AFTER UPDATE ON " & tq & " BEGIN UPDATE " & tq & " SET " & sets & " WHERE rowid = NEW.rowid; END")
    End Sub

    Private Sub ExecDrop(t As List(Of Tok), s As Integer, e As Integer, results As List(Of ExecResult))
        Dim what = t(s + 1).Text.ToUpperInvariant()
        Dim i = s + 2
        Dim ifExists = False
        ' IF EXISTS takes two tokens, so the name starts two further on.
        If t(i).IsKw("IF") Then ifExists = True : i += 2
        Select Case what
            Case "TABLE", "VIEW"
                Dim after As Integer
                Dim nm = NameAt(t, i, after)
                Dim kind = If(what = "TABLE", "table", "view")
                Dim found = CLng(Scalar("SELECT count(*) FROM " & nm.Item1 & ".sqlite_master WHERE type = '" & kind & "' AND name = '" & nm.Item2.Replace("'", "''") & "' COLLATE NOCASE"))
                ' A view missing from main may be a shared temporary view. Dropping it also
                ' removes its __views and __viewcols records and raises viewVersion, so every
                ' other connection drops its copy at its next batch.
                If found = 0 AndAlso what = "VIEW" AndAlso nm.Item1 = "main" Then
                    If CLng(Scalar("SELECT count(*) FROM sqlite_temp_master WHERE type = 'view' AND name = '" & nm.Item2.Replace("'", "''") & "' COLLATE NOCASE")) > 0 Then
                        Run("DROP VIEW temp." & Rewriter.Q(nm.Item2))
                        Run("DELETE FROM main.__views WHERE name = '" & nm.Item2.Replace("'", "''") & "'")
                        Try : Run("DELETE FROM main.__viewcols WHERE view = '" & nm.Item2.Replace("'", "''") & "'") : Catch : End Try
                        Threading.Interlocked.Increment(viewVersion) : seenViews = viewVersion
                        Bump()
                        results.Add(New ExecResult With {.Kind = ResultKind.NoCount})
                        Return
                    End If
                End If
                ' A #table is not checked; DROP runs directly and a missing one fails with
                ' SQLite's "no such table", which MapError reports as 208.
                If found = 0 AndAlso nm.Item1 = "temp" Then found = 1
                If found = 0 Then
                    If ifExists Then results.Add(New ExecResult With {.Kind = ResultKind.NoCount}) : Return
                    Throw New SqlError(3701, "Cannot drop the " & kind & " '" & nm.Item2 & "', because it does not exist or you do not have permission.")
                End If
                Run("DROP " & what & " " & QName(nm))
                ' SQLite drops a table's triggers with it, so only the rule bindings recorded in
                ' __rulebind need removing; a dropped view's recorded scales go too.
                If what = "TABLE" Then Run("DELETE FROM " & nm.Item1 & ".__rulebind WHERE tbl = '" & nm.Item2.Replace("'", "''") & "'")
                If what = "VIEW" Then Try : Run("DELETE FROM " & nm.Item1 & ".__viewcols WHERE view = '" & nm.Item2.Replace("'", "''") & "'") : Catch : End Try
                Bump()
            Case "RULE"
                Dim nm = t(i).Text
                ' Error 3701 unless IF EXISTS was given; a rule still bound to any column gives
                ' 3716 and stays.
                If CLng(Scalar("SELECT count(*) FROM main.__rules WHERE name = '" & nm.Replace("'", "''") & "'")) = 0 Then
                    If ifExists Then results.Add(New ExecResult With {.Kind = ResultKind.NoCount}) : Return
                    Throw New SqlError(3701, "Cannot drop the rule '" & nm & "', because it does not exist or you do not have permission.")
                End If
                If CLng(Scalar("SELECT count(*) FROM main.__rulebind WHERE rule = '" & nm.Replace("'", "''") & "'")) > 0 Then
                    Throw New SqlError(3716, "The rule '" & nm & "' cannot be dropped because it is bound to one or more column.")
                End If
                Run("DELETE FROM main.__rules WHERE name = '" & nm.Replace("'", "''") & "'")
                Bump()
            Case "INDEX"
            ' DROP DATABASE is always refused with 3702.
            Case "DATABASE"
                Throw New SqlError(3702, "Cannot drop database """ & t(i).Text & """ because it is currently in use.")
            Case Else
                Throw New SqlError(156, "Incorrect syntax near the keyword '" & t(s + 1).Text & "'.")
        End Select
        results.Add(New ExecResult With {.Kind = ResultKind.NoCount})
    End Sub

    Private Sub ExecAlter(t As List(Of Tok), s As Integer, e As Integer, results As List(Of ExecResult))
        If Not t(s + 1).IsKw("TABLE") Then Throw New SqlError(156, "Incorrect syntax near the keyword '" & t(s + 1).Text & "'.")
        Dim after As Integer
        Dim nm = NameAt(t, s + 2, after)
        Dim op = t(after)
        If op.IsKw("ADD") Then
            Dim hasId = False
            Dim cols = TableInfo(nm.Item1, nm.Item2)
            ' ADD needs an existing table (no columns gives 4902). All new names are checked
            ' before any column is added, so one duplicate adds none of them. Each column is then
            ' added by its own ALTER TABLE ADD COLUMN.
            If cols.Count = 0 Then Throw New SqlError(4902, "Cannot find the object """ & nm.Item2 & """ because it does not exist or you do not have permissions.")
            For Each c In Rewriter.SplitCommas(t, after + 1, e)
                Dim cn = t(c(0)).Text
                If cols.Any(Function(x) x(0).Equals(cn, StringComparison.OrdinalIgnoreCase)) Then
                    Throw New SqlError(2705, "Column names in each table must be unique. Column name '" & cn & "' in table '" & nm.Item2 & "' is specified more than once.")
                End If
            Next
            For Each c In Rewriter.SplitCommas(t, after + 1, e)
                Run("ALTER TABLE " & QName(nm) & " ADD COLUMN " & ColumnDef(t, c(0), c(1), hasId, False))
            Next
            Bump()
            ' Rebuilt so a newly added date column is normalized and checked like the others.
            DateTriggers(nm)
        ElseIf op.IsKw("DROP") Then
            Dim i = after + 1
            ' Only the first named column is dropped; COLUMN is optional.
            If t(i).IsKw("COLUMN") Then i += 1
            Run("ALTER TABLE " & QName(nm) & " DROP COLUMN " & Rewriter.Q(t(i).Text))
            Bump()
        End If
        ' ALTER COLUMN: the types are kept loosely by SQLite; accepted as is
        results.Add(New ExecResult With {.Kind = ResultKind.NoCount})
    End Sub

    ' ---------------- procedures ----------------
    Private Sub ExecProc(t As List(Of Tok), s As Integer, e As Integer, results As List(Of ExecResult))
        Dim pn = t(s).Text
        Dim j = s + 1
        ' Keeps the last dotted part, so dbo.sp_bindrule gives sp_bindrule.
        While j < e AndAlso t(j).Kind = TK.Dot : j += 2 : pn = t(j - 1).Text : End While
        Dim args As New List(Of String)
        ' Each argument is the first token of its comma item; a variable is replaced by its value
        ' from the batch parameters when present, otherwise the token text is used.
        For Each a In Rewriter.SplitCommas(t, j, e)
            Dim x = t(a(0))
            If x.Kind = TK.Var AndAlso pars IsNot Nothing AndAlso pars.ContainsKey(x.Text) Then
                args.Add(Convert.ToString(pars(x.Text)))
            Else
                args.Add(x.Text)
            End If
        Next
        Select Case pn.ToLowerInvariant()
            Case "sp_bindrule"
                ' sp_bindrule takes the rule and then 'table.column'; sp_unbindrule takes
                ' 'table.column'. Any other procedure gives error 2812.
                BindRule(args(0), args(1))
            Case "sp_unbindrule"
                UnbindRule(args(0))
            Case Else
                Throw New SqlError(2812, "Could not find stored procedure '" & pn & "'.")
        End Select
        results.Add(New ExecResult With {.Kind = ResultKind.NoCount})
    End Sub

    Private Function SplitTableCol(tc As String) As String()
        ' Brackets are removed and the last two dotted parts taken, so [dbo].[Items].[Qty] gives
        ' {Items, Qty}.
        Dim p = tc.Replace("[", "").Replace("]", "").Split("."c)
        Return {p(p.Length - 2), p(p.Length - 1)}
    End Function

    Private Sub BindRule(rule As String, tc As String)
        Dim condObj = Scalar("SELECT cond FROM main.__rules WHERE name = '" & rule.Replace("'", "''") & "'")
        ' An unknown rule gives 15017 and a column missing from the main table gives 15148, both
        ' before any trigger is touched.
        If condObj Is Nothing OrElse TypeOf condObj Is DBNull Then Throw New SqlError(15017, "The rule '" & rule & "' does not exist.")
        Dim p = SplitTableCol(tc)
        Dim cols = TableInfo("main", p(0))
        If Not cols.Any(Function(c) c(0).Equals(p(1), StringComparison.OrdinalIgnoreCase)) Then
            Throw New SqlError(15148, "The data type or table column '" & tc & "' does not exist or you do not have permission.")
        End If
        ' An earlier binding of the same column is removed first, so binding again replaces it.
        UnbindRule(tc)
        Dim ct = Rewriter.Tokenize(CStr(condObj))
        Dim nt As New List(Of Tok)
        ' Every variable in the stored condition becomes NEW."column". For example, "@v > 0" bound
        ' to Qty becomes NEW.Qty > 0, which rw.Expr then rewrites.
        For Each x In ct
            If x.Kind = TK.Var Then
                nt.Add(New Tok(TK.Ident, "NEW")) : nt.Add(New Tok(TK.Dot, ".")) : nt.Add(New Tok(TK.QIdent, p(1)))
            Else
                nt.Add(x)
            End If
        Next
        Dim cond = rw.Expr(nt, 0, nt.Count)
        Dim msg = "T-SQL|513|A column insert or update conflicts with a rule imposed by a previous CREATE RULE statement. The statement was terminated. The conflict occurred in database '" & CurrentDb & "', table 'dbo." & p(0) & "', column '" & p(1) & "'."
        ' A NULL value passes the rule. A failing value aborts with the T-SQL marker, which
        ' MapError turns into error 513.
        Dim body = " WHEN NEW." & Rewriter.Q(p(1)) & " IS NOT NULL AND NOT (" & cond & ") BEGIN SELECT RAISE(ABORT, '" & msg.Replace("'", "''") & "'); END"
        Run("CREATE TRIGGER main." & Rewriter.Q("__rule_" & p(0) & "_" & p(1) & "_i") & " BEFORE INSERT ON " & Rewriter.Q(p(0)) & body)
        ' The update trigger fires only on updates of that column (BEFORE UPDATE OF).
        Run("CREATE TRIGGER main." & Rewriter.Q("__rule_" & p(0) & "_" & p(1) & "_u") & " BEFORE UPDATE OF " & Rewriter.Q(p(1)) & " ON " & Rewriter.Q(p(0)) & body)
        Run("INSERT INTO main.__rulebind (tbl, col, rule) VALUES ('" & p(0).Replace("'", "''") & "', '" & p(1).Replace("'", "''") & "', '" & rule.Replace("'", "''") & "')")
        Bump()
    End Sub

    Private Sub UnbindRule(tc As String)
        Dim p = SplitTableCol(tc)
        ' DROP TRIGGER IF EXISTS makes unbinding a column with no rule harmless.
        Run("DROP TRIGGER IF EXISTS main." & Rewriter.Q("__rule_" & p(0) & "_" & p(1) & "_i"))
        Run("DROP TRIGGER IF EXISTS main." & Rewriter.Q("__rule_" & p(0) & "_" & p(1) & "_u"))
        Run("DELETE FROM main.__rulebind WHERE tbl = '" & p(0).Replace("'", "''") & "' AND col = '" & p(1).Replace("'", "''") & "'")
        Bump()
    End Sub

    ' ---------------- SELECT / SELECT INTO / UPDATE FROM ----------------
    Private Sub ExecSelect(t As List(Of Tok), s As Integer, e As Integer, results As List(Of ExecResult))
        ' SELECT ... INTO x FROM ...: INTO at the first member's level, before FROM
        Dim into = Rewriter.FindKw(t, s, e, "INTO")
        Dim from = Rewriter.FindKw(t, s, e, "FROM")
        ' INTO before FROM (or with no FROM) marks SELECT INTO. For example, SELECT a, b INTO #t
        ' FROM x runs as SELECT a, b FROM x, and #t is created in temp from its result. The row
        ' count is reported.
        If into >= 0 AndAlso (from < 0 OrElse into < from) Then
            Dim after As Integer
            Dim nm = NameAt(t, into + 1, after)
            Dim nt = t.GetRange(s, into - s)
            nt.AddRange(t.GetRange(after, e - after))
            PrepareDates(nt, 0, nt.Count)
            PrepareScales(nt, 0, nt.Count)
            Dim tbl = Query(rw.Expr(nt, 0, nt.Count))
            CreateFromResult(nm, tbl)
            results.Add(New ExecResult With {.Kind = ResultKind.Count, .CurCmd = &HC3, .Count = tbl.Rows.Count})
            Return
        End If
        PrepareDates(t, s, e)
        PrepareScales(t, s, e)
        Dim r = Query(rw.Expr(t, s, e))
        ' Under FMTONLY the query still runs and the column types are still worked out, but the
        ' rows are dropped.
        If fmtOnly Then r.Rows.Clear()
        results.Add(New ExecResult With {.Kind = ResultKind.Rows, .Table = r})
    End Sub

    Private Sub CreateFromResult(nm As Tuple(Of String, String), tbl As ResultTable)
        ' Error 2714 when the schema already has an object of that name.
        Dim exists = CLng(Scalar("SELECT count(*) FROM " & nm.Item1 & ".sqlite_master WHERE name = '" & nm.Item2.Replace("'", "''") & "' COLLATE NOCASE"))
        If exists > 0 Then Throw New SqlError(2714, "There is already an object named '" & nm.Item2 & "' in the database.")
        Dim defs As New List(Of String)
        Dim names As New List(Of String)
        Dim k = 0
        For Each c In tbl.Columns
            Dim n = c.Name
            ' Every column needs a name. Query blanks any name containing a bracket, so an
            ' unaliased expression like count(*) gives error 1038.
            If n = "" Then Throw New SqlError(1038, "An object or column name is missing or empty. For SELECT INTO statements, verify each column has a name.")
            names.Add(Rewriter.Q(n))
            Dim ty As String
            Select Case c.Type
                Case ColType.Int : ty = "int"
                Case ColType.BigInt : ty = "bigint"
                Case ColType.Float : ty = "float"
                Case ColType.Bit : ty = "bit"
                Case ColType.DateTime : ty = "datetime"
                Case ColType.Decimal : ty = "numeric(38," & c.Scale & ")"
                Case ColType.VarBinary : ty = "varbinary(max)"
                ' Text columns keep a declared character type when the result has one, otherwise
                ' nvarchar(4000), and always compare case-insensitively.
                Case Else : ty = If(c.DeclType <> "" AndAlso IsCharType(c.DeclType), c.DeclType, "nvarchar(4000)") & " COLLATE NOCASE"
            End Select
            defs.Add(Rewriter.Q(n) & " " & ty)
        Next
        Dim tname = If(nm.Item1 = "temp", Rewriter.Q(nm.Item2), QName(nm))
        Run("CREATE " & If(nm.Item1 = "temp", "TEMP ", "") & "TABLE " & tname & " (" & String.Join(", ", defs) & ")")
        Bump()
        ' Outside a transaction the inserts run in one transaction of their own, so the rows are
        ' not committed one by one. A failure rolls back the rows, but the table created above
        ' stays.
        Dim own = Not InTran
        If own Then Run("BEGIN")
        Try
            Using c As New SqliteCommand("INSERT INTO " & tname & " (" & String.Join(", ", names) & ") VALUES (" & String.Join(", ", names.Select(Function(x, i) "@p" & i)) & ")", conn)
                Dim ps As New List(Of SqliteParameter)
                For i = 0 To names.Count - 1
                    Dim p = New SqliteParameter("@p" & i)
                    c.Parameters.Add(p) : ps.Add(p)
                Next
                For Each row In tbl.Rows
                    For i = 0 To names.Count - 1
                        Dim v = row(i)
                        ' Values are stored as SQLite takes them: a date as its ISO text, a
                        ' decimal as a double, a boolean as 1 or 0, and Nothing as NULL.
                        If TypeOf v Is DateTime Then v = Iso(CDate(v))
                        If TypeOf v Is Decimal Then v = CDbl(v)
                        If TypeOf v Is Boolean Then v = If(CBool(v), 1L, 0L)
                        ps(i).Value = If(v, DBNull.Value)
                    Next
                    c.ExecuteNonQuery()
                Next
            End Using
            If own Then Run("COMMIT")
        Catch
            If own Then Run("ROLLBACK")
            Throw
        End Try
        ' The triggers are added only after the copy, so the inserted rows, already in the stored
        ' date form, are not touched by them.
        DateTriggers(nm)
    End Sub

    ' UPDATE t SET ... FROM t a, other b WHERE ...  ->  UPDATE t AS a SET ... FROM other b WHERE ...
    Private Function UpdateSql(t As List(Of Tok), s As Integer, e As Integer) As String
        Dim setI = Rewriter.FindKw(t, s, e, "SET")
        ' FROM is searched only after SET.
        Dim fromI = If(setI > 0, Rewriter.FindKw(t, setI, e, "FROM"), -1)
        PrepareDates(t, s, e)
        If fromI < 0 Then
            Return "UPDATE " & rw.Expr(t, s + 1, setI) & " SET " & SetList(t, setI + 1, e)
        End If
        Dim whereI = Rewriter.FindKw(t, fromI, e, "WHERE")
        Dim fromEnd = If(whereI < 0, e, whereI)
        ' The token before SET is the target's last name part or its alias. For example, UPDATE a
        ' SET ... FROM Items a gives target "a".
        Dim target = t(setI - 1).Text ' last part of the target name
        Dim targetSql = rw.Expr(t, s + 1, setI)
        Dim items = Rewriter.SplitCommas(t, fromI + 1, fromEnd)
        Dim aliasName As String = Nothing
        Dim realTable As String = Nothing
        Dim restFrom As New List(Of String)
        Dim extraWhere As New List(Of String)
        ' The first FROM item that names the target, by table or alias, becomes the UPDATE's own
        ' table. The table of its first JOIN goes into FROM, its ON condition into WHERE, and
        ' later joins are appended as written. For example, UPDATE a SET Qty = b.Qty FROM Items a
        ' JOIN Stock b ON a.Code = b.Code WHERE b.Qty > 0 gives roughly UPDATE Items AS a SET Qty
        ' = b.Qty FROM Stock b WHERE (a.Code = b.Code) AND (b.Qty > 0).
        For idx = 0 To items.Count - 1
            Dim it = items(idx)
            If aliasName Is Nothing AndAlso realTable Is Nothing Then
                ' the item that names the target (by table or alias)
                Dim ae As Integer
                Dim nmI = NameAt(t, it(0), ae)
                Dim al As String = Nothing
                Dim p = ae
                If p < it(1) AndAlso t(p).IsKw("AS") Then p += 1
                If p < it(1) AndAlso (t(p).Kind = TK.QIdent OrElse (t(p).Kind = TK.Ident AndAlso Not Rewriter.Keywords.Contains(t(p).Text))) Then al = t(p).Text : p += 1
                If nmI.Item2.Equals(target, StringComparison.OrdinalIgnoreCase) OrElse (al IsNot Nothing AndAlso al.Equals(target, StringComparison.OrdinalIgnoreCase)) Then
                    realTable = rw.Expr(t, it(0), ae)
                    aliasName = If(al, "")
                    ' joins that follow the target: JOIN x ON cond ...
                    If p < it(1) Then
                        Dim j = p
                        While j < it(1) AndAlso Not t(j).IsKw("JOIN") : j += 1 : End While
                        Dim onI = Rewriter.FindKw(t, j, it(1), "ON")
                        If onI > 0 Then
                            restFrom.Add(rw.Expr(t, j + 1, onI))
                            Dim nextJ = onI + 1
                            While nextJ < it(1) AndAlso Not t(nextJ).IsKw("JOIN", "INNER", "LEFT", "RIGHT", "CROSS", "FULL") : nextJ = Rewriter.NextAt(t, nextJ) : End While
                            extraWhere.Add("(" & rw.Expr(t, onI + 1, nextJ) & ")")
                            If nextJ < it(1) Then restFrom(restFrom.Count - 1) &= " " & rw.Expr(t, nextJ, it(1))
                        End If
                    End If
                    Continue For
                End If
            End If
            ' Any other FROM item is passed to the UPDATE's FROM as written.
            restFrom.Add(rw.Expr(t, it(0), it(1)))
        Next
        Dim sb As New StringBuilder("UPDATE ")
        If realTable IsNot Nothing Then
            sb.Append(realTable)
            If aliasName <> "" Then sb.Append(" AS ").Append(Rewriter.Q(aliasName))
        Else
            ' When no item names the target, the name written after UPDATE is used as is.
            sb.Append(targetSql)
        End If
        sb.Append(" SET ").Append(SetList(t, setI + 1, fromI))
        If restFrom.Count > 0 Then sb.Append(" FROM ").Append(String.Join(", ", restFrom))
        If whereI >= 0 Then extraWhere.Add("(" & rw.Expr(t, whereI + 1, e) & ")")
        If extraWhere.Count > 0 Then sb.Append(" WHERE ").Append(String.Join(" AND ", extraWhere))
        Return sb.ToString()
    End Function

    ' SET a.col = expr, ...: the column without its qualifier
    Private Function SetList(t As List(Of Tok), s As Integer, e As Integer) As String
        ' Here the range may hold the WHERE of a statement without FROM, which is appended after
        ' the assignments.
        Dim whereI = Rewriter.FindKw(t, s, e, "WHERE")
        Dim setEnd = If(whereI < 0, e, whereI)
        Dim l As New List(Of String)
        For Each a In Rewriter.SplitCommas(t, s, setEnd)
            Dim eq = a(0)
            ' The column is the token just before "=", so a qualifier is dropped: a.Qty = 5 gives
            ' Qty = 5. SQLite does not accept a qualified column on the left of SET.
            While eq < a(1) AndAlso Not (t(eq).Kind = TK.Op AndAlso t(eq).Text = "=") : eq += 1 : End While
            Dim col = t(eq - 1)
            l.Add(If(col.Kind = TK.QIdent, Rewriter.Q(col.Text), col.Text) & " = " & rw.Expr(t, eq + 1, a(1)))
        Next
        Dim r = String.Join(", ", l)
        If whereI >= 0 Then r &= " WHERE " & rw.Expr(t, whereI + 1, e)
        Return r
    End Function

    ' ---------------- running SQL ----------------
    Private Sub AddParams(c As SqliteCommand, sql As String, ps As Dictionary(Of String, Object))
        ' Only names found in the SQL text are bound, compared case-insensitively as substrings.
        If ps Is Nothing Then Return
        For Each kv In ps
            If sql.IndexOf(kv.Key, StringComparison.OrdinalIgnoreCase) < 0 Then Continue For
            Dim v = kv.Value
            ' SQLite has no decimal type, so decimals are bound as doubles; Nothing binds as NULL.
            If TypeOf v Is Decimal Then v = CDbl(v)
            c.Parameters.Add(New SqliteParameter(kv.Key, If(v, DBNull.Value)))
        Next
    End Sub

    ' quick: no waiting on a lock (with busy_timeout 0; Mono.Data.Sqlite retries a busy step for CommandTimeout seconds)
    Private Function RunNonQuery(sql As String, ps As Dictionary(Of String, Object), Optional quick As Boolean = False) As Long
        Using c As New SqliteCommand(sql, conn)
            ' CommandTimeout 0 stops Mono.Data.Sqlite from retrying a busy step, so with
            ' busy_timeout 0 a lock held elsewhere fails at once.
            If quick Then c.CommandTimeout = 0
            AddParams(c, sql, ps)
            Return c.ExecuteNonQuery()
        End Using
    End Function

    ' ---------------- a write beside another connection's transaction ----------------
    ' SQLite lets one connection at a time write a database file; SQL Server locks rows. So an autocommit INSERT/UPDATE/
    ' DELETE that finds its database's write lock held by another connection's open transaction runs through that
    ' connection, inside its transaction, as SQL Server runs it on the rows the transaction has not locked (FrmTravelsSlip's
    ' save: SKCREATE marks the old order de='Y' on TranCon while ConT's transaction has written Bcontrol). When that
    ' transaction commits, the write is committed with it; when it rolls back, the write is run again after the rollback,
    ' in autocommit (SQL Server kept it; had it needed rows the transaction locked, it would have run after the rollback).
    ' Limits: until that transaction ends, only its connection sees the write (the writing connection's own reads and the
    ' others' do not); both connections must be in the same database (unqualified names name the same tables) and the
    ' holder must have the other databases the statement names attached; a ROLLBACK TO a savepoint undoes the write;
    ' a transaction (not autocommit) still waits for another transaction's lock; DDL and SELECT INTO wait too.
    Private Shared ReadOnly openTrans As New List(Of Engine)
    ''' <summary>
    ''' Guards this engine's connection and state. Its own batches and transaction calls take it,
    ''' and so do other engines' Lend and NoLockReads when they use this engine's connection.
    ''' </summary>
    Private ReadOnly gate As New Object
    ''' <summary>
    ''' Each write lent to this transaction, with its own copy of the parameters, kept for replay if
    ''' the transaction rolls back.
    ''' </summary>
    Private ReadOnly lentWrites As New List(Of Tuple(Of String, Dictionary(Of String, Object)))

    ''' <summary>
    ''' The order of attempts: inside a transaction, or with no other transaction open, it runs with
    ''' the normal 15-second wait. Otherwise it first tries without waiting. When busy, it asks each
    ''' open transaction to Lend, and the first that runs the write supplies the count. If none can,
    ''' it runs again with the normal wait. The Finally restores busy_timeout before that last
    ''' attempt.
    ''' </summary>
    Private Function NonQuery(sql As String) As Long
        Dim others As List(Of Engine)
        ' A snapshot under the openTrans lock, so transactions beginning or ending meanwhile do
        ' not disturb the loop.
        SyncLock openTrans : others = openTrans.Where(Function(x) x IsNot Me).ToList() : End SyncLock
        If InTran OrElse others.Count = 0 Then Return RunNonQuery(sql, pars)
        Run("PRAGMA busy_timeout=0")
        Try
            Return RunNonQuery(sql, pars, True)
        Catch ex As SqliteException When IsBusy(ex)
            For Each h In others
                ' The parameters are copied because the holder keeps them for a possible replay
                ' after this batch has moved on.
                Dim n = h.Lend(Me, sql, If(pars Is Nothing, Nothing, New Dictionary(Of String, Object)(pars)))
                If n >= 0 Then Return n
            Next
        Finally
            Run("PRAGMA busy_timeout=15000")
        End Try
        Return RunNonQuery(sql, pars)
    End Function

    Private Shared Function IsBusy(ex As Exception) As Boolean
        ' SQLite's busy and locked messages both count; MapError uses the same words for error
        ' 1222.
        Return ex.Message.Contains("locked") OrElse ex.Message.Contains("busy")
    End Function

    ' runs another connection's autocommit write in this transaction when this transaction holds the lock it met; -1 when not
    Private Function Lend(b As Engine, sql As String, ps As Dictionary(Of String, Object)) As Long
        ' TryEnter with a time limit instead of SyncLock, because the caller holds its own gate:
        ' two engines lending to each other give up after five seconds instead of waiting on each
        ' other for ever.
        If Not Threading.Monitor.TryEnter(gate, 5000) Then Return -1
        Try
            ' Lends only from an open transaction on the same database. The caller's batch must
            ' also name no database this connection lacks, since the statement runs with this
            ' connection's schemas.
            If Not InTran OrElse conn Is Nothing OrElse Not CurrentDb.Equals(b.CurrentDb, StringComparison.OrdinalIgnoreCase) Then Return -1
            If b.batchDbs.Any(Function(d) Not d.Equals(CurrentDb, StringComparison.OrdinalIgnoreCase) AndAlso Not attached.ContainsKey(d)) Then Return -1
            Run("PRAGMA busy_timeout=0")
            Try
                Dim n = RunNonQuery(sql, ps, True)
                ' Recorded only after it ran, so RollbackTran replays exactly the writes that went
                ' into this transaction.
                lentWrites.Add(Tuple.Create(sql, ps))
                Return n
            Catch ex As SqliteException When IsBusy(ex)
                Return -1
            Finally
                Run("PRAGMA busy_timeout=15000")
            End Try
        Finally
            Threading.Monitor.Exit(gate)
        End Try
    End Function

    ' ---------------- a NOLOCK read beside another connection's transaction ----------------
    ' A WITH (NOLOCK) read sees another connection's uncommitted writes, as under SQL Server: a table of the database
    ' that another connection's open transaction holds (that connection's own) is read through that connection, as a
    ' write that meets its lock is run (Lend), into a temporary copy that the statement reads in its place
    ' (FrmDataReceive's DataTransfer flags the branch's rows in one transaction and copies the flagged ones WITH (NOLOCK)
    ' through another connection).
    Private Sub NoLockReads(t As List(Of Tok))
        ' Scans from the end for "( NOLOCK )". Each hit replaces tokens at and before it, so
        ' indexes still to be visited stay valid.
        For i = t.Count - 3 To 3 Step -1
            If Not (t(i).Kind = TK.LP AndAlso t(i + 1).IsKw("NOLOCK") AndAlso t(i + 2).Kind = TK.RP) Then Continue For
            ' j moves from the hint back to the table's last name part, past WITH and an alias.
            ' For example, Acc.dbo.Items AS i WITH (NOLOCK) goes from "(" to i, then past AS to
            ' Items.
            Dim j = If(t(i - 1).IsKw("WITH"), i - 2, i - 1), k As Integer, h As Engine
            If t(j - 1).IsKw("AS") Then j -= 2 Else If t(j - 1).Kind = TK.QIdent OrElse (t(j - 1).Kind = TK.Ident AndAlso Not Rewriter.Keywords.Contains(t(j - 1).Text)) Then j -= 1
            k = j
            ' k walks back over the qualifier to the first name part, taking one step at ".." and
            ' two at ".name", so Acc.dbo.Items and Acc..Items both reach Acc.
            While k >= 2 AndAlso t(k - 1).Kind = TK.Dot : k -= If(t(k - 2).Kind = TK.Dot, 1, 2) : End While
            ' A name spanning fewer than three tokens (Items or dbo.Items) is in the current
            ' database. Otherwise the database is the part before the schema. The copy is named
            ' __nolock_<db>_<table>.
            Dim db = If(j - k < 3, CurrentDb, t(If(t(j - 2).Kind = TK.Dot, j - 3, j - 4)).Text), nm = "__nolock_" & db & "_" & t(j).Text
            SyncLock openTrans : h = openTrans.FirstOrDefault(Function(x) x IsNot Me AndAlso x.CurrentDb.Equals(db, StringComparison.OrdinalIgnoreCase)) : End SyncLock
            ' Without another open transaction on that database, or when its gate stays busy for
            ' five seconds, the hint is left and the table is read normally.
            If h Is Nothing OrElse Not Threading.Monitor.TryEnter(h.gate, 5000) Then Continue For
            Dim cols As List(Of String()), rows As New List(Of String)
            Try
                cols = h.TableInfo("main", t(j).Text)
                ' Read through the holder's connection inside its transaction, so its uncommitted
                ' rows are included. Each row comes back as one text of quote()d values joined by
                ' commas, e.g. 'A1',5,NULL, ready for a VALUES list. A table the holder lacks
                ' gives an empty column list and invalid SQL, and the SqliteException skips the
                ' hint.
                Using c As New SqliteCommand("SELECT " & String.Join(" || ',' || ", cols.Select(Function(x) "quote(" & Rewriter.Q(x(0)) & ")")) & " FROM main." & Rewriter.Q(t(j).Text), h.conn)
                    Using r = c.ExecuteReader()
                        While r.Read() : rows.Add(r.GetString(0)) : End While
                    End Using
                End Using
            Catch ex As SqliteException
                Continue For
            Finally
                Threading.Monitor.Exit(h.gate)
            End Try
            ' The copy is rebuilt at every use, in this connection's temp schema, with the
            ' source's declared types and NOCASE for text.
            Run("DROP TABLE IF EXISTS temp." & Rewriter.Q(nm))
            Run("CREATE TEMP TABLE " & Rewriter.Q(nm) & " (" & String.Join(", ", cols.Select(Function(x) Rewriter.Q(x(0)) & " " & x(1) & If(IsCharType(x(1)), " COLLATE NOCASE", ""))) & ")")
            For Each v In rows : Run("INSERT INTO temp." & Rewriter.Q(nm) & " VALUES (" & v & ")") : Next
            ' The whole qualified name is replaced by the copy's name, leaving the alias and the
            ' hint in place; i moves to k so the scan continues before the name.
            t.RemoveRange(k, j - k + 1) : t.Insert(k, New Tok(TK.QIdent, nm))
            i = k
        Next
    End Sub

    Private Function Query(sql As String) As ResultTable
        Dim rt As New ResultTable
        Using c As New SqliteCommand(sql, conn)
            AddParams(c, sql, pars)
            Using r = c.ExecuteReader()
                Dim n = r.FieldCount
                Dim decl(n - 1) As String
                Dim ident(n - 1) As Boolean
                For i = 0 To n - 1
                    Dim nm = r.GetName(i)
                    ' A result name containing a bracket, such as count(*), is blanked, as SQL
                    ' Server leaves an unaliased expression without a name.
                    If nm.Contains("(") Then nm = ""
                    Dim d = ""
                    Try : d = r.GetDataTypeName(i) : Catch : End Try
                    decl(i) = If(d, "")
                    rt.Columns.Add(New ResultColumn With {.Name = nm, .DeclType = decl(i)})
                Next
                ' The schema table is read only when FMTONLY or NO_BROWSETABLE asks for it; any
                ' failure leaves the result without that information.
                If keyInfo OrElse fmtOnly Then
                    Try
                        Dim st = r.GetSchemaTable()
                        Dim txt = Function(row As DataRow, cn As String) If(st.Columns.Contains(cn) AndAlso Not IsDBNull(row(cn)), row(cn).ToString(), "")
                        If keyInfo Then rt.Tables = New List(Of String())
                        For i = 0 To Math.Min(n, st.Rows.Count) - 1
                            Dim row = st.Rows(i)
                            If txt(row, "IsAutoIncrement") = "True" Then ident(i) = True
                            If Not keyInfo Then Continue For
                            ' browse mode: the base table (TABNAME) and column (COLINFO) of each column
                            Dim tbl = txt(row, "BaseTableName"), cat = txt(row, "BaseCatalogName"), bc = txt(row, "BaseColumnName")
                            Dim col = rt.Columns(i)
                            If tbl = "" OrElse bc = "" Then col.IsExpression = True : Continue For
                            Dim parts As String()
                            ' The base catalog names the table's place: main gives dbo.table, temp
                            ' gives tempdb.dbo.table, and an attached database gives db.dbo.table.
                            ' Each distinct table is listed once, and TableNum is its 1-based
                            ' position. A column without a base table or column is marked as an
                            ' expression.
                            If cat = "" OrElse cat.Equals("main", StringComparison.OrdinalIgnoreCase) Then
                                parts = {"dbo", tbl}
                            ElseIf cat.Equals("temp", StringComparison.OrdinalIgnoreCase) Then
                                parts = {"tempdb", "dbo", tbl}
                            Else
                                parts = {cat, "dbo", tbl}
                            End If
                            Dim k = rt.Tables.FindIndex(Function(x) String.Join(".", x).Equals(String.Join(".", parts), StringComparison.OrdinalIgnoreCase))
                            If k < 0 Then rt.Tables.Add(parts) : k = rt.Tables.Count - 1
                            col.TableNum = k + 1
                            col.BaseName = bc
                            col.IsKey = txt(row, "IsKey") = "True"
                        Next
                    Catch
                    End Try
                End If
                While r.Read()
                    Dim vals(n - 1) As Object
                    For i = 0 To n - 1
                        Try
                            ' A value GetValue cannot read is retried as text, and DBNull is
                            ' stored as a last resort.
                            vals(i) = r.GetValue(i)
                        Catch
                            Try : vals(i) = r.GetString(i) : Catch : vals(i) = DBNull.Value : End Try
                        End Try
                    Next
                    rt.Rows.Add(vals)
                End While
                For i = 0 To n - 1
                    ' an expression of decimals (SUM(amount) ...) is a decimal of its scale, as SQL Server types it
                    If resultScales IsNot Nothing OrElse resultScaleByName IsNot Nothing Then
                        Dim sc As Integer? = Nothing
                        ' The scale comes from its position when the counts agree, else from the
                        ' column's name, else, for SELECT *, from the table column of that name.
                        ' It only replaces a declared type without a decimal scale. For example,
                        ' SUM(Amt) AS Total over Amt numeric(15,2) gets "numeric(38,2)", and
                        ' TypeColumn then makes it a decimal of scale 2.
                        If resultScales IsNot Nothing AndAlso resultScales.Count = n Then sc = resultScales(i)
                        Dim byName As Integer
                        If Not sc.HasValue AndAlso resultScaleByName IsNot Nothing AndAlso rt.Columns(i).Name <> "" AndAlso resultScaleByName.TryGetValue(rt.Columns(i).Name, byName) Then sc = byName
                        ' SELECT * from a view: its decimal expressions (they come without a declared type)
                        If Not sc.HasValue AndAlso resultStar AndAlso rt.Columns(i).DeclType = "" AndAlso rw.ColScale.TryGetValue(rt.Columns(i).Name, byName) AndAlso byName >= 0 Then sc = byName
                        If sc.HasValue AndAlso sc.Value >= 0 AndAlso TypeScale(rt.Columns(i).DeclType) < 0 Then rt.Columns(i).DeclType = "numeric(38," & sc.Value & ")"
                        ' an expression of integers or floats that gave only NULLs: int or float, not text
                        If sc.HasValue AndAlso sc.Value < 0 AndAlso rt.Columns(i).DeclType = "" AndAlso rt.Rows.All(Function(row) row(i) Is Nothing OrElse TypeOf row(i) Is DBNull) Then
                            rt.Columns(i).DeclType = If(sc.Value = -3, "float", "int")
                        End If
                    End If
                    TypeColumn(rt, i)
                    rt.Columns(i).IsIdentity = ident(i)
                Next
                ' The scales of one statement are spent here so they cannot type the next result.
                resultScales = Nothing : resultScaleByName = Nothing : resultStar = False
            End Using
        End Using
        Return rt
    End Function

    ' decides a result column's type (declared type where there is one, else its values') and converts its values
    Private Sub TypeColumn(rt As ResultTable, i As Integer)
        Dim col = rt.Columns(i)
        Dim d = BaseType(col.DeclType)
        Dim ty As ColType? = Nothing
        Select Case d
            Case "int", "smallint", "tinyint" : ty = ColType.Int
            Case "bigint" : ty = ColType.BigInt
            Case "float", "real", "double" : ty = ColType.Float
            Case "bit" : ty = ColType.Bit
            Case "datetime", "smalldatetime", "date", "datetime2" : ty = ColType.DateTime
            Case "decimal", "numeric", "money", "smallmoney"
                ' A bare numeric without brackets is not taken as decimal and is typed by its
                ' values; money types default to scale 4, the others to 0, unless a scale is
                ' written.
                If d <> "numeric" OrElse col.DeclType.Contains("(") Then
                    ty = ColType.Decimal
                    col.Scale = If(d.Contains("money"), 4, 0)
                    Dim m = System.Text.RegularExpressions.Regex.Match(col.DeclType, ",\s*(\d+)")
                    If m.Success Then col.Scale = CInt(m.Groups(1).Value)
                End If
            Case "varchar", "nvarchar", "char", "nchar", "text", "ntext", "sysname", "uniqueidentifier" : ty = ColType.NVarChar
            Case "varbinary", "binary", "image" : ty = ColType.VarBinary
        End Select
        Dim vals = rt.Rows.Select(Function(r) r(i)).Where(Function(v) v IsNot Nothing AndAlso Not TypeOf v Is DBNull).ToList()
        If Not ty.HasValue Then
            ' Without a declared type the values decide, in this order: no values gives Int for
            ' SQLite's "integer" and text otherwise. Then integers and booleans give Int when all
            ' fit Int32, else BigInt. Any other numbers give Float, dates or ISO date strings give
            ' DateTime, byte arrays give VarBinary, and anything else gives text. For example, the
            ' values 1 and 2.5 give Float.
            If vals.Count = 0 Then
                ty = If(d = "integer", ColType.Int, ColType.NVarChar)
            ElseIf vals.All(Function(v) TypeOf v Is Long OrElse TypeOf v Is Integer OrElse TypeOf v Is Short OrElse TypeOf v Is Byte OrElse TypeOf v Is Boolean) Then
                ty = If(vals.All(Function(v) TypeOf v Is Boolean OrElse (CLng(v) >= Integer.MinValue AndAlso CLng(v) <= Integer.MaxValue)), ColType.Int, ColType.BigInt)
            ElseIf vals.All(Function(v) IsNum(v)) Then
                ty = ColType.Float
            ElseIf vals.All(Function(v) TypeOf v Is DateTime OrElse (TypeOf v Is String AndAlso IsIso(CStr(v)))) Then
                ty = ColType.DateTime
            ElseIf vals.All(Function(v) TypeOf v Is Byte()) Then
                ty = ColType.VarBinary
            Else
                ty = ColType.NVarChar
            End If
        End If
        col.Type = ty.Value
        ' convert; on a value that does not fit, the column falls back to text
        For Each r In rt.Rows
            Dim v = r(i)
            If v Is Nothing OrElse TypeOf v Is DBNull Then r(i) = DBNull.Value : Continue For
            Dim cv = ConvertTo(v, col)
            ' The first value that does not convert turns the whole column into text. Values
            ' already converted are then written out as text by the pass below.
            If cv Is Nothing Then
                col.Type = ColType.NVarChar
                Exit For
            End If
            r(i) = cv
        Next
        If col.Type = ColType.NVarChar Then
            For Each r In rt.Rows
                Dim v = r(i)
                If v Is Nothing OrElse TypeOf v Is DBNull Then Continue For
                If TypeOf v Is DateTime Then
                    r(i) = Iso(CDate(v))
                ElseIf TypeOf v Is Byte() Then
                    r(i) = Encoding.UTF8.GetString(CType(v, Byte()))
                ElseIf Not TypeOf v Is String Then
                    r(i) = NumToString(v)
                End If
                ' Text longer than 4000 characters, or binary longer than 8000 bytes, marks the
                ' column as a (max) type.
                If CStr(r(i)).Length > 4000 Then col.IsMax = True
            Next
        ElseIf col.Type = ColType.VarBinary Then
            col.IsMax = rt.Rows.Any(Function(r) TypeOf r(i) Is Byte() AndAlso CType(r(i), Byte()).Length > 8000)
        End If
    End Sub

    ''' <summary>
    ''' Returns Nothing, or catches any exception into Nothing, when a value does not fit the
    ''' column's type, and TypeColumn then falls back to text.
    ''' </summary>
    Private Function ConvertTo(v As Object, col As ResultColumn) As Object
        Try
            Select Case col.Type
                Case ColType.Int
                    If TypeOf v Is Boolean Then Return If(CBool(v), 1, 0)
                    Dim n = ToNum(v)
                    ' An integer beyond Int32 widens the column to BigInt instead of failing. A
                    ' whole double within range, e.g. 3.0, becomes 3. A fractional or non-numeric
                    ' value does not fit.
                    If n Is Nothing OrElse Not TypeOf n Is Long OrElse CLng(n) > Integer.MaxValue OrElse CLng(n) < Integer.MinValue Then
                        If n IsNot Nothing AndAlso TypeOf n Is Long Then col.Type = ColType.BigInt : Return CLng(n)
                        If n IsNot Nothing AndAlso TypeOf n Is Double AndAlso CDbl(n) = Math.Floor(CDbl(n)) AndAlso Math.Abs(CDbl(n)) < Integer.MaxValue Then Return CInt(n)
                        Return Nothing
                    End If
                    Return CInt(n)
                Case ColType.BigInt
                    Dim n = ToNum(v)
                    If n Is Nothing Then Return Nothing
                    If TypeOf n Is Double Then
                        ' A fractional double does not fit a BigInt column; a whole one is
                        ' converted.
                        If CDbl(n) <> Math.Floor(CDbl(n)) Then Return Nothing
                        Return CLng(n)
                    End If
                    Return CLng(n)
                Case ColType.Float
                    Dim n = ToNum(v)
                    If n Is Nothing Then Return Nothing
                    Return CDbl(n)
                Case ColType.Decimal
                    If TypeOf v Is Decimal Then Return v
                    Dim n = ToNum(v)
                    If n Is Nothing Then Return Nothing
                    ' Rounded to the column's scale, capped at Decimal's 28. Math.Round rounds a
                    ' midpoint to even, so 7.125 at scale 2 gives 7.12.
                    Return Math.Round(CDec(CDbl(n)), Math.Min(col.Scale, 28))
                Case ColType.Bit
                    If TypeOf v Is Boolean Then Return v
                    Dim n = ToNum(v)
                    If n Is Nothing Then
                        ' A non-numeric text fits only as "true" or "false", in any case; a number
                        ' fits as True when it is not zero.
                        Dim sv = CStr(v).Trim().ToLowerInvariant()
                        If sv = "true" Then Return True
                        If sv = "false" Then Return False
                        Return Nothing
                    End If
                    Return CDbl(n) <> 0
                Case ColType.DateTime
                    Dim dt = ParseDate(v)
                    If Not dt.HasValue Then Return Nothing
                    Return dt.Value
                Case ColType.VarBinary
                    If TypeOf v Is Byte() Then Return v
                    ' Text becomes its UTF-8 bytes; any other value does not fit a binary column.
                    If TypeOf v Is String Then Return Encoding.UTF8.GetBytes(CStr(v))
                    Return Nothing
                Case Else
                    Return v
            End Select
        Catch
            Return Nothing
        End Try
    End Function
End Class
