' Stand-in for the shop's HTTP API, https://api.servicio.example, which src/DratezoApiClient.vb reaches
' with HttpClient (JSON bodies, bearer token from /api/auth/login). stubs/hosts.sh points the name at its
' own loopback address and makes the certificate (.pfx) served here. A small HTTP/1.1 server over
' TcpListener + SslStream (Content-Length bodies, keep-alive) with the endpoints the client calls:
'   POST /api/auth/login {Usuario, Password} -> {"token": ...} for the login it was started with, else 401;
'   every other call needs "Authorization: Bearer <token>", else 401;
'   GET  /api/licencias/{nombre}  always 404 (no licence is granted here);
'   GET  /api/productos/multi?limit=N[&proveedor=P]  from the catalogue file (catalogo.json by default);
'   POST /api/{cliente}/control-usuarios | /ventas (a list) | /pagos   kept in memory;
'   POST /api/{cliente}/stock?reemplazar=true|false (a list, kept by IdProducto; true drops the rest first);
'   PUT  /api/{cliente}/pagos/{id}   replaces the kept payment of that sale, 404 when there is none;
'   DELETE /api/{cliente}/ventas/{id}, /pagos/{id}   removes what is kept for that sale, 404 when nothing.
'   mono ApiServer.exe [--port 443] [--pfx stubs/.ca/server.pfx] [--catalogo catalogo.json] --user U --password P
'   (or API_STANDIN_USER / API_STANDIN_PASSWORD / API_STANDIN_PFX; API_STANDIN_TRACE=1 logs requests to stderr)
' In tests: Dim s As New ApiStandIn(443, ApiStandIn.DefaultPfx(), user, pass): s.Start() ... s.Coleccion(c, "stock") ... s.Stop()
' The listener and the HTTP/1.1 reading and writing are ServidorHttps's (stubs/Comun/ServidorTls.vb).
Imports System.Collections.Generic
Imports System.IO
Imports System.Linq
Imports System.Net
Imports System.Net.Sockets
Imports System.Threading
Imports Newtonsoft.Json
Imports Newtonsoft.Json.Linq

Public Class ApiStandIn
    Inherits ServidorHttps
    Public Const HostName As String = "api.servicio.example"
    Private ReadOnly user As String, password As String
    Private ReadOnly catalogo As String
    Private ReadOnly token As String = Guid.NewGuid().ToString("N")
    ' What each client sent, by "cliente/colección" (control-usuarios, stock, ventas, pagos).
    Private ReadOnly datos As New Dictionary(Of String, List(Of JObject))(StringComparer.OrdinalIgnoreCase)
    Private ReadOnly lotes As New List(Of Integer)

    ''' <summary>catalogoPath: a JSON list of products (Codigo, Descripcion, PrecioPublico, PrecioProfesional,
    ''' CodigoBarras, Proveedor); by default catalogo.json beside the program.</summary>
    Public Sub New(port As Integer, pfxPath As String, user As String, password As String, Optional catalogoPath As String = Nothing)
        MyBase.New("API", port, pfxPath, "application/json; charset=utf-8")
        Me.user = user : Me.password = password
        catalogo = If(catalogoPath, Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "catalogo.json"))
    End Sub

    ''' <summary>A copy of what is kept for the client in one collection, e.g. ("tienda", "stock").</summary>
    Public Function Coleccion(cliente As String, nombre As String) As JObject()
        SyncLock datos
            Return Lista(cliente, nombre).Select(Function(o) CType(o.DeepClone(), JObject)).ToArray()
        End SyncLock
    End Function

    ''' <summary>How many products each stock request carried, oldest first.</summary>
    Public ReadOnly Property LotesStock As Integer()
        Get
            SyncLock datos
                Return lotes.ToArray()
            End SyncLock
        End Get
    End Property

    ''' <summary>$API_STANDIN_PFX, else stubs/.ca/server.pfx (made by stubs/hosts.sh) looked for upward.</summary>
    Public Shared Function DefaultPfx() As String
        Return BuscarPfx("API")
    End Function

    ''' <summary>The address stubs/hosts.sh gives api.servicio.example.</summary>
    Protected Overrides Function Direccion() As IPAddress
        Return Dns.GetHostAddresses(HostName).First(Function(a) a.AddressFamily = AddressFamily.InterNetwork)
    End Function

    Protected Overrides Function Responder(method As String, target As String, headers As Dictionary(Of String, String), body As String) As KeyValuePair(Of Integer, String)
        Dim auth As String = Nothing
        headers.TryGetValue("Authorization", auth)
        Try
            Return Answer(method.ToUpperInvariant(), target, auth, body)
        Catch ex As JsonException
            Return Fallo(400, ex.Message)
        End Try
    End Function

    ''' <summary>The status and JSON body for one request.</summary>
    Private Function Answer(method As String, target As String, auth As String, body As String) As KeyValuePair(Of Integer, String)
        Dim q = target.IndexOf("?"c)
        Dim query = If(q < 0, "", target.Substring(q + 1))
        Dim seg = If(q < 0, target, target.Substring(0, q)).Trim("/"c).Split("/"c).Select(AddressOf Uri.UnescapeDataString).ToArray()
        If seg.Length < 2 OrElse seg(0) <> "api" Then Return Fallo(404, "No existe " & target)
        If method = "POST" AndAlso seg.Length = 3 AndAlso seg(1) = "auth" AndAlso seg(2) = "login" Then
            Dim o = JObject.Parse(body)
            If String.Equals(CStr(o("Usuario")), user, StringComparison.OrdinalIgnoreCase) AndAlso CStr(o("Password")) = password Then
                Return Par(200, New JObject(New JProperty("token", token)))
            End If
            Return Fallo(401, "Usuario o contraseña incorrectos.")
        End If
        If auth <> "Bearer " & token Then Return Fallo(401, "Token ausente o no válido.")
        If method = "GET" AndAlso seg.Length = 3 AndAlso seg(1) = "licencias" Then Return Fallo(404, "Licencia no encontrada.")
        If method = "GET" AndAlso seg.Length = 3 AndAlso seg(1) = "productos" AndAlso seg(2) = "multi" Then
            Dim proveedor = Parametro(query, "proveedor"), limite = Parametro(query, "limit")
            Dim lista = JArray.Parse(File.ReadAllText(catalogo)).Children(Of JObject)().
                Where(Function(p) proveedor = "" OrElse String.Equals(CStr(p("Proveedor")), proveedor, StringComparison.OrdinalIgnoreCase))
            If limite <> "" Then lista = lista.Take(Integer.Parse(limite))
            Return Par(200, New JArray(lista))
        End If
        If seg.Length < 3 Then Return Fallo(404, "No existe " & target)
        Dim cliente = seg(1), nombre = seg(2), id = If(seg.Length > 3, seg(3), Nothing)
        Dim clave = If(nombre = "stock", "IdProducto", "IdVenta")
        SyncLock datos
            Dim kept = Lista(cliente, nombre)
            Select Case method & " " & nombre & If(id Is Nothing, "", "/")
                Case "POST control-usuarios", "POST pagos"
                    kept.Add(JObject.Parse(body))
                    Return Par(201, kept.Last())
                Case "POST ventas", "POST stock"
                    Dim items = JArray.Parse(body).Children(Of JObject)().ToList()
                    If nombre = "stock" Then
                        lotes.Add(items.Count)
                        If Parametro(query, "reemplazar") = "true" Then kept.Clear()
                        kept.RemoveAll(Function(k) items.Any(Function(i) CStr(i(clave)) = CStr(k(clave))))
                    End If
                    kept.AddRange(items)
                    Return Par(201, New JObject(New JProperty("recibidos", items.Count)))
                Case "PUT pagos/"
                    Dim i = kept.FindIndex(Function(k) CStr(k(clave)) = id)
                    If i < 0 Then Return Fallo(404, "No hay pago de la venta " & id & ".")
                    kept(i) = JObject.Parse(body)
                    Return Par(200, kept(i))
                Case "DELETE ventas/", "DELETE pagos/"
                    Dim n = kept.RemoveAll(Function(k) CStr(k(clave)) = id)
                    If n = 0 Then Return Fallo(404, "No hay " & nombre & " de la venta " & id & ".")
                    Return Par(200, New JObject(New JProperty("eliminados", n)))
            End Select
        End SyncLock
        Return Fallo(404, "No existe " & method & " " & target)
    End Function

    Private Function Lista(cliente As String, nombre As String) As List(Of JObject)
        Dim k = cliente & "/" & nombre
        If Not datos.ContainsKey(k) Then datos(k) = New List(Of JObject)
        Return datos(k)
    End Function

    Private Shared Function Parametro(query As String, nombre As String) As String
        For Each p In query.Split("&"c)
            Dim e = p.IndexOf("="c)
            If e > 0 AndAlso p.Substring(0, e) = nombre Then Return Uri.UnescapeDataString(p.Substring(e + 1).Replace("+", " "))
        Next
        Return ""
    End Function

    Private Shared Function Par(code As Integer, body As JToken) As KeyValuePair(Of Integer, String)
        Return New KeyValuePair(Of Integer, String)(code, body.ToString(Formatting.None))
    End Function

    Private Shared Function Fallo(code As Integer, mensaje As String) As KeyValuePair(Of Integer, String)
        Return Par(code, New JObject(New JProperty("error", mensaje)))
    End Function
End Class

Module Program
    Function Main(args As String()) As Integer
        Dim o As New Dictionary(Of String, String) From {{"port", "443"}, {"pfx", Nothing}, {"catalogo", Nothing},
            {"user", Environment.GetEnvironmentVariable("API_STANDIN_USER")}, {"password", Environment.GetEnvironmentVariable("API_STANDIN_PASSWORD")}}
        Dim port As Integer
        If Not ServidorTls.LeerOpciones(args, o) OrElse Not Integer.TryParse(o("port"), port) OrElse o("user") Is Nothing OrElse o("password") Is Nothing Then
            Console.Error.WriteLine("usage: mono ApiServer.exe [--port 443] [--pfx server.pfx] [--catalogo catalogo.json] --user U --password P" &
                                    " (or API_STANDIN_USER / API_STANDIN_PASSWORD)")
            Return 2
        End If
        Dim s As New ApiStandIn(port, If(o("pfx"), ApiStandIn.DefaultPfx()), o("user"), o("password"), o("catalogo"))
        s.Start()
        Console.WriteLine("API stand-in for https://" & ApiStandIn.HostName & " on port " & s.Port)
        Thread.Sleep(Timeout.Infinite)
        Return 0
    End Function
End Module
