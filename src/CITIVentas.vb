' Exports the sales records of table CompAfip that fall between the two picked dates, in three
' forms. Button1 writes two fixed-width text files into a fixed folder: one line per voucher with
' buyer and total, and one line per voucher with net and tax amounts. Button2 builds an Excel
' sheet with one row per voucher and a totals row, while Button3 builds one with a subtotal row
' per run of same-dated vouchers and a grand total. Each handler runs its own query, and the only
' state they share is Impresora, which Load reads and only Button1 uses.
Imports System.IO
Imports System.Data.OleDb
Imports ClosedXML.Excel
Public Class CITIVentas

    ''' <summary>
    ''' Filled by the Load handler from the first row of Parametros; compared against "EPSON 1GEN"
    ''' to decide whether voucher type 083 is written as 082.
    ''' </summary>
    Dim Impresora As String

    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        Dim sRuta = "C:\descargas\"
        ' Both file names embed the start and end dates as ddMMyyyy, so rerunning the same range
        ' reuses the same two names.
        Dim sArchivo = "Citi Ventas " & Format(DateTimePicker1.Value, "ddMMyyyy") & " al " & Format(DateTimePicker2.Value, "ddMMyyyy") & ".txt"
        Dim sArchivo2 = "Citi Ventas " & Format(DateTimePicker1.Value, "ddMMyyyy") & " al " & Format(DateTimePicker2.Value, "ddMMyyyy") & " Alicuota.txt"

        Dim dt As New DataSet
        ' OleDb binds "?" markers by position, not by name, so the start date must be added before
        ' the end date; .Date drops the time part of each picker.
        Dim da As New OleDbDataAdapter("Select * from CompAfip where Fecha >= ? and Fecha <= ? order by id", Funcionesbd.Conn)
        da.SelectCommand.Parameters.Add("@desde", OleDbType.Date).Value = DateTimePicker1.Value.Date
        da.SelectCommand.Parameters.Add("@hasta", OleDbType.Date).Value = DateTimePicker2.Value.Date
        dt.Tables.Add("Tabla")
        Dim tabla = dt.Tables.Item("Tabla")

        da.Fill(tabla)

        Try
            ' PARA LOS COMPARATIVOS
            Dim objWriter As FileStream
            Dim objWriter2 As FileStream

            If File.Exists(sRuta) Then

                ' File.Create empties any existing file of the same name, and closing the stream
                ' at once frees the file for the StreamWriter opened later.
                objWriter = File.Create(sRuta & sArchivo)
                objWriter.Close()
                objWriter2 = File.Create(sRuta & sArchivo2)
                objWriter2.Close()
            Else
                ' CreateDirectory does nothing if the folder already exists, so this branch works
                ' both on the first run and on later ones.
                Directory.CreateDirectory(sRuta)
                objWriter = File.Create(sRuta & sArchivo)
                objWriter.Close()
                objWriter2 = File.Create(sRuta & sArchivo2)
                objWriter2.Close()
            End If

        Catch ex As Exception
            MsgBox("Se presento un problema al momento de crear el archivo: " & ex.Message, vbCritical, "Error")
            Exit Sub
        End Try


        Try

            ' With no rows both files stay empty, yet the success message below is still shown.
            If tabla.Rows.Count > 0 Then
                Dim FActura As New Factura

                Dim objWriter As StreamWriter
                objWriter = New StreamWriter(sRuta & sArchivo)
                Dim objWriter2 As StreamWriter
                objWriter2 = New StreamWriter(sRuta & sArchivo2)
                Try
                    Dim Fecha As Date
                    Dim TextoAEscribir As String
                    Dim singuino As String
                    ' First pass writes one line per row to the main file; the same Factura object
                    ' is reused, and each field is overwritten for every row.
                    For ii = 0 To tabla.Rows.Count - 1
                        ' Fecha goes through its string form, so the conversion depends on the
                        ' current culture's date parsing.
                        Fecha = CDate(tabla.Rows(ii).Item("Fecha").ToString)


                        FActura.TipoComprobante = tabla.Rows(ii).Item("TipoComp").ToString
                        ' Pads to the width of 3, e.g. "6" becomes "006"; longer values are not
                        ' cut, so fixed widths hold only when the data fits.
                        FActura.TipoComprobante = FActura.TipoComprobante.PadLeft(3, "0")

                        ' The same remapping is repeated in the second pass so both files report
                        ' the same type for a voucher.
                        If Impresora = "EPSON 1GEN" Then
                            If FActura.TipoComprobante = "083" Then
                                FActura.TipoComprobante = "082"
                            End If
                        End If


                        FActura.PuntoVentas = tabla.Rows(ii).Item("PuntoVta").ToString
                        FActura.PuntoVentas = FActura.PuntoVentas.PadLeft(5, "0")

                        FActura.NumeroComprobante = tabla.Rows(ii).Item("NumeroComp").ToString
                        ' The number is padded to 20 characters because it fills two consecutive
                        ' 20-character fields below.
                        FActura.NumeroComprobante = FActura.NumeroComprobante.PadLeft(20, "0")

                        ' Val keeps only the leading numeric part (non-numeric text gives 0), and
                        ' Left then keeps at most two characters, e.g. 80 stays "80" while a blank
                        ' gives the single character "0".
                        FActura.CodDocumento = Val(tabla.Rows(ii).Item("TipoDoc").ToString)
                        FActura.CodDocumento = Strings.Left(FActura.CodDocumento, 2)

                        FActura.NumDocumento = tabla.Rows(ii).Item("NumDoc").ToString
                        ' A missing document number becomes "1", which the padding turns into
                        ' nineteen zeros followed by 1.
                        If FActura.NumDocumento = "" Then
                            FActura.NumDocumento = "1"
                        End If
                        FActura.NumDocumento = FActura.NumDocumento.PadLeft(20, "0")
                        ' A blank buyer name overrides everything set above: the name, an all-zero
                        ' 20-character document number and document code 99.
                        If tabla.Rows(ii).Item("ApellidoyNombre").ToString = "" Then
                            FActura.ApellidoyNombre = "Consumidor Final"
                            FActura.NumDocumento = "00000000000"
                            FActura.NumDocumento = FActura.NumDocumento.PadLeft(20, "0")
                            FActura.CodDocumento = "99"
                        Else
                            FActura.ApellidoyNombre = Strings.Left(tabla.Rows(ii).Item("ApellidoyNombre").ToString, 30)
                        End If
                        ' Only Ñ/ñ and the acute vowels are replaced; any other accented character
                        ' passes through unchanged.
                        FActura.ApellidoyNombre = FActura.ApellidoyNombre.Replace("Ñ", "N")
                        FActura.ApellidoyNombre = FActura.ApellidoyNombre.Replace("ñ", "n")
                        FActura.ApellidoyNombre = FActura.ApellidoyNombre.Replace("á", "a")
                        FActura.ApellidoyNombre = FActura.ApellidoyNombre.Replace("é", "e")
                        FActura.ApellidoyNombre = FActura.ApellidoyNombre.Replace("í", "i")
                        FActura.ApellidoyNombre = FActura.ApellidoyNombre.Replace("ó", "o")
                        FActura.ApellidoyNombre = FActura.ApellidoyNombre.Replace("ú", "u")
                        FActura.ApellidoyNombre = FActura.ApellidoyNombre.Replace("Á", "A")
                        FActura.ApellidoyNombre = FActura.ApellidoyNombre.Replace("É", "E")
                        FActura.ApellidoyNombre = FActura.ApellidoyNombre.Replace("Í", "I")
                        FActura.ApellidoyNombre = FActura.ApellidoyNombre.Replace("Ó", "O")
                        FActura.ApellidoyNombre = FActura.ApellidoyNombre.Replace("Ú", "U")
                        ' Padding right to 30 keeps the total that follows at a fixed column.
                        FActura.ApellidoyNombre = FActura.ApellidoyNombre.PadRight(30, " ")

                        ' FormatNumber rounds to two decimals with culture separators; removing
                        ' both "." and "," leaves the amount in cents, e.g. 1234.5 gives
                        ' "1,234.50", then "123450", then "000000000123450".
                        FActura.TotalFinal = FormatNumber(tabla.Rows(ii).Item("Total").ToString, 2)
                        FActura.TotalFinal = FActura.TotalFinal.Replace(".", "")
                        FActura.TotalFinal = FActura.TotalFinal.Replace(",", "")
                        FActura.TotalFinal = FActura.TotalFinal.PadLeft(15, "0")

                        ' Fifteen zeros, used as a zero amount for every fixed amount field
                        ' written below.
                        singuino = "000000000000000"
                        TextoAEscribir = Fecha.ToString("yyyyMMdd")
                        TextoAEscribir += FActura.TipoComprobante
                        TextoAEscribir += FActura.PuntoVentas
                        ' The same voucher number fills two consecutive 20-character fields.
                        TextoAEscribir += FActura.NumeroComprobante
                        TextoAEscribir += FActura.NumeroComprobante
                        TextoAEscribir += FActura.CodDocumento
                        TextoAEscribir += FActura.NumDocumento
                        TextoAEscribir += FActura.ApellidoyNombre
                        TextoAEscribir += FActura.TotalFinal
                        TextoAEscribir += singuino
                        TextoAEscribir += singuino
                        TextoAEscribir += singuino
                        TextoAEscribir += singuino
                        TextoAEscribir += singuino
                        TextoAEscribir += singuino
                        TextoAEscribir += singuino
                        ' Fixed literals written identically on every line.
                        TextoAEscribir += "PES"
                        TextoAEscribir += "0001000000"
                        TextoAEscribir += "1"
                        TextoAEscribir += "0"
                        TextoAEscribir += singuino
                        ' Tested after the printer remap, so a 083 turned into 082 still gets
                        ' eight zeros here instead of the date.
                        If FActura.TipoComprobante = "081" Or FActura.TipoComprobante = "082" Or FActura.TipoComprobante = "083" Or FActura.TipoComprobante = "110" Then
                            TextoAEscribir += "00000000"
                        Else
                            TextoAEscribir += Fecha.ToString("yyyyMMdd")
                        End If
                        ' When every field fits its width the line is 266 characters:
                        ' 8+3+5+20+20+2+20+30+15, seven blocks of 15, then 3+10+1+1+15+8.
                        objWriter.WriteLine(TextoAEscribir)
                    Next
                    ' The Finally block closes this writer again; closing an already closed
                    ' StreamWriter has no effect.
                    objWriter.Close()
                    ' Second pass over the same rows; it recomputes type, point of sale and number
                    ' so that each line matches its line in the main file.
                    For i = 0 To tabla.Rows.Count - 1

                        FActura.TipoComprobante = tabla.Rows(i).Item("TipoComp").ToString
                        FActura.TipoComprobante = FActura.TipoComprobante.PadLeft(3, "0")

                        If Impresora = "EPSON 1GEN" Then
                            If FActura.TipoComprobante = "083" Then
                                FActura.TipoComprobante = "082"
                            End If
                        End If

                        FActura.PuntoVentas = tabla.Rows(i).Item("PuntoVta").ToString
                        FActura.PuntoVentas = FActura.PuntoVentas.PadLeft(5, "0")

                        FActura.NumeroComprobante = tabla.Rows(i).Item("NumeroComp").ToString
                        FActura.NumeroComprobante = FActura.NumeroComprobante.PadLeft(20, "0")

                        ' Net and tax use the same cents conversion as the total, padded to 15.
                        FActura.Neto = FormatNumber(tabla.Rows(i).Item("Neto").ToString, 2)
                        FActura.Neto = FActura.Neto.Replace(".", "")
                        FActura.Neto = FActura.Neto.Replace(",", "")
                        FActura.Neto = FActura.Neto.PadLeft(15, "0")

                        FActura.Iva = FormatNumber(tabla.Rows(i).Item("Iva").ToString, 2)
                        FActura.Iva = FActura.Iva.Replace(".", "")
                        FActura.Iva = FActura.Iva.Replace(",", "")
                        FActura.Iva = FActura.Iva.PadLeft(15, "0")

                        ' Each line is 3+5+20+15+4+15 = 62 characters when the fields fit, with
                        ' the fixed "0005" between net and tax.
                        TextoAEscribir = FActura.TipoComprobante
                        TextoAEscribir += FActura.PuntoVentas
                        TextoAEscribir += FActura.NumeroComprobante
                        TextoAEscribir += FActura.Neto
                        TextoAEscribir += "0005"
                        TextoAEscribir += FActura.Iva
                        objWriter2.WriteLine(TextoAEscribir)

                    Next
                    objWriter2.Close()
                Finally
                    ' Ensures both files are released if a row fails mid-loop; the exception then
                    ' reaches the outer Catch and its message.
                    objWriter.Close()
                    objWriter2.Close()
                End Try
            End If

            MsgBox("Registros guardados correctamente", vbInformation, "Citi Ventas")
        Catch ex As Exception
            MsgBox("Se presento un problema al escribir en el archivo: " & ex.Message, vbCritical, "Error")
        End Try
    End Sub
    Private Sub Button6_Click(sender As Object, e As EventArgs) Handles Button6.Click
        ' Closes this form only.
        Me.Close()
    End Sub

    Private Sub Button2_Click(sender As Object, e As EventArgs) Handles Button2.Click
        ' Running totals of the signed amounts, written as the last row of the sheet.
        Dim totneto, totiva, tottot As Double
        ' Any error jumps to the handler at the end, which reports it instead of the success
        ' message.
        On Error GoTo ErrorHandler
        Dim j As Integer = 1
        Dim sfd As New SaveFileDialog() With {
            .Filter = "Excel (*.xlsx)|*.xlsx"
        }
        ' Cancelling the dialog skips the query and the export without any message.
        If sfd.ShowDialog() = System.Windows.Forms.DialogResult.OK Then
            Dim dt As New DataSet
            Dim da As New OleDbDataAdapter("Select * from CompAfip where Fecha >= ? and Fecha <= ? order by id", Funcionesbd.Conn)
            da.SelectCommand.Parameters.Add("@desde", OleDbType.Date).Value = DateTimePicker1.Value.Date
            da.SelectCommand.Parameters.Add("@hasta", OleDbType.Date).Value = DateTimePicker2.Value.Date
            dt.Tables.Add("Tabla")
            Dim tabla = dt.Tables.Item("Tabla")

            da.Fill(tabla)

            Dim wb = New XLWorkbook
            Dim sh = wb.Worksheets.Add("Ventas")
            ' Thirteen headers; columns 7 and 9 to 12 are always written as 0 for vouchers and
            ' totals.
            Dim titulos() As String = {"Día", "Tipo Cte.", "Cte. Nº", "Adquiriente", "C.U.I.T.", "Neto Gr. 21%", "Neto Gr. 10,5%", "I.V.A. 21%", "I.V.A. 10,5%", "Exento y No Computable", "Impuestos / Tasas", "Otros", "Total"}
            For i = 0 To titulos.Length - 1
                sh.Cell(1, i + 1).Value = titulos(i)
                sh.Cell(1, i + 1).Style.Font.Bold = True
            Next

            Dim cont As Integer = 2

            For Each dr As DataRow In dt.Tables.Item("Tabla").Rows
                ' A null Fecha makes CDate throw, which jumps to the error handler and skips
                ' saving.
                sh.Cell(cont, 1).Value = CDate(dr.Item("Fecha")).ToShortDateString
                Dim tipo As String = dr.Item("TipoComp").ToString
                Dim tipocomp As String = ""

                ' Accepts both the short and the zero-padded form of each code; any code not
                ' listed is labeled "FC B".
                Select Case tipo
                    Case "6", "006"
                        tipocomp = "FC   B"
                    Case "8", "008"
                        tipocomp = "NC   B"
                    Case "1", "001"
                        tipocomp = "FC   A"
                    Case "3", "003"
                        tipocomp = "NC   A"
                    Case "83", "083"
                        tipocomp = "TIQUET"
                    Case "82", "082"
                        tipocomp = "TK B"
                    Case "81", "081"
                        tipocomp = "TK A"
                    Case "110", "0110"
                        tipocomp = "NC B"
                    Case Else
                        tipocomp = "FC B"
                End Select
                sh.Cell(cont, 2).Value = tipocomp

                ' Point of sale to 3 and number to 8 digits, e.g. 2 and 145 give "002   00000145".
                Dim numComp As String = dr.Item("NumeroComp").ToString.PadLeft(8, "0")
                Dim ptoVta As String = dr.Item("PuntoVta").ToString.PadLeft(3, "0")
                sh.Cell(cont, 3).Value = ptoVta & "   " & numComp

                Dim adquiriente As String = dr.Item("ApellidoyNombre").ToString
                sh.Cell(cont, 4).Value = If(adquiriente = "", "Consumidor Final", adquiriente)
                sh.Cell(cont, 5).Value = dr.Item("NumDoc").ToString

                ' Types 8, 3 and 110 (in the forms listed) count as negative, so a Neto of 100 on
                ' type 3 is written as -100 and subtracts from the totals.
                Dim signo As Integer = If(tipo = "8" Or tipo = "008" Or tipo = "3" Or tipo = "003" Or tipo = "110", -1, 1)

                Dim neto As Double = CDbl(dr.Item("Neto")) * signo
                Dim iva As Double = CDbl(dr.Item("IVA")) * signo
                Dim total As Double = CDbl(dr.Item("Total")) * signo

                sh.Cell(cont, 6).Value = neto
                sh.Cell(cont, 7).Value = 0
                sh.Cell(cont, 8).Value = iva
                sh.Cell(cont, 9).Value = 0
                sh.Cell(cont, 10).Value = 0
                sh.Cell(cont, 11).Value = 0
                sh.Cell(cont, 12).Value = 0
                sh.Cell(cont, 13).Value = total

                totneto += neto
                totiva += iva
                tottot += total

                cont += 1
            Next

            ' The totals row follows the last voucher directly and has no label; with no rows it
            ' lands on row 2 with all zeros.
            sh.Cell(cont, 6).Value = totneto
            sh.Cell(cont, 7).Value = 0
            sh.Cell(cont, 8).Value = totiva
            sh.Cell(cont, 9).Value = 0
            sh.Cell(cont, 10).Value = 0
            sh.Cell(cont, 11).Value = 0
            sh.Cell(cont, 12).Value = 0
            sh.Cell(cont, 13).Value = tottot
            ' Sized after all values are written so that the totals row is measured too.
            sh.Columns().AdjustToContents()
            wb.SaveAs(sfd.FileName)
            MsgBox("Se exportó correctamente")
        End If
        ' Keeps a successful run from falling into the error handler.
        Exit Sub
ErrorHandler:
        MsgBox("Se presento un problema al exportar: " & Err.Description, vbCritical, "Error")
    End Sub

    ''' <summary>
    ''' Runs once when the form opens; Parametros needs at least one row, or Rows.Item(0) throws
    ''' here.
    ''' </summary>
    Private Sub CITIVentas_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Dim dt As New DataSet
        Dim da As New OleDbDataAdapter("Select * from Parametros", Funcionesbd.Conn)
        dt.Tables.Add("Tabla")
        da.Fill(dt.Tables.Item("Tabla"))
        Impresora = dt.Tables.Item("Tabla").Rows.Item(0).Item("Impresora").ToString
    End Sub

    Private Sub Button3_Click(sender As Object, e As EventArgs) Handles Button3.Click
        On Error GoTo ErrorHandler
        Dim j As Integer = 1
        Dim sfd As New SaveFileDialog() With {
            .Filter = "Excel (*.xlsx)|*.xlsx"
        }
        If sfd.ShowDialog() = System.Windows.Forms.DialogResult.OK Then
            Dim dt As New DataSet
            Dim da As New OleDbDataAdapter("Select * from CompAfip where Fecha >= ? and Fecha <= ? order by id", Funcionesbd.Conn)
            da.SelectCommand.Parameters.Add("@desde", OleDbType.Date).Value = DateTimePicker1.Value.Date
            da.SelectCommand.Parameters.Add("@hasta", OleDbType.Date).Value = DateTimePicker2.Value.Date
            dt.Tables.Add("Tabla")
            Dim tabla = dt.Tables.Item("Tabla")

            da.Fill(tabla)

            Dim wb = New XLWorkbook
            Dim sh = wb.Worksheets.Add("Ventas")
            Dim titulos() As String = {"Día", "Tipo Cte.", "Cte. Nº", "Adquiriente", "C.U.I.T.", "Neto Gr. 21%", "Neto Gr. 10,5%", "I.V.A. 21%", "I.V.A. 10,5%", "Exento y No Computable", "Impuestos / Tasas", "Otros", "Total"}
            For i = 0 To titulos.Length - 1
                sh.Cell(1, i + 1).Value = titulos(i)
                sh.Cell(1, i + 1).Style.Font.Bold = True
            Next
            ' Placeholder only: the idxCabecera guard keeps it from being written as a day, except
            ' when there are no rows, where the final flush writes it with zero amounts.
            Dim fecha As Date = CDate("01/01/2001")
            Dim iva, neto, total, totiva, totneto, tottot As Double
            iva = 0
            neto = 0
            total = 0
            totiva = 0
            totneto = 0
            tottot = 0
            Dim cont As Integer = 2
            Dim signo As Double = 0
            ' Rows come ordered by id, not by date, so only consecutive rows with the same date
            ' are merged; a date that reappears after a different one starts a new subtotal row.
            For idxCabecera = 0 To dt.Tables.Item("Tabla").Rows.Count - 1
                Dim cabecera As DataRow = dt.Tables.Item("Tabla").Rows(idxCabecera)

                With cabecera
                    Dim fechaActual As Date = CDate(.Item("Fecha"))
                    ' A date change flushes the previous run as one row and then resets the day
                    ' sums, e.g. dates D1, D1, D2 give a D1 row holding two vouchers, while D2 is
                    ' flushed after the loop.
                    If fecha <> fechaActual AndAlso idxCabecera <> 0 Then
                        ' Stored as a string, so Excel keeps it as text; column A also gets the
                        ' "@" text format below.
                        sh.Cell(cont, 1).SetValue(CStr(fecha.ToShortDateString))
                        sh.Cell(cont, 6).Value = neto
                        sh.Cell(cont, 7).Value = 0
                        sh.Cell(cont, 8).Value = iva
                        sh.Cell(cont, 9).Value = 0
                        sh.Cell(cont, 10).Value = 0
                        sh.Cell(cont, 11).Value = 0
                        sh.Cell(cont, 12).Value = 0
                        sh.Cell(cont, 13).Value = total
                        cont += 1
                        neto = 0
                        iva = 0
                        total = 0
                    End If
                    fecha = fechaActual
                    Dim tipo As String = .Item("TipoComp").ToString
                    ' Same credit sign rule as the per-voucher export.
                    Dim signo1 As Integer = If({"8", "008", "3", "003", "110"}.Contains(tipo), -1, 1)

                    ' Despite its name, signo holds the signed net of the current row.
                    signo = CDbl(.Item("Neto")) * signo1
                    Dim ivas As Double = CDbl(.Item("IVA")) * signo1
                    Dim totales As Double = CDbl(.Item("Total")) * signo1

                    neto += signo
                    iva += ivas
                    total += totales

                    totneto += signo
                    totiva += ivas
                    tottot += totales
                End With
            Next
            ' The loop only flushes when the date changes, so the last run of dates is written
            ' here.
            sh.Cell(cont, 1).SetValue(CStr(fecha.ToShortDateString))
            sh.Cell(cont, 6).Value = neto
            sh.Cell(cont, 7).Value = 0
            sh.Cell(cont, 8).Value = iva
            sh.Cell(cont, 9).Value = 0
            sh.Cell(cont, 10).Value = 0
            sh.Cell(cont, 11).Value = 0
            sh.Cell(cont, 12).Value = 0
            sh.Cell(cont, 13).Value = total

            ' Skips one row, so a blank row separates the day rows from the grand total.
            cont += 2
            sh.Cell(cont, 6).Value = totneto
            sh.Cell(cont, 7).Value = 0
            sh.Cell(cont, 8).Value = totiva
            sh.Cell(cont, 9).Value = 0
            sh.Cell(cont, 10).Value = 0
            sh.Cell(cont, 11).Value = 0
            sh.Cell(cont, 12).Value = 0
            sh.Cell(cont, 13).Value = tottot

            ' Asignar formato de fecha
            For Each columna In {"A"}
                ' Day rows never exceed the record count, so rows 2 to count+1 cover every written
                ' date.
                sh.Range($"{columna}2:{columna}{dt.Tables.Item("Tabla").Rows.Count + 1}").Style.NumberFormat.Format = "@"
            Next
            ' Asignar formato de números
            For Each columna In {"F", "G", "H", "I", "J", "K", "L", "M"}
                ' The grand total sits at most at row count+3, e.g. 5 vouchers on 2 days put it on
                ' row 5 while the format covers rows 2 to 8.
                sh.Range($"{columna}2:{columna}{dt.Tables.Item("Tabla").Rows.Count + 3}").Style.NumberFormat.Format = "#,##0.00"
            Next

            sh.Columns().AdjustToContents()
            wb.SaveAs(sfd.FileName)
            MsgBox("Se exportó correctamente")
        End If
        Exit Sub
ErrorHandler:
        MsgBox("Se presento un problema al exportar: " & Err.Description, vbCritical, "Error")
    End Sub
End Class
