' Stand-in for AFIP's web services that BuscarVentas reaches over https: WSAA's LoginCms
' (wsaa.afip.gov.ar/ws/services/LoginCms, through src/LoginClass.vb) and WSFE v1
' (servicios1.afip.gov.ar/wsfev1/service.asmx, through the WSFE proxy). stubs/hosts.sh points the
' AFIP names at 127.0.0.3 and makes the server certificate served here and the client certificate
' (stubs/.ca/certificado.pfx) the program signs with, both from the stand-in CA.
' - loginCms: checks the CMS signature, that the signer's certificate comes from the stand-in CA,
'   the ticket request's times and service, and answers a loginTicketResponse whose token (the
'   service, the certificate's CUIT, the expiry) is signed with the server's key.
' - FECompUltimoAutorizado: the last number authorized for CUIT, point of sale and voucher type.
' - FECAESolicitar: checks the token, the next number, totals, VAT, the associated voucher of a
'   note, the customer's document and IVA condition; approves with a 14-digit CAE and its expiry
'   (yyyyMMdd), keeping the number, or answers Resultado R with Errors / Observaciones.
'   mono AfipServer.exe [--address 127.0.0.3] [--port 443] [--pfx stubs/.ca/server.pfx] [--ca stubs/.ca/ca.crt]
'   (AFIP_STANDIN_TRACE=1 logs each request to stderr)
' In tests: Dim s As New AfipStandIn("127.0.0.3", 443, AfipStandIn.DefaultPfx()): s.Start() ... s.Stop()
' The listener and the HTTP/1.1 reading and writing are ServidorHttps's (stubs/Comun/ServidorTls.vb).
Imports System.Collections.Generic
Imports System.Globalization
Imports System.IO
Imports System.Linq
Imports System.Net
Imports System.Security
Imports System.Security.Cryptography
Imports System.Security.Cryptography.Pkcs
Imports System.Security.Cryptography.X509Certificates
Imports System.Text
Imports System.Text.RegularExpressions
Imports System.Threading
Imports System.Xml

Public Class AfipStandIn
    Inherits ServidorHttps
    ''' <summary>
    ''' Only wsfe is granted here; a ticket request for another service such as ws_sr_padron_a4 gets
    ''' coe.notAuthorized, whereas the real WSAA issues tickets for any service the certificate is
    ''' authorized for.
    ''' </summary>
    Public Shared ReadOnly Servicios As String() = {"wsfe"}
    Private Const WsaaNs As String = "http://wsaa.view.sua.dvadac.desein.afip.gov"
    Private Const FeNs As String = "http://ar.gov.afip.dif.FEV1/"
    Private Shared ReadOnly Inv As CultureInfo = CultureInfo.InvariantCulture
    Private ReadOnly ca As X509Certificate2
    Private ReadOnly address As IPAddress
    ''' <summary>
    ''' Last numbers live only in memory, so every sequence starts at 0 and is lost when the process
    ''' stops, unlike the real WSFE, which keeps authorized numbers permanently.
    ''' </summary>
    Private ReadOnly ultimos As New Dictionary(Of String, Long)
    Private caes As Long

    ''' <summary>pfxPath: the server certificate with its key (signs tokens); the CA beside it (ca.crt)
    ''' is the one a client certificate must come from.</summary>
    Public Sub New(address As String, port As Integer, pfxPath As String, Optional caPath As String = Nothing)
        MyBase.New("AFIP", port, pfxPath, "text/xml; charset=utf-8")
        Me.address = IPAddress.Parse(address)
        ca = New X509Certificate2(If(caPath, Path.Combine(Path.GetDirectoryName(pfxPath), "ca.crt")))
        caes = 70000000000000L + CLng(DateTime.UtcNow.Subtract(New DateTime(2020, 1, 1)).TotalSeconds) * 100
    End Sub

    ''' <summary>The last number authorized for a CUIT, point of sale and voucher type (0: none yet).</summary>
    Public Function Ultimo(cuit As Long, ptoVta As Integer, tipo As Integer) As Long
        SyncLock ultimos
            Dim n As Long
            ultimos.TryGetValue(cuit & "/" & ptoVta & "/" & tipo, n)
            Return n
        End SyncLock
    End Function

    ''' <summary>$AFIP_STANDIN_PFX, else stubs/.ca/server.pfx (made by stubs/hosts.sh) looked for upward.</summary>
    Public Shared Function DefaultPfx() As String
        Return BuscarPfx("AFIP")
    End Function

    Protected Overrides Function Direccion() As IPAddress
        Return address
    End Function

    Protected Overrides Function Responder(method As String, target As String, headers As Dictionary(Of String, String), body As String) As KeyValuePair(Of Integer, String)
        Dim status = 200, answer As String
        Try
            ' A GET such as ?WSDL gets 405 here, while the real services answer it with their
            ' WSDL.
            If method <> "POST" Then
                status = 405 : answer = "only SOAP POST requests are served here"
            Else
                answer = Handle(target, body, status)
            End If
        Catch ex As Exception
            status = 500 : answer = Fault("soap:Server", ex.Message)
        End Try
        Return New KeyValuePair(Of Integer, String)(status, answer)
    End Function

    ''' <summary>Answers one SOAP request by the operation its body holds; status 500 for faults.</summary>
    Private Function Handle(target As String, soap As String, ByRef status As Integer) As String
        Dim doc As New XmlDocument
        doc.LoadXml(soap)
        Dim op As XmlElement = Nothing
        For Each n As XmlNode In doc.DocumentElement.ChildNodes
            If n.LocalName = "Body" Then op = n.ChildNodes.OfType(Of XmlElement)().FirstOrDefault()
        Next
        Dim path = target.Split("?"c)(0).ToLowerInvariant()
        If op Is Nothing Then status = 500 : Return Fault("soap:Client", "no operation in the SOAP body")
        If path = "/ws/services/logincms" AndAlso op.LocalName = "loginCms" Then
            Dim ticket = LoginCms(Text(op, "in0"))
            If ticket.StartsWith("ns1:") Then status = 500 : Return Fault(ticket.Split("|"c)(0), ticket.Split("|"c)(1))
            Return Envelope("<loginCmsResponse xmlns=""" & WsaaNs & """><loginCmsReturn>" & SecurityElement.Escape(ticket) & "</loginCmsReturn></loginCmsResponse>")
        End If
        If path = "/wsfev1/service.asmx" Then
            ' Only these two operations are served; FEDummy, FECompConsultar and the FEParamGet
            ' operations get a soap:Client fault, though the real wsfev1 answers them.
            Select Case op.LocalName
                Case "FECompUltimoAutorizado" : Return Envelope(Wrap(op.LocalName, UltimoAutorizado(op)))
                Case "FECAESolicitar" : Return Envelope(Wrap(op.LocalName, Solicitar(op)))
            End Select
        End If
        status = 500
        Return Fault("soap:Client", "operation " & op.LocalName & " is not served at " & path)
    End Function

    ' ---------------- WSAA ----------------

    ''' <summary>The loginTicketResponse, or "ns1:code|message" for a fault.</summary>
    Private Function LoginCms(in0 As String) As String
        Dim cms As New SignedCms
        Try
            cms.Decode(Convert.FromBase64String(in0))
            cms.CheckSignature(True)
        Catch ex As Exception
            Return "ns1:cms.bad|Error al verificar la firma del CMS: " & ex.Message
        End Try
        Dim signer = cms.SignerInfos(0).Certificate
        Dim chain As New X509Chain
        chain.ChainPolicy.RevocationMode = X509RevocationMode.NoCheck
        chain.ChainPolicy.ExtraStore.Add(ca)
        chain.ChainPolicy.VerificationFlags = X509VerificationFlags.AllowUnknownCertificateAuthority
        If Not chain.Build(signer) OrElse chain.ChainElements(chain.ChainElements.Count - 1).Certificate.Thumbprint <> ca.Thumbprint Then
            Return "ns1:cms.cert.untrusted|Certificado no emitido por AC de confianza"
        End If
        Dim m = Regex.Match(signer.Subject, "CUIT (\d{11})")
        If Not m.Success Then Return "ns1:cms.cert.invalid|El certificado no indica una CUIT"
        Dim req As New XmlDocument
        Try
            req.LoadXml(Encoding.UTF8.GetString(cms.ContentInfo.Content))
        Catch ex As XmlException
            Return "ns1:xml.bad|No se ha podido interpretar el XML contra el SCHEMA"
        End Try
        Dim desde, hasta As DateTime
        If Not DateTime.TryParse(Text(req, "generationTime"), Inv, DateTimeStyles.None, desde) OrElse
           Not DateTime.TryParse(Text(req, "expirationTime"), Inv, DateTimeStyles.None, hasta) Then
            Return "ns1:xml.bad|No se ha podido interpretar el XML contra el SCHEMA"
        End If
        If desde > DateTime.Now.AddMinutes(1) Then Return "ns1:xml.generationTime.invalid|generationTime posee formato o dato inválido"
        If hasta < DateTime.Now OrElse hasta > desde.AddHours(24) Then Return "ns1:xml.expirationTime.invalid|expirationTime posee formato o dato inválido"
        Dim servicio = Text(req, "service")
        If Array.IndexOf(Servicios, servicio) < 0 Then Return "ns1:coe.notAuthorized|Computador no autorizado a acceder al servicio " & servicio
        Dim gen = DateTime.Now, exp = gen.AddHours(12)
        Dim token = Convert.ToBase64String(Encoding.UTF8.GetBytes(
            "<sso version=""2.0""><login service=""" & servicio & """ cuit=""" & m.Groups(1).Value & """ exp=""" & exp.ToString("o", Inv) & """/></sso>"))
        Dim sign = Convert.ToBase64String(cert.GetRSAPrivateKey().SignData(Encoding.ASCII.GetBytes(token), HashAlgorithmName.SHA256, RSASignaturePadding.Pkcs1))
        Return "<?xml version=""1.0"" encoding=""UTF-8"" standalone=""yes""?>" & vbLf &
            "<loginTicketResponse version=""1.0""><header><source>CN=wsaa, O=AFIP, C=AR, SERIALNUMBER=CUIT 33693450239</source>" &
            "<destination>" & SecurityElement.Escape(signer.Subject) & "</destination><uniqueId>" & (gen.Ticks Mod 4294967295L) & "</uniqueId>" &
            "<generationTime>" & gen.ToString("yyyy-MM-ddTHH:mm:ss.fffzzz", Inv) & "</generationTime>" &
            "<expirationTime>" & exp.ToString("yyyy-MM-ddTHH:mm:ss.fffzzz", Inv) & "</expirationTime></header>" &
            "<credentials><token>" & token & "</token><sign>" & sign & "</sign></credentials></loginTicketResponse>"
    End Function

    ' ---------------- WSFE ----------------

    ''' <summary>Checks Auth (token signed here, unexpired, for wsfe, naming this CUIT); an Err element or "".</summary>
    Private Function Autenticar(op As XmlElement, ByRef cuit As Long) As String
        Dim auth = Hijo(op, "Auth")
        If auth Is Nothing Then Return Err(600, "ValidacionDeToken: no se informo Auth")
        Dim token = Text(auth, "Token"), sign = Text(auth, "Sign")
        Try
            If Not cert.GetRSAPublicKey().VerifyData(Encoding.ASCII.GetBytes(token), Convert.FromBase64String(sign), HashAlgorithmName.SHA256, RSASignaturePadding.Pkcs1) Then
                Return Err(600, "ValidacionDeToken: No validaron las firmas digitales")
            End If
            Dim sso As New XmlDocument
            sso.LoadXml(Encoding.UTF8.GetString(Convert.FromBase64String(token)))
            Dim login = CType(sso.SelectSingleNode("//login"), XmlElement)
            If DateTime.Parse(login.GetAttribute("exp"), Inv, DateTimeStyles.RoundtripKind) < DateTime.Now Then Return Err(600, "ValidacionDeToken: token expirado")
            If login.GetAttribute("service") <> "wsfe" Then Return Err(600, "ValidacionDeToken: el token no es para wsfe")
            If Not Long.TryParse(Text(auth, "Cuit"), cuit) OrElse cuit.ToString() <> login.GetAttribute("cuit") Then
                Return Err(601, "CUIT representada no incluida en Token")
            End If
        Catch ex As Exception When TypeOf ex Is FormatException OrElse TypeOf ex Is XmlException OrElse TypeOf ex Is NullReferenceException OrElse TypeOf ex Is CryptographicException
            Return Err(600, "ValidacionDeToken: token o firma mal formados")
        End Try
        Return ""
    End Function

    Private Function UltimoAutorizado(op As XmlElement) As String
        Dim cuit As Long, pto = Entero(Text(op, "PtoVta")), tipo = Entero(Text(op, "CbteTipo"))
        Dim e = Autenticar(op, cuit)
        If e <> "" Then Return "<PtoVta>" & pto & "</PtoVta><CbteTipo>" & tipo & "</CbteTipo><Errors>" & e & "</Errors>"
        Return "<PtoVta>" & pto & "</PtoVta><CbteTipo>" & tipo & "</CbteTipo><CbteNro>" & Ultimo(cuit, pto, tipo) & "</CbteNro>"
    End Function

    Private Function Solicitar(op As XmlElement) As String
        Dim cuit As Long
        Dim cab = Hijo(op, "FeCabReq")
        Dim pto = Entero(Text(cab, "PtoVta")), tipo = Entero(Text(cab, "CbteTipo"))
        Dim dets = If(Hijo(op, "FeDetReq")?.ChildNodes.OfType(Of XmlElement)().ToList(), New List(Of XmlElement))
        Dim errores = Autenticar(op, cuit)
        Dim notas = {2, 3, 7, 8, 12, 13}, tipoC = {11, 12, 13}
        If errores = "" Then
            If Array.IndexOf({1, 2, 3, 6, 7, 8, 11, 12, 13}, tipo) < 0 Then errores = Err(10007, "El campo CbteTipo no es valido")
            If pto < 1 OrElse pto > 99998 Then errores &= Err(10004, "El campo PtoVta no es valido")
            If dets.Count = 0 OrElse dets.Count <> Entero(Text(cab, "CantReg")) Then errores &= Err(10001, "CantReg no coincide con la cantidad de comprobantes de FeDetReq")
        End If
        Dim detalles As New StringBuilder
        Dim aprobado = errores = ""
        Dim hoy = DateTime.Now.ToString("yyyyMMdd")
        For Each d In dets
            Dim obs As New StringBuilder
            Dim desde = Largo(Text(d, "CbteDesde")), hasta = Largo(Text(d, "CbteHasta")), fecha = Text(d, "CbteFch")
            If errores = "" Then
                Dim previo = Ultimo(cuit, pto, tipo)
                If desde <> previo + 1 OrElse hasta <> desde Then obs.Append(Err(10016, "El numero o fecha del comprobante no se corresponde con el proximo a autorizar. Consultar metodo FECompUltimoAutorizado.", "Obs"))
                Dim f As DateTime
                If Not DateTime.TryParseExact(fecha, "yyyyMMdd", Inv, DateTimeStyles.None, f) OrElse Math.Abs((f - DateTime.Today).TotalDays) > 5 Then
                    obs.Append(Err(10016, "La fecha del comprobante (CbteFch) debe estar dentro de los 5 dias de la fecha de envio", "Obs"))
                End If
                Dim total = Numero(d, "ImpTotal"), neto = Numero(d, "ImpNeto"), iva = Numero(d, "ImpIVA")
                Dim suma = Numero(d, "ImpTotConc") + neto + Numero(d, "ImpOpEx") + Numero(d, "ImpTrib") + iva
                If Math.Abs(total - suma) > 0.005 Then obs.Append(Err(10048, "El campo 'Importe Total' ImpTotal, debe ser igual a la suma de ImpTotConc + ImpNeto + ImpOpEx + ImpTrib + ImpIVA.", "Obs"))
                Dim alicuotas = If(Hijo(d, "Iva")?.ChildNodes.OfType(Of XmlElement)().ToList(), New List(Of XmlElement))
                If Array.IndexOf(tipoC, tipo) >= 0 Then
                    If iva <> 0 OrElse alicuotas.Count > 0 Then obs.Append(Err(10071, "Para comprobantes tipo C el objeto IVA no debe informarse y ImpIVA debe ser 0", "Obs"))
                ElseIf neto > 0 AndAlso alicuotas.Count = 0 Then
                    obs.Append(Err(10070, "Si ImpNeto es mayor a 0 el objeto IVA es obligatorio", "Obs"))
                ElseIf Math.Abs(alicuotas.Sum(Function(a) Numero(a, "Importe")) - iva) > 0.005 OrElse Math.Abs(alicuotas.Sum(Function(a) Numero(a, "BaseImp")) - neto) > 0.005 Then
                    obs.Append(Err(10051, "Los importes del objeto IVA no coinciden con ImpIVA e ImpNeto", "Obs"))
                End If
                Dim asoc = Hijo(d, "CbtesAsoc")?.ChildNodes.OfType(Of XmlElement)().FirstOrDefault()
                If Array.IndexOf(notas, tipo) >= 0 AndAlso (asoc Is Nothing OrElse Largo(Text(asoc, "Nro")) < 1 OrElse Entero(Text(asoc, "PtoVta")) < 1 OrElse Entero(Text(asoc, "Tipo")) < 1) Then
                    obs.Append(Err(10040, "Las notas de credito y debito deben informar el comprobante asociado (CbtesAsoc)", "Obs"))
                End If
                Dim doc = Text(d, "DocNro")
                If Text(d, "DocTipo") = "80" AndAlso Not CuitValida(doc) Then obs.Append(Err(10015, "DocNro " & doc & " no es una CUIT valida", "Obs"))
                If Array.IndexOf({1, 4, 5, 6, 7, 8, 9, 10, 13, 15, 16}, Entero(Text(d, "CondicionIVAReceptorId"))) < 0 Then
                    obs.Append(Err(10242, "El campo Condicion Frente al IVA del receptor (CondicionIVAReceptorId) no es valido", "Obs"))
                End If
                ' Only PES with MonCotiz 1 is accepted, whereas the real WSFE also takes foreign
                ' currencies with their exchange rate.
                If Text(d, "MonId") <> "PES" OrElse Numero(d, "MonCotiz") <> 1 Then obs.Append(Err(10119, "MonId PES con MonCotiz 1 es la moneda admitida", "Obs"))
            End If
            Dim ok = errores = "" AndAlso obs.Length = 0
            Dim cae = "", vto = ""
            If ok Then
                SyncLock ultimos
                    ultimos(cuit & "/" & pto & "/" & tipo) = desde
                    caes += 1
                    cae = caes.ToString("D14")
                End SyncLock
                vto = DateTime.ParseExact(fecha, "yyyyMMdd", Inv).AddDays(10).ToString("yyyyMMdd")
            Else
                aprobado = False
            End If
            detalles.Append("<FECAEDetResponse><Concepto>" & Text(d, "Concepto") & "</Concepto><DocTipo>" & Text(d, "DocTipo") & "</DocTipo><DocNro>" & Text(d, "DocNro") &
                "</DocNro><CbteDesde>" & desde & "</CbteDesde><CbteHasta>" & hasta & "</CbteHasta><CbteFch>" & SecurityElement.Escape(fecha) & "</CbteFch><Resultado>" & If(ok, "A", "R") &
                "</Resultado>" & If(obs.Length > 0, "<Observaciones>" & obs.ToString() & "</Observaciones>", "") & "<CAE>" & cae & "</CAE><CAEFchVto>" & vto & "</CAEFchVto></FECAEDetResponse>")
        Next
        ' The header reads R when any detail is rejected, whereas the real wsfev1 reports P for a
        ' partly approved batch.
        Return "<FeCabResp><Cuit>" & cuit & "</Cuit><PtoVta>" & pto & "</PtoVta><CbteTipo>" & tipo & "</CbteTipo><FchProceso>" & DateTime.Now.ToString("yyyyMMddHHmmss") &
            "</FchProceso><CantReg>" & dets.Count & "</CantReg><Resultado>" & If(aprobado, "A", "R") & "</Resultado><Reproceso>N</Reproceso></FeCabResp>" &
            "<FeDetResp>" & detalles.ToString() & "</FeDetResp>" & If(errores <> "", "<Errors>" & errores & "</Errors>", "")
    End Function

    ''' <summary>An 11-digit CUIT whose last digit is its mod-11 check digit.</summary>
    Private Shared Function CuitValida(s As String) As Boolean
        If Not Regex.IsMatch(s, "^\d{11}$") Then Return False
        Dim pesos = {5, 4, 3, 2, 7, 6, 5, 4, 3, 2}, suma = 0
        For i = 0 To 9
            suma += (AscW(s(i)) - 48) * pesos(i)
        Next
        Dim dv = 11 - suma Mod 11
        Return If(dv = 11, 0, If(dv = 10, 9, dv)) = AscW(s(10)) - 48
    End Function

    ' ---------------- XML helpers ----------------

    ''' <summary>The first descendant element of that local name.</summary>
    Private Shared Function Hijo(n As XmlNode, name As String) As XmlElement
        If n Is Nothing Then Return Nothing
        Return CType(n, XmlElement).GetElementsByTagName("*").OfType(Of XmlElement)().FirstOrDefault(Function(c) c.LocalName = name)
    End Function

    ''' <summary>Text of the child element of that local name, else of the first such descendant ("" when absent).</summary>
    Private Shared Function Text(n As XmlNode, name As String) As String
        If TypeOf n Is XmlDocument Then n = CType(n, XmlDocument).DocumentElement
        If n Is Nothing Then Return ""
        Dim e = If(n.ChildNodes.OfType(Of XmlElement)().FirstOrDefault(Function(c) c.LocalName = name), Hijo(n, name))
        Return If(e Is Nothing, "", e.InnerText.Trim())
    End Function

    Private Shared Function Numero(n As XmlNode, name As String) As Double
        Dim v As Double
        Double.TryParse(Text(n, name), NumberStyles.Float, Inv, v)
        Return v
    End Function

    Private Shared Function Entero(s As String) As Integer
        Dim v As Integer
        Integer.TryParse(s, v)
        Return v
    End Function

    Private Shared Function Largo(s As String) As Long
        Dim v As Long
        Long.TryParse(s, v)
        Return v
    End Function

    Private Shared Function Err(code As Integer, msg As String, Optional tag As String = "Err") As String
        Return "<" & tag & "><Code>" & code & "</Code><Msg>" & SecurityElement.Escape(msg) & "</Msg></" & tag & ">"
    End Function

    Private Shared Function Wrap(op As String, result As String) As String
        Return "<" & op & "Response xmlns=""" & FeNs & """><" & op & "Result>" & result & "</" & op & "Result></" & op & "Response>"
    End Function

    Private Shared Function Envelope(body As String) As String
        Return "<?xml version=""1.0"" encoding=""utf-8""?><soap:Envelope xmlns:soap=""http://schemas.xmlsoap.org/soap/envelope/""><soap:Body>" &
            body & "</soap:Body></soap:Envelope>"
    End Function

    Private Shared Function Fault(code As String, msg As String) As String
        Return Envelope("<soap:Fault><faultcode xmlns:ns1=""http://xml.apache.org/axis/"">" & SecurityElement.Escape(code) & "</faultcode><faultstring>" &
            SecurityElement.Escape(msg) & "</faultstring></soap:Fault>")
    End Function
End Class

Module Program
    Function Main(args As String()) As Integer
        Dim o As New Dictionary(Of String, String) From {{"port", "443"}, {"address", "127.0.0.3"}, {"pfx", Nothing}, {"ca", Nothing}}
        Dim port As Integer
        If Not ServidorTls.LeerOpciones(args, o) OrElse Not Integer.TryParse(o("port"), port) Then
            Console.Error.WriteLine("usage: mono AfipServer.exe [--address 127.0.0.3] [--port 443] [--pfx server.pfx] [--ca ca.crt]")
            Return 2
        End If
        Dim s As New AfipStandIn(o("address"), port, If(o("pfx"), AfipStandIn.DefaultPfx()), o("ca"))
        s.Start()
        Console.WriteLine("AFIP stand-in (WSAA LoginCms, WSFE v1) on https://" & o("address") & ":" & s.Port)
        Thread.Sleep(Timeout.Infinite)
        Return 0
    End Function
End Module
