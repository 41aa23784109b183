' Mail server stand-in (replaces the mail provider's SMTP server, smtp.gmail.com:587, that FrmVehicleTrans's e-mail
' job sends through; scripts/mail-host.sh points that name at 127.0.0.1 and makes the certificate): a console program
' that listens on 127.0.0.1:<port>, speaks SMTP with STARTTLS (the certificate in <certificate.pfx>), takes any
' AUTH LOGIN or AUTH PLAIN login once the connection is encrypted, and stores each message it receives, as sent
' (headers, body and attachments), as a .eml file in <mailfolder>. Prints "READY <port>" when it listens.
'   mono MailServer.exe <port> <mailfolder> <certificate.pfx>
Imports System.Net
Imports System.Net.Security
Imports System.Net.Sockets
Imports System.Security.Authentication
Imports System.Security.Cryptography.X509Certificates
Imports System.Threading

''' <summary>
''' Plays the SMTP server that mail is sent through, on loopback, and unlike the real Gmail server
''' it never checks credentials or delivers anything: it writes each accepted message to a file in
''' the mail folder.
''' </summary>
Public Module Program
    Private Folder As String
    Private Certificate As X509Certificate2
    Private Count As Integer
    Private ReadOnly Latin1 As Encoding = Encoding.GetEncoding(28591)

    Public Function Main(args As String()) As Integer
        If args.Length < 3 Then
            Console.Error.WriteLine("usage: MailServer.exe <port> <mailfolder> <certificate.pfx>")
            Return 2
        End If
        Folder = Path.GetFullPath(args(1))
        Directory.CreateDirectory(Folder)
        Certificate = New X509Certificate2(args(2), "")
        Dim listener As New TcpListener(IPAddress.Loopback, CInt(args(0)))
        listener.Start()
        Console.WriteLine("READY " & CType(listener.LocalEndpoint, IPEndPoint).Port)
        Console.Out.Flush()
        Do
            Dim client As TcpClient = listener.AcceptTcpClient()
            Dim t As New Thread(Sub() Serve(client)) With {.IsBackground = True}
            t.Start()
        Loop
    End Function

    ''' <summary>One SMTP session.</summary>
    Private Sub Serve(ByVal client As TcpClient)
        Try
            Using client
                Dim s As New Session With {.Stream = client.GetStream()}
                s.Reply("220 smtp.gmail.com ESMTP ready")
                Do
                    Dim line As String = s.ReadLine()
                    If line Is Nothing Then Exit Do
                    Dim verb As String = line.Split(" "c)(0).ToUpperInvariant()
                    Dim arg As String = If(line.Length > verb.Length, line.Substring(verb.Length + 1).Trim(), "")
                    Select Case verb
                        Case "EHLO"
                            s.Reply("250-smtp.gmail.com at your service", "250-8BITMIME",
                                    If(s.Tls, "250-AUTH LOGIN PLAIN", "250-STARTTLS"), "250 SMTPUTF8")
                        Case "HELO"
                            s.Reply("250 smtp.gmail.com at your service")
                        Case "STARTTLS"
                            If s.Tls Then s.Reply("503 5.5.1 TLS already active") : Continue Do
                            s.Reply("220 2.0.0 Ready to start TLS")
                            Dim ssl As New SslStream(s.Stream, False)
                            ssl.AuthenticateAsServer(Certificate, False, SslProtocols.Tls12 Or SslProtocols.Tls11 Or SslProtocols.Tls, False)
                            s.Stream = ssl : s.Tls = True : s.User = Nothing : s.Reset()
                        Case "AUTH"
                            If Not s.Tls Then s.Reply("530 5.7.0 Must issue a STARTTLS command first") : Continue Do
                            s.User = Login(s, arg)
                            If s.User Is Nothing Then s.Reply("535 5.7.8 Username and Password not accepted") Else s.Reply("235 2.7.0 Accepted")
                        Case "MAIL"
                            If s.User Is Nothing Then s.Reply("530 5.7.0 Authentication Required") : Continue Do
                            s.Reset() : s.From = Address(arg) : s.Reply("250 2.1.0 OK")
                        Case "RCPT"
                            If s.From Is Nothing Then s.Reply("503 5.5.1 MAIL first") : Continue Do
                            s.Rcpt.Add(Address(arg)) : s.Reply("250 2.1.5 OK")
                        Case "DATA"
                            If s.Rcpt.Count = 0 Then s.Reply("503 5.5.1 RCPT first") : Continue Do
                            s.Reply("354 Go ahead")
                            Dim name As String = Store(s, ReadData(s))
                            s.Reset()
                            s.Reply("250 2.0.0 OK " & name)
                        Case "RSET" : s.Reset() : s.Reply("250 2.1.5 Flushed")
                        Case "NOOP" : s.Reply("250 2.0.0 OK")
                        Case "QUIT" : s.Reply("221 2.0.0 closing connection") : Exit Do
                        Case Else : s.Reply("502 5.5.1 Unrecognized command")
                    End Select
                Loop
            End Using
        Catch ex As Exception
            Console.Error.WriteLine("MailServer: " & ex.Message)
        End Try
    End Sub

    ''' <summary>AUTH LOGIN or AUTH PLAIN (with or without the first answer on the command line): the user, or Nothing when refused.</summary>
    Private Function Login(ByVal s As Session, ByVal arg As String) As String
        Dim parts() As String = arg.Split(New Char() {" "c}, 2)
        Dim user As String, pass As String
        Select Case parts(0).ToUpperInvariant()
            Case "LOGIN"
                If parts.Length > 1 Then user = Decode(parts(1)) Else s.Reply("334 " & Convert.ToBase64String(Latin1.GetBytes("Username:"))) : user = Decode(s.ReadLine())
                s.Reply("334 " & Convert.ToBase64String(Latin1.GetBytes("Password:")))
                pass = Decode(s.ReadLine())
            Case "PLAIN"
                Dim answer As String
                If parts.Length > 1 Then answer = parts(1) Else s.Reply("334 ") : answer = s.ReadLine()
                Dim fields() As String = Decode(answer).Split(ChrW(0))
                If fields.Length <> 3 Then Return Nothing
                user = fields(1) : pass = fields(2)
            Case Else
                Return Nothing
        End Select
        ' Any user name and password are accepted as long as both are non-empty and a PLAIN answer
        ' has three NUL-separated fields, whereas Gmail checks them against the account and
        ' answers 535 when they are wrong.
        If String.IsNullOrEmpty(user) Or String.IsNullOrEmpty(pass) Then Return Nothing
        Return user
    End Function

    Private Function Decode(ByVal b64 As String) As String
        Try
            Return Encoding.UTF8.GetString(Convert.FromBase64String(If(b64, "").Trim()))
        Catch ex As FormatException
            Return Nothing
        End Try
    End Function

    ''' <summary>The address of "FROM:&lt;a@b&gt; ..." or "TO:&lt;a@b&gt; ...".</summary>
    Private Function Address(ByVal arg As String) As String
        Dim a As String = arg.Substring(arg.IndexOf(":"c) + 1).Trim()
        If a.StartsWith("<") Then a = a.Substring(1, a.IndexOf(">"c) - 1)
        Return a.Split(" "c)(0)
    End Function

    ''' <summary>The message lines up to the lone dot, dots unstuffed.</summary>
    Private Function ReadData(ByVal s As Session) As String
        Dim sb As New StringBuilder()
        Do
            Dim line As String = s.ReadLine()
            If line Is Nothing OrElse line = "." Then Exit Do
            If line.StartsWith("..") Then line = line.Substring(1)
            sb.Append(line).Append(vbCrLf)
        Loop
        Return sb.ToString()
    End Function

    ''' <summary>Writes the message, after the envelope headers a receiving server adds, as &lt;n&gt;.eml; returns the name.</summary>
    Private Function Store(ByVal s As Session, ByVal message As String) As String
        ' The message is only written to disk here and never relayed, so no recipient receives it,
        ' unlike the real server, which delivers it.
        Dim n As Integer = Interlocked.Increment(Count)
        Dim name As String = Now.ToString("yyyyMMdd-HHmmss") & "-" & n & ".eml"
        Dim head As New StringBuilder()
        head.Append("Return-Path: <" & s.From & ">" & vbCrLf)
        For Each r As String In s.Rcpt
            head.Append("Delivered-To: " & r & vbCrLf)
        Next
        head.Append("X-Authenticated-User: " & s.User & vbCrLf)
        Dim temp As String = Path.Combine(Folder, name & ".part")
        File.WriteAllText(temp, head.ToString() & message, Latin1)
        File.Move(temp, Path.Combine(Folder, name)) ' whole files only: a reader never sees half a message
        Return name
    End Function

    ''' <summary>A connection's state and its line reader (byte by byte, so nothing is read past the STARTTLS line).</summary>
    Private Class Session
        Public Stream As Stream
        Public Tls As Boolean
        Public User As String
        Public From As String
        Public Rcpt As New List(Of String)

        Public Sub Reset()
            From = Nothing : Rcpt.Clear()
        End Sub

        Public Sub Reply(ByVal ParamArray lines() As String)
            Dim b() As Byte = Latin1.GetBytes(String.Join(vbCrLf, lines) & vbCrLf)
            Stream.Write(b, 0, b.Length) : Stream.Flush()
        End Sub

        Public Function ReadLine() As String
            Dim buf As New List(Of Byte)
            Do
                Dim c As Integer = Stream.ReadByte()
                If c < 0 Then Return If(buf.Count = 0, Nothing, Latin1.GetString(buf.ToArray()))
                If c = 10 Then Exit Do
                buf.Add(CByte(c))
            Loop
            If buf.Count > 0 AndAlso buf(buf.Count - 1) = 13 Then buf.RemoveAt(buf.Count - 1)
            Return Latin1.GetString(buf.ToArray())
        End Function
    End Class
End Module
