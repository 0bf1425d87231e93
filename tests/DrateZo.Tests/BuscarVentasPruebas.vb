Imports System.IO
Imports ClosedXML.Excel

''' <summary>BuscarVentas (Caja > Buscar Ventas): sales searched, shown, changed and annulled.</summary>
<Collection("Programa")>
Public Class BuscarVentasPruebas
    ''' <summary>
    ''' xUnit builds a new instance for each test, so these dates are taken when each test starts,
    ''' in the yyyy-MM-dd text the SQL rows use.
    ''' </summary>
    ReadOnly hoy As String = Date.Today.ToString("yyyy-MM-dd"), ayer As String = Date.Today.AddDays(-1).ToString("yyyy-MM-dd")

    ''' <summary>Sale 1 today by Admin (2 x P1 at 100, cash, fiscal, on customer 7's account), sale 2
    ''' today by Vend (P1 and P2, 150 by debit card), sale 3 yesterday by Admin; the screen from the menu.</summary>
    Function Pantalla(Optional impresora As String = "EPSON 1GEN", Optional usuario As String = "Admin") As BuscarVentas
        Programa.NuevaBase()
        ' Like "AFIP*" matches both AFIP modes; for example, Pantalla("AFIP ELECTRONICA") stores
        ' port '3' and the default "EPSON 1GEN" stores 'COM1'. Customer 7 starts with a balance of
        ' 500 and an account entry of 200 for sale 1; the annulment test expects 300 afterwards.
        ' Sale 1 has the only Caja row and CompAfip Id 1.
        Programa.Consulta($"update Parametros set Impresora = '{impresora}', Puerto = '{If(impresora Like "AFIP*", "3", "COM1")}', Velocidad = '9600', IP = 'Tickets', PuntoVta = '3', Cuit = '20123456789';
            insert into Usuarios values ('Vend', 'v', '2');
            insert into TarjetasCredito values ('VISA', 'SI');
            insert into Clientes (CodCliente, DescCliente, Documento, Facturacion, Saldo) values ('7', 'Ana Perez', '20111222', 'Consumidor Final', 500), ('8', 'Bruno Diaz', '30', 'Consumidor Final', 0);
            insert into Productos (IdProducto, Descripcion, PrecioRalvaTix, CantStock, ControlaStock) values ('P1', 'Crema', 40, 5, 'SI'), ('P2', 'Corte', 0, 0, 'NO');
            insert into Ventas values (1, '{hoy}', 'P1', 'Crema', 2, 100, 0, 0, 100, 'Contado', 'Admin', '7'),
              (2, '{hoy}', 'P1', 'Crema', 1, 100, 0, 0, 100, 'Contado', 'Vend', '-'), (2, '{hoy}', 'P2', 'Corte', 1, 50, 0, 0, 50, 'Contado', 'Vend', '-'),
              (3, '{ayer}', 'P1', 'Crema', 1, 100, 0, 0, 100, 'Contado', 'Admin', '-');
            insert into PagoVentas values (1, '{hoy}', '10:00:00', 200, 0, 0, 0, 0, 200, 200, 0, 0, 'NO', '-', '-', '-', '', 'Fiscal', '15', ''),
              (2, '{hoy}', '11:00:00', 150, 0, 0, 0, 0, 150, 0, 0, 150, 'DEBITO', 'MAESTRO', '99', '-', '', 'Manual', '', ''),
              (3, '{ayer}', '12:00:00', 100, 0, 0, 0, 0, 100, 100, 0, 0, 'NO', '-', '-', '-', '', 'Manual', '', '');
            insert into Caja (IdVenta, Fecha, Hora, Descripcion, TipoCaja, Ingreso, Egreso, Cierre, Usuario) values (1, '{hoy}', '10:00:00', 'Venta', 'Efectivo', 200, 0, 'NO', 'Admin');
            insert into ClientesCC values ('7', 1, '{hoy}', 'INGRESO', 200, 'Admin');
            insert into CompAfip (IdVenta, Fecha, TipoComp, Total, CAE, VencCAE, PuntoVta, NumeroComp) values ('1', '{hoy}', '006', 200, '75123456789012', '20991231', 3, 15)")
        ' The screen is opened from the main menu after logging in as the given user, so the
        ' user's rights apply to what the screen allows.
        Return Programa.Abrir(Of BuscarVentas)(Programa.Entrar(usuario), Function(m) m.BuscarVentasMenuItem)
    End Function

    ''' <summary>The sales of the dates shown by the given user, and the detail of the sale in the given row.</summary>
    Function Detalle(f As BuscarVentas, usuario As String, fila As Integer) As BuscarVentas
        ' Dato1 filters by user and Button1 runs the search; a row must be listed before it can be
        ' double-clicked.
        Programa.Ui(Sub()
                        f.Dato1.Text = usuario
                        f.Button1.PerformClick()
                    End Sub)
        ' The double-click is raised on column 0 of the given row, which opens that sale's detail.
        Programa.Lanzar(f.DataGridView1, "CellDoubleClick", New DataGridViewCellEventArgs(0, fila))
        Return f
    End Function

    ''' <summary>
    ''' The four figures read left to right are count, units, amount and average, joined in that
    ''' order.
    ''' </summary>
    Function Totales(f As BuscarVentas) As String
        Return Programa.Ui(Function() String.Join(" ", f.TxtCant.Text, f.TxtCantProd.Text, f.TxtImpVend.Text, f.TxtPromVen.Text))
    End Function

    <Fact>
    Sub BuscaPorFechasYCamposConTotales()
        Dim f = Pantalla()
        Programa.Ui(Sub()
                        f.Dato1.Text = "Admin"
                        f.Button1.PerformClick()
                    End Sub)
        ' For Admin today, only sale 1 matches: 1 row, 2 units, $200 and an average of $200.
        Assert.Equal("1 2 $200,00 $200,00", Totales(f))
        ' Typing into the filter refreshes the totals by itself; no search click follows.
        Programa.Ui(Sub() StockAyuda.Teclear(f.Dato1, "%"))
        ' With "%" both of today's sales match. There are three product rows and 2+1+1 = 4 units.
        ' The amount is 200+150 = $350, and 350 over the two sales gives $175.
        Assert.Equal("3 4 $350,00 $175,00", Totales(f))
        Programa.Ui(Sub()
                        f.CheckBox3.Checked = True
                        StockAyuda.Teclear(f.Dato2, "P2")
                    End Sub)
        ' Filtering by product P2 leaves only sale 2's Corte row: 1 row and 1 unit. The amount is
        ' still sale 2's full $150, not the row's 50.
        Assert.Equal("1 1 $150,00 $150,00", Totales(f))
        Programa.Ui(Sub()
                        f.CheckBox3.Checked = False
                        f.DateTimePicker1.Value = Date.Today.AddDays(-1)
                        StockAyuda.Teclear(f.Dato1, "Admin")
                    End Sub)
        ' From yesterday, Admin's sales 1 and 3 match: 2 rows, 2+1 = 3 units and 200+100 = $300,
        ' which averages $150.
        Assert.Equal("2 3 $300,00 $150,00", Totales(f))
    End Sub

    <Fact>
    Sub CuentaLasUnidadesPorProducto()
        Dim f = Pantalla()
        Programa.Ui(Sub()
                        f.CheckBox2.Checked = False
                        f.Button12.PerformClick()
                    End Sub)
        ' P1 counts 2 units from sale 1 and 1 from sale 2, while yesterday's sale 3 stays out, so
        ' 3. With P2's single unit, the closing row has an empty first cell and a total of 4.
        Assert.Equal("P1 Crema 3|P2 Corte 1| Total 4", Programa.Ui(Function() String.Join("|", f.DataGridView1.Rows.Cast(Of DataGridViewRow).Select(Function(r) String.Join(" ", r.Cells(0).Value, r.Cells(1).Value, r.Cells(2).Value)))))
        Assert.Equal("4", Programa.Ui(Function() f.TxtCantProd.Text))
    End Sub

    <Fact>
    Sub ExportaLasVentas()
        Dim f = Pantalla()
        Dim archivo = Path.GetFullPath("ventas.xlsx")
        File.Delete(archivo)
        ' The export writes to the path set in Programa.Archivo. The file is deleted first so the
        ' workbook read below is this run's.
        Programa.Archivo = archivo
        Programa.Ui(Sub()
                        f.Dato1.Text = "%"
                        f.Button1.PerformClick()
                        f.Button8.PerformClick()
                    End Sub)
        Assert.Contains("Archivo exportado correctamente", Programa.Vistos())
        Using libro As New XLWorkbook(archivo)
            Dim hoja = libro.Worksheet("Datos")
            Assert.Equal("IdVenta Descripcion", hoja.Cell(1, 1).GetString() & " " & hoja.Cell(1, 6).GetString())
            ' Row 1 holds the headers, and rows 2 to 4 are the product rows in sale order. Row 4
            ' is therefore sale 2's second line, Corte.
            Assert.Equal("2 Corte", hoja.Cell(4, 1).GetString() & " " & hoja.Cell(4, 6).GetString())
        End Using
    End Sub

    <Fact>
    Sub MuestraUnaVentaLaSiguienteYLaAnterior()
        Dim f = Detalle(Pantalla(), "%", 0)
        Dim venta = Function() Programa.Ui(Function() String.Join(" ", f.IdVenta.Text, f.DataGridView2.Rows.Count, f.TotFinal.Text, f.Efect.Text, f.Tarjeta.Text, f.EntidadTarj.Text, f.TipoFact.Text, f.Cliente.Text))
        Assert.True(Programa.Ui(Function() f.GroupBox4.Visible))
        ' Sale 1 has one product row, a total of 200 paid all in cash, no card entity, a fiscal
        ' ticket and customer 7.
        Assert.Equal("1 1 200,00 200,00 0,00 - Fiscal 7", venta())
        ' Button3 moves to the next sale, Button5 moves back, and Button4 closes the detail panel.
        Programa.Ui(Sub() f.Button3.PerformClick())
        Assert.Equal("2 2 150,00 0,00 150,00 MAESTRO Manual -", venta())
        Programa.Ui(Sub() f.Button5.PerformClick())
        Assert.Equal("1 1 200,00 200,00 0,00 - Fiscal 7", venta())
        Programa.Ui(Sub() f.Button4.PerformClick())
        Assert.False(Programa.Ui(Function() f.GroupBox4.Visible))
    End Sub

    <Fact>
    Sub CambiaElPagoATarjetaYTransferenciaCuandoNoQuedaResto()
        Dim f = Detalle(Pantalla(), "Admin", 0)
        Programa.Ui(Sub()
                        ' Cash is 50, then a card line of 100 in 3 instalments with coupon 123,
                        ' then a line of the third payment type for 30 with coupon T9. That makes
                        ' 50+100+30 = 180 against a total of 200, so 20 remains and saving is
                        ' refused.
                        f.Button10.PerformClick()
                        f.TxtEfect.Text = "50"
                        f.Cuotas.Text = "3"
                        f.CuponNumero.Text = "123"
                        f.TxtTarj.Text = "100"
                        f.Button11.PerformClick()
                        f.TipoTarjeta.SelectedIndex = 2
                        f.CuponNumero.Text = "T9"
                        f.TxtTarj.Text = "30"
                        f.Button11.PerformClick()
                        f.Button9.PerformClick()
                    End Sub)
        Assert.Equal("El resto tiene q ser 0", Programa.Vistos())
        ' After the refusal, the stored payment is still the original 200 in cash.
        Assert.Equal("200", Programa.Valor("select PagoEfectivo from PagoVentas where IdVenta = 1"))
        Programa.Ui(Sub()
                        ' The text "20x" is not a number, so the remainder still does not reach 0.
                        f.MImporte.Text = "20x"
                        f.Button9.PerformClick()
                    End Sub)
        Assert.Equal("El resto tiene q ser 0", Programa.Vistos())
        Programa.Ui(Sub()
                        ' With 20 in MImporte the payments sum to 50+100+30+20 = 200, and the save
                        ' goes through.
                        f.MImporte.Text = "20"
                        f.Button9.PerformClick()
                    End Sub)
        Assert.Equal("Se modificó correctamente", Programa.Vistos())
        ' Both card lines are stored in one row: amounts 100+30 = 130, with types, entities and
        ' coupons joined by "/". The transfer has no instalments, so it shows "-".
        Assert.Equal("50 20 130 CREDITO/TRANSFERENCIA VISA/TRANSFERENCIA 123/T9 3/-",
                     Programa.Valor("select printf('%g %g %g ', PagoEfectivo, PagoMercadoPago, PagoTarjeta)||TipoTarjeta||' '||EntidadTarjeta||' '||CuponTarjeta||' '||CuotasTarjeta from PagoVentas where IdVenta = 1"))
        ' The Caja row for sale 1 is split into one row per payment type, with the same amounts as
        ' PagoVentas.
        Assert.Equal("Efectivo 50|MercadoPago 20|Tarjeta 130", String.Join("|", Programa.Consulta("select TipoCaja||' '||printf('%g', Ingreso) from Caja where IdVenta = 1 order by TipoCaja").Rows.Cast(Of DataRow).Select(Function(r) r(0))))
    End Sub

    <Fact>
    Sub CambiaElClienteDeLaVenta()
        Dim f = Detalle(Pantalla(), "Admin", 0)
        Dim lista = Modal(Of Clientes)(f.Button13)
        Programa.Ui(Sub()
                        ' Row 1 of the customer list is customer 8, so that customer becomes the
                        ' sale's customer.
                        lista.DataGridView1.CurrentCell = lista.DataGridView1.Item(0, 1)
                        lista.Button1.PerformClick()
                    End Sub)
        ' The test waits because the confirmation comes after the list window's click returns.
        Assert.True(Programa.Esperar(Function() Programa.Mensajes.Contains("Cliente modificado")))
        Assert.Equal("8", Programa.Valor("select Cliente from Ventas where IdVenta = 1"))
    End Sub

    <Theory>
    <InlineData("EPSON 1GEN", "Abre comprobante B: Cliente General DNI 99999995 Fact Nro 15")>
    <InlineData("HASAR 1GEN", "Abre TICKET_NOTA_CREDITO_B 15")>
    <InlineData("HASAR 2GEN", "Comprobante 00000001 abierto: TIQUE_NOTA_CREDITO")>
    Sub AnulaUnaVentaConNotaDeCredito(impresora As String, apertura As String)
        ' The printer output is read from Impresora.txt, so an old file is deleted first to avoid
        ' matching an earlier run.
        File.Delete("Impresora.txt")
        Dim f = Detalle(Pantalla(impresora), "Admin", 0)
        Programa.Ui(Sub() f.Button2.PerformClick())
        Assert.Contains("La Venta fue eliminida correctamente", Programa.Vistos())
        Dim cinta = File.ReadAllText("Impresora.txt")
        Assert.Contains($"{impresora} | {apertura}", cinta)
        Assert.Contains("cerrado, total 200.00, pagado 200.00", cinta)
        ' Annulling returns sale 1's 2 units, taking P1's stock from 5 to 7. It removes the sale,
        ' payment, Caja and account rows, and takes the 200 off customer 7's balance, leaving 500
        ' − 200 = 300.
        Assert.Equal("7 0 0 0 0 300", Programa.Valor("select (select CantStock from Productos where IdProducto = 'P1')||' '||(select count(*) from Ventas where IdVenta = 1)||' '||" &
                                                     "(select count(*) from PagoVentas where IdVenta = 1)||' '||(select count(*) from Caja)||' '||(select count(*) from ClientesCC)||' '||(select printf('%g', Saldo) from Clientes where CodCliente = '7')"))
        Assert.Equal("1 P1 2 100 Admin", Programa.Valor("select IdVenta||' '||IdProducto||' '||Cantidad||' '||printf('%g', PrecioVta)||' '||Usuario2 from VentasEliminadas"))
        ' The credit note is stored as a second CompAfip row, so it gets Id 2 after the seeded Id
        ' 1, with type 110 and the sale's total of 200.
        Assert.Equal("110 200", Programa.Valor("select TipoComp||' '||printf('%g', Total) from CompAfip where Id = 2"))
    End Sub

    <Fact>
    Sub UnVendedorNoCambiaNiAnulaVentasDeOtroDia()
        Dim f = Pantalla(usuario:="Vend")
        ' The range starts yesterday, so row 1 of Admin's sales is yesterday's sale 3.
        Programa.Ui(Sub() f.DateTimePicker1.Value = Date.Today.AddDays(-1))
        Detalle(f, "Admin", 1)
        Assert.Equal("3", Programa.Ui(Function() f.IdVenta.Text))
        Programa.Ui(Sub() f.Button2.PerformClick())
        ' Annulling another day's sale as Vend shows no message. The counts below show that
        ' nothing was removed either.
        Assert.Equal("", Programa.Vistos())
        Programa.Ui(Sub() f.Button10.PerformClick())
        Assert.Equal("Solo se puede modificar los pagos del dia", Programa.Vistos())
        Assert.Equal("1 1", Programa.Valor("select (select count(*) from Ventas where IdVenta = 3)||' '||(select count(*) from PagoVentas where IdVenta = 3)"))
    End Sub

    <Fact>
    Sub ReimprimeElTiqueFiscal()
        ' The reprint button is only checked to be visible in an AFIP mode.
        Dim f = Detalle(Pantalla("AFIP ELECTRONICA"), "Admin", 0)
        Assert.True(Programa.Ui(Function() f.Button15.Visible))
        Dim reimprimir = Function()
                             Programa.Ui(Sub() f.Button15.PerformClick())
                             Dim qr = Programa.Ui(Function() f.QrCodeImgControl1.Text)
                             Assert.StartsWith("https://www.afip.gob.ar/fe/qr/?p=", qr)
                             Return Text.Encoding.ASCII.GetString(Convert.FromBase64String(qr.Substring(33)))
                         End Function
        ' For sale 1, the authorisation code is the CAE stored in its CompAfip row.
        Assert.Contains("""codAut"":""75123456789012""", reimprimir())
        ' A fiscal sale with no CompAfip row has no CAE of its own: the one reprinted before is not carried over.
        Programa.Consulta("update PagoVentas set TipoFact = 'Fiscal', NumeroFact = '16' where IdVenta = 2")
        ' Filtering on Vend lists only sale 2, so row 0 is that sale.
        Detalle(f, "Vend", 0)
        Dim datos = reimprimir()
        Assert.Contains("""nroCmp"":16,", datos)
        Assert.Contains("""codAut"":""""", datos)
    End Sub
End Class
