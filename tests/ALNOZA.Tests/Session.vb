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

    ''' <summary>Scalar on the year's database.</summary>
    Public Function Tran(ByVal sql As String) As Object
        Return Scalar(TRANDB, sql)
    End Function

    ''' <summary>Scalar on the masters' database.</summary>
    Public Function Main(ByVal sql As String) As Object
        Return Scalar(MAINDB, sql)
    End Function

    ''' <summary>The grid row whose column c reads text, in any case (-1 when none).</summary>
    Public Function RowOf(ByVal g As C1.Win.C1FlexGrid.C1FlexGrid, ByVal c As Integer, ByVal text As String) As Integer
        For r As Integer = 0 To g.Rows.Count - 1
            If UCase(Trim(g.Item(r, c) & "")) = UCase(text) Then Return r
        Next
        Return -1
    End Function

    ''' <summary>Whether the grid paints text (dark pixels) inside a cell, as the screen shows it.</summary>
    Public Function Inked(ByVal grid As DataGridView, ByVal row As Integer, ByVal column As String) As Boolean
        Dim cell As Rectangle = grid.GetCellDisplayRectangle(grid.Columns(column).Index, row, True)
        cell.Inflate(-2, -2)
        Using b As New Bitmap(grid.Width, grid.Height)
            grid.DrawToBitmap(b, New Rectangle(Point.Empty, grid.Size))
            Return Enumerable.Range(cell.Left, cell.Width).Any(Function(x) Enumerable.Range(cell.Top, cell.Height).Any(Function(y) b.GetPixel(x, y).GetBrightness < 0.25))
        End Using
    End Function

    ''' <summary>Keys pressed on a control, as the keyboard raises them.</summary>
    Public Sub Press(ByVal ctl As Control, ByVal ParamArray keys() As Keys)
        Dim m As MethodInfo = GetType(Control).GetMethod("OnKeyDown", BindingFlags.Instance Or BindingFlags.NonPublic)
        For Each k As Keys In keys
            m.Invoke(ctl, New Object() {New KeyEventArgs(k)})
        Next
    End Sub

    ''' <summary>The combo item whose code (after the backtick) is code, as a user picks it.</summary>
    Public Sub Pick(ByVal cbo As ComboBox, ByVal code As String)
        For Each item As Object In cbo.Items
            If Trim(Mid(item & "", InStr(item & "", "`") + 1)) = code Then cbo.Text = item : Return
        Next
        Throw New Exception(cbo.Name & " has no item " & code)
    End Sub

    ''' <summary>The combo's item that starts with the name (items are "Name`Code").</summary>
    Public Sub PickNamed(ByVal cbo As ComboBox, ByVal name As String)
        Dim items As List(Of String) = cbo.Items.Cast(Of Object).Select(Function(i) i.ToString).ToList
        Dim hit As String = items.FirstOrDefault(Function(i) i.StartsWith(name))
        If hit Is Nothing Then Throw New Exception(cbo.Name & " has no " & name & ": " & String.Join(" | ", items))
        cbo.Text = hit
    End Sub

    ''' <summary>A click on a control, as the mouse raises it.</summary>
    Public Sub Click(ByVal ctl As Control)
        Raise(ctl, "OnClick")
    End Sub

    ''' <summary>An event of the control raised through its On... method (name), with no event data.</summary>
    Public Sub Raise(ByVal ctl As Control, ByVal name As String)
        GetType(Control).GetMethod(name, BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(ctl, New Object() {EventArgs.Empty})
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

    ''' <summary>The answers the next boxes get, in order.</summary>
    Public Sub Answer(ByVal ParamArray captions() As String)
        For Each a As String In captions
            Answers.Enqueue(a)
        Next
    End Sub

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

    ''' <summary>
    ''' Runs action while answer(box) answers the topmost modal box it knows (True) and Dialogs the others. Each answer runs
    ''' after the timer's tick, so that the timer ticks on inside a box the answer opens (a print box over the preview).
    ''' </summary>
    Public Sub Answering(ByVal answer As Func(Of Form, Boolean), ByVal action As Action)
        Dim busy As New HashSet(Of Form)
        Dim own As New Timer With {.Interval = 50}
        AddHandler own.Tick, Sub()
                                 Dim box As Form = Application.OpenForms.Cast(Of Form).LastOrDefault(Function(x) x.Visible And x.Modal And Not busy.Contains(x))
                                 If box Is Nothing Then Return
                                 busy.Add(box)
                                 box.BeginInvoke(Sub()
                                                     If Not answer(box) Then Clock_Tick(own, EventArgs.Empty)
                                                     busy.Remove(box)
                                                 End Sub)
                             End Sub
        Clock.Stop() : own.Start()
        Try
            action()
        Finally
            own.Dispose() : Clock.Start()
        End Try
    End Sub

    ''' <summary>Every control inside parent, at any depth.</summary>
    Public Function Inside(ByVal parent As Control) As IEnumerable(Of Control)
        Return parent.Controls.Cast(Of Control).SelectMany(Function(c) {c}.Concat(Inside(c)))
    End Function

    ''' <summary>Clicks the box's button of that caption; False when it has none.</summary>
    Public Function PressButton(ByVal box As Form, ByVal caption As String) As Boolean
        Dim b As Button = Inside(box).OfType(Of Button).FirstOrDefault(Function(x) x.Visible And x.Text.Replace("&", "") = caption)
        If b Is Nothing Then Return False
        b.PerformClick() : Return True
    End Function

    ''' <summary>A user's answer to a file box (Mono's FileDialog is a modal form): the file's name typed in, then Save or Open.</summary>
    Public Function FileNamed(ByVal file As String) As Func(Of Form, Boolean)
        Return Function(box)
                   Dim name As ComboBox = Inside(box).OfType(Of ComboBox).FirstOrDefault(Function(c) c.GetType Is GetType(ComboBox) AndAlso c.DropDownStyle = ComboBoxStyle.DropDown)
                   If name Is Nothing Then Return False
                   ' Mono's file view makes its folder's thumbnails on a thread that waits on this one while it holds the
                   ' lock that closing the box takes: let it finish first
                   Dim wait As Stopwatch = Stopwatch.StartNew
                   While wait.ElapsedMilliseconds < 1000 : Application.DoEvents() : Threading.Thread.Sleep(10) : End While
                   name.Text = file
                   Return PressButton(box, "Save") OrElse PressButton(box, "Open")
               End Function
    End Function

    ''' <summary>A user's answer to printing: the page setup and print boxes (Mono's common dialogs) OK; the preview its Print
    ''' button, then closed. Other boxes are left to Dialogs.</summary>
    Public Function Printing(ByVal box As Form) As Boolean
        If Not TypeOf box Is PrintPreviewDialog Then Return box.GetType.Name = "DialogForm" AndAlso PressButton(box, "OK")
        Dim bar As ToolBar = Inside(box).OfType(Of ToolBar).First
        GetType(ToolBar).GetMethod("OnButtonClick", BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(bar, New Object() {New ToolBarButtonClickEventArgs(bar.Buttons(0))})
        box.Close() : Return True
    End Function

    ''' <summary>The PDF printer's files now (scripts/pdf-printer.sh: each job lands in ~/PDF).</summary>
    Public Function Pdfs() As HashSet(Of String)
        Dim folder As String = Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.UserProfile), "PDF")
        Return New HashSet(Of String)(If(IO.Directory.Exists(folder), IO.Directory.GetFiles(folder, "*.pdf"), {}))
    End Function

    ''' <summary>The text (pdftotext) of a PDF printed since before that matches every pattern (other runs print into the same
    ''' folder); Nothing when none comes within 30 s.</summary>
    Public Function PdfText(ByVal before As HashSet(Of String), ByVal ParamArray patterns() As String) As String
        For waited As Integer = 1 To 300
            For Each pdf As String In Pdfs().Where(Function(x) Not before.Contains(x))
                Using p As Process = Process.Start(New ProcessStartInfo("pdftotext", "-layout """ & pdf & """ -") With {.UseShellExecute = False, .RedirectStandardOutput = True})
                    Dim text As String = p.StandardOutput.ReadToEnd() : p.WaitForExit()
                    If patterns.All(Function(x) System.Text.RegularExpressions.Regex.IsMatch(text, x)) Then Return text
                End Using
            Next
            Threading.Thread.Sleep(100)
        Next
        Return Nothing
    End Function

    ''' <summary>The text of the PDF that action prints while its print boxes are answered as a user does (see PdfText).</summary>
    Public Function Printout(ByVal action As Action, ByVal ParamArray patterns() As String) As String
        Dim before As HashSet(Of String) = Pdfs()
        Answering(AddressOf Printing, action)
        Return PdfText(before, patterns)
    End Function

    ''' <summary>F4 on the grid, a new file name typed into the save box; the text of the file written.</summary>
    Public Function Exported(ByVal grid As Control) As String
        Dim file As String = Path.Combine(Session.Folder, "export-" & Guid.NewGuid.ToString("N") & ".xls")
        Answering(FileNamed(file), Sub() Press(grid, Keys.F4))
        Assert.DoesNotContain("InValid File", Seen)
        Return IO.File.ReadAllText(file)
    End Function
End Module
