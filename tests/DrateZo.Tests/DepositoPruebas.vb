''' <summary>The warehouse screens: receiving (DepositoIngreso), taking out (DepositoEgreso) and
''' moving goods to the shop (DepositoAsignar).</summary>
<Collection("Programa")>
Public Class DepositoPruebas

    ''' <summary>
    ''' Every ProductosDeposito row as its values joined with "|", ordered by IdProducto, so one
    ''' assertion checks the whole warehouse table; the expected strings read as code, barcode,
    ''' description, quantity and invoice.
    ''' </summary>
    Private Shared Function Deposito() As String()
        Return Programa.Consulta("select * from ProductosDeposito order by IdProducto").Rows.Cast(Of DataRow).Select(Function(r) String.Join("|", r.ItemArray)).ToArray()
    End Function

    <Fact>
    Sub IngresoSumaOAgregaConLaFactura()
        Programa.NuevaBase()
        ' P1 exists only in Productos, while P2 also has 4 units in the warehouse under invoice
        ' F-0001.
        StockAyuda.Producto("P1", "7791", 0)
        StockAyuda.Producto("P2", "7792", 0)
        StockAyuda.EnDeposito("P2", "7792", 4, "F-0001")
        Dim f = Programa.Abrir(Of DepositoIngreso)(Programa.Entrar(), Function(m) m.DepositoIngresoMenuItem)
        ' One answer only: it gives P1 its 3, while P2, entered with CheckBox1 unchecked, ends one
        ' unit higher, so the message counts 3 + 1 = 4.
        Programa.Respuestas.Enqueue("3")
        Programa.Ui(Sub()
                        f.CheckBox1.Checked = True
                        StockAyuda.Teclear(f.TextBox1, "7791")
                        f.CheckBox1.Checked = False
                        StockAyuda.Teclear(f.TextBox1, "P2")
                        f.Button7.PerformClick()
                    End Sub)
        ' Saving with no invoice is refused; the same entries are saved on the second click once
        ' TxtFact is filled.
        Assert.Equal("Factura no puede estar vacío", Programa.Vistos())
        Programa.Ui(Sub()
                        f.TxtFact.Text = "F-0002"
                        f.Button7.PerformClick()
                    End Sub)
        Assert.Equal("Se Actualizaron correctamente 4 Productos", Programa.Vistos())
        ' P2 keeps a single row, its 4 raised to 5, and both rows take the new invoice F-0002 in
        ' place of the old one.
        Assert.Equal({"P1|7791|Producto P1|3|F-0002", "P2|7792|Producto P2|5|F-0002"}, Deposito())
    End Sub

    <Fact>
    Sub EgresoRestaOBorra()
        Programa.NuevaBase()
        StockAyuda.EnDeposito("P1", "7791", 5, "F-0001")
        StockAyuda.EnDeposito("P2", "7792", 2, "F-0001")
        Dim f = Programa.Abrir(Of DepositoEgreso)(Programa.Entrar(), Function(m) m.DepositoEgresoMenuItem)
        ' Answers in order: 3 for P1 (5 leaves 2), 3 for P2, which has only 2 and is refused, then
        ' 2 for P2.
        For Each cantidad In {"3", "3", "2"}
            Programa.Respuestas.Enqueue(cantidad)
        Next
        Programa.Ui(Sub()
                        f.CheckBox1.Checked = True
                        StockAyuda.Teclear(f.TextBox1, "P1")
                        StockAyuda.Teclear(f.TextBox1, "7792")
                        StockAyuda.Teclear(f.TextBox1, "7792")
                    End Sub)
        Assert.Equal("El producto seleccionado no tiene stock para dar salida", Programa.Vistos())
        Programa.Ui(Sub() f.Button7.PerformClick())
        ' The Yes/No question is answered with Programa.Boton (Yes); the total 5 is 3 + 2 from the
        ' accepted entries.
        Assert.Equal("Desea realmente egresar de Depósito? Esta acción no se puede deshacer | Se egresaron correctamente 5 Productos de depósito", Programa.Vistos())
        ' P2 reached 0 and its row is gone instead of staying at zero.
        Assert.Equal({"P1|7791|Producto P1|2|F-0001"}, Deposito())
    End Sub

    <Fact>
    Sub AsignarPasaDelDepositoAlLocal()
        Programa.NuevaBase()
        StockAyuda.Producto("P1", "7791", 1)
        StockAyuda.EnDeposito("P1", "7791", 4, "F-0009")
        Dim f = Programa.Abrir(Of DepositoAsignar)(Programa.Entrar(), Function(m) m.DepositoAsignarMenuItem)
        ' 5 exceeds the 4 in the warehouse and is refused; the second scan takes 3.
        Programa.Respuestas.Enqueue("5")
        Programa.Respuestas.Enqueue("3")
        Programa.Ui(Sub()
                        f.CheckBox1.Checked = True
                        StockAyuda.Teclear(f.TextBox1, "7791")
                        StockAyuda.Teclear(f.TextBox1, "7791")
                        f.Button7.PerformClick()
                    End Sub)
        Assert.Equal("El producto seleccionado no tiene stock para dar salida | Se asignaron correctamente 3 productos de depósito a Stock", Programa.Vistos())
        ' Warehouse 4 - 3 = 1, and shop stock 1 + 3 = 4.
        Assert.Equal({"P1|7791|Producto P1|1|F-0009"}, Deposito())
        Assert.Equal("4", Programa.Valor("select CantStock from Productos"))
        ' The transfer is logged as an INGRESO of 3 with the warehouse invoice and the user, dated
        ' today.
        Assert.Equal($"{Date.Today}|INGRESO|P1|Producto P1|3|0|0|NO|F-0009|Admin",
                     String.Join("|", Programa.Consulta("select * from MovimientosStock").Rows(0).ItemArray))
    End Sub
End Class
