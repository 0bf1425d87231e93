' The server part shared by the stand-in servers stubs/SmtpServer, stubs/ApiServer and stubs/AfipServer
' (linked into each project, so each has its own copy in its own namespace). ServidorTls listens on TCP,
' serves each client on its own thread (Servir) and closes them all on Stop. ServidorHttps adds HTTP/1.1
' over TLS: request line, headers, Content-Length or chunked body, Expect: 100-continue, keep-alive, and
' leaves the answer to each request to Responder. Environment: <PREFIX>_STANDIN_PFX (the server's .pfx),
' <PREFIX>_STANDIN_TRACE=1 (each server logs what it receives to stderr); PREFIX is SMTP, API or AFIP.
Imports System.Collections.Generic
Imports System.IO
Imports System.Linq
Imports System.Net
Imports System.Net.Security
Imports System.Net.Sockets
Imports System.Security.Authentication
Imports System.Security.Cryptography.X509Certificates
Imports System.Text
Imports System.Text.RegularExpressions
Imports System.Threading

Public MustInherit Class ServidorTls
    Protected Shared ReadOnly Latin1 As Encoding = Encoding.GetEncoding(28591) ' bytes in = bytes out
    Protected ReadOnly cert As X509Certificate2
    Protected ReadOnly Trace As Boolean
    Private ReadOnly nombre As String
    Private ReadOnly clients As New List(Of TcpClient)
    Private listener As TcpListener

    ''' <summary>The listening port; after Start() the real one when 0 (any free port) was asked.</summary>
    Public Property Port As Integer

    Protected Sub New(prefijo As String, port As Integer, pfxPath As String)
        Me.Port = port : nombre = prefijo.ToLowerInvariant() & " stand-in: "
        Trace = Environment.GetEnvironmentVariable(prefijo & "_STANDIN_TRACE") = "1"
        cert = New X509Certificate2(pfxPath, "", X509KeyStorageFlags.Exportable)
    End Sub

    ''' <summary>$PREFIX_STANDIN_PFX, else stubs/.ca/server.pfx (made by stubs/hosts.sh) looked for upward
    ''' from the program's folder, then from the current one.</summary>
    Protected Shared Function BuscarPfx(prefijo As String) As String
        Dim env = Environment.GetEnvironmentVariable(prefijo & "_STANDIN_PFX")
        If Not String.IsNullOrEmpty(env) Then Return env
        For Each root In {AppDomain.CurrentDomain.BaseDirectory, Environment.CurrentDirectory}
            Dim d = New DirectoryInfo(root)
            While d IsNot Nothing
                For Each p In {Path.Combine(d.FullName, ".ca", "server.pfx"), Path.Combine(d.FullName, "stubs", ".ca", "server.pfx")}
                    If File.Exists(p) Then Return p
                Next
                d = d.Parent
            End While
        Next
        Throw New FileNotFoundException("server.pfx not found: run stubs/hosts.sh first")
    End Function

    ''' <summary>A Main's "--name value" pairs read into the options given (names without the dashes,
    ''' holding their defaults); False on an odd count or an unknown name.</summary>
    Public Shared Function LeerOpciones(args As String(), opciones As Dictionary(Of String, String)) As Boolean
        If args.Length Mod 2 = 1 Then Return False
        For i = 0 To args.Length - 2 Step 2
            If Not args(i).StartsWith("--") OrElse Not opciones.ContainsKey(args(i).Substring(2)) Then Return False
            opciones(args(i).Substring(2)) = args(i + 1)
        Next
        Return True
    End Function

    ''' <summary>The address Start() listens on.</summary>
    Protected Overridable Function Direccion() As IPAddress
        Return IPAddress.Loopback
    End Function

    Public Overridable Sub Start()
        listener = New TcpListener(Direccion(), Port)
        listener.Start()
        Port = CType(listener.LocalEndpoint, IPEndPoint).Port
        Dim l = listener
        Dim t As New Thread(Sub() AcceptLoop(l)) With {.IsBackground = True}
        t.Start()
    End Sub

    Public Sub [Stop]()
        If listener IsNot Nothing Then listener.Stop()
        SyncLock clients
            For Each c In clients
                c.Close()
            Next
            clients.Clear()
        End SyncLock
    End Sub

    Private Sub AcceptLoop(l As TcpListener)
        Try
            Do
                Dim c = l.AcceptTcpClient()
                SyncLock clients
                    clients.Add(c)
                End SyncLock
                Dim t As New Thread(Sub() Atender(c)) With {.IsBackground = True}
                t.Start()
            Loop
        Catch ex As Exception When TypeOf ex Is SocketException OrElse TypeOf ex Is ObjectDisposedException
            ' Stop() closed the listener.
        End Try
    End Sub

    Private Sub Atender(client As TcpClient)
        Try
            Servir(client)
        Catch ex As Exception When TypeOf ex Is IOException OrElse TypeOf ex Is AuthenticationException OrElse TypeOf ex Is ObjectDisposedException OrElse TypeOf ex Is ThreadAbortException
            ' Client went away, TLS handshake failed, or Stop() closed the connection.
        Catch ex As Exception ' anything else ends this connection only, never the whole server
            Console.Error.WriteLine(nombre & ex.ToString())
        Finally
            client.Close()
            SyncLock clients
                clients.Remove(client)
            End SyncLock
        End Try
    End Sub

    ''' <summary>Talks with one client, on its own thread; the connection is closed after.</summary>
    Protected MustOverride Sub Servir(client As TcpClient)
End Class

Public MustInherit Class ServidorHttps
    Inherits ServidorTls
    Private ReadOnly tipo As String

    ''' <summary>tipo: the Content-Type of the answers.</summary>
    Protected Sub New(prefijo As String, port As Integer, pfxPath As String, tipo As String)
        MyBase.New(prefijo, port, pfxPath)
        Me.tipo = tipo
    End Sub

    ''' <summary>The status and body of the answer to one request (target: path and query).</summary>
    Protected MustOverride Function Responder(method As String, target As String, headers As Dictionary(Of String, String), body As String) As KeyValuePair(Of Integer, String)

    Protected Overrides Sub Servir(client As TcpClient)
        Dim ssl As New SslStream(client.GetStream(), False)
        ssl.AuthenticateAsServer(cert, False, SslProtocols.Tls Or SslProtocols.Tls11 Or SslProtocols.Tls12, False)
        Do
            Dim requestLine = ReadLine(ssl)
            If String.IsNullOrEmpty(requestLine) Then Exit Do
            Dim headers As New Dictionary(Of String, String)(StringComparer.OrdinalIgnoreCase)
            Do
                Dim h = ReadLine(ssl)
                If String.IsNullOrEmpty(h) Then Exit Do
                Dim c = h.IndexOf(":"c)
                If c > 0 Then headers(h.Substring(0, c).Trim()) = h.Substring(c + 1).Trim()
            Loop
            Dim value As String = Nothing
            If headers.TryGetValue("Expect", value) AndAlso value.ToLowerInvariant() = "100-continue" Then Send(ssl, 100, Nothing, False)
            Dim body As New MemoryStream
            If headers.TryGetValue("Transfer-Encoding", value) AndAlso value.ToLowerInvariant().Contains("chunked") Then
                Do
                    Dim size = Convert.ToInt32(ReadLine(ssl).Split(";"c)(0).Trim(), 16)
                    If size = 0 Then
                        While ReadLine(ssl) <> "" : End While
                        Exit Do
                    End If
                    Copy(ssl, body, size) : ReadLine(ssl)
                Loop
            ElseIf headers.TryGetValue("Content-Length", value) Then
                Copy(ssl, body, Integer.Parse(value))
            End If
            Dim parts = requestLine.Split(" "c)
            Dim r = Responder(parts(0), If(parts.Length > 1, parts(1), "/"), headers, Encoding.UTF8.GetString(body.ToArray()))
            Dim keep = Not (headers.TryGetValue("Connection", value) AndAlso value.ToLowerInvariant() = "close") AndAlso
                       Not requestLine.EndsWith("HTTP/1.0")
            If Trace Then Console.Error.WriteLine(requestLine & " -> " & r.Key)
            Send(ssl, r.Key, r.Value, keep)
            If Not keep Then Exit Do
        Loop
    End Sub

    Private Shared Function ReadLine(s As Stream) As String
        Dim b As New List(Of Byte)
        Do
            Dim c = s.ReadByte()
            If c < 0 Then Return If(b.Count = 0, Nothing, Latin1.GetString(b.ToArray()))
            If c = 10 Then Return Latin1.GetString(b.ToArray()).TrimEnd(ChrW(13))
            b.Add(CByte(c))
        Loop
    End Function

    Private Shared Sub Copy(s As Stream, dest As Stream, count As Integer)
        Dim buf(8191) As Byte
        While count > 0
            Dim n = s.Read(buf, 0, Math.Min(buf.Length, count))
            If n <= 0 Then Throw New IOException("body cut short")
            dest.Write(buf, 0, n) : count -= n
        End While
    End Sub

    ''' <summary>The status line ("404 Not Found"), then for a body its type, length and Connection: close unless keep.</summary>
    Private Sub Send(s As Stream, code As Integer, text As String, keep As Boolean)
        Dim head = "HTTP/1.1 " & code & " " & Regex.Replace(CType(code, HttpStatusCode).ToString(), "(?<=[a-z])(?=[A-Z])", " ") & vbCrLf
        If text IsNot Nothing Then
            head &= "Content-Type: " & tipo & vbCrLf & "Content-Length: " & Encoding.UTF8.GetByteCount(text) & vbCrLf &
                    If(keep, "", "Connection: close" & vbCrLf)
        End If
        Dim bytes = Latin1.GetBytes(head & vbCrLf).Concat(If(text Is Nothing, New Byte() {}, Encoding.UTF8.GetBytes(text))).ToArray()
        s.Write(bytes, 0, bytes.Length)
        s.Flush()
    End Sub
End Class
