''' <summary>
''' Checks the new-product screen: it lists the providers from Proveedores with the first one
''' chosen, saves the typed fields as one Productos row and closes, and refuses a barcode already in
''' use, leaving the table as it was.
''' </summary>
<Collection("Programa")>
Public Class IngProductoPruebas

    <Fact>
    Sub GuardaUnProductoNuevoConSuProveedor()
        Programa.NuevaBase()
        Programa.Consulta("insert into Proveedores values ('Distribuidora Sur'); insert into Proveedores values ('Norte')")
        Dim f = Programa.Abrir(Of IngProducto)(Programa.Entrar(), Function(m) m.IngProductoMenuItem)
        Programa.Ui(Sub()
                        Assert.Equal({"Distribuidora Sur", "Norte"}, f.cbProveedor.Items.Cast(Of String))
                        Assert.Equal("Distribuidora Sur", f.cbProveedor.Text)
                        f.cbProveedor.Text = "Norte"
                        f.TxtCodigo.Text = "SH-01"
                        f.TxtCodBarras.Text = "7790001"
                        f.TxtDescrip.Text = "Shampoo D'Oro"
                        ' The comma is the decimal mark of the es-ES culture, so 1500,5 is stored
                        ' as 1500.5; the blank professional price and the untyped PrecioRalvaTix
                        ' are stored as 0, and ControlaStock comes out SI.
                        f.TxtPrecioPublico.Text = "1500,5"
                        f.TxtPrecioProfesional.Text = ""
                        f.TxtStock.Text = "12"
                        f.Button7.PerformClick()
                    End Sub)
        Assert.Equal("Se Ingreso Correctamente", Programa.Vistos())
        Assert.True(Programa.Ui(Function() f.IsDisposed))
        Dim r = Programa.Consulta("select * from Productos").Rows.Cast(Of DataRow).Single()
        ' Read back with the invariant culture so the stored decimal shows a point.
        Assert.Equal({"SH-01", "7790001", "Shampoo D'Oro", "1500.5", "0", "0", "12", "SI", "Norte"},
                     {r("IdProducto"), r("CodigoBarras"), r("Descripcion"), r("PrecioPublico"), r("PrecioProfesional"), r("PrecioRalvaTix"), r("CantStock"), r("ControlaStock"), r("Proveedor")}.Select(Function(v) Convert.ToString(v, Globalization.CultureInfo.InvariantCulture)))
    End Sub

    <Fact>
    Sub RechazaUnCodigoDeBarrasRepetido()
        Programa.NuevaBase()
        StockAyuda.Producto("SH-01", "7790001", 3)
        Dim f = Programa.Abrir(Of IngProducto)(Programa.Entrar(), Function(m) m.IngProductoMenuItem)
        Programa.Ui(Sub()
                        f.TxtCodigo.Text = "SH-02"
                        f.TxtCodBarras.Text = "7790001"
                        f.Button7.PerformClick()
                    End Sub)
        Assert.Equal("Se a encontrado un error, verifique codigo de producto y de barras", Programa.Vistos())
        ' Still only the first product.
        Assert.Equal("1", Programa.Valor("select count(*) from Productos"))
    End Sub
End Class
