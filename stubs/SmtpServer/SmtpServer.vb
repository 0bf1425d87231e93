' Stand-in for Gmail's SMTP submission server, smtp.gmail.com:587, which src/Correo.vb reaches
' with System.Net.Mail.SmtpClient (EnableSsl: STARTTLS, then AUTH with the Parametros login).
' stubs/hosts.sh points smtp.gmail.com at 127.0.0.1 and makes the certificate (.pfx) served here,
' signed by a local CA that the machine and Mono trust. It speaks EHLO/HELO, STARTTLS, AUTH LOGIN
' and AUTH PLAIN (only after STARTTLS, like Gmail), MAIL, RCPT, DATA, RSET, NOOP and QUIT, and
' keeps each accepted message as a .eml file (envelope in X-Envelope-* headers on top).
'   mono SmtpServer.exe [--port 587] [--pfx stubs/.ca/server.pfx] [--dir ./mail] --user U --password P
'   (or SMTP_STANDIN_USER / SMTP_STANDIN_PASSWORD / SMTP_STANDIN_PFX in the environment;
'   SMTP_STANDIN_TRACE=1 logs the commands received to stderr)
' In tests: Dim s As New SmtpStandIn(0, SmtpStandIn.DefaultPfx(), user, pass, dir): s.Start() ... s.Stop()
' The listener and its threads are ServidorTls's (stubs/Comun/ServidorTls.vb).
Imports System.Collections.Generic
Imports System.IO
Imports System.Net.Security
Imports System.Net.Sockets
Imports System.Security.Authentication
Imports System.Text
Imports System.Threading

Public Class SmtpStandIn
    Inherits ServidorTls
    Public Const HostName As String = "smtp.gmail.com"
    Private ReadOnly user As String, password As String
    Private ReadOnly saved As New List(Of String)
    Private counter As Integer

    Public ReadOnly Property Folder As String
    ''' <summary>Raised (on a connection thread) with the path of each saved .eml file.</summary>
    Public Event MessageSaved(path As String)

    Public Sub New(port As Integer, pfxPath As String, user As String, password As String, folder As String)
        MyBase.New("SMTP", port, pfxPath)
        Me.user = user : Me.password = password
        Me.Folder = Path.GetFullPath(folder)
    End Sub

    ''' <summary>Paths of the .eml files saved so far, oldest first.</summary>
    Public ReadOnly Property Messages As String()
        Get
            SyncLock saved
                Return saved.ToArray()
            End SyncLock
        End Get
    End Property

    ''' <summary>$SMTP_STANDIN_PFX, else stubs/.ca/server.pfx (made by stubs/hosts.sh) looked for upward.</summary>
    Public Shared Function DefaultPfx() As String
        Return BuscarPfx("SMTP")
    End Function

    Public Overrides Sub Start()
        Directory.CreateDirectory(Folder)
        MyBase.Start()
    End Sub

    Protected Overrides Sub Servir(client As TcpClient)
        Dim stream As Stream = client.GetStream()
        Dim reader As New StreamReader(stream, Latin1, False)
        Dim tls = False, greeted = False
        Dim authed As String = Nothing, from As String = Nothing
        Dim rcpts As New List(Of String)
        Reply(stream, "220 " & HostName & " ESMTP DrateZo stand-in ready")
        Do
            Dim line = reader.ReadLine()
            If line Is Nothing Then Exit Do
            If Trace Then Console.Error.WriteLine("C: " & line)
            Dim sp = line.IndexOf(" "c)
            Dim verb = If(sp < 0, line, line.Substring(0, sp)).ToUpperInvariant()
            Dim arg = If(sp < 0, "", line.Substring(sp + 1).Trim())
            Select Case verb
                Case "EHLO", "HELO"
                    If arg = "" Then Reply(stream, "501 5.5.4 Empty " & verb & " argument not allowed") : Continue Do
                    greeted = True : from = Nothing : rcpts.Clear()
                    If verb = "HELO" Then Reply(stream, "250 " & HostName & " at your service") : Continue Do
                    Reply(stream, String.Join(vbCrLf, "250-" & HostName & " at your service, [127.0.0.1]", "250-8BITMIME",
                          If(tls, "250-AUTH LOGIN PLAIN", "250-STARTTLS"), "250-ENHANCEDSTATUSCODES", "250 PIPELINING"))
                Case "STARTTLS"
                    If tls Then Reply(stream, "503 5.5.1 TLS already active") : Continue Do
                    Reply(stream, "220 2.0.0 Ready to start TLS")
                    ' TLS 1.0 must stay on: Mono 6.8's SmtpClient asks for SslProtocols.Default (TLS 1.0) only.
                    Dim ssl As New SslStream(stream, False)
                    ssl.AuthenticateAsServer(cert, False, SslProtocols.Tls Or SslProtocols.Tls11 Or SslProtocols.Tls12, False)
                    stream = ssl : reader = New StreamReader(ssl, Latin1, False)
                    If Trace Then Console.Error.WriteLine("TLS " & ssl.SslProtocol.ToString())
                    tls = True : greeted = False : authed = Nothing : from = Nothing : rcpts.Clear()
                Case "AUTH"
                    If Not tls Then
                        Reply(stream, "530 5.7.0 Must issue a STARTTLS command first.")
                    ElseIf Not greeted OrElse authed IsNot Nothing OrElse from IsNot Nothing Then
                        Reply(stream, "503 5.5.1 Bad sequence of commands.")
                    Else
                        authed = Authenticate(arg, stream, reader)
                    End If
                Case "MAIL"
                    Dim a = Address(arg, "FROM:")
                    If authed Is Nothing Then
                        Reply(stream, "530 5.7.0 Authentication Required.")
                    ElseIf from IsNot Nothing Then
                        Reply(stream, "503 5.5.1 Nested MAIL command.")
                    ElseIf a Is Nothing Then
                        Reply(stream, "501 5.5.4 Syntax: MAIL FROM:<address>")
                    Else
                        from = a : Reply(stream, "250 2.1.0 OK")
                    End If
                Case "RCPT"
                    Dim a = Address(arg, "TO:")
                    If from Is Nothing Then
                        Reply(stream, "503 5.5.1 need MAIL before RCPT")
                    ElseIf String.IsNullOrEmpty(a) Then
                        Reply(stream, "501 5.5.4 Syntax: RCPT TO:<address>")
                    Else
                        ' Any recipient of the form <...> is taken as given. No check is made that
                        ' the mailbox exists.
                        rcpts.Add(a) : Reply(stream, "250 2.1.5 OK")
                    End If
                Case "DATA"
                    If rcpts.Count = 0 Then Reply(stream, "503 5.5.1 RCPT first.") : Continue Do
                    Reply(stream, "354 Go ahead")
                    Dim body As New StringBuilder()
                    Do
                        Dim l = reader.ReadLine()
                        If l Is Nothing Then Return ' dropped mid-message: nothing is kept
                        If l = "." Then Exit Do
                        If l.StartsWith(".") Then l = l.Substring(1) ' dot-unstuffing
                        body.Append(l).Append(vbCrLf)
                    Loop
                    ' Accepted messages are written to Folder as .eml files with the envelope
                    ' headers on top. Unlike Gmail, nothing is relayed to the recipients.
                    Dim file = Save(authed, from, rcpts, body.ToString())
                    Reply(stream, "250 2.0.0 OK " & IO.Path.GetFileNameWithoutExtension(file))
                    from = Nothing : rcpts.Clear()
                Case "RSET"
                    from = Nothing : rcpts.Clear() : Reply(stream, "250 2.1.5 Flushed")
                Case "NOOP"
                    Reply(stream, "250 2.0.0 OK")
                Case "QUIT"
                    Reply(stream, "221 2.0.0 closing connection") : Exit Do
                Case Else
                    Reply(stream, "502 5.5.1 Unrecognized command.")
            End Select
        Loop
    End Sub

    ''' <summary>Runs AUTH LOGIN / AUTH PLAIN; returns the accepted user, or Nothing after replying why not.</summary>
    Private Function Authenticate(arg As String, stream As Stream, reader As TextReader) As String
        Dim parts = arg.Split(New Char() {" "c}, 2, StringSplitOptions.RemoveEmptyEntries)
        Dim mech = If(parts.Length > 0, parts(0).ToUpperInvariant(), "")
        Dim u As String = Nothing, p As String = Nothing
        Select Case mech
            Case "LOGIN"
                u = If(parts.Length > 1, Decode(parts(1)), Ask(stream, reader, "334 VXNlcm5hbWU6")) ' "Username:"
                If u IsNot Nothing Then p = Ask(stream, reader, "334 UGFzc3dvcmQ6") ' "Password:"
            Case "PLAIN" ' base64(authzid NUL user NUL password)
                Dim blob = If(parts.Length > 1, Decode(parts(1)), Ask(stream, reader, "334 "))
                Dim f = If(blob Is Nothing, Nothing, blob.Split(ChrW(0)))
                If f IsNot Nothing AndAlso f.Length = 3 Then u = f(1) : p = f(2)
            Case Else
                Reply(stream, "504 5.7.4 Unrecognized authentication type.") : Return Nothing
        End Select
        If u Is Nothing OrElse p Is Nothing Then Reply(stream, "501 5.5.2 Cannot decode response.") : Return Nothing
        ' Unlike a real Gmail login, only the one user and password given to the constructor are
        ' accepted. The user name is compared without regard to case, and the password exactly.
        If String.Equals(u, user, StringComparison.OrdinalIgnoreCase) AndAlso p = password Then
            Reply(stream, "235 2.7.0 Accepted") : Return u
        End If
        Reply(stream, "535 5.7.8 Username and Password not accepted.") : Return Nothing
    End Function

    Private Shared Function Ask(stream As Stream, reader As TextReader, challenge As String) As String
        Reply(stream, challenge)
        Dim line = reader.ReadLine()
        Return If(line Is Nothing OrElse line.Trim() = "*", Nothing, Decode(line))
    End Function

    Private Shared Function Decode(b64 As String) As String
        Try
            Return Encoding.UTF8.GetString(Convert.FromBase64String(If(b64.Trim() = "=", "", b64.Trim())))
        Catch ex As FormatException
            Return Nothing
        End Try
    End Function

    ''' <summary>"FROM:&lt;a@b&gt; SIZE=1" -> "a@b"; Nothing when it is not of that form.</summary>
    Private Shared Function Address(arg As String, prefix As String) As String
        If Not arg.StartsWith(prefix, StringComparison.OrdinalIgnoreCase) Then Return Nothing
        Dim rest = arg.Substring(prefix.Length).TrimStart()
        Dim e = rest.IndexOf(">"c)
        Return If(rest.StartsWith("<") AndAlso e > 0, rest.Substring(1, e - 1), Nothing)
    End Function

    Private Function Save(authUser As String, from As String, rcpts As List(Of String), data As String) As String
        Dim name = DateTime.Now.ToString("yyyyMMdd-HHmmss-fff") & "-" & Interlocked.Increment(counter).ToString("D4")
        Dim head = "X-Envelope-From: <" & from & ">" & vbCrLf & "X-Envelope-To: <" & String.Join(">, <", rcpts) & ">" & vbCrLf &
                   "X-Auth-User: " & authUser & vbCrLf
        Dim file = Path.Combine(Folder, name & ".eml")
        IO.File.WriteAllText(file & ".tmp", head & data, Latin1)
        IO.File.Move(file & ".tmp", file) ' appears whole
        SyncLock saved
            saved.Add(file)
        End SyncLock
        RaiseEvent MessageSaved(file)
        Return file
    End Function

    Private Shared Sub Reply(stream As Stream, text As String)
        Dim b = Latin1.GetBytes(text & vbCrLf)
        stream.Write(b, 0, b.Length)
        stream.Flush()
    End Sub
End Class

Module Program
    Function Main(args As String()) As Integer
        Dim o As New Dictionary(Of String, String) From {{"port", "587"}, {"pfx", Nothing}, {"dir", "mail"},
            {"user", Environment.GetEnvironmentVariable("SMTP_STANDIN_USER")}, {"password", Environment.GetEnvironmentVariable("SMTP_STANDIN_PASSWORD")}}
        Dim port As Integer
        If Not ServidorTls.LeerOpciones(args, o) OrElse Not Integer.TryParse(o("port"), port) OrElse o("user") Is Nothing OrElse o("password") Is Nothing Then
            Console.Error.WriteLine("usage: mono SmtpServer.exe [--port 587] [--pfx server.pfx] [--dir ./mail] --user U --password P" &
                                    " (or SMTP_STANDIN_USER / SMTP_STANDIN_PASSWORD)")
            Return 2
        End If
        Dim s As New SmtpStandIn(port, If(o("pfx"), SmtpStandIn.DefaultPfx()), o("user"), o("password"), o("dir"))
        AddHandler s.MessageSaved, Sub(f) Console.WriteLine("saved " & f)
        s.Start()
        Console.WriteLine("SMTP stand-in for " & SmtpStandIn.HostName & " on 127.0.0.1:" & s.Port & ", mail in " & s.Folder)
        Thread.Sleep(Timeout.Infinite)
        Return 0
    End Function
End Module
