Imports System.IO
Imports System.Text.RegularExpressions

''' <summary>The AFIP stand-in (one for the run: port 443 of 127.0.0.3), the client certificate
''' stubs/hosts.sh makes and the login ticket template, where the code reads them; tickets print
''' to the CUPS PDF printer Tickets (.ci/run), read back with pdftotext.</summary>
Module Afip
    Private activo As AfipServer.AfipStandIn
    Public Const Cuit As Long = 20123456786

    Function Servidor() As AfipServer.AfipStandIn
        If activo Is Nothing Then
            ' Beside the program (the test host): the certificate by the code's literal path,
            ' the template where XmlDocument.Load (which reads backslashes as folders) looks.
            Dim pfx = AfipServer.AfipStandIn.DefaultPfx()
            File.Copy(Path.Combine(Path.GetDirectoryName(pfx), "certificado.pfx"), Application.StartupPath & "\Certificado\certificado.pfx", True)
            Directory.CreateDirectory(Path.Combine(Application.StartupPath, "Templates"))
            File.Copy(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "Templates", "LoginTicketRequest.xml"), Path.Combine(Application.StartupPath, "Templates", "LoginTicketRequest.xml"), True)
            activo = New AfipServer.AfipStandIn("127.0.0.3", 443, pfx)
            activo.Start()
        End If
        Return activo
    End Function

    ''' <summary>Sale 1 (1 x P1 at 121, cash, customer given) of the given kind, in an AFIP mode at point
    ''' of sale 3; a fiscal one has its invoice B 5 to Ana Gomez (DNI 30111222) in CompAfip. Shown in BuscarVentas from the menu.</summary>
    Function Venta(impresora As String, tipoFact As String, Optional cliente As String = "-") As BuscarVentas
        Servidor()
        Programa.NuevaBase()
        Funcionesbd.Vencimiento = Nothing ' each test logs in to WSAA
        Dim hoy = Date.Today.ToString("yyyy-MM-dd")
        Programa.Consulta($"update Parametros set Impresora = '{impresora}', IP = 'Tickets', Puerto = '3', Velocidad = 'RI', Cuit = '20-12345678-6', Skinhouse = 'Drate';
            insert into Productos (IdProducto, Descripcion, PrecioRalvaTix, CantStock, ControlaStock) values ('P1', 'Crema', 40, 5, 'SI');
            insert into Clientes (CodCliente, DescCliente, Documento, Facturacion) values ('7', 'Ana SRL', '30123456782', 'Resp Inscripto');
            insert into Ventas values (1, '{hoy}', 'P1', 'Crema', 1, 121, 0, 0, 121, 'Contado', 'Admin', '{cliente}');
            insert into PagoVentas values (1, '{hoy}', '10:00:00', 121, 0, 0, 0, 0, 121, 121, 0, 0, 'NO', '-', '-', '-', '', '{tipoFact}', '5', '');
            insert into CompAfip (IdVenta, Fecha, TipoComp, Total, CAE, VencCAE, PuntoVta, NumeroComp, TipoDoc, NumDoc, ApellidoyNombre) select '1', '{hoy}', '006', 121, '75123456789012', '20991231', 3, 5, '96', '30111222', 'Ana Gomez' where '{tipoFact}' = 'Fiscal'")
        Dim f = Programa.Abrir(Of BuscarVentas)(Programa.Entrar(), Function(m) m.BuscarVentasMenuItem)
        Programa.Ui(Sub()
                        f.Dato1.Text = "Admin"
                        f.Button1.PerformClick()
                    End Sub)
        Programa.Lanzar(f.DataGridView1, "CellDoubleClick", New DataGridViewCellEventArgs(0, 0))
        Return f
    End Function

    ''' <summary>Clicks the button; returns the text of what it printed (the newest PDF cups-pdf wrote
    ''' to ~/PDF) or, with pdf, of the PDF it wrote beside the program.</summary>
    Function Pulsar(boton As Button, Optional pdf As Boolean = False) As String
        Dim carpeta = If(pdf, Path.GetDirectoryName(Application.StartupPath & "\Facturas\x"), Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.UserProfile), "PDF"))
        Directory.CreateDirectory(carpeta)
        Dim antes = Directory.GetFiles(carpeta, "*.pdf").ToDictionary(Function(a) a, Function(a) File.GetLastWriteTime(a)), texto = ""
        Programa.Ui(Sub() boton.PerformClick())
        Programa.Esperar(Function()
                             Dim hecho = Directory.GetFiles(carpeta, "*.pdf").LastOrDefault(Function(a) Not antes.ContainsKey(a) OrElse antes(a) <> File.GetLastWriteTime(a))
                             If hecho Is Nothing Then Return False
                             Dim p = Process.Start(New ProcessStartInfo("pdftotext", $"-layout ""{hecho}"" -") With {.UseShellExecute = False, .RedirectStandardOutput = True})
                             texto = p.StandardOutput.ReadToEnd()
                             Return texto.Contains("CAE")
                         End Function, 60)
        Return texto
    End Function

    ''' <summary>The data the window's QR control was given last (the JSON after the AFIP address).</summary>
    Function Qr(f As BuscarVentas) As String
        Dim url = Programa.Ui(Function() f.QrCodeImgControl1.Text)
        Assert.StartsWith("https://www.afip.gob.ar/fe/qr/?p=", url)
        Return System.Text.Encoding.ASCII.GetString(Convert.FromBase64String(url.Substring(url.IndexOf("?p=") + 3)))
    End Function
End Module

<Collection("Programa")>
Public Class AfipPruebas

    Private Function Comprobante() As String
        Return Programa.Valor("select TipoComp||' '||NumeroComp||' '||CAE||' '||VencCAE||' '||CodBarras from CompAfip where Id = (select max(Id) from CompAfip)")
    End Function

    <Fact>
    Sub AnulaConNotaDeCreditoYTique()
        Dim f = Venta("AFIP ELECTRONICA", "Fiscal")
        Dim tique = Pulsar(f.Button2)
        Assert.True(Programa.Esperar(Function() Programa.Mensajes.Count > 0))
        Assert.Contains("La Venta fue eliminida correctamente", Programa.Vistos())
        Dim nro = Servidor().Ultimo(Cuit, 3, 8)
        Dim c = Regex.Match(Comprobante(), "^008 (\d+) (\d{14}) (\d{8}) 2012345678600800003\2\3\d$")
        Assert.True(c.Success, Comprobante())
        Assert.Equal(nro.ToString(), c.Groups(1).Value)
        Assert.Contains("Nota Credito B Nro.", tique)
        Assert.Contains("Nombre: Ana Gomez", tique)
        Assert.Contains("CAE: " & c.Groups(2).Value, tique)
        Dim datos = Qr(f)
        Assert.Contains($"""tipoCmp"":8,""nroCmp"":{nro},", datos)
        Assert.Contains("""nroDocRec"":30111222,", datos)
    End Sub

    <Fact>
    Sub FiscalizaUnaVentaManualConFacturaYTique()
        Dim f = Venta("AFIP ELECTRONICA", "Manual")
        Dim tique = Pulsar(f.Button14)
        Dim nro = Servidor().Ultimo(Cuit, 3, 6)
        Dim c = Regex.Match(Comprobante(), "^006 (\d+) (\d{14}) \d{8} 20123456786006\d+$")
        Assert.True(c.Success, Comprobante())
        Assert.Equal(nro.ToString(), c.Groups(1).Value)
        Assert.Equal("Fiscal " & nro, Programa.Valor("select TipoFact||' '||NumeroFact from PagoVentas"))
        Assert.Contains("CAE: " & c.Groups(2).Value, tique)
        Assert.Equal("Esta seguro que desea fiscalizar esta venta? No se puede deshacer", Programa.Vistos())
    End Sub

    <Fact>
    Sub ReimprimeElTique()
        Dim f = Venta("AFIP ELECTRONICA", "Fiscal")
        Dim tique = Pulsar(f.Button15)
        Assert.Contains("CAE: 75123456789012", tique)
        Assert.Contains("""tipoCmp"":6,""nroCmp"":5,", Qr(f))
    End Sub

    <Fact>
    Sub ElRechazoDeAfipMuestraSusObservaciones()
        Dim f = Venta("AFIP ELECTRONICA", "Manual", cliente:="7")
        Programa.Ui(Sub() f.Button14.PerformClick())
        Assert.True(Programa.Esperar(Function() Programa.Mensajes.Count > 1))
        Assert.EndsWith("Error para realizar comprobante: Obs: DocNro 30123456782 no es una CUIT valida (10015)" & vbCrLf, Programa.Vistos())
        Assert.Equal("Manual 0", Programa.Valor("select TipoFact||' '||(select count(*) from CompAfip) from PagoVentas"))
    End Sub

    ' In the FACT mode the PDF is written and handed to the desktop's opener (stubs/Escritorio).
    <Fact>
    Sub AnulaConNotaDeCreditoEnPdf()
        Dim f = Venta("AFIP ELECTRONICA FACT", "Fiscal")
        Dim factura = Pulsar(f.Button2, pdf:=True)
        Dim nro = Servidor().Ultimo(Cuit, 3, 8)
        Assert.Matches("B\s+COD. 008\s+NOTA DE CREDITO\s+Punto de Venta: 00003\s+Comp. Nro: 0*" & nro & "\s", factura)
        Assert.Matches("CAE Nº:\s+\d{14}", factura)
        Assert.True(Programa.Esperar(Function() Programa.Mensajes.Contains("La Venta fue eliminida correctamente"), 60))
        Assert.Equal("0 0 008 " & nro, Programa.Valor("select (select count(*) from Ventas)||' '||(select count(*) from PagoVentas)||' '||TipoComp||' '||NumeroComp from CompAfip where Id = (select max(Id) from CompAfip)"))
        Assert.Contains($"""tipoCmp"":8,""nroCmp"":{nro},", Qr(f))
    End Sub

    <Fact>
    Sub FiscalizaUnaVentaManualConFacturaEnPdf()
        Dim f = Venta("AFIP ELECTRONICA FACT", "Manual")
        Dim factura = Pulsar(f.Button14, pdf:=True)
        Dim nro = Servidor().Ultimo(Cuit, 3, 6)
        Assert.Matches("B\s+COD. 006\s+FACTURA\s+Punto de Venta: 00003\s+Comp. Nro: 0*" & nro & "\s", factura)
        Assert.Matches("CAE Nº:\s+\d{14}", factura)
        Assert.True(Programa.Esperar(Function() f.Enabled, 60)) ' the click has run to its end
        Assert.Equal("Fiscal " & nro, Programa.Valor("select TipoFact||' '||NumeroFact from PagoVentas"))
        Assert.Matches("^006 " & nro & " \d{14} ", Comprobante())
    End Sub
End Class
