''' <summary>
''' Tests the stock-out screen from start to finish. Each test makes a fresh database, seeds
''' products, logs in and opens the screen from the main menu. It then types codes followed by Enter
''' and queues the answers the screen's prompts will take. Shown messages are read back through
''' Programa.Vistos, joined by " | ", and the database is queried afterwards to check both stock and
''' the movement log.
''' </summary>
<Collection("Programa")>
Public Class SalidaStockPruebas

    <Fact>
    Sub BajaElStockSinPasarDeCeroYRegistraElEgreso()
        Programa.NuevaBase()
        StockAyuda.Producto("P1", "7791", 5, costo:=100)
        StockAyuda.Producto("P2", "7792", 4, costo:=50)
        Dim f = Programa.Abrir(Of SalidaStock)(Programa.Entrar(), Function(m) m.SalidaStockMenuItem)
        ' The queued answers are taken in order, one for each product entered: 2 units of P1, then
        ' 3 of P2, as the later stock and movement rows confirm.
        Programa.Respuestas.Enqueue("2")
        Programa.Respuestas.Enqueue("3")
        Programa.Ui(Sub()
                        f.CheckBox1.Checked = True
                        ' P1 is looked up by product id and P2 by its barcode 7792, so both kinds
                        ' of lookup are exercised.
                        StockAyuda.Teclear(f.TextBox1, "P1")
                        StockAyuda.Teclear(f.TextBox1, "7792")
                        ' TxtCantidad totals the queued quantities before anything is saved: 2 + 3
                        ' = 5.
                        Assert.Equal("5", f.TxtCantidad.Text)
                    End Sub)
        ' Meanwhile the till sold 3 of P2: the 3 taken out leave 0, not -2.
        Programa.Consulta("update Productos set CantStock = 1 where IdProducto = 'P2'")
        ' The outside stock change happens after the products were loaded but before confirming,
        ' so the save has to work from the stock as it is now.
        Programa.Ui(Sub()
                        f.TxtFact.Text = "Rotura"
                        f.Button7.PerformClick()
                    End Sub)
        ' The count in the message is units, not rows: 2 + 3 = 5.
        Assert.Equal("Se Actualizaron correctamente 5 Productos", Programa.Vistos())
        Assert.Equal("3", Programa.Valor("select CantStock from Productos where IdProducto = 'P1'"))
        Assert.Equal("0", Programa.Valor("select CantStock from Productos where IdProducto = 'P2'"))
        Dim hoy = Date.Today.ToString()
        ' Each movement row carries the unit cost and the line total: 2 × 100 = 200 and 3 × 50 =
        ' 150. P2 logs the requested 3 even though only 1 was left.
        Assert.Equal({$"{hoy}|EGRESO|P1|Producto P1|2|100|200|NO|Rotura|Admin", $"{hoy}|EGRESO|P2|Producto P2|3|50|150|NO|Rotura|Admin"},
                     Programa.Consulta("select * from MovimientosStock order by IdProducto").Rows.Cast(Of DataRow).Select(Function(r) String.Join("|", r.ItemArray)))
    End Sub

    <Fact>
    Sub AvisaFaltaDeStockYMotivoVacio()
        Programa.NuevaBase()
        StockAyuda.Producto("P1", "7791", 5)
        Dim f = Programa.Abrir(Of SalidaStock)(Programa.Entrar(), Function(m) m.SalidaStockMenuItem)
        ' 9 is more than the 5 in stock, so the quantity is refused.
        Programa.Respuestas.Enqueue("9")
        Programa.Ui(Sub()
                        f.CheckBox1.Checked = True
                        StockAyuda.Teclear(f.TextBox1, "P1")
                        ' Confirming while TxtFact is still empty produces the second message,
                        ' which is read back after the first.
                        f.Button7.PerformClick()
                    End Sub)
        Assert.Equal("El producto seleccionado no tiene stock para dar salida | El Motivo no puede estar vacío", Programa.Vistos())
        ' Neither refusal changed the database, so the stock stays at 5.
        Assert.Equal("5", Programa.Valor("select CantStock from Productos"))
    End Sub
End Class
