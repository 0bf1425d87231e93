' Reprints a sale's electronic invoice on a narrow receipt printer, fills the card-issuer list for
' the chosen payment type, and maps tax condition names to integer codes. Button15_Click loads the
' customer's tax condition, name and document into FF, and the CAE and its due date from CompAfip
' into Fdatos. It then starts a PrintDocument whose PrintPage handler reads those arrays,
' DatosFiscales and the form's fields and grid. The handler draws the header, items, adjustments,
' totals, the AFIP QR and the CAE block. FF and Fdatos must be filled before Print runs, and
' Fdatos(3), read as the voucher number, is not set by these methods.
Imports System.Data.OleDb
Imports System.Drawing.Text
Imports System.Drawing.Printing
Imports System.Math
Imports System.Windows.Forms.VisualStyles.VisualStyleElement

Imports System.Text
Imports System.Runtime.Serialization.Formatters.Binary
Imports Newtonsoft.Json
Imports Newtonsoft.Json.Linq

Partial Public Class BuscarVentas
    Inherits System.Windows.Forms.Form

    Private Const AFIP_CODIGO_UNIDAD_MEDIDA_JGO_PQT_MAZO_NAIPES As Int32 = 25

    ''' <summary>
    ''' Draws the whole receipt as one page: LinCant is the vertical cursor, advanced by Renglon
    ''' before each line. Text uses x = 0 for the left margin, 140 for centred text and 280 as the
    ''' right edge for StringAlignment.Far, which matches the 280-wide paper set in Button15_Click.
    ''' Any exception shows a message box and stops drawing the rest. Finally disposes whichever
    ''' font f8 holds at that moment.
    ''' </summary>
    Private Sub PrintAfipReimpresion(sender As Object, e As PrintPageEventArgs)
        Dim LinCant As Integer
        Dim Renglon As Integer
        Dim Entero As Integer

        Dim sf As StringFormat
        Dim f8 As Font

        Dim lote, Importe, vto, w As String
        Dim subt, descrec_ As Double
        Dim Tfactn As Integer

        Dim qrDatos As Dictionary(Of String, Object)
        Dim tcmp As String
        Dim tdocrec_ As Integer
        Dim ptovta, nro, nrodocrec As Int64
        Dim tot, desc_ As Double

        Dim QRc As String, bytes As Byte(), qrstring As String

        Dim urlQR, urlQR__QR, urlQR_ As String
        Dim Desc_Tot As String

        Try
            'Direccionamiento del mensaje
            LinCant = 0

            'Posicionamiento en el renglon
            Renglon = 12

            'Asigno las propiedades del comando a imprimir
            sf = New StringFormat()
            f8 = New Font("Terminal", 9, System.Drawing.FontStyle.Regular)

            'Informo el encabezado de la factura
            'Encabezado
            LinCant += Renglon 'Renglon
            e.Graphics.DrawString(DatosFiscales(2), f8, Brushes.Black, 0, LinCant) 'Razon Social

            LinCant += Renglon 'Renglon
            e.Graphics.DrawString(DatosFiscales(3), f8, Brushes.Black, 0, LinCant) 'direccioEmp

            LinCant += Renglon 'Renglon
            e.Graphics.DrawString("CUIT Nro: " & (DatosFiscales(1)), f8, Brushes.Black, 0, LinCant) 'Cuit

            LinCant += Renglon 'Renglon
            e.Graphics.DrawString("Inicio de Actividades: " & (DatosFiscales(7)), f8, Brushes.Black, 0, LinCant) 'inicioActEmp

            LinCant += Renglon 'Renglon
            e.Graphics.DrawString("Ing. Brutos Nro: " & (DatosFiscales(6)), f8, Brushes.Black, 0, LinCant) 'ingBrutosEmp

            ' Velocidad decides the issuer line: exactly "Monotributo" prints the monotributo
            ' text, and any other value prints responsable inscripto.
            If Velocidad = "Monotributo" Then
                LinCant += Renglon 'Renglon
                e.Graphics.DrawString("IVA MONOTRIBUTO", f8, Brushes.Black, 0, LinCant)
            Else
                LinCant += Renglon 'Renglon
                e.Graphics.DrawString("IVA RESPONSABLE INSCRIPTO", f8, Brushes.Black, 0, LinCant)
            End If

            ' FF(0) is the customer's Facturacion value. "Resp Inscripto" and "Monotributista"
            ' both print FACTURA A and set voucher type 1 and document type 80. Every other value,
            ' including "Consumidor Final", prints FACTURA B with 6 and 96. The two numbers are
            ' kept for the QR payload. Each font swap disposes the old font before creating the
            ' 12-point title font and then the 9-point font again.
            If FF(0) = "Resp Inscripto" Then
                LinCant += Renglon 'Renglon
                e.Graphics.DrawString("A IVA RESPONSABLE INSCRIPTO", f8, Brushes.Black, 0, LinCant)
                f8.Dispose()
                f8 = New Font("Terminal", 12, System.Drawing.FontStyle.Regular)
                sf.Alignment = StringAlignment.Center
                LinCant += (Renglon + 5) 'Renglon
                e.Graphics.DrawString("FACTURA A", f8, Brushes.Black, 140, LinCant, sf)
                f8.Dispose()
                f8 = New Font("Terminal", 9, System.Drawing.FontStyle.Regular)
                LinCant += (Renglon + 5) 'Renglon
                e.Graphics.DrawString("Original (Cod.001)", f8, Brushes.Black, 140, LinCant, sf)
                tdocrec_ = 80
                tfactn = 1
            ElseIf FF(0) = "Monotributista" Then
                LinCant += Renglon 'Renglon
                e.Graphics.DrawString("A IVA MONOTRIBUTO", f8, Brushes.Black, 0, LinCant)
                f8.Dispose()
                f8 = New Font("Terminal", 12, System.Drawing.FontStyle.Regular)
                sf.Alignment = StringAlignment.Center
                LinCant += (Renglon + 5) 'Renglon
                e.Graphics.DrawString("FACTURA A", f8, Brushes.Black, 140, LinCant, sf)
                f8.Dispose()
                f8 = New Font("Terminal", 9, System.Drawing.FontStyle.Regular)
                LinCant += (Renglon + 5) 'Renglon
                e.Graphics.DrawString("Original (Cod.001)", f8, Brushes.Black, 140, LinCant, sf)
                tdocrec_ = 80
                tfactn = 1
            Else
                LinCant += Renglon 'Renglon
                e.Graphics.DrawString("A CONSUMIDOR FINAL", f8, Brushes.Black, 0, LinCant)
                f8.Dispose()
                f8 = New Font("Terminal", 12, System.Drawing.FontStyle.Regular)
                sf.Alignment = StringAlignment.Center
                LinCant += (Renglon + 5) 'Renglon
                e.Graphics.DrawString("FACTURA B", f8, Brushes.Black, 140, LinCant, sf)
                f8.Dispose()
                f8 = New Font("Terminal", 9, System.Drawing.FontStyle.Regular)
                LinCant += (Renglon + 5) 'Renglon
                e.Graphics.DrawString("Original (Cod.006)", f8, Brushes.Black, 140, LinCant, sf)
                tdocrec_ = 96
                tfactn = 6
            End If

            'datos_cmp
            lote = NroFact.Text
            ' The invoice number is padded to 8 digits and the point of sale to 5, so "123" prints
            ' as 00000123 and "3" as 00003. Importe is only a text holder here.
            lote = lote.PadLeft(8, "0")
            Importe = DatosFiscales(8)
            Importe = Importe.PadLeft(5, "0")

            LinCant += (Renglon + 5) 'Renglon
            sf.Alignment = StringAlignment.Far
            e.Graphics.DrawString("P.V. Nº " & Importe & " Comp. Nº " & lote, f8, Brushes.Black, 280, LinCant, sf)

            LinCant += Renglon 'Renglon
            sf.Alignment = StringAlignment.Far
            e.Graphics.DrawString("Fecha " & Fecha.Text & " Hora " & Hora.Text, f8, Brushes.Black, 280, LinCant, sf)

            ' "1" is the placeholder document that Button15_Click stores for a consumer without a
            ' customer record, so the customer block is skipped in that case.
            If FF(2) <> "1" Then
                LinCant += Renglon 'Renglon
                LinCant += Renglon 'Renglon
                e.Graphics.DrawString("Descripcion: " & FF(1), f8, Brushes.Black, 0, LinCant)

                LinCant += Renglon 'Renglon
                e.Graphics.DrawString("Doc./Cuit: " & FF(2), f8, Brushes.Black, 0, LinCant)

                LinCant += Renglon 'Renglon
                e.Graphics.DrawString("Direccion: " & FF(3), f8, Brushes.Black, 0, LinCant)
            End If

            LinCant += Renglon 'Renglon

            'Cabecera
            'Encabezado

            f8.Dispose()
            f8 = New Font("Terminal", 9, System.Drawing.FontStyle.Regular)
            Renglon = 16

            ' Each grid row prints two lines: "quantity X unit price", then the description cut to
            ' 25 characters with the line amount on the right. Columns 3, 4 and 8 hold
            ' description, quantity and price. For Resp Inscripto the unit price is shown without
            ' 21% VAT, so 121 prints 100,00. With quantity 3 the line amount is 300,00. subt still
            ' adds the gross quantity times price.
            If DataGridView2.Rows.Count > 0 Then
                For A As Integer = 0 To DataGridView2.Rows.Count - 1
                    w = Microsoft.VisualBasic.Strings.Left(DataGridView2.Item(3, A).Value.ToString, 25)
                    Importe = DataGridView2.Item(4, A).Value.ToString 'CANTIDAD
                    If FF(0) = "Resp Inscripto" Then
                        vto = FormatNumber(CDbl(DataGridView2.Item(8, A).Value.ToString) / 1.21, 2)
                    Else
                        vto = DataGridView2.Item(8, A).Value.ToString
                    End If
                    LinCant += Renglon 'Renglon
                    e.Graphics.DrawString(Importe & "  X  " & vto, f8, Brushes.Black, 0, LinCant)

                    LinCant += Renglon 'Renglon
                    e.Graphics.DrawString(w, f8, Brushes.Black, 0, LinCant)
                    sf.Alignment = StringAlignment.Far
                    ' vto is the already formatted text, parsed back with CDbl under the current
                    ' culture before multiplying.
                    vto = FormatNumber(CDbl(vto) * CDbl(Importe), 2)
                    e.Graphics.DrawString(vto, f8, Brushes.Black, 280, LinCant, sf)

                    subt += (CDbl(DataGridView2.Item(4, A).Value) * CDbl(DataGridView2.Item(8, A).Value))
                Next
            End If
            ' Adjustments are applied in order: percentage discount, percentage surcharge, fixed
            ' discount, fixed surcharge. Each percentage uses subt as left by the step before it.
            ' For example, subt 1000 with Desc 10 gives 100 off and leaves 900, then Recarg 5 adds
            ' 45 to reach 945. For Resp Inscripto the printed amount is divided by 1.21, so 100
            ' shows as 82,64. Text that CDbl cannot parse ends the page through the outer Catch.
            If CDbl(Desc.Text) <> 0 Then
                desc_ = (subt * CDbl(Desc.Text) / 100)
                subt = subt - desc_
                If FF(0) = "Resp Inscripto" Then
                    vto = FormatNumber(desc_ / 1.21, 2)
                Else
                    vto = FormatNumber(desc_, 2)
                End If
                LinCant += Renglon 'Renglon
                e.Graphics.DrawString("Descuento...", f8, Brushes.Black, 0, LinCant)
                sf.Alignment = StringAlignment.Far
                e.Graphics.DrawString("-" & vto, f8, Brushes.Black, 280, LinCant, sf)
            End If
            If CDbl(Recarg.Text) <> 0 Then
                desc_ = (subt * CDbl(Recarg.Text) / 100)
                subt = subt + desc_
                If FF(0) = "Resp Inscripto" Then
                    vto = FormatNumber(desc_ / 1.21, 2)
                Else
                    vto = FormatNumber(desc_, 2)
                End If
                LinCant += Renglon 'Renglon
                e.Graphics.DrawString("Recargo...", f8, Brushes.Black, 0, LinCant)
                sf.Alignment = StringAlignment.Far
                e.Graphics.DrawString(vto, f8, Brushes.Black, 280, LinCant, sf)
            End If
            ' ImpDesc and ImpRec are absolute amounts, added to or subtracted from subt as
            ' entered, with no percentage.
            If CDbl(ImpDesc.Text) <> 0 Then
                desc_ = CDbl(ImpDesc.Text)
                subt = subt - desc_
                If FF(0) = "Resp Inscripto" Then
                    vto = FormatNumber(desc_ / 1.21, 2)
                Else
                    vto = FormatNumber(desc_, 2)
                End If
                LinCant += Renglon 'Renglon
                e.Graphics.DrawString("Descuento...", f8, Brushes.Black, 0, LinCant)
                sf.Alignment = StringAlignment.Far
                e.Graphics.DrawString("-" & vto, f8, Brushes.Black, 280, LinCant, sf)
            End If
            If CDbl(ImpRec.Text) <> 0 Then
                desc_ = CDbl(ImpRec.Text)
                subt = subt + desc_
                If FF(0) = "Resp Inscripto" Then
                    vto = FormatNumber(desc_ / 1.21, 2)
                Else
                    vto = FormatNumber(desc_, 2)
                End If
                LinCant += Renglon 'Renglon
                e.Graphics.DrawString("Recargo...", f8, Brushes.Black, 0, LinCant)
                sf.Alignment = StringAlignment.Far
                e.Graphics.DrawString(vto, f8, Brushes.Black, 280, LinCant, sf)
            End If

            ' The printed totals come from TotFinal.Text, not from subt. For Resp Inscripto the
            ' subtotal is the total divided by 1.21, and VAT is the total minus that rounded
            ' subtotal. A total of 1210 gives a subtotal of 1000,00 and VAT of 210,00, so the two
            ' lines always add back to the total.
            If FF(0) = "Resp Inscripto" Then

                LinCant += (Renglon + Renglon)
                e.Graphics.DrawString("SUBTOTAL", f8, Brushes.Black, 0, LinCant)
                sf.Alignment = StringAlignment.Far
                vto = FormatNumber(CDbl(TotFinal.Text) / 1.21, 2)
                e.Graphics.DrawString(vto, f8, Brushes.Black, 280, LinCant, sf)

                LinCant += Renglon 'Renglon
                e.Graphics.DrawString("IVA 21%", f8, Brushes.Black, 0, LinCant)
                sf.Alignment = StringAlignment.Far
                vto = FormatNumber(CDbl(TotFinal.Text) - CDbl(vto), 2)
                e.Graphics.DrawString(vto, f8, Brushes.Black, 280, LinCant, sf)

                f8.Dispose()
                f8 = New Font("Terminal", 11, System.Drawing.FontStyle.Regular)
                LinCant += (Renglon + Renglon)
                e.Graphics.DrawString("TOTAL", f8, Brushes.Black, 0, LinCant)
                sf.Alignment = StringAlignment.Far
                e.Graphics.DrawString(TotFinal.Text, f8, Brushes.Black, 280, LinCant, sf)
            Else
                f8.Dispose()
                f8 = New Font("Terminal", 11, System.Drawing.FontStyle.Regular)
                LinCant += (Renglon + Renglon)
                e.Graphics.DrawString("TOTAL", f8, Brushes.Black, 0, LinCant)
                sf.Alignment = StringAlignment.Far
                e.Graphics.DrawString(TotFinal.Text, f8, Brushes.Black, 240, LinCant, sf)
                f8.Dispose()
                f8 = New Font("Terminal", 7, System.Drawing.FontStyle.Regular)
                LinCant += (Renglon + Renglon)
                e.Graphics.DrawString("Régimen de Transparencia Fiscal al Consumidor (Ley 27.743)", f8, Brushes.Black, 0, LinCant)
                vto = FormatNumber(CDbl(TotFinal.Text) / 1.21, 2)
                vto = FormatNumber(CDbl(TotFinal.Text) - CDbl(vto), 2)
                LinCant += Renglon 'Renglon
                e.Graphics.DrawString("IVA Contenido: $", f8, Brushes.Black, 0, LinCant)
                sf.Alignment = StringAlignment.Far
                e.Graphics.DrawString(vto, f8, Brushes.Black, 280, LinCant, sf)
                LinCant += Renglon 'Renglon
                e.Graphics.DrawString("Otros Impuestos Nacionales Indirectos: $", f8, Brushes.Black, 0, LinCant)
                sf.Alignment = StringAlignment.Far
                e.Graphics.DrawString("0,00", f8, Brushes.Black, 280, LinCant, sf)

                If LeyIB = "SI" Then
                    ' When LeyIB is "SI", Leyenda is split by DividirTextoPorCaracteres with a
                    ' width of 40, and each returned piece gets its own line.
                    Dim dividido2 As List(Of String) = DividirTextoPorCaracteres(Leyenda, 40)

                    For Each parte As String In dividido2
                        LinCant += Renglon 'Renglon
                        e.Graphics.DrawString(parte, f8, Brushes.Black, 0, LinCant)
                    Next
                End If


                If Ley147 = "SI" Then
                    sf.Alignment = StringAlignment.Center
                    LinCant += Renglon 'Renglon
                    e.Graphics.DrawString("147 - Teléfono Gratuito CABA,", f8, Brushes.Black, 140, LinCant, sf)
                    LinCant += Renglon 'Renglon
                    e.Graphics.DrawString("Área de Defensa y Protección al Consumidor", f8, Brushes.Black, 140, LinCant, sf)
                End If

            End If


            '··················· CODIGO QR AFIP ··········

            qrDatos = New Dictionary(Of String, Object)
            ' The issuer CUIT in DatosFiscales(1) loses its dashes and is parsed as a Long, so
            ' 30-11111111-1 becomes 30111111111. An empty value becomes "1" so that CLng has
            ' something to parse.
            w = DatosFiscales(1)
            If w = "" Then w = "1"
            w = w.Replace("-", "")
            nro = CLng(w)
            '·················· total_comprob

            Try
                ' If the total cannot be parsed, the QR still gets built, with an amount of 0.
                tot = CDbl(TotFinal.Text)
            Catch ex As Exception
                tot = 0
            End Try

            ' Keys are added in this order, and Json.NET serializes a dictionary in that order.
            ' Each key is added once, because Dictionary.Add throws on a duplicate. The date is
            ' parsed from Fecha.Text with CDate under the current culture.
            qrDatos.Add("ver", 1)
            ' The QR date comes from the Fecha field of the sale, as year-month-day.
            qrDatos.Add("fecha", CDate(Fecha.Text).ToString("yyyy-MM-dd"))
            qrDatos.Add("cuit", nro)
            ' nro is reused, first for the point of sale from DatosFiscales(8) and then for the
            ' voucher number from Fdatos(3).
            nro = CLng(DatosFiscales(8))
            qrDatos.Add("ptoVta", nro)
            qrDatos.Add("tipoCmp", tfactn)
            nro = CLng(Fdatos(3))
            qrDatos.Add("nroCmp", nro)
            qrDatos.Add("importe", tot)
            qrDatos.Add("moneda", "PES")
            qrDatos.Add("ctz", 1)
            qrDatos.Add("tipoDocRec", tdocrec_)
            nrodocrec = 1

            ' The receiver document follows the same cleanup as the CUIT. The "1" placeholder and
            ' an empty value both produce 1, and dashes are removed before parsing.
            If FF(2) <> "1" Then
                w = FF(2)
                If w = "" Then w = "1"
                w = w.Replace("-", "")
                nrodocrec = CLng(w)
            End If
            qrDatos.Add("nroDocRec", nrodocrec)
            qrDatos.Add("tipoCodAut", "E")
            qrDatos.Add("codAut", Fdatos(1))

            ' The JSON text is turned into ASCII bytes and Base64-encoded. The result is then
            ' appended as the p parameter of the AFIP QR address.
            qrstring = JsonConvert.SerializeObject(qrDatos)
            bytes = System.Text.Encoding.ASCII.GetBytes(qrstring)
            QRc = Convert.ToBase64String(bytes)


            urlQR__QR = "https://www.afip.gob.ar/fe/qr/?p="
            urlQR_ = urlQR__QR & QRc


            ' The URL is given to QrCodeImgControl1, and a clone of its Image goes into
            ' PictureBox1. The previous picture is disposed only after the new one is assigned, so
            ' PictureBox1 never shows a disposed image.
            QrCodeImgControl1.Text = urlQR_

            Dim imgAnterior As Image = PictureBox1.Image
            PictureBox1.Image = CType(QrCodeImgControl1.Image.Clone, Image)
            If imgAnterior IsNot Nothing Then imgAnterior.Dispose()

            LinCant += (Renglon + Renglon)

            ' The QR is drawn 120 by 120 at x = 80, so its centre falls at 140, the same centre
            ' line as the centred text.
            e.Graphics.DrawImage(PictureBox1.Image, 80, LinCant, 120, 120)

            ' ············ QR ··············

            'Cierre del encabezado

            Renglon = 12

            ' With Renglon back at 12, 8 lines plus the 2 added next move the cursor 120 units.
            ' That clears the 120-unit QR before the CAE block starts.
            LinCant += Renglon * 8

            f8.Dispose()
            f8 = New Font("Terminal", 9, System.Drawing.FontStyle.Regular)

            LinCant += (Renglon + Renglon)
            sf.Alignment = StringAlignment.Center
            e.Graphics.DrawString("Referencia Electronica del Comprobante", f8, Brushes.Black, 140, LinCant, sf)

            LinCant += Renglon 'Renglon
            sf.Alignment = StringAlignment.Near
            ' CAE and its due date come from Fdatos(1) and Fdatos(2). Both print empty when the
            ' sale has no CompAfip row.
            e.Graphics.DrawString("CAE: " & Fdatos(1), f8, Brushes.Black, 0, LinCant, sf)
            sf.Alignment = StringAlignment.Far
            e.Graphics.DrawString("Vto.: " & Fdatos(2), f8, Brushes.Black, 280, LinCant, sf)

            sf.Alignment = StringAlignment.Center
            LinCant += (Renglon + Renglon)
            e.Graphics.DrawString("Gracias por su compra", f8, Brushes.Black, 140, LinCant, sf)

            'Corte del papel
            LinCant += (Renglon + Renglon)
            e.Graphics.DrawString(".", f8, Brushes.Black, 0, LinCant)

            ' The receipt always fits on one page, since the paper height comes from MAX_COMMAND
            ' instead of from pagination.
            e.HasMorePages = False
        Catch ex As Exception
            MessageBox.Show("ERROR: " & ex.Message, "Administrador", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            If f8 IsNot Nothing Then f8.Dispose()
        End Try

    End Sub

    ''' <summary>
    ''' Reprints the sale shown on the form. A customer is looked up only when Cliente.Text is not
    ''' "-", and exactly one matching row is required. No match or several matches fall back to
    ''' "Consumidor Final" with an empty name and document "1", which the print handler treats as
    ''' anonymous. Conn is closed after each Fill, so the shared connection is not left open between
    ''' queries.
    ''' </summary>
    Private Sub Button15_Click(ByVal sender As Object, ByVal e As EventArgs) Handles Button15.Click

        Dim Grilla As DataSet
        Dim Recordset_Grilla As OleDb.OleDbDataAdapter 'Cursor

        If Cliente.Text <> "-" Then
            Dim Grilla_C As New DataSet
            Dim Recordset_Grilla_C As OleDb.OleDbDataAdapter

            Recordset_Grilla_C = New OleDb.OleDbDataAdapter("Select * from Clientes where CodCliente = ?", Conn)
            Recordset_Grilla_C.SelectCommand.Parameters.AddWithValue("@CodCliente", Cliente.Text)
            Grilla_C.Tables.Add("Tabla")
            Recordset_Grilla_C.Fill(Grilla_C.Tables("Tabla"))
            Conn.Close()

            If Grilla_C.Tables("Tabla").Rows.Count = 1 Then
                FF(0) = Grilla_C.Tables("Tabla").Rows(0).Item("Facturacion").ToString
                FF(1) = Grilla_C.Tables("Tabla").Rows(0).Item("DescCliente").ToString
                FF(2) = Grilla_C.Tables("Tabla").Rows(0).Item("Documento").ToString

            Else
                FF(0) = "Consumidor Final"
                FF(1) = ""
                FF(2) = "1"
            End If
        Else
            FF(0) = "Consumidor Final"
            FF(1) = ""
            FF(2) = "1"
        End If

        Grilla = New DataSet
        ' Only the first CompAfip row for the sale supplies the CAE and its due date.
        Recordset_Grilla = New OleDb.OleDbDataAdapter("Select * from CompAfip where IdVenta = ?", Conn)
        Recordset_Grilla.SelectCommand.Parameters.AddWithValue("@IdVenta", IdVenta.Text)
        Grilla.Tables.Add("Tabla")
        Recordset_Grilla.Fill(Grilla.Tables("Tabla"))
        Conn.Close()
        ' When no CompAfip row exists, the sale has no CAE or due date.
        If Grilla.Tables("Tabla").Rows.Count > 0 Then
            Fdatos(1) = Grilla.Tables("Tabla").Rows(0).Item("CAE").ToString
            Fdatos(2) = Grilla.Tables("Tabla").Rows(0).Item("VencCAE").ToString
        Else
            Fdatos(1) = ""
            Fdatos(2) = ""
        End If

        ' The print job goes to the printer named in IP, with PrintAfipReimpresion handling
        ' PrintPage. The custom paper is 280 hundredths of an inch wide, matching the handler's
        ' right edge, and MAX_COMMAND tall. Print raises PrintPage before it returns.
        Dim pd As New Printing.PrintDocument
        AddHandler pd.PrintPage, AddressOf PrintAfipReimpresion
        pd.PrinterSettings.PrinterName = IP

        Dim tamPapel As PaperSize
        tamPapel = New PaperSize("Custom Paper Size", 280, MAX_COMMAND)
        pd.DefaultPageSettings.PaperSize = tamPapel

        pd.Print()

    End Sub


    ''' <summary>
    ''' Refills Entidad whenever the card type changes. CREDITO lists the Descripcion of each
    ''' enabled credit card, selects the first entry if there is one and leaves Cuotas untouched.
    ''' DEBITO lists enabled debit cards, sets Cuotas to 1 and selects the first entry. Any other
    ''' type offers only TRANSFERENCIA, with one installment.
    ''' </summary>
    Private Sub TipoTarjeta_SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs) Handles TipoTarjeta.SelectedIndexChanged

        If TipoTarjeta.Text = "CREDITO" Then

            Dim Grilla As New DataSet
            Dim Recordset_Grilla As OleDb.OleDbDataAdapter 'Cursor

            Recordset_Grilla = New OleDb.OleDbDataAdapter("Select * from TarjetasCredito where Habilitada = 'SI'", Conn)
            Grilla.Tables.Add("Tabla")
            Recordset_Grilla.Fill(Grilla.Tables("Tabla"))
            Conn.Close()
            Entidad.Items.Clear()
            For i As Integer = 0 To Grilla.Tables("Tabla").Rows.Count - 1
                Entidad.Items.Add(Grilla.Tables("Tabla").Rows(i)("Descripcion").ToString())
            Next
            ' With no enabled issuers the list is empty and nothing is selected.
            If Entidad.Items.Count > 0 Then Entidad.SelectedIndex = 0

        ElseIf TipoTarjeta.Text = "DEBITO" Then

            Dim Grilla As New DataSet
            Dim Recordset_Grilla As OleDb.OleDbDataAdapter 'Cursor

            Recordset_Grilla = New OleDb.OleDbDataAdapter("Select * from TarjetasDebito where Habilitada = 'SI'", Conn)
            Grilla.Tables.Add("Tabla")
            Recordset_Grilla.Fill(Grilla.Tables("Tabla"))
            Conn.Close()
            Entidad.Items.Clear()
            For i As Integer = 0 To Grilla.Tables("Tabla").Rows.Count - 1
                Entidad.Items.Add(Grilla.Tables("Tabla").Rows(i)("Descripcion").ToString())
            Next
            Cuotas.Text = 1
            Entidad.SelectedIndex = 0

        Else

            Entidad.Items.Clear()
            Entidad.Items.Add("TRANSFERENCIA")
            Cuotas.Text = 1
            Entidad.SelectedIndex = 0

        End If
    End Sub


    ''' <summary>
    ''' Maps a customer's Facturacion text to the integer receiver VAT condition code by exact
    ''' string match. For example, "Resp Inscripto" returns 1 and "Consumidor Final" returns 5. The
    ''' "IVA Liberado" case uses an en dash, so a plain hyphen does not match it. Any unlisted text,
    ''' including an empty string, falls through the empty Case Else and returns 0.
    ''' </summary>
    Public Shared Function CondicionIVAReceptorInt(ByVal Facturacion As String) As Int32
        Select Case Facturacion
            Case "Consumidor Final"
                Return 5
            Case "Resp Inscripto"
                Return 1
            Case "Monotributista"
                Return 6
            Case "Monotributista Social"
                Return 13
            Case "Monotributo Trabajador Ind. Promovido"
                Return 16
            Case "Exento"
                Return 4
            Case "Sujeto No Categorizado"
                Return 7
            Case "Proveedor del Exterior"
                Return 8
            Case "Cliente del Exterior"
                Return 9
            Case "IVA Liberado – Ley N° 19.640"
                Return 10
            Case "IVA No Alcanzado"
                Return 15
            Case Else
        End Select
        Return 0
    End Function
End Class
