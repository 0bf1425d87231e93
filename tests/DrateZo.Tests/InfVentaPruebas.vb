Imports System.IO
Imports ClosedXML.Excel

<Collection("Programa")>
Public Class InfVentaPruebas

    ''' <summary>Two sales today: sale 1 a stock product and a service, sale 2 a stock product.</summary>
    Private Shared Function Informe() As InfVenta
        Programa.NuevaBase()
        Dim hoy = Date.Today.ToString("yyyy-MM-dd")
        ' Sale 1 is 2 Crema at 100 with 10% off plus a 50 service, paid 250 cash; sale 2 is 1
        ' Crema at 100, paid 100 by card.
        Programa.Consulta($"insert into Productos (IdProducto, Descripcion, PrecioRalvaTix, ControlaStock) values ('P1', 'Crema', 40, 'SI'), ('S1', 'Corte', 0, 'NO');
            insert into Ventas values (1, '{hoy}', 'P1', 'Crema', 2, 100, 10, 0, 100, 'Contado', 'Admin', ''), (1, '{hoy}', 'S1', 'Corte', 1, 50, 0, 0, 50, 'Contado', 'Admin', ''),
              (2, '{hoy}', 'P1', 'Crema', 1, 100, 0, 0, 100, 'Contado', 'Admin', '');
            insert into PagoVentas (IdVenta, Fecha, Hora, TotalVta, TotalDescuento, TotalRecargo, ImporteDescuento, ImporteRecargo, TotalFinal, PagoEfectivo, PagoMercadoPago, PagoTarjeta) values
              (1, '{hoy}', '10:00', 250, 0, 0, 0, 0, 250, 250, 0, 0), (2, '{hoy}', '11:00', 100, 0, 0, 0, 0, 100, 0, 0, 100)")
        Dim f = Programa.Abrir(Of InfVenta)(Programa.Entrar(), Function(m) m.InfVentaMenuItem)
        ' SI limits the grid lines to products that control stock, so the service S1 drops out of
        ' them.
        Programa.Ui(Sub() f.ComboBox1.Text = "SI")
        Return f
    End Function

    <Fact>
    Sub InformaLasVentasConControlDeStockYLasExporta()
        Dim f = Informe()
        Programa.Ui(Sub() f.Button1.PerformClick())
        Programa.Ui(Sub()
                        Assert.Equal("1 P1 2 200,00|2 P1 1 100,00", String.Join("|", {0, 1}.Select(Function(i) String.Join(" ", {0, 3, 5, 10}.Select(Function(c) f.DataGridView1.Item(c, i).Value)))))
                        ' Total 350 is both payments, 250 + 100, service included, while TxtCant 3
                        ' counts only the Crema units across 2 sales; TE and TT split cash from
                        ' card. Figures use the decimal comma of the es-ES culture Programa sets.
                        Assert.Equal("350,00|3|2|250,00|100,00|181,82", String.Join("|", f.Total.Text, f.TxtCant.Text, f.TxtVentas.Text, f.TE.Text, f.TT.Text, f.TxtGan.Text))
                        ' The 10% discount on 2 units at 100 is 20.
                        Assert.Equal("20,00", f.DataGridView1.Rows.Cast(Of DataGridViewRow).Single(Function(r) "Descuento Total".Equals(r.Cells(4).Value)).Cells(5).Value)
                    End Sub)
        Dim archivo = Path.GetFullPath("informe.xlsx")
        ' Deleted first so the check reads the file this export writes.
        File.Delete(archivo)
        Programa.Archivo = archivo
        Programa.Ui(Sub() f.Button8.PerformClick())
        Assert.Contains("Archivo exportado correctamente", Programa.Vistos())
        Using libro As New XLWorkbook(archivo)
            Dim hoja = libro.Worksheet(1)
            ' Row 2 holds the first sale line, and row 5 holds the summary label with its 350,00.
            Assert.Equal("Crema|Total Ventas|350,00", hoja.Cell(2, 5).GetString() & "|" & hoja.Cell(5, 5).GetString() & "|" & hoja.Cell(5, 6).GetString())
        End Using
    End Sub

    <Fact>
    Sub ElReporteMuestraSusFilasYParametros()
        Dim f = Informe()
        ' The designer creates Button14 disabled and nothing in the form enables it.
        Programa.Ui(Sub()
                        f.Button14.Enabled = True
                        f.Button14.PerformClick()
                    End Sub)
        Dim visor = Programa.Ui(Function() Global.DrateZo.My.MyProject.Forms.Reporte.CrystalReportViewer1)
        ' Polls for up to 30 seconds until the viewer holds both sale lines.
        Assert.True(Programa.Esperar(Function() visor.Filas.Rows.Count = 2))
        Programa.Ui(Sub()
                        ' Each line shows the unit price and the line total; the payment form
                        ' comes from PagoVentas: sale 1 paid by PagoEfectivo, sale 2 by
                        ' PagoTarjeta.
                        Assert.Equal("1 P1 2 100,00 200,00 Efectivo|2 P1 1 100,00 100,00 Tarjeta", String.Join("|", visor.Filas.Rows.Cast(Of DataGridViewRow).Select(Function(r) String.Join(" ", {0, 2, 4, 5, 6, 7}.Select(Function(c) r.Cells(c).Value.ToString().Trim())))))
                        ' The report gets the quantity and the grand total as parameter texts.
                        Assert.Equal("Cantidad: 3|Total: 350,00", String.Join("|", visor.Parametros.Items.Cast(Of String)))
                    End Sub)
    End Sub
End Class
