Imports System.IO
Imports ClosedXML.Excel

Module CajaDatos
    ReadOnly Property Hoy As String = Date.Today.ToString("yyyy-MM-dd")

    ''' <summary>Two sales of today (cash, fiscal; card VISA, manual) with their open Caja rows, and an older closed cash row.</summary>
    Sub Ventas()
        Programa.NuevaBase()
        ' Sale 5 pays 300 in cash from two product rows (200+100), and sale 6 pays 150 by VISA.
        ' Their Caja rows are open ('NO'), while the older 100 cash balance is already closed
        ' under close number 1.
        Programa.Consulta($"insert into Productos (IdProducto, Descripcion, ControlaStock) values ('P1', 'Crema', 'SI'), ('S1', 'Corte', 'NO');
            insert into Ventas values (5, '{Hoy}', 'P1', 'Crema', 2, 100, 0, 0, 200, 'Contado', 'Admin', ''), (5, '{Hoy}', 'S1', 'Corte', 1, 100, 0, 0, 100, 'Contado', 'Admin', ''),
              (6, '{Hoy}', 'P1', 'Crema', 1, 150, 0, 0, 150, 'Contado', 'Admin', '');
            insert into PagoVentas values (5, '{Hoy}', '10:00:00', 300, 0, 0, 0, 0, 300, 300, 0, 0, '', '', '', '', '', 'Fiscal', '0001-5', ''),
              (6, '{Hoy}', '11:00:00', 150, 0, 0, 0, 0, 150, 0, 0, 150, 'CREDITO', 'VISA', '123', '1', '', 'Manual', '', '');
            insert into Caja (IdVenta, Fecha, Hora, Descripcion, TipoCaja, Ingreso, Egreso, Cierre, Usuario) values
              (0, '2024-05-02', '09:00:00', 'Saldo', 'Efectivo', 100, 0, '1', 'Admin'), (5, '{Hoy}', '10:00:00', 'Venta 5', 'Efectivo', 300, 0, 'NO', 'Admin'),
              (6, '{Hoy}', '11:00:00', 'Venta 6', 'Tarjeta', 150, 0, 'NO', 'Admin')")
    End Sub

    Function Filas(g As DataGridView) As String
        ' Cells are joined with "," and rows with ";". Amounts keep their decimal comma, so a cell
        ' of 350,00 reads as "Ingreso Efectivo,350,00".
        Return Programa.Ui(Function() String.Join(";", g.Rows.Cast(Of DataGridViewRow).Select(Function(r) String.Join(",", r.Cells.Cast(Of DataGridViewCell).Select(Function(c) c.Value)))))
    End Function
End Module

<Collection("Programa")>
Public Class CajaPruebas

    Private Function Caja() As Caja
        CajaDatos.Ventas()
        Return Programa.Abrir(Of Caja)(Programa.Entrar(), Function(m) m.CajaMenuItem)
    End Function

    <Fact>
    Sub MuestraFiltraIngresaRetiraEInforma()
        Dim f = Caja()
        ' Each button is clicked, and the grid's row count right after that click is returned.
        Dim cuenta = Function(b As Button) Programa.Ui(Function()
                                                           b.PerformClick()
                                                           Return f.DataGridView1.Rows.Count
                                                       End Function)
        ' Cash in the till is 100 from the closed balance plus 300 from sale 5, giving 400. The
        ' open figures are 300 in cash and 150 by card.
        Assert.Equal("$ 400,00|$ 300,00|$ 150,00|$ 0,00", Programa.Ui(Function() String.Join("|", f.EfectCaja.Text, f.Efectivo.Text, f.Tarjeta.Text, f.MercadoPago.Text)))
        ' A 50 entry is saved with Button11, while the withdrawal started with Button2 is
        ' cancelled with Button10. It therefore saves nothing, which is why only two confirmations
        ' follow.
        Programa.Ui(Sub()
                        f.Button1.PerformClick()
                        f.TxtDescrip.Text = "Cambio"
                        f.TxtImporte.Text = "50"
                        f.Button11.PerformClick()
                        f.Button2.PerformClick()
                        f.TxtDescrip.Text = "Nada"
                        f.Button10.PerformClick()
                    End Sub)
        ' The 120 is queued before Button17 so the amount prompt it raises is answered without a
        ' person.
        Programa.Respuestas.Enqueue("120")
        Programa.Ui(Sub() f.Button17.PerformClick())
        Assert.Equal("Se Guardó Correctamente | Se Guardó Correctamente", Programa.Vistos())
        ' Only rows added after the three seeded ones are read: the 50 income and the 120
        ' withdrawal, both still open.
        Assert.Equal($"{Hoy} Cambio Efectivo 50 0 NO Admin;{Hoy} Retiro Cierre Caja Efectivo 0 120 NO Admin",
                     String.Join(";", Programa.Consulta("select Fecha||' '||Descripcion||' '||TipoCaja||' '||printf('%g %g ', Ingreso, Egreso)||Cierre||' '||Usuario from Caja where Id > 3").Rows.Cast(Of DataRow).Select(Function(r) r(0))))
        ' The till holds 400+50−120 = 330. The open cash figure is 300+50 = 350, because the
        ' withdrawal is not subtracted from it.
        Assert.Equal("$ 330,00|$ 350,00", Programa.Ui(Function() f.EfectCaja.Text & "|" & f.Efectivo.Text))
        Assert.Equal("3 1 0 1 4", String.Join(" ", {f.Button5, f.Button6, f.Button7, f.Button8, f.Button9}.Select(cuenta)))
        Programa.Ui(Sub() f.Button16.PerformClick())
        ' Cash totals 350 − 0 − 120 = 230. The fiscal/manual totals come from sale 5 (300) and
        ' sale 6 (150).
        Assert.Equal("Ingreso Efectivo,350,00;Egreso Efectivo,0,00;Retiro de Caja,120,00;Efectivo Total,230,00;Ingreso Tarjeta,150,00;Egreso Tarjeta,0,00;Tarjeta Total,150,00;" &
                     "Ingreso MercadoPago,0,00;Egreso MercadoPago,0,00;MercadoPago Total,0,00;Total Factura Fiscal,300,00;Total Factura Manual,150,00;" &
                     "Tarj. de Crédito,--------------;VISA,150,00;Tarj. de Débito,--------------;Transferencias,0,00", Filas(f.DataGridView2))
    End Sub

    <Fact>
    Sub MuestraLaVentaYPasaALaSiguiente()
        Dim f = Caja()
        ' Row 0 is sale 5. Button13 moves to the next sale, Button12 moves back, and Button14
        ' closes the panel.
        Programa.Lanzar(f.DataGridView1, "CellDoubleClick", New DataGridViewCellEventArgs(0, 0))
        Dim venta = Function() Programa.Ui(Function() String.Join("|", f.IdVenta.Text, f.DataGridView3.Rows.Count, f.TotFinal.Text, f.Efect.Text, f.Tarjeta2.Text, f.TipoFact.Text, f.EntidadTarj.Text))
        Assert.Equal("5|2|300,00|300,00|0,00|Fiscal|", venta())
        Programa.Ui(Sub() f.Button13.PerformClick())
        Assert.Equal("6|1|150,00|0,00|150,00|Manual|VISA", venta())
        Programa.Ui(Sub() f.Button12.PerformClick())
        Assert.Equal("5|2|300,00|300,00|0,00|Fiscal|", venta())
        Programa.Ui(Sub() f.Button14.PerformClick())
        Assert.False(Programa.Ui(Function() f.GroupBox6.Visible))
        ' A manual movement has no sale: its panel opens blank.
        Programa.Ui(Sub()
                        f.Button1.PerformClick()
                        f.TxtDescrip.Text = "Cambio"
                        f.TxtImporte.Text = "50"
                        f.Button11.PerformClick()
                        f.Button9.PerformClick()
                    End Sub)
        ' Row 2 is the manual movement saved just before.
        Programa.Lanzar(f.DataGridView1, "CellDoubleClick", New DataGridViewCellEventArgs(0, 2))
        Assert.Equal("0|0|||||", venta())
    End Sub

    ''' <summary>Automatic sending of the close, from the shop's Gmail account.</summary>
    Const EnvioAutomatico = "update Parametros set EnvioInfo = 'jefe@example.com', mailn = 'tienda@gmail.com', mailc = 'secreta', mailm = 'Tienda'"

    ''' <summary>
    ''' Closing moves the close counter from 1 to 2 and stamps every open Caja row with 2, while the
    ''' old row keeps 1. It records one CierreCaja row with 300 in cash, 150 by card and 0
    ''' MercadoPago.
    ''' </summary>
    Private Sub Cierre(f As Caja)
        Programa.Ui(Sub() f.Button3.PerformClick())
        Assert.Equal("2", Programa.Valor("select CierreCaja from Numeradores"))
        Assert.Equal("1,2,2", Programa.Valor("select group_concat(Cierre) from Caja"))
        Assert.Equal($"2 {Hoy} 300 150 0 Admin", Programa.Valor("select Cierre||' '||Fecha||' '||printf('%g %g %g ', Efectivo, Tarjeta, MercadoPago)||Usuario from CierreCaja"))
    End Sub

    <Fact>
    Sub CierraYEnviaElExcelPorMail()
        Dim f = Caja()
        Programa.Consulta(EnvioAutomatico)
        Dim carpeta = Path.GetFullPath("correo")
        If Directory.Exists(carpeta) Then Directory.Delete(carpeta, True)
        Dim servidor As New SmtpServer.SmtpStandIn(587, SmtpServer.SmtpStandIn.DefaultPfx(), "tienda@gmail.com", "secreta", carpeta)
        For i = 1 To 30 ' another screen's test may hold port 587 for a while
            Try
                servidor.Start() : Exit For
            Catch ex As Net.Sockets.SocketException When i < 30
                Threading.Thread.Sleep(2000)
            End Try
        Next
        Try
            Cierre(f)
        Finally
            servidor.Stop()
        End Try
        Assert.EndsWith("Se realizó el cierre de caja | Envío de información correcto", Programa.Vistos())
        Dim eml = File.ReadAllText(Assert.Single(servidor.Messages))
        ' The subject is UTF-8 in Q encoding: =20 is a space and =C3=AD is the í of Día.
        Assert.Contains("Subject: =?utf-8?Q?Cierre=20Caja=20del=20D=C3=ADa=20" & Date.Today.ToString("dd/MM/yyyy") & "=20DEMO?=", eml)
        Assert.Contains("jefe@example.com", eml)
        Dim xlsx = Path.GetFullPath("c:\descargas\CierreCaja.xlsx")
        ' Base64 bodies are wrapped in lines, so line breaks are removed before looking for the
        ' workbook's encoding.
        Assert.Contains(Convert.ToBase64String(File.ReadAllBytes(xlsx)), eml.Replace(vbCrLf, ""))
        Using libro As New XLWorkbook(xlsx)
            Dim hoja = libro.Worksheet(1)
            ' On the sheet, D1 and D2 hold the till label and its $ 400,00.
            Assert.Equal("Ingreso Efectivo|300,00|Efectivo en Caja|$ 400,00|3|1", String.Join("|", {"A2", "B2", "D1", "D2", "D5", "D8"}.Select(Function(c) hoja.Cell(c).GetString())))
        End Using
    End Sub

    <Fact>
    Sub UnCorreoQueNoSaleOUnLibroQueNoSeGuardaNoSeDanPorBuenos()
        Dim f = Caja()
        Programa.Consulta(EnvioAutomatico)
        Cierre(f) ' no mail server answers
        ' The messages are read once, and both checks below run on that same text.
        Dim vistos = Programa.Vistos()
        Assert.Contains("Se realizó el cierre de caja | ", vistos)
        Assert.DoesNotContain("Envío de información correcto", vistos)
        ' The export is offered as .xls: a name typed with .xlsx does not fit the format, and Excel refuses it.
        f = Caja()
        Programa.Archivo = Path.GetFullPath("cierre.xlsx")
        Cierre(f)
        Assert.EndsWith("Desea exportar información a un archivo de Excel? | Se presento un problema al exportar: This extension can not be used with the selected file type.", Programa.Vistos())
    End Sub

    <Fact>
    Sub CierraYOfreceExportar()
        Dim f = Caja()
        ' The name uses .xls because that is the format the export offers; see the test above.
        Dim archivo = Path.GetFullPath("cierre.xls")
        File.Delete(archivo)
        Programa.Archivo = archivo
        Cierre(f)
        Assert.EndsWith("Se realizó el cierre de caja | Desea exportar información a un archivo de Excel? | Se exportó correctamente", Programa.Vistos())
        ' The workbook is opened from a stream, so only its content, not the .xls name, decides
        ' whether it loads.
        Using s = File.OpenRead(archivo), libro As New XLWorkbook(s)
            Assert.Equal("Tipo", libro.Worksheet(1).Cell("A1").GetString())
            ' Row 15 holds the VISA line of the report, with sale 6's 150.
            Assert.Equal("VISA|150,00", libro.Worksheet(1).Cell("A15").GetString() & "|" & libro.Worksheet(1).Cell("B15").GetString())
        End Using
    End Sub

    <Fact>
    Sub ImporteVacioONoNumericoAvisa()
        Dim f = Caja()
        Programa.Ui(Sub()
                        f.Button1.PerformClick()
                        f.TxtDescrip.Text = "Cambio"
                        f.TxtImporte.Text = "cien"
                        ' A non-numeric amount is cleared as soon as it is typed, with its own
                        ' message, so the save that follows sees an empty amount.
                        Assert.Equal("", f.TxtImporte.Text)
                        f.Button11.PerformClick()
                    End Sub)
        Assert.Equal("Error solo acepta valores numéricos | No puede dejar campos en blanco o el importe debe ser mayor a 0", Programa.Vistos())
        ' Only the three seeded rows remain, so nothing was saved.
        Assert.Equal("3", Programa.Valor("select count(*) from Caja"))
    End Sub
End Class

<Collection("Programa")>
Public Class CajaGralPruebas

    Private Function CajaGral() As CajaGral
        CajaDatos.Ventas()
        Return Programa.Abrir(Of CajaGral)(Programa.Entrar(), Function(m) m.CajaGralMenuItem)
    End Function

    <Fact>
    Sub LibroDelPeriodoConSuResumenVentaYExportacion()
        Dim f = CajaGral()
        Programa.Ui(Sub()
                        ' Before any search, cash includes the older closed row: 100+300 = 400.
                        Assert.Equal("400,00|150,00|0,00|100,00", String.Join("|", f.Efectivo.Text, f.Tarjeta.Text, f.MercadoPago.Text, f.EfectCaja.Text))
                        f.DateTimePicker1.Value = Date.Today.AddDays(-1)
                        f.DateTimePicker2.Value = Date.Today
                        f.Button1.PerformClick()
                        ' Between yesterday and today only sales 5 and 6 fall in range; the older
                        ' row's date is outside it.
                        Assert.Equal(2, f.DataGridView1.Rows.Count)
                    End Sub)
        ' This report has no withdrawal line, so cash totals just the 300 from sale 5.
        Assert.Equal("Ingreso Efectivo,300,00;Egreso Efectivo,0,00;Efectivo Total,300,00;Ingreso Tarjeta,150,00;Egreso Tarjeta,0,00;Tarjeta Total,150,00;" &
                     "Ingreso MercadoPago,0,00;Egreso MercadoPago,0,00;MercadoPago Total,0,00;Total Factura Fiscal,300,00;Total Factura Manual,150,00;" &
                     "Tarj. de Crédito,--------------;VISA,150,00;Tarj. de Débito,--------------;Transferencias,0,00", Filas(f.DataGridView2))

        Programa.Lanzar(f.DataGridView1, "CellDoubleClick", New DataGridViewCellEventArgs(0, 0))
        Dim venta = Function() Programa.Ui(Function() String.Join("|", f.IdVenta.Text, f.DataGridView3.Rows.Count, f.TotFinal.Text, f.Tarjeta.Text, f.TipoFact.Text, f.EntidadTarj.Text))
        Assert.Equal("5|2|300,00|0,00|Fiscal|", venta())
        ' Button6 moves to the next sale, Button3 moves back, and Button8 closes the detail.
        Programa.Ui(Sub() f.Button6.PerformClick())
        Assert.Equal("6|1|150,00|150,00|Manual|VISA", venta())
        Programa.Ui(Sub() f.Button3.PerformClick())
        Assert.Equal("5|2|300,00|0,00|Fiscal|", venta())
        Programa.Ui(Sub() f.Button8.PerformClick())
        Assert.False(Programa.Ui(Function() f.GroupBox4.Visible))
        ' Once the detail is closed, Tarjeta shows the period's 150,00 card total instead of the
        ' 0,00 shown for sale 5.
        Assert.Equal("150,00", Programa.Ui(Function() f.Tarjeta.Text))

        Dim archivo = Path.GetFullPath("caja.xlsx")
        File.Delete(archivo)
        Programa.Archivo = archivo
        Programa.Ui(Sub() f.Button7.PerformClick())
        ' The confirmation includes the full path the workbook was written to.
        Assert.Equal("Archivo exportado correctamente en: " & archivo, Programa.Vistos())
        Using libro As New XLWorkbook(archivo)
            Dim hoja = libro.Worksheet("Datos")
            Assert.Equal("Descripcion|Venta 5|Venta 6", hoja.Cell("E1").GetString() & "|" & hoja.Cell("E2").GetString() & "|" & hoja.Cell("E3").GetString())
        End Using
    End Sub

    <Fact>
    Sub MovimientoManualCancelarEImporteVacio()
        Dim f = CajaGral()
        Programa.Ui(Sub()
                        ' Button10 cancels the movement started by Button2 and hides its panel
                        ' without saving.
                        f.Button2.PerformClick()
                        f.TxtDescrip.Text = "Nada"
                        f.Button10.PerformClick()
                        Assert.False(f.GroupBox2.Visible)
                        f.Button5.PerformClick()
                        f.TxtDescrip.Text = "Aporte"
                        ' The first save has no amount and is refused; the second, with 500, is
                        ' stored.
                        f.Button11.PerformClick()
                        f.TxtImporte.Text = "500"
                        f.Button11.PerformClick()
                    End Sub)
        Assert.Equal("No puede dejar campos en blanco o el importe debe ser mayor a 0 | Se Guardó Correctamente", Programa.Vistos())
        ' A movement entered on this screen is stored with Cierre 'SI', while the Caja screen
        ' stores 'NO'.
        Assert.Equal($"{Hoy} Aporte Efectivo 500 0 SI Admin", Programa.Valor("select Fecha||' '||Descripcion||' '||TipoCaja||' '||printf('%g %g ', Ingreso, Egreso)||Cierre||' '||Usuario from Caja where Id > 3"))
        ' A manual movement has no sale: its detail opens blank.
        Programa.Ui(Sub() f.Button1.PerformClick())
        ' Row 2 is the 500 movement, listed after the two sales once Button1 searches again.
        Programa.Lanzar(f.DataGridView1, "CellDoubleClick", New DataGridViewCellEventArgs(0, 2))
        Assert.Equal("0|", Programa.Ui(Function() f.IdVenta.Text & "|" & f.TotFinal.Text))
    End Sub
End Class
