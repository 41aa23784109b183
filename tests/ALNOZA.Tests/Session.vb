Imports System.Net
Imports System.Net.Sockets
Imports System.Reflection

''' <summary>
''' Starts the SQL Server stand-in on a free local port with a fresh copy of db/, lays out the program folder,
''' and sets the session that a licensed login leaves, so that tests begin behind the licence check.
''' </summary>
Public Module Session
    Private Server As Process
    Public Port As Integer
    Public Folder As String

    Public Function Repo() As String
        Dim dir As New DirectoryInfo(AppDomain.CurrentDomain.BaseDirectory)
        While Not IO.Directory.Exists(Path.Combine(dir.FullName, "db"))
            dir = dir.Parent
        End While
        Return dir.FullName
    End Function

    Private Template As String

    ''' <summary>
    ''' A new stand-in server on a new port over a fresh copy of the data that db/ makes (made once a run), and a fresh
    ''' program folder: each test begins from the seed.
    ''' </summary>
    Public Sub StartServer()
        If Server Is Nothing And Port <> 0 Then Return ' a child process (tests/ChildRunner), told its parent's Port and Folder: the parent's server
        If Server IsNot Nothing Then
            Server.StandardInput.Close()
            Server.WaitForExit(10000)
        End If
        If Folder Is Nothing Then Folder = Path.Combine(Path.GetTempPath(), "alnoza-" & Guid.NewGuid.ToString("N"))
        IO.Directory.CreateDirectory(Folder)
        For Each f As String In IO.Directory.GetFiles(Path.Combine(Repo(), "src", "Files"))
            IO.File.Copy(f, Path.Combine(Folder, Path.GetFileName(f)), True)
        Next
        If Template Is Nothing Then
            Template = Path.Combine(Folder, "template")
            IO.Directory.CreateDirectory(Template)
            RunServer(Template)
            Server.StandardInput.Close()
            Server.WaitForExit(10000)
        End If
        Dim data As String = Path.Combine(Folder, "data-" & Guid.NewGuid.ToString("N"))
        IO.Directory.CreateDirectory(data)
        For Each f As String In IO.Directory.GetFiles(Template)
            IO.File.Copy(f, Path.Combine(data, Path.GetFileName(f)))
        Next
        RunServer(data)
        Dim ini As String = Path.Combine(Folder, "ALNOZA.ini")
        IO.File.WriteAllText(ini, IO.File.ReadAllText(ini).Replace("127.0.0.1,14330", "127.0.0.1," & Port))
    End Sub

    Private Sub RunServer(ByVal data As String)
        Dim l As New TcpListener(IPAddress.Loopback, 0)
        l.Start() : Port = CType(l.LocalEndpoint, IPEndPoint).Port : l.Stop()
        ' The server lives as long as this test process: its shell ends it when our end of stdin closes.
        Dim exe As String = Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "SqlServer.exe")
        Dim info As New ProcessStartInfo("sh", "-c ""mono '" & exe & "' " & Port & " '" & data & "' '" & Path.Combine(Repo(), "db") & "' & p=$!; cat >/dev/null; kill $p; wait $p""")
        info.UseShellExecute = False : info.RedirectStandardOutput = True : info.RedirectStandardInput = True
        Server = Process.Start(info)
        Dim line As String = Server.StandardOutput.ReadLine()
        While line IsNot Nothing AndAlso Not line.StartsWith("READY")
            line = Server.StandardOutput.ReadLine()
        End While
        If line Is Nothing Then Throw New Exception("SQL Server stand-in did not start")
    End Sub

    ''' <summary>The program folder and settings that the start sets before the login form loads; no form but MainForm open.</summary>
    Public Sub Start()
        For Each f As Form In Application.OpenForms.Cast(Of Form).ToList
            If Not (TypeOf f Is ALNOZA.MainForm Or TypeOf f Is ALNOZA.frmSKSUNMAIN) Then f.Close()
        Next
        StartServer()
        SqlConnection.ClearAllPools()
        SKCurDir = Folder
        compcode = Setting("COMPCODE") : Node_Id = Setting("NODEID")
        TimeCaption = "21/Jul/2021      02:35:13 PM" ' the release stamp the login form's Load sets before the licence check
        consett()
        MainForm.Show() ' the login form's constructor shows it, so the menus' forms load as they open
        ' A user's desktop, where Mono's file dialogs open (they stop on a box when it is missing)
        IO.Directory.CreateDirectory(Environment.GetFolderPath(Environment.SpecialFolder.DesktopDirectory, Environment.SpecialFolderOption.DoNotVerify))
        Dialogs.Watch()
    End Sub

    ''' <summary>What a licensed login of the seeded operator leaves behind.</summary>
    Public Sub Login()
        Start()
        UserCode = 1 : UserName = "ADMIN" : upstaff = "1"
        frmSKSUNMAIN.lblusercode.Text = "1" : frmSKSUNMAIN.LBLUSERNAME.Text = "ADMIN"
        DefaultBranch = Val(SKPARAMCONTROL("DEFAULTBRANCHCODE", "ParamLong"))
        company(compcode)
        DefaultBranchName = Scalar(MAINDB, "select Branch from Branch where compcode='" & compcode & "'") & ""
        MainForm.DtpToDate.Value = ToDate
        MainForm.DtpFrDate.Value = ServerDate
        MenuVisible(UserCode)
    End Sub

    ''' <summary>A row count or value straight from the stand-in.</summary>
    Public Function Scalar(ByVal db As String, ByVal sql As String) As Object
        Using con As New SqlConnection("Data Source=127.0.0.1," & Port & ";Initial Catalog=" & db & ";User ID=sa;Password=sa")
            con.Open()
            Return New SqlCommand(sql, con).ExecuteScalar()
        End Using
    End Function

    ''' <summary>Keys pressed on a control, as the keyboard raises them.</summary>
    Public Sub Press(ByVal ctl As Control, ByVal ParamArray keys() As Keys)
        Dim m As MethodInfo = GetType(Control).GetMethod("OnKeyDown", BindingFlags.Instance Or BindingFlags.NonPublic)
        For Each k As Keys In keys
            m.Invoke(ctl, New Object() {New KeyEventArgs(k)})
        Next
    End Sub

    ''' <summary>A click on a control, as the mouse raises it.</summary>
    Public Sub Click(ByVal ctl As Control)
        GetType(Control).GetMethod("OnClick", BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(ctl, New Object() {EventArgs.Empty})
    End Sub
End Module

''' <summary>
''' Answers the program's message boxes (MsgBox and FrmMsgBox) as a user would: it reads the box and clicks the
''' button whose caption the test queued (the first button when none is queued).
''' </summary>
Public Module Dialogs
    Public Seen As New List(Of String)
    Public Answers As New Queue(Of String)
    <ThreadStatic> Private Clock As Timer

    ''' <summary>A timer on the test's own thread, which ticks inside the program's modal loops.</summary>
    Public Sub Watch()
        Seen.Clear() : Answers.Clear()
        If Clock IsNot Nothing Then Return
        Clock = New Timer With {.Interval = 50}
        AddHandler Clock.Tick, AddressOf Clock_Tick
        Clock.Start()
    End Sub

    Private Sub Clock_Tick(ByVal sender As Object, ByVal e As EventArgs)
        For Each f As Form In Application.OpenForms.Cast(Of Form).Reverse.ToList ' the topmost box first
            If Not (f.Visible And f.Modal) Then Continue For
            Dim field As FieldInfo = f.GetType.GetField("msgbox_text", BindingFlags.Instance Or BindingFlags.NonPublic)
            Seen.Add(If(TypeOf f Is FrmMsgBox, MsgMessage, If(field Is Nothing, f.Text, field.GetValue(f) & "")))
            Dim answer As String = If(Answers.Count > 0, Answers.Dequeue(), "")
            Dim buttons As List(Of Button) = f.Controls.OfType(Of Button).Where(Function(b) b.Visible).ToList
            If TypeOf f Is FrmMsgBox And answer <> "" And MsgShow = "3" Then CType(f, FrmMsgBox).TxtInput.Text = answer : answer = ""
            ' An InputBox: the answer is typed into its text box, then OK
            Dim box As TextBox = f.Controls.OfType(Of TextBox).FirstOrDefault
            If box IsNot Nothing And Not TypeOf f Is FrmMsgBox And answer <> "" And Not buttons.Any(Function(b) String.Equals(b.Text, answer, StringComparison.OrdinalIgnoreCase)) Then box.Text = answer : answer = ""
            Dim button As Button = buttons.FirstOrDefault(Function(b) String.Equals(b.Text.Replace("&", ""), answer, StringComparison.OrdinalIgnoreCase))
            If button Is Nothing Then button = If(TypeOf f Is FrmMsgBox, CType(f, FrmMsgBox).CmdYes, buttons.FirstOrDefault)
            If button IsNot Nothing Then button.PerformClick() Else f.Close()
            Exit For
        Next
    End Sub
End Module
