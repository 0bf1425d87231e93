Imports System.IO

<Collection("Programa")>
Public Class DepositoStockPruebas

    <Fact>
    Sub SumaLocalYDepositoYLoExporta()
        Programa.NuevaBase()
        StockAyuda.Producto("P1", "7791", 3, precio:=100)
        StockAyuda.EnDeposito("P1", "7791", 5, "F-0001")
        StockAyuda.Producto("P2", "7792", 2, precio:=50)
        StockAyuda.Producto("P3", "7793", 9, controla:="NO")
        StockAyuda.Producto("P4", "7794", 7, precio:=0)
        Dim f = Programa.Abrir(Of DepositoStock)(Programa.Entrar(), Function(m) m.DepositoStockMenuItem)
        ' 10 is 3 + 5 for P1 plus 2 for P2: P3 (ControlaStock NO) and P4 (price 0) add nothing,
        ' and neither appears in the export.
        Assert.Equal("10", Programa.Ui(Function() f.Cantidad.Text))
        Dim archivo = Path.GetFullPath("DepositoStock.xlsx")
        File.Delete(archivo)
        ' CerrarDialogos types this path into the save dialog and confirms it.
        Programa.Archivo = archivo
        Programa.Ui(Sub() f.Button8.PerformClick())
        Assert.Equal("Archivo exportado correctamente en: " & archivo, Programa.Vistos())
        Using libro As New ClosedXML.Excel.XLWorkbook(archivo)
            Dim hoja = libro.Worksheet("Datos")
            ' Total adds shop and warehouse stock: 3 + 5 = 8 for P1 and 2 + 0 = 2 for P2.
            Assert.Equal({"IdProducto|CodigoBarras|Descripcion|Stock|Deposito|Total|PrecioPublico|PrecioProfesional|PrecioRalvaTix",
                          "P1|7791|Producto P1|3|5|8|100|80|50", "P2|7792|Producto P2|2|0|2|50|80|50"},
                         hoja.RowsUsed().Select(Function(r) String.Join("|", r.Cells(1, 9).Select(Function(c) c.GetString()))))
        End Using
    End Sub
End Class
