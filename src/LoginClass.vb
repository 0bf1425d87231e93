Imports System.Xml
Imports System.Security.Cryptography.Pkcs
Imports System.Security.Cryptography.X509Certificates

''' <summary>
''' WSAA login: builds the login ticket request for a service, signs it (CMS) with the certificate
''' and sends it to LoginCms. Token and Sign stay Nothing when the login fails.
''' </summary>
Public Class LoginClass
    Public Token As String
    Public Sign As String
    Public certificado As X509Certificate2
    Private servicio, url As String

    Public Sub New(ByVal servicio As String, ByVal url As String, ByVal rutaCertificado As String, ByVal clave As String)
        Me.servicio = servicio
        Me.url = url
        certificado = New X509Certificate2(rutaCertificado, clave, X509KeyStorageFlags.Exportable)
    End Sub

    Public Sub hacerLogin()
        Try
            ' The ticket request is valid from ten minutes ago to ten minutes ahead.
            Dim doc As New XmlDocument
            XMLLoader.loadTemplate(doc, "LoginTicketRequest")
            doc.SelectSingleNode("//uniqueId").InnerText = CStr(CLng((Date.UtcNow - New Date(1970, 1, 1)).TotalSeconds))
            doc.SelectSingleNode("//generationTime").InnerText = Date.Now.AddMinutes(-10).ToString("s")
            doc.SelectSingleNode("//expirationTime").InnerText = Date.Now.AddMinutes(10).ToString("s")
            doc.SelectSingleNode("//service").InnerText = servicio

            Dim cms As New SignedCms(New ContentInfo(System.Text.Encoding.UTF8.GetBytes(doc.OuterXml)))
            cms.ComputeSignature(New CmsSigner(certificado))

            Dim ws As New WSAA.LoginCMSService
            ws.Url = url
            Dim respuesta As New XmlDocument
            respuesta.LoadXml(ws.loginCms(Convert.ToBase64String(cms.Encode())))

            Token = respuesta.SelectSingleNode("//credentials/token").InnerText
            Sign = respuesta.SelectSingleNode("//credentials/sign").InnerText
            ' Callers store the expiry as sortable text and log in again once it has passed.
            Funcionesbd.Vencimiento = CDate(respuesta.SelectSingleNode("//header/expirationTime").InnerText).ToString("s")
        Catch ex As Exception
            Token = Nothing
            Sign = Nothing
        End Try
    End Sub
End Class
