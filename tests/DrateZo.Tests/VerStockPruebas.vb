Imports System.IO

''' <summary>
''' Tests VerStock, which rebuilds stock as it stood on a past date. It starts from the current
''' CantStock and undoes every sale and movement dated after the cutoff. It then totals the units
''' and their professional-price value and exports the rows to Excel. Dia builds the date strings
''' relative to today, so the test does not depend on the day it runs.
''' </summary>
<Collection("Programa")>
Public Class VerStockPruebas

    ''' <summary>
    ''' Dates are written as yyyy-MM-dd, the form the inserted rows use.
    ''' </summary>
    Private Shared Function Dia(dias As Integer) As String
        Return Date.Today.AddDays(dias).ToString("yyyy-MM-dd")
    End Function

    <Fact>
    Sub DeshaceLoPosteriorALaFechaYLoExporta()
        Programa.NuevaBase()
        StockAyuda.Producto("P1", "7791", 10, profesional:=250)
        StockAyuda.Producto("P2", "7792", 2, profesional:=100, precio:=0)
        ' P3 does not control stock, so it is left out of the totals and the export despite its
        ' sale.
        StockAyuda.Producto("P3", "7793", 8, controla:="NO")
        Programa.Consulta($"insert into Ventas (IdVenta, Fecha, IdProducto, Cantidad) values (1, '{Dia(-5)}', 'P1', 7), (2, '{Dia(-2)}', 'P1', 3), (3, '{Dia(-1)}', 'P2', 1), (4, '{Dia(-1)}', 'P3', 4);
            insert into MovimientosStock (Fecha, TipoMovimiento, IdProducto, Cantidad) values ('{Dia(-1)}', 'INGRESO', 'P1', 5), ('{Dia(-2)}', 'EGRESO', 'P1', 1), ('{Dia(-4)}', 'INGRESO', 'P2', 2)")
        Dim f = Programa.Abrir(Of VerStock)(Programa.Entrar(), Function(m) m.VerStockMenuItem)
        Programa.Ui(Sub()
                        ' The cutoff is three days ago. P1's sale five days ago and P2's receipt
                        ' four days ago are older and stay as they are.
                        f.DateTimePicker2.Value = Date.Today.AddDays(-3)
                        f.Button1.PerformClick()
                    End Sub)
        ' P1: 10 + 3 sold - 5 received + 1 taken out; P2: 2 + 1 sold.
        Assert.Equal("12 $ 2550", Programa.Ui(Function() f.Cantidad.Text & " " & f.PrecioProf.Text))
        Dim archivo = Path.GetFullPath("VerStock.xlsx")
        File.Delete(archivo)
        Programa.Archivo = archivo
        Programa.Ui(Sub() f.Button8.PerformClick())
        Assert.Equal("Archivo exportado correctamente en: " & archivo, Programa.Vistos())
        Using libro As New ClosedXML.Excel.XLWorkbook(archivo)
            ' P1 is rebuilt to 9 and P2 to 3; P2 is listed even though its public price is 0. The
            ' value is 9 × 250 + 3 × 100 = 2550.
            Assert.Equal({"IdProducto|CodBarras|Descripcion|PrecioPublico|PrecioProfesional|PrecioRalvaTix|Cantidad",
                          "P1|7791|Producto P1|100|250|50|9", "P2|7792|Producto P2|0|100|50|3"},
                         libro.Worksheet("Datos").RowsUsed().Select(Function(r) String.Join("|", r.Cells(1, 7).Select(Function(c) c.GetString()))))
        End Using
    End Sub
End Class
