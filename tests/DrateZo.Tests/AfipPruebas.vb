Imports System.IO

''' <summary>The AFIP stand-in (one for the run: port 443 of 127.0.0.3) and the client certificate
''' stubs/hosts.sh makes, copied where the code reads it with the login ticket template.</summary>
Module Afip
    Private activo As AfipServer.AfipStandIn
    Public Const Wsaa As String = "https://wsaa.afip.gov.ar/ws/services/LoginCms?wsdl"

    Function Servidor() As AfipServer.AfipStandIn
        If activo Is Nothing Then
            ' Where the code reads them: beside the program (the test host), by its own backslash paths.
            Dim pfx = AfipServer.AfipStandIn.DefaultPfx()
            File.Copy(Path.Combine(Path.GetDirectoryName(pfx), "certificado.pfx"), Application.StartupPath & "\Certificado\certificado.pfx", True)
            ' XmlDocument.Load reads its path as a URI, backslashes as folders.
            Directory.CreateDirectory(Path.Combine(Application.StartupPath, "Templates"))
            File.Copy(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "Templates", "LoginTicketRequest.xml"), Path.Combine(Application.StartupPath, "Templates", "LoginTicketRequest.xml"), True)
            activo = New AfipServer.AfipStandIn("127.0.0.3", 443, pfx)
            activo.Start()
        End If
        Return activo
    End Function
End Module

<Collection("Programa")>
Public Class AfipPruebas

    <Fact>
    Sub LoginClassObtieneElTicketDeWsaa()
        Afip.Servidor()
        Dim l As New LoginClass("wsfe", Afip.Wsaa, Application.StartupPath & "\Certificado\certificado.pfx", "<certificate-password>")
        l.hacerLogin()
        Assert.NotEmpty(l.Token)
        Assert.NotEmpty(l.Sign)
        Assert.True(Funcionesbd.Vencimiento > Date.Now.AddHours(11).ToString("s"), Funcionesbd.Vencimiento)
    End Sub
End Class
