Imports ClosedXML.Excel

<Collection("Programa")>
Public Class CierreZPruebas

    ''' <summary>Opens Cierre Z from the Caja menu for the printer model: its Load asks, runs the close and closes the form.</summary>
    Private Shared Function Cierre(impresora As String, Optional envio As String = "NO", Optional puerto As String = "COM1") As CierreZ
        ' Parametros is rewritten on every call, so the printer model, port and EnvioInfo chosen
        ' by the test reach the form. The mail account fields match what the SMTP server in
        ' CierreZEnviaVentasYCaja accepts.
        Programa.Consulta($"update Parametros set Impresora = '{impresora}', IP = 'hasar2g', Puerto = '{puerto}', Velocidad = '9600', EnvioInfo = '{envio}', mailn = 'tienda@gmail.com', mailc = 'secreta', mailm = 'Tienda Drate'")
        ' Deleting the tape file first means Papel reads only what this close printed, and
        ' SinPuertoAvisaYNoImprime can check that the file was never created.
        IO.File.Delete(CintaFiscal.Archivo)
        Dim principal = Programa.Entrar()
        Programa.Ui(Sub() principal.CierreZMenuItem.PerformClick())
        ' The form closes itself inside its Load, so the test knows the close has finished once
        ' every CierreZ is disposed.
        Assert.True(Programa.Esperar(Function() Application.OpenForms.OfType(Of CierreZ).All(Function(f) f.IsDisposed))) ' Mono keeps a form closed in its Load listed
        ' Last picks the CierreZ opened by this call, so callers can raise events on its controls
        ' after it has closed.
        Return Programa.Ui(Function() Application.OpenForms.OfType(Of CierreZ).Last())
    End Function

    Private Shared Function Papel() As String
        Return IO.File.ReadAllText(CintaFiscal.Archivo)
    End Function

    <Theory, InlineData("EPSON 1GEN"), InlineData("HASAR 1GEN"), InlineData("HASAR 2GEN")>
    Sub CierreZEnLaImpresora(modelo As String)
        Programa.NuevaBase()
        Cierre(modelo)
        ' On a fresh base the first close carries number 1, padded to eight digits.
        Assert.Contains($"{modelo} | Cierre Z 00000001", Papel())
        ' Only the confirmation question was shown, so no error message appeared.
        Assert.Equal("Esta seguro que desea realizar el cierre Z", Programa.Vistos())
    End Sub

    <Fact>
    Sub CierreZEnviaVentasYCaja()
        Programa.NuevaBase()
        ' One payment is dated today and the other an earlier date. The check on ventas.xlsx
        ' expects only sale 41, so sales from other days stay out of the export.
        Programa.Consulta("insert into PagoVentas (IdVenta, Fecha, TotalFinal) values (41, date('now', 'localtime'), 250), (40, '2024-05-02', 90);
            insert into Caja (IdVenta, Fecha, Descripcion, TipoCaja, Ingreso, Egreso, Cierre) values (41, date('now', 'localtime'), 'Venta 41', 'Efectivo', 250, 0, 'NO')")
        Dim carpeta = IO.Path.GetFullPath("correo")
        ' Old messages are removed so the count of two below covers only this close.
        If IO.Directory.Exists(carpeta) Then IO.Directory.Delete(carpeta, True)
        Dim servidor As New SmtpServer.SmtpStandIn(587, SmtpServer.SmtpStandIn.DefaultPfx(), "tienda@gmail.com", "secreta", carpeta)
        servidor.Start()
        Try
            ' This answers the form's input prompt. The value comes back as the number in the
            ' second mail.
            Programa.Respuestas.Enqueue("15")
            ' Any EnvioInfo other than NO turns on sending, and this value shows up as the
            ' recipient of the first mail.
            Cierre("HASAR 2GEN", "dueno@example.com")
            Assert.Contains("HASAR 2GEN | Cierre Z", Papel())
            Assert.EndsWith("Envío de información correcto", Programa.Vistos())
        Finally
            ' The server is stopped in Finally, so port 587 is released even when an assertion
            ' inside fails.
            servidor.Stop()
        End Try
        Using libro As New XLWorkbook("c:\descargas\ventas.xlsx")
            ' Column 1 holds the cells "IdVenta" and "41", which join to "IdVenta|41". Row 3 is
            ' empty, so the string becomes "IdVenta|41|", which proves there is no third row for
            ' sale 40.
            Assert.Equal("IdVenta|41|", libro.Worksheet(1).Column(1).CellsUsed().Select(Function(c) c.GetString()).Aggregate(Function(a, b) a & "|" & b) & "|" & libro.Worksheet(1).Cell(3, 1).GetString())
        End Using
        Using libro As New XLWorkbook("c:\descargas\Caja.xlsx")
            Assert.Equal("Venta 41", libro.Worksheet(1).Cell(2, 5).GetString())
        End Using
        Dim correos = servidor.Messages.Select(Function(m) IO.File.ReadAllText(m)).ToList()
        ' The first mail carries the sales sheet and the recipient. The second carries the cash
        ' sheet and the number answered at the prompt.
        Assert.Equal(2, correos.Count)
        Assert.Contains("Ventas.xls", correos(0))
        Assert.Contains("dueno@example.com", correos(0))
        Assert.Contains("Cierre Z numero 15", correos(1))
        Assert.Contains("Caja.xls", correos(1))
    End Sub

    <Fact>
    Sub SinPuertoAvisaYNoImprime()
        Programa.NuevaBase()
        ' With an empty port the form reports the port error after the confirmation, and nothing
        ' is printed.
        Cierre("EPSON 1GEN", puerto:="")
        Assert.Equal("Esta seguro que desea realizar el cierre Z | Error en la Apertura del puerto", Programa.Vistos())
        Assert.False(IO.File.Exists(CintaFiscal.Archivo))
    End Sub

    ''' <summary>Button2 (printer date and time, HASAR 1GEN) is hidden and the form closes in its Load: answered No, its Click is raised.</summary>
    <Fact>
    Sub AjustaFechaYHoraDeLaHasar()
        Programa.NuevaBase()
        ' Boton answers the form's Yes/No questions. It is reset in Finally so later tests are not
        ' left answering No.
        Programa.Boton = DialogResult.No
        Try
            Dim f = Cierre("HASAR 1GEN")
            ' Lanzar raises Click directly, because PerformClick does nothing on a button that is
            ' not visible.
            Programa.Lanzar(f.Button2, "Click", EventArgs.Empty)
        Finally
            Programa.Boton = DialogResult.Yes
        End Try
        ' The check compares only down to the hour, so minutes that pass between the click and the
        ' check do not matter.
        Assert.Contains($"HASAR 1GEN | Fecha y hora fiscal {Date.Now:dd/MM/yyyy HH}", Papel())
    End Sub
End Class
