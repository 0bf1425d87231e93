Imports System.IO
Imports NPOI.HSSF.UserModel

<Collection("Programa")>
Public Class ActExcelPruebas

    <Fact>
    Sub ActualizaYAgregaProductosDesdeLaHoja()
        ' Starts from a fresh database and seeds product P1 with stock 4 and ControlaStock NO. The
        ' sheet's P1 row then goes through the update path, and its P2 row through the insert
        ' path.
        Programa.NuevaBase()
        Programa.Consulta("insert into Productos (IdProducto, CodigoBarras, Descripcion, PrecioPublico, PrecioProfesional, PrecioSkinHouse, CantStock, ControlaStock, Proveedor) values " &
                          "('P1','111','Crema',100,90,80,4,'NO','Viejo')")
        Dim archivo = Path.GetFullPath("precios.xls")
        Using libro As New HSSFWorkbook()
            Dim hoja = libro.CreateSheet("Precios")
            ' The first row holds headers naming the columns. P1 reuses barcode 111 with a new
            ' description, prices and provider, while P2 is a new product. Strings become text
            ' cells and numbers become numeric cells.
            Dim filas = {New Object() {"Descripcion", "PrecioPublico", "PrecioProfesional", "PrecioSkinHouse", "CodigoBarras", "IdProducto", "Proveedor"},
                         New Object() {"Crema nueva", 150.5, 120, 110, "111", "P1", "Nuevo"},
                         New Object() {"Gel", 80, 70, 60, "222", "P2", "Nuevo"}}
            For i = 0 To filas.Length - 1
                Dim fila = hoja.CreateRow(i)
                For j = 0 To 6
                    If TypeOf filas(i)(j) Is String Then fila.CreateCell(j).SetCellValue(CStr(filas(i)(j))) Else fila.CreateCell(j).SetCellValue(CDbl(filas(i)(j)))
                Next
            Next
            Using s = File.Create(archivo)
                libro.Write(s)
            End Using
        End Using

        Dim f = Programa.Abrir(Of ActExcel)(Programa.Entrar(), Function(m) m.ActExcelMenuItem)
        ' The workbook's path goes into Programa.Archivo before the clicks that read the sheet.
        Programa.Archivo = archivo
        Programa.Ui(Sub()
                        f.TextBox1.Text = "Precios"
                        f.Button1.PerformClick()
                    End Sub)
        ' Of the three sheet rows written, two grid rows are expected.
        Assert.Equal(2, Programa.Ui(Function() f.DataGridView1.Rows.Count))
        Programa.Ui(Sub() f.Button3.PerformClick())
        Assert.Contains("Se actualizó correctamente", Programa.Vistos())
        ' P1 takes the sheet's description, prices and provider but keeps CantStock 4 and
        ' ControlaStock NO. P2 is added with CantStock 0 and ControlaStock SI, values the sheet
        ' did not supply. The 120.0 form shows the prices are stored as real numbers.
        Assert.Equal("P1|111|Crema nueva|150.5|120.0|110.0|4|NO|Nuevo;P2|222|Gel|80.0|70.0|60.0|0|SI|Nuevo",
                     Programa.Valor("select group_concat(IdProducto || '|' || CodigoBarras || '|' || Descripcion || '|' || PrecioPublico || '|' || PrecioProfesional || '|' || PrecioSkinHouse || '|' || CantStock || '|' || ControlaStock || '|' || Proveedor, ';') from (select * from Productos order by IdProducto)"))
    End Sub
End Class
