Imports System.IO
Imports ClosedXML.Excel

''' <summary>
''' Tests VerListado, one form opened from two menu items. The movements view filters by a date
''' range, totals incoming and outgoing units, and exports the grid to Excel at the path set in
''' Programa.Archivo. The deposit view lists ProductosDeposito and sums its stock.
''' </summary>
<Collection("Programa")>
Public Class VerListadoPruebas

    <Fact>
    Sub ListaMovimientosYDepositoConTotalesYExporta()
        Programa.NuevaBase()
        ' Two March movements for P1 fall inside the range, and an April movement for P2 falls
        ' outside it.
        Programa.Consulta("insert into MovimientosStock (Fecha, TipoMovimiento, IdProducto, Descripcion, Cantidad, Usuario) values " &
                          "('2024-03-05','INGRESO','P1','Crema',5,'Admin'), ('2024-03-10','EGRESO','P1','Crema',2,'Admin'), ('2024-04-01','INGRESO','P2','Gel',9,'Admin');" &
                          "insert into ProductosDeposito (IdProducto, CodigoBarras, Descripcion, CantStock, Factura) values ('P1','111','Crema',5,'A1'), ('P2','222','Gel',3,'A2')")
        Dim principal = Programa.Entrar()

        Dim movs = Programa.Abrir(Of VerListado)(principal, Function(m) m.VerListadoMovimientosMenuItem)
        Programa.Ui(Sub()
                        movs.DateTimePicker1.Value = #3/1/2024#
                        movs.DateTimePicker2.Value = #3/31/2024#
                        movs.Button1.PerformClick()
                    End Sub)
        ' The filter keeps only the two March movements.
        Assert.Equal(2, Programa.Ui(Function() movs.DataGridView1.Rows.Count))
        ' The totals are split by type: INGRESO 5 and EGRESO 2.
        Assert.Equal("Ingresos: 5 Egresos: 2", Programa.Ui(Function() movs.Cantidad.Text))
        Dim archivo = Path.GetFullPath("movimientos.xlsx")
        ' The old file is deleted first, so the workbook read below is from this export.
        File.Delete(archivo)
        Programa.Archivo = archivo
        Programa.Ui(Sub() movs.Button8.PerformClick())
        Assert.Contains("Archivo exportado correctamente", Programa.Vistos())
        Using libro As New XLWorkbook(archivo)
            Dim hoja = libro.Worksheet("Datos")
            ' Row 1 holds the headers. Row 3 is the second movement, the EGRESO of 2, whose
            ' quantity is in column 5.
            Assert.Equal("TipoMovimiento", hoja.Cell(1, 2).GetString())
            Assert.Equal("EGRESO", hoja.Cell(3, 2).GetString())
            Assert.Equal("2", hoja.Cell(3, 5).GetString())
        End Using

        ' The same form type opened from the deposit item lists both deposit rows.
        Dim depo = Programa.Abrir(Of VerListado)(principal, Function(m) m.VerListadoDepositoMenuItem)
        Assert.Equal(2, Programa.Ui(Function() depo.DataGridView1.Rows.Count))
        ' The deposit total is 5 + 3 = 8.
        Assert.Equal("Productos en Depósito: 8", Programa.Ui(Function() depo.Cantidad.Text))
    End Sub
End Class
