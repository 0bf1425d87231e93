Imports System.IO
Imports ClosedXML.Excel

<Collection("Programa")>
Public Class ControlStockPruebas

    <Fact>
    Sub CuentaLoEscaneadoYExportaLoContado()
        Programa.NuevaBase()
        Programa.Consulta("insert into Productos (IdProducto, CodigoBarras, Descripcion, PrecioRalvaTix, CantStock, ControlaStock) values " &
                          "('P1','111','Crema',100,5,'SI'), ('P2','222','Gel',50,0,'SI')")
        Dim f = Programa.Abrir(Of ControlStock)(Programa.Entrar(), Function(m) m.ControlStockMenuItem)
        ' For each barcode, the counted quantity is queued for the prompt first. Then Enter
        ' (character 13) is sent to TextBox1 to register the scan.
        For Each codigo In {"111", "222"}
            Programa.Respuestas.Enqueue(If(codigo = "111", "2", "3"))
            Programa.Ui(Sub() f.TextBox1.Text = codigo)
            Programa.Lanzar(f.TextBox1, "KeyPress", New KeyPressEventArgs(ChrW(13)))
        Next
        Dim filas = Function(g As DataGridView) Programa.Ui(Function() String.Join(";", g.Rows.Cast(Of DataGridViewRow).Select(Function(r) String.Join(",", r.Cells.Cast(Of DataGridViewCell).Select(Function(c) c.Value)))))
        ' The last column is stock minus count: P1 gives 5 − 2 = 3 and P2 gives 0 − 3 = −3.
        Assert.Equal("P1,111,Crema,100,3;P2,222,Gel,50,-3", filas(f.DataGridView1))
        ' DataGridView2 lists only what was scanned, with the quantities entered.
        Assert.Equal("P1,111,Crema,2;P2,222,Gel,3", filas(f.DataGridView2))

        Dim archivo = Path.GetFullPath("contado.xls")
        File.Delete(archivo)
        ' Programa.Archivo supplies the path the save dialog would return.
        Programa.Archivo = archivo
        Programa.Ui(Sub() f.Button3.PerformClick())
        Assert.Contains("Se exportó correctamente", Programa.Vistos())
        ' The export is opened through a stream. Column 4, headed CantEncontrada, holds the counts
        ' entered for each product.
        Using s = File.OpenRead(archivo), libro As New XLWorkbook(s)
            Dim hoja = libro.Worksheet(1)
            Assert.Equal("CantEncontrada", hoja.Cell(1, 4).GetString())
            Assert.Equal("Crema|2|Gel|3", hoja.Cell(2, 3).GetString() & "|" & hoja.Cell(2, 4).GetString() & "|" & hoja.Cell(3, 3).GetString() & "|" & hoja.Cell(3, 4).GetString())
        End Using
    End Sub
End Class
