' Test helper (not a stand-in): runs one Public Shared Sub(args() As String) of a test assembly in a process of its
' own, for a job that ends the whole process (the program's End), as a test in the test process can't:
'   mono ChildRunner.exe <assembly> <type> <method> [args...]
' Exit code: what the job's End leaves (0); 3 when the method returned without ending; 1 when it threw.
Public Module Program
    <STAThread>
    Public Function Main(args As String()) As Integer
        Try
            Dim t As Type = Reflection.Assembly.LoadFrom(args(0)).GetType(args(1), True)
            t.GetMethod(args(2)).Invoke(Nothing, New Object() {args.Skip(3).ToArray()})
            Return 3
        Catch ex As Exception
            Console.Error.WriteLine(ex.ToString())
            Return 1
        End Try
    End Function
End Module
