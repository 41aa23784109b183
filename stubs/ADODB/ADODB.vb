' Stand-in for the ADODB COM library (Microsoft ActiveX Data Objects), which is not to be had here.
' Written from what FrmDataReceive, FrmMasterImport, FrmFinanceLoanMaster.SaveFinance.vb and conset.SKADODBConnection call:
' Connection (Open, Execute, BeginTrans/CommitTrans/RollbackTrans, Close, State, DefaultDatabase, CommandTimeout,
' ConnectionString) and Recordset (Open, EOF, BOF, Fields(..).Value, MoveNext, MoveFirst, RecordCount, Close, State).
' It hands the work on to System.Data.SqlClient, so it reaches the same SQL Server as the rest of the program.
Imports System.Data
Imports System.Data.Common
Imports System.Data.SqlClient

Namespace Global.ADODB

    Public Enum ObjectStateEnum
        adStateClosed = 0
        adStateOpen = 1
    End Enum

    Public Enum CursorTypeEnum
        adOpenUnspecified = -1
        adOpenForwardOnly = 0
        adOpenKeyset = 1
        adOpenDynamic = 2
        adOpenStatic = 3
    End Enum

    Public Enum LockTypeEnum
        adLockUnspecified = -1
        adLockReadOnly = 1
        adLockPessimistic = 2
        adLockOptimistic = 3
        adLockBatchOptimistic = 4
    End Enum

    Public Class Connection

        Private _con As SqlConnection
        Private _trans As SqlTransaction
        Private _connectionString As String = ""

        ''' <summary>Seconds each Execute may run (ADO's default is 30).</summary>
        Public Property CommandTimeout As Integer = 30

        Public Property ConnectionString As String
            Get
                Return _connectionString
            End Get
            Set(value As String)
                _connectionString = If(value, "")
            End Set
        End Property

        ''' <summary>0 closed, 1 open (ObjectStateEnum).</summary>
        Public ReadOnly Property State As Integer
            Get
                If _con IsNot Nothing AndAlso _con.State <> ConnectionState.Closed Then Return ObjectStateEnum.adStateOpen
                Return ObjectStateEnum.adStateClosed
            End Get
        End Property

        ''' <summary>The database the connection is in; setting it changes database.</summary>
        Public Property DefaultDatabase As String
            Get
                If _con Is Nothing Then Return ""
                Return _con.Database
            End Get
            Set(value As String)
                RequireOpen()
                _con.ChangeDatabase(value)
            End Set
        End Property

        ''' <summary>Turns an OLE DB connection string (Provider=SQLOLEDB;Data Source=..;Initial Catalog=..;User ID=..;Password=..)
        ''' into a SqlClient one: the Provider is dropped, the rest kept.</summary>
        Friend Shared Function ToSqlClient(ByVal oleDb As String) As String
            Dim b As New DbConnectionStringBuilder()
            b.ConnectionString = oleDb
            b.Remove("Provider")
            Return b.ConnectionString
        End Function

        Public Sub Open(Optional ByVal ConnectionString As String = "", Optional ByVal UserID As String = "", Optional ByVal Password As String = "", Optional ByVal Options As Integer = -1)
            If State = ObjectStateEnum.adStateOpen Then Throw New InvalidOperationException("Operation is not allowed when the object is open.")
            If ConnectionString <> "" Then _connectionString = ConnectionString
            Dim sb As New SqlConnectionStringBuilder(ToSqlClient(_connectionString))
            If UserID <> "" Then sb.UserID = UserID
            If Password <> "" Then sb.Password = Password
            _con = New SqlConnection(sb.ConnectionString)
            _con.Open()
        End Sub

        Friend Function NewCommand(ByVal sql As String) As SqlCommand
            RequireOpen()
            Dim cmd As New SqlCommand(sql, _con, _trans)
            cmd.CommandTimeout = CommandTimeout
            Return cmd
        End Function

        Private Sub RequireOpen()
            If State <> ObjectStateEnum.adStateOpen Then Throw New InvalidOperationException("Operation is not allowed when the object is closed.")
        End Sub

        ''' <summary>Runs the statement in the connection's transaction, if one is open. Returns an open Recordset
        ''' holding the first result that has columns, or a closed one when the statement returns no rows.</summary>
        Public Function Execute(ByVal CommandText As String, Optional ByRef RecordsAffected As Object = Nothing, Optional ByVal Options As Integer = -1) As Recordset
            Dim rs As New Recordset()
            Using cmd As SqlCommand = NewCommand(CommandText)
                Using r As SqlDataReader = cmd.ExecuteReader()
                    rs.LoadFrom(r)
                    RecordsAffected = r.RecordsAffected
                End Using
            End Using
            Return rs
        End Function

        ''' <summary>Starts a transaction; returns its level (1: no nesting with SqlClient).</summary>
        Public Function BeginTrans() As Integer
            RequireOpen()
            If _trans IsNot Nothing Then Throw New InvalidOperationException("Only one transaction can be active on this connection.")
            _trans = _con.BeginTransaction()
            Return 1
        End Function

        Public Sub CommitTrans()
            If _trans Is Nothing Then Throw New InvalidOperationException("No transaction is active.")
            _trans.Commit()
            _trans = Nothing
        End Sub

        Public Sub RollbackTrans()
            If _trans Is Nothing Then Throw New InvalidOperationException("No transaction is active.")
            Dim t As SqlTransaction = _trans
            _trans = Nothing
            t.Rollback()
        End Sub

        ''' <summary>Closes the connection; a transaction still open is rolled back by the server.</summary>
        Public Sub Close()
            RequireOpen()
            _trans = Nothing
            _con.Close()
            _con = Nothing
        End Sub

    End Class

    Public Class Field
        Private ReadOnly _rs As Recordset
        Private ReadOnly _index As Integer

        Friend Sub New(rs As Recordset, index As Integer)
            _rs = rs : _index = index
        End Sub

        Public ReadOnly Property Name As String
            Get
                Return _rs.Table.Columns(_index).ColumnName
            End Get
        End Property

        ''' <summary>The value in the current row (DBNull for NULL); reading it at EOF or BOF is an error, as in ADO.</summary>
        Public ReadOnly Property Value As Object
            Get
                Return _rs.CurrentRow()(_index)
            End Get
        End Property
    End Class

    Public Class Fields
        Private ReadOnly _rs As Recordset

        Friend Sub New(rs As Recordset)
            _rs = rs
        End Sub

        Public ReadOnly Property Count As Integer
            Get
                Return _rs.Table.Columns.Count
            End Get
        End Property

        ''' <summary>A field by column name (any case) or by 0-based position.</summary>
        Default Public ReadOnly Property Item(ByVal Index As Object) As Field
            Get
                Dim i As Integer
                If TypeOf Index Is String Then
                    i = _rs.Table.Columns.IndexOf(CStr(Index))
                    If i < 0 Then Throw New IndexOutOfRangeException("Item cannot be found in the collection corresponding to the requested name or ordinal: " & CStr(Index))
                Else
                    i = CInt(Index)
                    If i < 0 Or i >= _rs.Table.Columns.Count Then Throw New IndexOutOfRangeException("Item cannot be found in the collection corresponding to the requested name or ordinal.")
                End If
                Return New Field(_rs, i)
            End Get
        End Property
    End Class

    ''' <summary>A static, client-side recordset: the rows are read when it is opened.</summary>
    Public Class Recordset

        Private _table As DataTable
        Private _pos As Integer
        Private _open As Boolean

        Friend ReadOnly Property Table As DataTable
            Get
                RequireOpen()
                Return _table
            End Get
        End Property

        Private Sub RequireOpen()
            If Not _open Then Throw New InvalidOperationException("Operation is not allowed when the object is closed.")
        End Sub

        Friend Function CurrentRow() As DataRow
            RequireOpen()
            If _pos < 0 Or _pos >= _table.Rows.Count Then Throw New InvalidOperationException("Either BOF or EOF is True, or the current record has been deleted. Requested operation requires a current record.")
            Return _table.Rows(_pos)
        End Function

        ''' <summary>Reads the first result set that has columns; further results are read past.</summary>
        Friend Sub LoadFrom(ByVal r As DbDataReader)
            Do
                If r.FieldCount > 0 Then
                    Dim t As New DataTable()
                    For i As Integer = 0 To r.FieldCount - 1
                        Dim name As String = r.GetName(i)
                        If name = "" OrElse t.Columns.Contains(name) Then name = name & "_" & i
                        t.Columns.Add(name, GetType(Object))
                    Next
                    While r.Read()
                        Dim vals(r.FieldCount - 1) As Object
                        r.GetValues(vals)
                        t.Rows.Add(vals)
                    End While
                    While r.NextResult()
                    End While
                    _table = t : _pos = 0 : _open = True
                    Exit Sub
                End If
            Loop While r.NextResult()
            _open = False
        End Sub

        Public ReadOnly Property State As Integer
            Get
                Return If(_open, ObjectStateEnum.adStateOpen, ObjectStateEnum.adStateClosed)
            End Get
        End Property

        ''' <summary>Runs the query on the connection (in its transaction, if one is open).</summary>
        Public Sub Open(ByVal Source As Object, Optional ByVal ActiveConnection As Object = Nothing, Optional ByVal CursorType As CursorTypeEnum = CursorTypeEnum.adOpenUnspecified, Optional ByVal LockType As LockTypeEnum = LockTypeEnum.adLockUnspecified, Optional ByVal Options As Integer = -1)
            If _open Then Throw New InvalidOperationException("Operation is not allowed when the object is open.")
            Dim con As Connection = TryCast(ActiveConnection, Connection)
            If con Is Nothing Then Throw New ArgumentException("The connection cannot be used to perform this operation. It is either closed or invalid in this context.")
            Using cmd As SqlCommand = con.NewCommand(CStr(Source))
                Using r As SqlDataReader = cmd.ExecuteReader()
                    LoadFrom(r)
                End Using
            End Using
        End Sub

        Public ReadOnly Property EOF As Boolean
            Get
                RequireOpen()
                Return _pos >= _table.Rows.Count
            End Get
        End Property

        Public ReadOnly Property BOF As Boolean
            Get
                RequireOpen()
                Return _pos < 0 OrElse _table.Rows.Count = 0
            End Get
        End Property

        Public ReadOnly Property RecordCount As Integer
            Get
                RequireOpen()
                Return _table.Rows.Count
            End Get
        End Property

        Public ReadOnly Property Fields As Fields
            Get
                RequireOpen()
                Return New Fields(Me)
            End Get
        End Property

        Public Sub MoveNext()
            RequireOpen()
            If _pos >= _table.Rows.Count Then Throw New InvalidOperationException("Either BOF or EOF is True, or the current record has been deleted. Requested operation requires a current record.")
            _pos += 1
        End Sub

        Public Sub MoveFirst()
            RequireOpen()
            _pos = 0
        End Sub

        Public Sub Close()
            RequireOpen()
            _open = False
            _table = Nothing
        End Sub

    End Class

End Namespace
