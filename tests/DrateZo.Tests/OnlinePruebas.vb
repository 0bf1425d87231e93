Imports System.Reflection
Imports ApiServer

<Collection("Programa")>
Public Class OnlinePruebas
    ' The API login LoginForm1's Load sends, as written there.
    Private Const Clave As String = "<API_PASSWORD>"

    ''' <summary>Starts the API stand-in (after Entrar: its licence answer would close the login screen)
    ''' and logs in as LoginForm1's Load does.</summary>
    Private Shared Function Servidor(Optional conVenta1 As Boolean = False) As ApiStandIn
        ' Listens on port 443 with the default certificate and accepts the user Sistema with
        ' Clave.
        Dim s As New ApiStandIn(443, ApiStandIn.DefaultPfx(), "Sistema", Clave)
        s.Start()
        ' Task.Run moves the async login off the test thread and Result waits for it; the test
        ' stops unless the login succeeds.
        Assert.True(Task.Run(Function() DratezoApiClient.IniciarSesionAsync("Sistema", Clave)).Result.Exitoso)
        If conVenta1 Then ' the online copy of sale 1 and its payment
            ' Sale 1 with 2 of P1, and its 200 cash payment, both under tienda, the Web value the
            ' tests set.
            Task.Run(Function() DratezoApiClient.EnviarVentasAsync("tienda", New List(Of VentaDto) From {New VentaDto With {.IdVenta = 1, .IdProducto = "P1", .Cantidad = 2}})).Wait()
            Task.Run(Function() DratezoApiClient.EnviarPagoVentaAsync("tienda", New PagoVentaDto With {.IdVenta = 1, .TotalFinal = 200, .PagoEfectivo = 200})).Wait()
        End If
        ' The caller stops the server; every test does so in Finally, so port 443 is free for the
        ' next test even after a failed assert.
        Return s
    End Function

    <Fact>
    Sub ElIngresoConWebQuedaEnElServidor()
        Programa.NuevaBase()
        ' Web names the store whose collections the program writes on the server.
        Programa.Consulta("update Parametros set Web = 'tienda'")
        Dim s = Servidor()
        Try
            ' LoginForm1 is not shown (its Load is the licence check): Web is set as the Load reads it.
            Dim login = Programa.Ui(Function()
                                        Dim f As New LoginForm1
                                        ' Parametros.Web goes into the form's private Web field by
                                        ' reflection.
                                        GetType(LoginForm1).GetField("Web", BindingFlags.NonPublic Or BindingFlags.Instance).SetValue(f, Programa.Valor("select Web from Parametros"))
                                        f.UsernameTextBox.Text = "Admin"
                                        f.PasswordTextBox.Text = "admin"
                                        Return f
                                    End Function)
            Programa.Lanzar(login.OK, "Click", EventArgs.Empty)
            ' The test polls the server's control-usuarios collection, since the entry may arrive
            ' after Click returns.
            Assert.True(Programa.Esperar(Function() s.Coleccion("tienda", "control-usuarios").Length > 0))
            Dim e = s.Coleccion("tienda", "control-usuarios").Single()
            ' One entry: user Admin, profile 1 from Usuarios, kind INGRESO.
            Assert.Equal("Admin|1|INGRESO", e("Usuario").ToString() & "|" & e("Perfil").ToString() & "|" & e("Tipo").ToString())
        Finally
            s.Stop()
        End Try
    End Sub

    <Fact>
    Sub ActProdTraeElCatalogo()
        Programa.NuevaBase()
        ' Porcentaje 10 is the rate taken off the professional price for PrecioRalvaTix below.
        Programa.Consulta("update Parametros set Porcentaje = 10")
        ' SH-100 already exists locally with stock 4, to check that the update keeps it.
        Programa.Consulta("insert into Productos (IdProducto, Descripcion, PrecioPublico, CantStock, ControlaStock) values ('SH-100', 'Viejo', 5, 4, 'SI')")
        Dim principal = Programa.Entrar()
        Dim s = Servidor()
        Try
            Dim f = Programa.Abrir(Of ActProd)(principal, Function(m) m.ActProdMenuItem)
            ' Button3 pulls the catalogue; the form closes itself when done, so the test waits for
            ' IsDisposed.
            Programa.Ui(Sub() f.Button3.PerformClick())
            Assert.True(Programa.Esperar(Function() f.IsDisposed))
            Assert.Contains("Se actualizó correctamente", Programa.Vistos())
            Dim t = Programa.Consulta("select IdProducto, Descripcion, PrecioPublico, PrecioProfesional, PrecioRalvaTix, CantStock, Proveedor from Productos order by IdProducto")
            ' SH-100 is updated in place, and the other four codes are added from the catalogue.
            Assert.Equal("AC-050,SH-100,SH-200,TI-310,TI-320", String.Join(",", t.Rows.Cast(Of DataRow).Select(Function(r) r(0))))
            ' Catalogue: SH-100 at 2400 / 2000 from Capilar SA; TI-310 new at 1500 / 1200; professional less 10%.
            Assert.Equal("SH-100|Shampoo neutro 1 l|2400|2000|1800|4|Capilar SA", String.Join("|", t.Rows(1).ItemArray))
            ' A product new to the table starts with stock 0; its third price is 1200 - 120 =
            ' 1080.
            Assert.Equal("TI-310|Tintura 7.1 rubio ceniza|1500|1200|1080|0|Color Norte", String.Join("|", t.Rows(3).ItemArray))
        Finally
            s.Stop()
        End Try
    End Sub

    <Fact>
    Sub StockOnlinePublicaElStockDeACincuenta()
        Programa.NuevaBase()
        Programa.Consulta("update Parametros set Web = 'tienda'")
        ' A recursive CTE makes 120 products, P1 to P120: barcode 77 followed by i, price 100 + i,
        ' stock i % 7.
        Programa.Consulta("with recursive n(i) as (select 1 union all select i + 1 from n where i < 120) " &
                          "insert into Productos (IdProducto, CodigoBarras, Descripcion, PrecioPublico, PrecioProfesional, PrecioSkinHouse, CantStock, ControlaStock) " &
                          "select 'P' || i, '77' || i, 'Producto ' || i, 100 + i, 80, 90, i % 7, 'SI' from n")
        Dim principal = Programa.Entrar()
        Dim s = Servidor()
        Try
            Dim f = Programa.Abrir(Of StockOnline)(principal, Function(m) m.StockOnlineMenuItem)
            Programa.Ui(Sub() f.Button1.PerformClick())
            Assert.True(Programa.Esperar(Function() f.IsDisposed))
            Assert.Contains("Se realizó la actualización de stock correctamente", Programa.Vistos())
            ' The 120 products reach the server in batches of 50, 50 and the remaining 20.
            Assert.Equal({50, 50, 20}, s.LotesStock)
            Dim p = s.Coleccion("tienda", "stock").Single(Function(x) x("IdProducto").ToString() = "P100")
            ' For i = 100: barcode 77100, price 100 + 100 = 200, and stock 100 % 7 = 2.
            Assert.Equal("77100|200|2", p("CodigoBarras").ToString() & "|" & p("PrecioPublico").ToString() & "|" & p("CantStock").ToString())
        Finally
            s.Stop()
        End Try
    End Sub

    ' IngProducto leaves PrecioSkinHouse out (0 by the schema's default). The test makes no login:
    ' the first call gets 401 and the client logs in again with LoginForm1's password.
    <Fact>
    Sub StockOnlinePublicaLoIngresadoTrasVolverAEntrar()
        Programa.NuevaBase()
        Programa.Consulta("update Parametros set Web = 'tienda'")
        Dim principal = Programa.Entrar()
        ' The product is saved through the IngProducto screen, so the row holds only what that
        ' form writes.
        Dim i = Programa.Abrir(Of IngProducto)(principal, Function(m) m.IngProductoMenuItem)
        Programa.Ui(Sub()
                        i.TxtCodigo.Text = "SH-01"
                        i.TxtCodBarras.Text = "7790001"
                        i.TxtDescrip.Text = "Shampoo"
                        i.TxtPrecioPublico.Text = "1500"
                        i.TxtStock.Text = "12"
                        i.Button7.PerformClick()
                    End Sub)
        Dim s As New ApiStandIn(443, ApiStandIn.DefaultPfx(), "Sistema", Clave)
        s.Start()
        Try
            Dim f = Programa.Abrir(Of StockOnline)(principal, Function(m) m.StockOnlineMenuItem)
            Programa.Ui(Sub() f.Button1.PerformClick())
            Assert.True(Programa.Esperar(Function() f.IsDisposed))
            Assert.Contains("Se realizó la actualización de stock correctamente", Programa.Vistos())
            ' Single: the new product is the only one in the store's stock collection.
            Dim p = s.Coleccion("tienda", "stock").Single()
            Assert.Equal("SH-01|1500|0|12", String.Join("|", {"IdProducto", "PrecioPublico", "PrecioSkinHouse", "CantStock"}.Select(Function(c) p(c).ToString())))
        Finally
            s.Stop()
        End Try
    End Sub

    <Fact>
    Sub LaLicenciaQueElServidorNoConoceSeRechaza()
        Programa.NuevaBase()
        Dim s = Servidor()
        Try
            ' As LoginForm1's Load asks (Parametros.Licencia): a completed check of a licence that does not exist.
            Dim r = Task.Run(Function() DratezoApiClient.VerificarLicenciaAsync(Programa.Valor("select Licencia from Parametros"))).Result
            ' Exitoso tells that the check completed and Existe that the licence was found; here
            ' only the first holds.
            Assert.True(r.Exitoso AndAlso Not r.Existe)
            Assert.Equal("La licencia no existe en el sistema.", r.Mensaje)
        Finally
            s.Stop()
        End Try
    End Sub

    ''' <summary>BuscarVentasPruebas' sales with Web set and the screen closed and opened again (its Load reads Web) on sale 1.</summary>
    Private Shared Function VentaOnline() As BuscarVentas
        Dim b As New BuscarVentasPruebas
        ' b.Pantalla opens the first screen on those sales.
        Dim primera = b.Pantalla()
        ' The first screen has already read Web, so the change only takes effect on the screen
        ' opened next.
        Programa.Consulta("update Parametros set Web = 'tienda'")
        Programa.Ui(Sub() primera.Close())
        Return b.Detalle(Programa.Abrir(Of BuscarVentas)(Programa.Ui(Function() Global.DrateZo.My.MyProject.Forms.MDIParent1), Function(m) m.BuscarVentasMenuItem), "Admin", 0)
    End Function

    <Fact>
    Sub LaAnulacionBorraLaVentaOnline()
        Dim f = VentaOnline()
        ' True puts sale 1 and its payment on the server first.
        Dim s = Servidor(True)
        Try
            Assert.Single(s.Coleccion("tienda", "ventas"))
            Programa.Ui(Sub() f.Button2.PerformClick())
            ' The message comes after the online delete, so Mensajes is polled directly instead of
            ' waiting on Vistos.
            Assert.True(Programa.Esperar(Function() Programa.Mensajes.Contains("La Venta fue eliminida correctamente")))
            Assert.Empty(s.Coleccion("tienda", "ventas"))
            ' The payment goes along with the sale.
            Assert.Empty(s.Coleccion("tienda", "pagos"))
        Finally
            s.Stop()
        End Try
    End Sub

    <Fact>
    Sub ElCambioDePagoLlegaAlServidor()
        Dim f = VentaOnline()
        Dim s = Servidor(True)
        Try
            Programa.Ui(Sub()
                            ' After Button10, the split changes to 150 cash plus 50 MercadoPago,
                            ' and Button9 saves it.
                            f.Button10.PerformClick()
                            f.TxtEfect.Text = "150"
                            f.MImporte.Text = "50"
                            f.Button9.PerformClick()
                        End Sub)
            Assert.True(Programa.Esperar(Function() Programa.Mensajes.Contains("Se modificó correctamente")))
            Dim p = s.Coleccion("tienda", "pagos").Single()
            ' The server's copy keeps TotalFinal 200, now made of 150 + 50.
            Assert.Equal("1|150|50|200", p("IdVenta").ToString() & "|" & p("PagoEfectivo").ToString() & "|" & p("PagoMercadoPago").ToString() & "|" & p("TotalFinal").ToString())
        Finally
            s.Stop()
        End Try
    End Sub
    <Fact>
    Sub AnularUnaVentaQueElServidorNoTieneAvisaYSigue()
        Dim f = VentaOnline()
        ' Without True the server has no sale 1, so its online delete fails.
        Dim s = Servidor()
        Try
            Programa.Ui(Sub() f.Button2.PerformClick())
            Assert.True(Programa.Esperar(Function() Programa.Mensajes.Contains("La Venta fue eliminida correctamente")))
            ' The failed online delete asks whether to go on; Programa.Boton answers Yes, and the
            ' local deletion completes.
            Assert.Contains("Error en servidor online no se puede eliminar en este momento | Desea continuar de todos modos?", Programa.Vistos())
        Finally
            s.Stop()
        End Try
    End Sub
End Class
