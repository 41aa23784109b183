' SQL Server stand-in (replaces Microsoft SQL Server for ALNOZA): a console program that listens
' on 127.0.0.1:<port>, speaks TDS to System.Data.SqlClient (Tds.vb) and runs the statements,
' rewritten from T-SQL (Rewriter.vb), on SQLite through Mono.Data.Sqlite (Engine.vb), one file
' per database in <datafolder>. On an empty data folder it first runs <schemafolder>/*.sql.
'   mono SqlServer.exe <port> <datafolder> <schemafolder>
Imports System.Net
Imports System.Net.Sockets

Public Module Program
    Public DataFolder As String

    Public Function Main(args As String()) As Integer
        If args.Length < 2 Then
            Console.Error.WriteLine("usage: SqlServer.exe <port> <datafolder> [<schemafolder>]")
            Return 2
        End If
        Dim port = CInt(args(0))
        DataFolder = Path.GetFullPath(args(1))
        Directory.CreateDirectory(DataFolder)
        Engine.Init()
        If args.Length >= 3 AndAlso Directory.GetFiles(DataFolder, "*.db").Length = 0 Then
            RunSchema(args(2))
        End If
        Dim listener As New TcpListener(IPAddress.Loopback, port)
        listener.Start(100)
        Console.WriteLine("READY " & port)
        Console.Out.Flush()
        Do
            Dim c = listener.AcceptTcpClient()
            Dim s As New TdsSession(c)
            Dim th As New Threading.Thread(AddressOf s.Run)
            th.IsBackground = True
            th.Start()
        Loop
    End Function

    ' runs every *.sql of the folder in name order, batches split on GO lines
    Private Sub RunSchema(folder As String)
        Dim eng As New Engine(DataFolder)
        eng.OpenDatabase("master")
        Dim files = Directory.GetFiles(folder, "*.sql").OrderBy(Function(f) Path.GetFileName(f), StringComparer.Ordinal).ToList()
        For Each f In files
            eng.OpenDatabase("master")
            Dim batch As New StringBuilder
            For Each line In File.ReadAllLines(f)
                If line.Trim().Equals("GO", StringComparison.OrdinalIgnoreCase) Then
                    RunSchemaBatch(eng, f, batch.ToString())
                    batch.Clear()
                Else
                    batch.AppendLine(line)
                End If
            Next
            RunSchemaBatch(eng, f, batch.ToString())
        Next
        eng.Close()
    End Sub

    Private Sub RunSchemaBatch(eng As Engine, f As String, sql As String)
        If sql.Trim() = "" Then Return
        For Each r In eng.ExecuteBatch(sql, Nothing)
            If r.Kind = ResultKind.Err Then Console.Error.WriteLine(Path.GetFileName(f) & ": " & r.Message)
        Next
    End Sub
End Module

Public Enum ResultKind
    Rows
    Count
    NoCount
    Err
    TranBegin
    TranEnd
End Enum

Public Enum ColType
    Int
    BigInt
    Float
    Bit
    DateTime
    [Decimal]
    NVarChar
    VarBinary
End Enum

Public Class ResultColumn
    Public Name As String
    Public Type As ColType
    Public Scale As Integer
    Public IsMax As Boolean
    Public IsIdentity As Boolean
    Public DeclType As String
    ' browse mode (SET NO_BROWSETABLE ON): base table number (1-based, 0 for an expression), key, base column name
    Public TableNum As Integer
    Public IsKey As Boolean
    Public IsExpression As Boolean
    Public BaseName As String
End Class

Public Class ResultTable
    Public Columns As New List(Of ResultColumn)
    Public Rows As New List(Of Object())
    ' browse mode: the base tables' name parts, sent as TABNAME and COLINFO after COLMETADATA
    Public Tables As List(Of String())
End Class

Public Class ExecResult
    Public Kind As ResultKind
    Public Table As ResultTable
    Public Count As Long
    Public CurCmd As Integer
    Public ErrNumber As Integer
    Public ErrClass As Byte = 16
    Public Message As String
End Class

' an error in SQL Server's words
Public Class SqlError
    Inherits Exception
    Public Number As Integer
    Public Sub New(num As Integer, msg As String)
        MyBase.New(msg)
        Number = num
    End Sub
End Class
