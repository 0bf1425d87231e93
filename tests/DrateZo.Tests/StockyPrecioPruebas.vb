''' <summary>
''' Tests the price-and-stock lookup screen. A product is picked either by scanning its barcode and
''' pressing Enter, or by filtering the search grid and double-clicking a row. Either way, the
''' detail grid DataGridView2 fills with label/value rows. Ficha flattens that grid into one string
''' so a whole card can be compared in one assert.
''' </summary>
<Collection("Programa")>
Public Class StockyPrecioPruebas

    ''' <summary>
    ''' Reads the grid on the UI thread and joins each row as label=value, with ';' between rows.
    ''' </summary>
    Private Shared Function Ficha(f As StockyPrecio) As String
        Return Programa.Ui(Function() String.Join(";", f.DataGridView2.Rows.Cast(Of DataGridViewRow).Select(Function(r) r.Cells(0).Value & "=" & r.Cells(1).Value)))
    End Function

    <Fact>
    Sub MuestraPrecioStockYUltimaVentaPorCodigoOBusqueda()
        Programa.NuevaBase()
        ' P1 has two sales on different days and P2 has none, so the two cards cover both forms of
        ' the last-sold row.
        Programa.Consulta("insert into Productos (IdProducto, CodigoBarras, Descripcion, PrecioPublico, PrecioProfesional, CantStock, ControlaStock) values " &
                          "('P1','779001','Crema facial',1500.5,1200,7,'SI'), ('P2','779002','Gel frío',800,700,3,'SI');" &
                          "insert into Ventas (IdVenta, Fecha, IdProducto, Descripcion, Cantidad) values (1,'2024-03-01','P1','Crema facial',1), (2,'2024-03-15','P1','Crema facial',1)")
        Dim f = Programa.Abrir(Of StockyPrecio)(Programa.Entrar(), Function(m) m.StockyPrecioMenuItem)
        Programa.Ui(Sub() f.TextBox1.Text = "779001")
        Programa.Lanzar(f.TextBox1, "KeyPress", New KeyPressEventArgs(ChrW(13)))
        ' Expected money and date strings are formatted on the UI thread, so they use the same
        ' culture as the screen; for example, 1500.5 is shown with two decimals.
        Dim n = Function(x As Double) Programa.Ui(Function() FormatNumber(x, 2))
        ' Último Vendido shows the later of P1's two sale dates, not the first one.
        Assert.Equal($"IdProducto=P1;Descripción=Crema facial;Cantidad en Stock=7;Precio Público=$ {n(1500.5)};Precio Profesional=$ {n(1200)};Último Vendido={Programa.Ui(Function() FormatDateTime(#3/15/2024#, DateFormat.ShortDate))}", Ficha(f))

        Programa.Ui(Sub() f.TextBox2.Text = "frío")
        ' Only Gel frío matches the filter, so the grid has exactly one row and row 0 is P2.
        Assert.Equal(1, Programa.Ui(Function() f.DataGridView1.Rows.Count))
        Programa.Lanzar(f.DataGridView1, "CellDoubleClick", New DataGridViewCellEventArgs(0, 0))
        ' P2 has no sales, so the last-sold row reads Sin registro instead of a date.
        Assert.Equal($"IdProducto=P2;Descripción=Gel frío;Cantidad en Stock=3;Precio Público=$ {n(800)};Precio Profesional=$ {n(700)};Último Vendido=Sin registro", Ficha(f))
    End Sub

    <Fact>
    Sub AvisaSiNoEncuentraElCodigo()
        Programa.NuevaBase()
        Dim f = Programa.Abrir(Of StockyPrecio)(Programa.Entrar(), Function(m) m.StockyPrecioMenuItem)
        Programa.Ui(Sub() f.TextBox1.Text = "000")
        ' An unknown barcode only shows a message; Contains accepts it anywhere in the shown text.
        Programa.Lanzar(f.TextBox1, "KeyPress", New KeyPressEventArgs(ChrW(13)))
        Assert.Contains("No se encuentra el Código de Barras ingresado", Programa.Vistos())
    End Sub
End Class
