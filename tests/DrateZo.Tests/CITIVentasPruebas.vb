Imports System.IO
Imports ClosedXML.Excel

''' <summary>
''' Being in the "Programa" collection keeps these tests from running in parallel with the other
''' classes that share the program's state.
''' </summary>
<Collection("Programa")>
Public Class CITIVentasPruebas

    ''' <summary>Yesterday an invoice B to a named buyer; today an invoice B and a credit note B to final consumers.</summary>
    Private Shared Function Citi() As CITIVentas
        Programa.NuevaBase()
        Dim ayer = Date.Today.AddDays(-1).ToString("yyyy-MM-dd"), hoy = Date.Today.ToString("yyyy-MM-dd")
        ' Type 6 rows are B invoices and type 8 rows are B credit notes. Rows with an empty
        ' document are final consumers.
        Programa.Consulta($"insert into CompAfip (Fecha, TipoComp, Neto, Iva, Total, PuntoVta, NumeroComp, TipoDoc, NumDoc, ApellidoyNombre) values
            ('{ayer}', '6', 200, 42, 242, 3, 14, '96', '30111222', 'Peña José'), ('{hoy}', '6', 100, 21, 121, 3, 15, '', '', ''),
            ('{hoy}', '8', 50, 10.5, 60.5, 3, 2, '', '', '')")
        Dim f = Programa.Abrir(Of CITIVentas)(Programa.Entrar(), Function(m) m.CITIVentasMenuItem)
        ' Starting the range yesterday brings all three rows into the period.
        Programa.Ui(Sub() f.DateTimePicker1.Value = Date.Today.AddDays(-1))
        Return f
    End Function

    <Fact>
    Sub EscribeLosArchivosCitiVentas()
        Dim f = Citi()
        ' The file names carry the period's first and last days as ddMMyyyy.
        Dim nombre = $"C:\descargas\Citi Ventas {Date.Today.AddDays(-1):ddMMyyyy} al {Date.Today:ddMMyyyy}"
        Programa.Ui(Sub() f.Button1.PerformClick())
        Assert.Contains("Registros guardados correctamente", Programa.Vistos())
        Dim comprobantes = File.ReadAllLines(nombre & ".txt")
        ' Numbers in the file are zero-padded to 20 digits.
        Dim n = Function(x As Integer) x.ToString().PadLeft(20, "0"c)
        Assert.Equal(3, comprobantes.Length)
        ' Each line is laid out as date, type 006, point of sale 00003, the number twice and
        ' document type 96. Then come the padded document and the name without accents padded to
        ' 30. The total of 242 is written in cents as 15 digits.
        Assert.StartsWith($"{Date.Today.AddDays(-1):yyyyMMdd}00600003{n(14)}{n(14)}96{n(30111222)}{"Pena Jose",-30}000000000024200", comprobantes(0))
        ' A buyer without a document is written as type 99, number 0 and "Consumidor Final". The
        ' total of 60.5 becomes 6050.
        Assert.StartsWith($"{Date.Today:yyyyMMdd}00800003{n(2)}{n(2)}99{n(0)}{"Consumidor Final",-30}000000000006050", comprobantes(2))
        ' Each rate line gives the net in cents over 15 digits, a fixed 0005, and the VAT in cents
        ' over 15 digits. For example, net 200 and VAT 42 become 20000 and 4200.
        Assert.Equal({$"00600003{n(14)}0000000000200000005000000000004200", $"00600003{n(15)}0000000000100000005000000000002100", $"00800003{n(2)}0000000000050000005000000000001050"},
                     File.ReadAllLines(nombre & " Alicuota.txt"))
    End Sub

    <Fact>
    Sub ExportaElSubDiarioYElSubPorDia()
        Dim f = Citi()
        Dim libro = Function(boton As Button, archivo As String)
                        archivo = Path.GetFullPath(archivo)
                        File.Delete(archivo)
                        Programa.Archivo = archivo
                        Programa.Ui(Sub() boton.PerformClick())
                        Assert.Contains("Se exportó correctamente", Programa.Vistos())
                        Using l As New XLWorkbook(archivo)
                            Dim hoja = l.Worksheet(1)
                            ' Rows 2 to 5 are read from selected columns; trailing blanks are
                            ' trimmed so an empty row reads as "".
                            Return String.Join("|", Enumerable.Range(2, 4).Select(Function(r) String.Join(" ", {1, 2, 4, 6, 8, 13}.Select(Function(c) hoja.Cell(r, c).GetString())).Trim()))
                        End Using
                    End Function
        ' The Sub Diario's day texts become date cells; the Sub x Dia keeps them as text.
        Dim ayer = Date.Today.AddDays(-1), hoy = Date.Today
        ' The credit note appears with negative amounts, so the totals row is 200+100−50 = 250
        ' net, 42+21−10.5 = 52.5 VAT and 302.5 total.
        Assert.Equal($"{ayer} FC   B Peña José 200 42 242|{hoy} FC   B Consumidor Final 100 21 121|{hoy} NC   B Consumidor Final -50 -10,5 -60,5|250 52,5 302,5",
                     libro(f.Button2, "subdiario.xlsx"))
        ' Today's invoice and credit note net to a single day: 100−50 = 50, 21−10.5 = 10.5 and
        ' 121−60.5 = 60.5. An empty row comes before the totals.
        Assert.Equal($"{ayer:d}   200 42 242|{hoy:d}   50 10,5 60,5||250 52,5 302,5", libro(f.Button3, "subxdia.xlsx"))
    End Sub
End Class
