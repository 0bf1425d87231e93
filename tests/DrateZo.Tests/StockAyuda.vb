''' <summary>Typing a code and pressing Enter on the stock screens, and their test data.</summary>
Public Module StockAyuda
    ''' <summary>Types the text and presses Enter in the box (on the UI thread).</summary>
    Public Sub Teclear(caja As TextBox, texto As String)
        caja.Text = texto
        Programa.Lanzar(caja, "KeyPress", New KeyPressEventArgs(ChrW(13)))
    End Sub

    ''' <summary>A product in the shop (Productos), stock-controlled.</summary>
    Public Sub Producto(id As String, barras As String, stock As Integer, Optional precio As Double = 100, Optional profesional As Double = 80, Optional costo As Double = 50, Optional controla As String = "SI")
        Programa.Consulta(String.Format(Globalization.CultureInfo.InvariantCulture,
            "insert into Productos (IdProducto, CodigoBarras, Descripcion, PrecioPublico, PrecioProfesional, PrecioRalvaTix, CantStock, ControlaStock, Proveedor) values ('{0}', '{1}', 'Producto {0}', {2}, {3}, {4}, {5}, '{6}', 'Sur')",
            id, barras, precio, profesional, costo, stock, controla))
    End Sub

    ''' <summary>A product in the warehouse (ProductosDeposito).</summary>
    Public Sub EnDeposito(id As String, barras As String, stock As Integer, factura As String)
        Programa.Consulta($"insert into ProductosDeposito values ('{id}', '{barras}', 'Producto {id}', {stock}, '{factura}')")
    End Sub
End Module
