' Draws a one-page electronic invoice ticket as a PrintPage handler, on a narrow layout where x 0
' is the left margin, 140 the centre and 280 the right edge. It prints the issuer's fiscal block
' from DatosFiscales, picks the invoice letter, code and document type from the customer condition
' in FF(0), lists the rows of DataGridView2, then prints adjustments, totals and a QR code built
' from a JSON payload, followed by the CAE block. One vertical cursor, Altura, is advanced before
' each row, so rows are spaced by whatever AltoLinea holds at that moment. It reads shared form
' state: the FF, Fdatos and DatosFiscales arrays, the Velocidad, LeyIB, Ley147 and Leyenda values,
' and the text of Desc, Recarg, ImpDesc, ImpRec and TotFinal. DividirTextoPorCaracteres word-wraps
' the optional legend.
Partial Public Class BuscarVentas
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Everything runs inside one Try, so a missing array slot, an empty grid cell or a non-numeric
    ''' number anywhere stops drawing at that point and shows a message box instead.
    ''' </summary>
    Private Sub PrintAfip2(ByVal sender As Object, ByVal e As System.Drawing.Printing.PrintPageEventArgs)

        Try
            ' Altura is increased before each DrawString, so the first row lands at y 12, not at
            ' 0.
            Dim Altura As Integer = 0
            Dim AltoLinea As Integer = 12

            ' One StringFormat is shared by many draws, and its Alignment is changed as it goes.
            ' Each draw that passes it must set the alignment first: with Center the x value is
            ' the midpoint, and with Far it is the right edge.
            Dim Formato As New System.Drawing.StringFormat()
            ' Fuente is replaced many times for different sizes. Each swap disposes the previous
            ' font first, and the last one is disposed at the end.
            Dim Fuente As New System.Drawing.Font("Terminal", 9, FontStyle.Regular)

            ''''DATOS FISCALES'''
            Altura = Altura + AltoLinea
            ' Reads DatosFiscales slots 2, 3, 1, 7 and 6 here, and later 8 for the point of sale,
            ' so the array must hold at least nine entries.
            e.Graphics.DrawString(DatosFiscales(2), Fuente, Brushes.Black, 0, Altura)
            Altura = Altura + AltoLinea
            e.Graphics.DrawString(DatosFiscales(3), Fuente, Brushes.Black, 0, Altura)
            Altura = Altura + AltoLinea
            e.Graphics.DrawString("CUIT Nro: " + DatosFiscales(1), Fuente, Brushes.Black, 0, Altura)
            Altura = Altura + AltoLinea
            e.Graphics.DrawString("Inicio de Actividades: " + DatosFiscales(7), Fuente, Brushes.Black, 0, Altura)
            Altura = Altura + AltoLinea
            e.Graphics.DrawString("Ing. Brutos Nro: " + DatosFiscales(6), Fuente, Brushes.Black, 0, Altura)

            ' Only the exact text "Monotributo" prints the monotributo line. Any other value,
            ' empty included, prints responsable inscripto.
            If Velocidad = "Monotributo" Then
                Altura = Altura + AltoLinea
                e.Graphics.DrawString("IVA MONOTRIBUTO", Fuente, Brushes.Black, 0, Altura)
            Else
                Altura = Altura + AltoLinea
                e.Graphics.DrawString("IVA RESPONSABLE INSCRIPTO", Fuente, Brushes.Black, 0, Altura)

            End If

            '''DE FACTURA (022)
            Dim TipoCmp As Integer
            Dim TipoDoc As Integer
            ' FF(0) decides the letter and the codes. A "Monotributista" customer gets FACTURA B,
            ' the type FactAfip2 authorizes for anyone but "Resp Inscripto", so its amounts print
            ' with VAT included.
            If FF(0) = "Resp Inscripto" Then
                Altura = Altura + AltoLinea
                e.Graphics.DrawString("A IVA RESPONSABLE INSCRIPTO", Fuente, Brushes.Black, 0, Altura)

                ' The letter is drawn in a 12-point font and then the font goes back to 9. The
                ' extra 5 added to Altura leaves room for the larger type.
                Fuente.Dispose()
                Fuente = New System.Drawing.Font("Terminal", 12, FontStyle.Regular)
                Formato.Alignment = StringAlignment.Center
                Altura = Altura + AltoLinea + 5
                e.Graphics.DrawString("FACTURA A", Fuente, Brushes.Black, 140, Altura, Formato)

                Fuente.Dispose()
                Fuente = New System.Drawing.Font("Terminal", 9, FontStyle.Regular)
                Altura = Altura + AltoLinea + 5
                e.Graphics.DrawString("Original (Cod.001)", Fuente, Brushes.Black, 140, Altura, Formato)
                TipoDoc = 80
                ' TipoCmp matches the code printed above (1 for Cod.001, 6 for Cod.006) and goes
                ' to the QR as tipoCmp. TipoDoc goes as tipoDocRec.
                TipoCmp = 1

            ElseIf FF(0) = "Monotributista" Then
                Altura = Altura + AltoLinea
                e.Graphics.DrawString("A IVA MONOTRIBUTO", Fuente, Brushes.Black, 0, Altura)

                Fuente.Dispose()
                Fuente = New System.Drawing.Font("Terminal", 12, FontStyle.Regular)
                Formato.Alignment = StringAlignment.Center
                Altura = Altura + AltoLinea + 5
                e.Graphics.DrawString("FACTURA B", Fuente, Brushes.Black, 140, Altura, Formato)

                Fuente.Dispose()
                Fuente = New System.Drawing.Font("Terminal", 9, FontStyle.Regular)
                Altura = Altura + AltoLinea + 5
                e.Graphics.DrawString("Original (Cod.006)", Fuente, Brushes.Black, 140, Altura, Formato)
                TipoDoc = 96
                TipoCmp = 6
            Else
                Altura = Altura + AltoLinea
                e.Graphics.DrawString("A CONSUMIDOR FINAL", Fuente, Brushes.Black, 0, Altura)

                Fuente.Dispose()
                Fuente = New System.Drawing.Font("Terminal", 12, FontStyle.Regular)
                Formato.Alignment = StringAlignment.Center
                Altura = Altura + AltoLinea + 5
                e.Graphics.DrawString("FACTURA B", Fuente, Brushes.Black, 140, Altura, Formato)

                Fuente.Dispose()
                Fuente = New System.Drawing.Font("Terminal", 9, FontStyle.Regular)
                Altura = Altura + AltoLinea + 5
                e.Graphics.DrawString("Original (Cod.006)", Fuente, Brushes.Black, 140, Altura, Formato)
                TipoDoc = 96
                TipoCmp = 6
            End If

            ' Pads the receipt number to 8 digits and the point of sale to 5: "123" becomes
            ' "00000123" and "2" becomes "00002". PadLeft never shortens a longer value.
            Dim nrocompr As String = Fdatos(3)
            nrocompr = nrocompr.PadLeft(8, "0"c)

            Dim ptovta As String = DatosFiscales(8)
            ptovta = ptovta.PadLeft(5, "0"c)

            Altura = Altura + AltoLinea + 5
            Formato.Alignment = StringAlignment.Far
            e.Graphics.DrawString("P.V. Nº " + ptovta + " Comp. Nº " + nrocompr, Fuente, Brushes.Black, 280, Altura, Formato)


            Altura = Altura + AltoLinea
            Formato.Alignment = StringAlignment.Far
            ' The date and time come from the clock at print time, and the QR fecha below does
            ' too, so printing the ticket again later shows different values. Both strings use the
            ' current culture's formats.
            e.Graphics.DrawString("Fecha " & Date.Now.ToShortDateString.ToString & " Hora " & Date.Now.ToLongTimeString.ToString, Fuente, Brushes.Black, 280, Altura, Formato)

            ' When FF(2) is "1", the customer block is skipped. The same check later makes
            ' nroDocRec 1.
            If FF(2) <> "1" Then
                Altura = Altura + AltoLinea
                Altura = Altura + AltoLinea
                e.Graphics.DrawString("Descripcion: " + FF(1), Fuente, Brushes.Black, 0, Altura)
                Altura = Altura + AltoLinea
                e.Graphics.DrawString("Doc./Cuit: " + FF(2), Fuente, Brushes.Black, 0, Altura)
                Altura = Altura + AltoLinea
                e.Graphics.DrawString("Direccion: " + FF(3), Fuente, Brushes.Black, 0, Altura)
            End If

            Altura = Altura + AltoLinea
            Fuente.Dispose()
            Fuente = New System.Drawing.Font("Terminal", 9, FontStyle.Regular)
            ' Item and total rows are spaced 16 apart. AltoLinea goes back to 12 after the QR.
            AltoLinea = 16

            '''DETALLE DE ARTICULOS
            Dim precio As String
            Dim cantidad As String
            Dim descripcion As String

            Dim TotalFactura As Double = 0
            Dim TotDesc As Double

            If DataGridView2.Rows.Count > 0 Then
                For i As Integer = 0 To DataGridView2.Rows.Count - 1
                    ' Grid columns 3, 4 and 8 are read as description, quantity and unit price.
                    ' The description is cut to AFIP_CODIGO_UNIDAD_MEDIDA_JGO_PQT_MAZO_NAIPES
                    ' characters.
                    descripcion = Strings.Left(DataGridView2(3, i).Value.ToString, AFIP_CODIGO_UNIDAD_MEDIDA_JGO_PQT_MAZO_NAIPES)
                    cantidad = DataGridView2(4, i).Value.ToString
                    ' For FACTURA A, the unit price is shown without the 21% VAT, so 121 prints as
                    ' 100,00. For other customers the cell value prints as stored.
                    If FF(0) = "Resp Inscripto" Then
                        precio = FormatNumber(CDbl(DataGridView2(8, i).Value.ToString) / 1.21, 2)

                    Else
                        precio = DataGridView2(8, i).Value.ToString
                    End If
                    Altura = Altura + AltoLinea
                    e.Graphics.DrawString(cantidad + "  X  " + precio, Fuente, Brushes.Black, 0, Altura)
                    Altura = Altura + AltoLinea
                    e.Graphics.DrawString(descripcion, Fuente, Brushes.Black, 0, Altura)
                    Formato.Alignment = StringAlignment.Far
                    ' The row amount uses the displayed unit price, so it is already net for
                    ' FACTURA A: 100,00 × 3 prints 300,00, right-aligned at x 240.
                    precio = FormatNumber(CDbl(precio) * CDbl(cantidad), 2)
                    e.Graphics.DrawString(precio, Fuente, Brushes.Black, 240, Altura, Formato)
                    ' TotalFactura adds up quantity × raw cell price, including VAT and without
                    ' rounding, and the four adjustment blocks below apply to that running sum in
                    ' order.
                    TotalFactura = TotalFactura + (CDbl(DataGridView2(4, i).Value) * CDbl(DataGridView2(8, i).Value))
                Next i
            End If

            ' A percentage discount on the running total: 1000 with Desc 10 gives TotDesc 100 and
            ' a total of 900. It prints -100,00, or -82,64 for FACTURA A (100 / 1.21).
            If Desc.Text <> 0 Then
                TotDesc = (TotalFactura * Desc.Text) / 100
                TotalFactura = TotalFactura - TotDesc
                If FF(0) = "Resp Inscripto" Then
                    precio = FormatNumber(TotDesc / 1.21, 2)
                Else
                    precio = FormatNumber(TotDesc, 2)
                End If
                Altura = Altura + AltoLinea
                e.Graphics.DrawString("Descuento...", Fuente, Brushes.Black, 0, Altura)
                Formato.Alignment = StringAlignment.Far
                e.Graphics.DrawString("-" + precio, Fuente, Brushes.Black, 280, Altura, Formato)
            End If


            ' The surcharge percentage is taken after the discount, so the two compound: 900 with
            ' 5 adds 45, not 50.
            If Recarg.Text <> 0 Then
                TotDesc = (TotalFactura * Recarg.Text) / 100
                TotalFactura = TotalFactura + TotDesc
                If FF(0) = "Resp Inscripto" Then
                    precio = FormatNumber(TotDesc / 1.21, 2)
                Else
                    precio = FormatNumber(TotDesc, 2)
                End If
                Altura = Altura + AltoLinea
                e.Graphics.DrawString("Recargo...", Fuente, Brushes.Black, 0, Altura)
                Formato.Alignment = StringAlignment.Far
                e.Graphics.DrawString(precio, Fuente, Brushes.Black, 280, Altura, Formato)
            End If

            'DEL DETALLE DEL SERVICIO DESCUENTOS
            If ImpDesc.Text <> 0 Then
                ' ImpDesc is a fixed amount, not a percentage. It is taken off after both
                ' percentage steps.
                TotDesc = CDbl(ImpDesc.Text)
                TotalFactura = TotalFactura - TotDesc
                If FF(0) = "Resp Inscripto" Then
                    precio = FormatNumber(TotDesc / 1.21, 2)

                Else
                    precio = FormatNumber(TotDesc, 2)

                End If
                Altura = Altura + AltoLinea
                e.Graphics.DrawString("Descuento...", Fuente, Brushes.Black, 0, Altura)
                Formato.Alignment = StringAlignment.Far
                e.Graphics.DrawString("-" + precio, Fuente, Brushes.Black, 280, Altura, Formato)
            End If

            'DEL DETALLE DEL SERVICIO RECARGO
            If ImpRec.Text <> 0 Then
                ' ImpRec is a fixed amount added last, shown net of VAT for FACTURA A, as the
                ' other adjustments are.
                TotDesc = CDbl(ImpRec.Text)
                TotalFactura = TotalFactura + TotDesc
                If FF(0) = "Resp Inscripto" Then

                    precio = FormatNumber(TotDesc / 1.21, 2)
                Else
                    precio = FormatNumber(TotDesc, 2)
                End If
                Altura = Altura + AltoLinea
                e.Graphics.DrawString("Recargo...", Fuente, Brushes.Black, 0, Altura)
                Formato.Alignment = StringAlignment.Far
                e.Graphics.DrawString(precio, Fuente, Brushes.Black, 280, Altura, Formato)
            End If

            ' The printed totals are taken from TotFinal.Text. For FACTURA A, the subtotal is
            ' TotFinal / 1.21 and the VAT is TotFinal minus the rounded subtotal, so both add back
            ' exactly to the total: 1210 gives 1.000,00 and 210,00.
            If FF(0) = "Resp Inscripto" Then

                Altura = Altura + AltoLinea + AltoLinea
                e.Graphics.DrawString("SUBTOTAL", Fuente, Brushes.Black, 0, Altura)
                Formato.Alignment = StringAlignment.Far
                precio = FormatNumber(CDbl(TotFinal.Text) / 1.21, 2)
                e.Graphics.DrawString(precio, Fuente, Brushes.Black, 280, Altura, Formato)

                Altura = Altura + AltoLinea
                e.Graphics.DrawString("IVA 21%", Fuente, Brushes.Black, 0, Altura)
                Formato.Alignment = StringAlignment.Far
                precio = FormatNumber(CDbl(TotFinal.Text) - CDbl(precio), 2)
                e.Graphics.DrawString(precio, Fuente, Brushes.Black, 280, Altura, Formato)

                Fuente.Dispose()
                Fuente = New System.Drawing.Font("Terminal", 11, FontStyle.Regular)
                Altura = Altura + AltoLinea + AltoLinea
                e.Graphics.DrawString("TOTAL", Fuente, Brushes.Black, 0, Altura)
                Formato.Alignment = StringAlignment.Far
                e.Graphics.DrawString(TotFinal.Text, Fuente, Brushes.Black, 280, Altura, Formato)
            Else
                ' For B invoices, the total is right-aligned at 240 instead of 280, and a 7-point
                ' transparency block follows it.
                Fuente.Dispose()
                Fuente = New System.Drawing.Font("Terminal", 11, FontStyle.Regular)
                Altura = Altura + AltoLinea + AltoLinea
                e.Graphics.DrawString("TOTAL", Fuente, Brushes.Black, 0, Altura)
                Formato.Alignment = StringAlignment.Far
                e.Graphics.DrawString(TotFinal.Text, Fuente, Brushes.Black, 240, Altura, Formato)
                Fuente.Dispose()
                Fuente = New System.Drawing.Font("Terminal", 7, FontStyle.Regular)
                Altura = Altura + AltoLinea + AltoLinea
                e.Graphics.DrawString("Régimen de Transparencia Fiscal al Consumidor (Ley 27.743)", Fuente, Brushes.Black, 0, Altura)

                ' The contained VAT uses the same two-step split as FACTURA A, so it is TotFinal
                ' minus the rounded TotFinal / 1.21.
                precio = FormatNumber(CDbl(TotFinal.Text) / 1.21, 2)

                precio = FormatNumber(CDbl(TotFinal.Text) - CDbl(precio), 2)


                Altura = Altura + AltoLinea
                e.Graphics.DrawString("IVA Contenido: $", Fuente, Brushes.Black, 0, Altura)
                Formato.Alignment = StringAlignment.Far
                e.Graphics.DrawString(precio, Fuente, Brushes.Black, 280, Altura, Formato)

                Altura = Altura + AltoLinea
                ' The other national indirect taxes line always prints a fixed 0,00.
                e.Graphics.DrawString("Otros Impuestos Nacionales Indirectos: $", Fuente, Brushes.Black, 0, Altura)
                Formato.Alignment = StringAlignment.Far
                e.Graphics.DrawString("0,00", Fuente, Brushes.Black, 280, Altura, Formato)

                ' Only the exact "SI" prints Leyenda, wrapped to 40 characters per line, one row
                ' per piece.
                If LeyIB = "SI" Then
                    Dim letras As List(Of String) = DividirTextoPorCaracteres(Leyenda, 40)
                    For Each letra As String In letras
                        Altura = Altura + AltoLinea
                        e.Graphics.DrawString(letra, Fuente, Brushes.Black, 0, Altura)
                    Next
                End If

                ' The two consumer-protection lines are centred on x 120, not on the 140 used
                ' elsewhere.
                If Ley147 = "SI" Then
                    Altura = Altura + AltoLinea
                    Formato.Alignment = StringAlignment.Center
                    e.Graphics.DrawString("147 - Teléfono Gratuito CABA,", Fuente, Brushes.Black, 120, Altura, Formato)
                    Altura = Altura + AltoLinea
                    e.Graphics.DrawString("Área de Defensa y Protección al Consumidor", Fuente, Brushes.Black, 120, Altura, Formato)

                End If

            End If

            '''CODIGO QR 2da Gen)
            Dim datosQR As New Dictionary(Of String, Object)
            ' The issuer number loses its hyphens before CLng, so "1-2-3" becomes 123. An empty
            ' value becomes 1, and any other non-digit makes CLng throw, which ends in the outer
            ' Catch.
            Dim nroTexto As String = DatosFiscales(1)
            If nroTexto = "" Then
                nroTexto = "1"
            End If
            nroTexto = nroTexto.Replace("-", "")
            Dim nro As Long
            nro = CLng(nroTexto)


            Dim total As Double
            ' If TotFinal.Text does not parse, importe becomes 0 instead of the exception reaching
            ' the outer handler.
            Try
                total = CDbl(TotFinal.Text)
            Catch ex As Exception
                total = 0
            End Try


            ' Fills the QR payload fields. fecha uses the fixed yyyy-MM-dd pattern, so it does not
            ' follow the machine's culture the way the printed date does.
            datosQR.Add("ver", 1)
            datosQR.Add("fecha", Date.Now.ToString("yyyy-MM-dd"))
            datosQR.Add("cuit", nro)
            ' nro is reused for ptoVta and nroCmp, so DatosFiscales(8) and Fdatos(3) must be
            ' plain integers.
            nro = CLng(DatosFiscales(8))
            datosQR.Add("ptoVta", nro)
            datosQR.Add("tipoCmp", TipoCmp)
            nro = CLng(Fdatos(3))
            datosQR.Add("nroCmp", nro)
            datosQR.Add("importe", total)
            datosQR.Add("moneda", "PES")
            datosQR.Add("ctz", 1)
            datosQR.Add("tipoDocRec", TipoDoc)
            ' nroDocRec starts at 1 and is replaced only when a customer document was printed.
            ' That document also loses its hyphens, and an empty one becomes 1.
            nro = 1
            If FF(2) <> "1" Then
                nroTexto = FF(2)
                If nroTexto = "" Then
                    nroTexto = "1"
                End If
                nroTexto = nroTexto.Replace("-", "")

                nro = CLng(nroTexto)
            End If
            datosQR.Add("nroDocRec", nro)
            datosQR.Add("tipoCodAut", "E")
            ' codAut is the same Fdatos(1) value printed as CAE below, so the QR and the text
            ' always match.
            datosQR.Add("codAut", Fdatos(1))
            ' The payload is serialized to JSON with Json.NET, turned into ASCII bytes,
            ' Base64-encoded and appended after the fixed URL prefix to make the p= parameter.
            Dim json As String = Newtonsoft.Json.JsonConvert.SerializeObject(datosQR)
            Dim jsonBytes As Byte() = System.Text.Encoding.ASCII.GetBytes(json)
            Dim jsonBase64 As String = System.Convert.ToBase64String(jsonBytes)
            Dim url As String = "https://www.afip.gob.ar/fe/qr/?p="
            Dim urlQR As String = url + jsonBase64
            ' Setting Text on the QR control makes it produce the image that is read on the next
            ' lines.
            QrCodeImgControl1.Text = urlQR
            ' The QR image is cloned into PictureBox1, and the previous picture is disposed only
            ' after it has been replaced, so the box never points at a disposed image.
            Dim imagenAnterior As System.Drawing.Image = PictureBox1.Image
            PictureBox1.Image = QrCodeImgControl1.Image.Clone
            If imagenAnterior IsNot Nothing Then imagenAnterior.Dispose()
            Altura = Altura + AltoLinea + AltoLinea
            ' The QR is drawn 120 × 120 from x 80, so it is centred on 140.
            e.Graphics.DrawImage(PictureBox1.Image, 80, Altura, 120, 120)

            AltoLinea = 12
            ' Eight rows of 12 plus the two rows added next make 120, which moves the cursor past
            ' the QR's height before the reference text.
            Altura = Altura + (AltoLinea * 8)

            Fuente.Dispose()
            Fuente = New System.Drawing.Font("Terminal", 9, FontStyle.Regular)
            Altura = Altura + AltoLinea + AltoLinea
            Formato.Alignment = StringAlignment.Center
            e.Graphics.DrawString("Referencia Electronica del Comprobante", Fuente, Brushes.Black, 140, Altura, Formato)

            Altura = Altura + AltoLinea
            Formato.Alignment = StringAlignment.Near
            ' The CAE is left-aligned and the expiry from Fdatos(2) is right-aligned on the same
            ' row.
            e.Graphics.DrawString("CAE: " + Fdatos(1), Fuente, Brushes.Black, 0, Altura, Formato)

            Formato.Alignment = StringAlignment.Far
            e.Graphics.DrawString("Vto.: " + Fdatos(2), Fuente, Brushes.Black, 280, Altura, Formato)

            Formato.Alignment = StringAlignment.Center
            Altura = Altura + AltoLinea + AltoLinea
            e.Graphics.DrawString("Gracias por su compra", Fuente, Brushes.Black, 140, Altura, Formato)

            Altura = Altura + AltoLinea + AltoLinea
            ' A single dot is drawn two rows below the thank-you line, which extends the printed
            ' content past it.
            e.Graphics.DrawString(".", Fuente, Brushes.Black, 0, Altura)

            Fuente.Dispose()
            Formato.Dispose()
            ' All content fits on one page, so no further PrintPage call is requested.
            e.HasMorePages = False
        Catch ex As Exception
            MessageBox.Show("ERROR: " & ex.Message, "Administrador", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

    End Sub

    ''' <summary>
    ''' Greedy word wrap on single spaces: "aa bb cc" with a maximum of 5 gives "aa bb" and then
    ''' "cc". An empty text gives an empty list.
    ''' </summary>
    Private Function DividirTextoPorCaracteres(texto As String, maxCaracteres As Integer) As List(Of String)
        Dim lineas As New List(Of String)()

        Dim palabras As String() = texto.Split(New Char() {" "c})

        Dim lineaActual As String = ""

        For Each palabra As String In palabras
            ' A word longer than the limit is never split. The current line is flushed first, and
            ' then the word gets a line of its own.
            If palabra.Length > maxCaracteres Then
                If lineaActual <> "" Then
                    lineas.Add(lineaActual.Trim())
                End If
                lineas.Add(palabra)
                lineaActual = ""
            Else
                ' Trim drops the leading space when the line is still empty. It also makes the
                ' empty words left by double spaces add nothing.
                If (lineaActual + " " + palabra).Trim().Length <= maxCaracteres Then
                    lineaActual = (lineaActual + " " + palabra).Trim()
                Else
                    lineas.Add(lineaActual)
                    lineaActual = palabra
                End If
            End If
        Next

        ' Adds the last partial line, which the loop itself only flushes when the next word does
        ' not fit.
        If lineaActual <> "" Then
            lineas.Add(lineaActual)
        End If

        Return lineas
    End Function
End Class
