Imports DrateZo.ClsFunciones
Imports Newtonsoft
Imports ClosedXML.Excel
Imports System.Net.Mail
Imports Newtonsoft.Json
Imports System.Text

Partial Public Class BuscarVentas
    Inherits Form

    ''' <summary>
    ''' PrintPage handler that draws a credit note receipt on a single page. The flow is the fiscal
    ''' header, the note type and number, the customer, the items from DataGridView2, the discount
    ''' and surcharge lines, the totals, an AFIP QR and the CAE lines. It reads DatosFiscales, FF,
    ''' Fdatos, Velocidad and the Desc, Recarg, ImpDesc, ImpRec and TotFinal text boxes, so all of
    ''' them must be filled before printing starts.
    ''' </summary>
    Private Sub PrintAfip(sender As Object, e As System.Drawing.Printing.PrintPageEventArgs)
        Try
            ' Cont is the vertical drawing position, advanced before each line is drawn.
            ' CantRenglones is the step per line: 12 for the header, 16 for items and totals, and
            ' 12 again after the QR.
            Dim Cont As Integer = 0, CantRenglones As Integer = 12, objformat As New StringFormat
            Dim fuente As New Font("Terminal", 9, FontStyle.Regular)
            Cont = Cont + CantRenglones

            e.Graphics.DrawString(DatosFiscales(2), fuente, Brushes.Black, 0, Cont)
            Cont = Cont + CantRenglones
            e.Graphics.DrawString(DatosFiscales(3), fuente, Brushes.Black, 0, Cont)
            Cont = Cont + CantRenglones
            e.Graphics.DrawString("CUIT Nro: " & DatosFiscales(1), fuente, Brushes.Black, 0, Cont)
            Cont = Cont + CantRenglones
            e.Graphics.DrawString("Inicio de Actividades: " & DatosFiscales(7), fuente, Brushes.Black, 0, Cont)
            Cont = Cont + CantRenglones
            e.Graphics.DrawString("Ing. Brutos Nro: " & DatosFiscales(6), fuente, Brushes.Black, 0, Cont)
            ' Velocidad decides the seller's VAT line. Any value other than "Monotributo" prints
            ' Responsable Inscripto.
            If Velocidad = "Monotributo" Then
                Cont = Cont + CantRenglones
                e.Graphics.DrawString("IVA MONOTRIBUTO", fuente, Brushes.Black, 0, Cont)
            Else
                Cont = Cont + CantRenglones
                e.Graphics.DrawString("IVA RESPONSABLE INSCRIPTO", fuente, Brushes.Black, 0, Cont)
            End If

            Dim TipoDoc As Integer
            If Velocidad = "Monotributo" Then
                ' FF(0) = "001" treats the customer as Responsable Inscripto. That gives TipoDoc
                ' 80, and any other value gives 96; TipoDoc later goes into the QR as tipoDocRec.
                ' The letter printed is C when the seller is Monotributo, A for "001" otherwise
                ' and B for everyone else. The QR's tipoCmp does not come from this branch; it is
                ' read from Fdatos(5).
                If FF(0) = "001" Then
                    Cont = Cont + CantRenglones
                    e.Graphics.DrawString("IVA RESPONSABLE INSCRIPTO", fuente, Brushes.Black, 0, Cont)
                    Cont = Cont + CantRenglones
                    e.Graphics.DrawString("Nota Credito C Nro.", fuente, Brushes.Black, 0, Cont)
                    TipoDoc = 80
                Else
                    Cont = Cont + CantRenglones
                    e.Graphics.DrawString("A CONSUMIDOR FINAL", fuente, Brushes.Black, 0, Cont)
                    Cont = Cont + CantRenglones
                    e.Graphics.DrawString("Nota Credito C Nro.", fuente, Brushes.Black, 0, Cont)
                    TipoDoc = 96
                End If
            Else 'DE RESPONSABLE INSCRIPTO
                If FF(0) = "001" Then
                    Cont = Cont + CantRenglones
                    e.Graphics.DrawString("IVA RESPONSABLE INSCRIPTO", fuente, Brushes.Black, 0, Cont)
                    Cont = Cont + CantRenglones
                    e.Graphics.DrawString("Nota Credito A Nro.", fuente, Brushes.Black, 0, Cont)
                    TipoDoc = 80
                Else
                    Cont = Cont + CantRenglones
                    e.Graphics.DrawString("A CONSUMIDOR FINAL", fuente, Brushes.Black, 0, Cont)
                    Cont = Cont + CantRenglones
                    e.Graphics.DrawString("Nota Credito B Nro.", fuente, Brushes.Black, 0, Cont)
                    TipoDoc = 96
                End If

            End If

            ' cadena holds the note number here and is reused for item descriptions in the loop
            ' below.
            Dim cadena As String = Fdatos(3)
            cadena = cadena.PadLeft(8, "0") ' Numero Nota de Credito
            Dim cadena2 As String = DatosFiscales(8)
            cadena2 = cadena2.PadLeft(5, "0") 'Punto de Venta
            objformat.Alignment = StringAlignment.Far
            ' Cont is not advanced, so the number shares the line with the "Nota Credito ... Nro."
            ' label, right-aligned at x = 240. For example, point of sale "12" and number "4567"
            ' print as "00012-00004567". Values longer than the pad width are printed whole.
            e.Graphics.DrawString(cadena2 & "-" & cadena, fuente, Brushes.Black, 240, Cont, objformat)

            Cont = Cont + CantRenglones
            ' The date and time come from the clock when the page is printed, not from the sale.
            ' The time is right-aligned on the same line as the date.
            e.Graphics.DrawString("Fecha " & DateTime.Now.ToShortDateString.ToString, fuente, Brushes.Black, 0, Cont)
            objformat.Alignment = StringAlignment.Far
            e.Graphics.DrawString("Hora " & DateTime.Now.ToLongTimeString.ToString, fuente, Brushes.Black, 240, Cont, objformat)

            ' A document value of "1" skips the name and document lines. The QR's nroDocRec then
            ' keeps its default of 1.
            If FF(2) <> "1" Then
                Cont = Cont + CantRenglones
                Cont = Cont + CantRenglones
                e.Graphics.DrawString("Nombre: " & FF(1), fuente, Brushes.Black, 0, Cont)
                Cont = Cont + CantRenglones
                e.Graphics.DrawString("Documento: " & FF(2), fuente, Brushes.Black, 0, Cont)
            End If

            ' The font is recreated at the same size, and the step grows to 16 for the item block.
            Cont = Cont + CantRenglones
            fuente.Dispose()
            fuente = New Font("Terminal", 9, FontStyle.Regular)
            CantRenglones = 16
            Dim total As Double = 0
            Dim unit As String = ""
            Dim cant As String = ""
            Dim totalrenglon As String = ""
            If DataGridView2.Rows.Count > 0 Then
                For i As Integer = 0 To DataGridView2.Rows.Count - 1
                    ' Each description is cut to at most the number of characters the constant
                    ' holds.
                    cadena = Microsoft.VisualBasic.Left(DataGridView2.Item(3, i).Value.ToString, AFIP_CODIGO_UNIDAD_MEDIDA_JGO_PQT_MAZO_NAIPES)
                    cant = DataGridView2.Item(4, i).Value.ToString
                    ' For "001" the unit price is shown net of 21% VAT. For example, a grid price
                    ' of 242 prints as 200.00.
                    If FF(0) = "001" Then
                        unit = FormatNumber(CDbl(DataGridView2.Item(8, i).Value.ToString) / 1.21, 2)
                    Else
                        unit = DataGridView2.Item(8, i).Value.ToString
                    End If
                    Cont = Cont + CantRenglones
                    e.Graphics.DrawString(cant & "  X  " & unit, fuente, Brushes.Black, 0, Cont)
                    Cont = Cont + CantRenglones
                    e.Graphics.DrawString(cadena, fuente, Brushes.Black, 0, Cont)
                    objformat.Alignment = StringAlignment.Far
                    ' The line total is built from the unit text just shown, so for "001" it is
                    ' net and rounded: 3 × 200.00 gives 600.00.
                    totalrenglon = FormatNumber(CDbl(unit) * CDbl(cant), 2)
                    e.Graphics.DrawString(totalrenglon, fuente, Brushes.Black, 240, Cont, objformat)
                    ' The running total uses the raw, VAT-included grid values, so the percentages
                    ' below apply to gross amounts. With 3 × 242, total becomes 726.
                    total = total + CDbl(DataGridView2.Item(4, i).Value) * CDbl(DataGridView2.Item(8, i).Value)
                Next
            End If

            Dim c As Double
            ' Desc.Text must be numeric. An empty value, as the navigation buttons leave when no
            ' PagoVentas row is found, throws and ends in the error message. For example, with 726
            ' and 10%, c is 72.6, total becomes 653.4 and "-60.00" prints for "001".
            If CDbl(Desc.Text) <> 0 Then
                c = (total * CDbl(Desc.Text)) / 100
                total = total - c
                If FF(0) = "001" Then
                    unit = FormatNumber(c / 1.21, 2)
                Else
                    unit = FormatNumber(c, 2)
                End If
                Cont = Cont + CantRenglones
                e.Graphics.DrawString("Descuento...", fuente, Brushes.Black, 0, Cont)
                objformat.Alignment = StringAlignment.Far
                e.Graphics.DrawString("-" & unit, fuente, Brushes.Black, 240, Cont, objformat)
            End If
            ' The surcharge percent applies to the total after the percentage discount. Continuing
            ' the example, 5% of 653.4 adds 32.67.
            If CDbl(Recarg.Text) <> 0 Then
                c = (total * CDbl(Recarg.Text)) / 100
                total = total + c
                If FF(0) = "001" Then
                    unit = FormatNumber(c / 1.21, 2)
                Else
                    unit = FormatNumber(c, 2)
                End If
                Cont = Cont + CantRenglones
                e.Graphics.DrawString("Recargo...", fuente, Brushes.Black, 0, Cont)
                objformat.Alignment = StringAlignment.Far
                e.Graphics.DrawString(unit, fuente, Brushes.Black, 240, Cont, objformat)
            End If
            ' Fixed amounts are applied after both percentages, so the percentages never scale
            ' them. For "001" they are also printed without VAT.
            If CDbl(ImpDesc.Text) <> 0 Then
                c = CDbl(ImpDesc.Text)
                total = total - c
                If FF(0) = "001" Then
                    unit = FormatNumber(c / 1.21, 2)
                Else
                    unit = FormatNumber(c, 2)
                End If
                Cont = Cont + CantRenglones
                e.Graphics.DrawString("Descuento...", fuente, Brushes.Black, 0, Cont)
                objformat.Alignment = StringAlignment.Far
                e.Graphics.DrawString("-" & unit, fuente, Brushes.Black, 240, Cont, objformat)
            End If
            If CDbl(ImpRec.Text) <> 0 Then
                c = CDbl(ImpRec.Text)
                total = total + c
                If FF(0) = "001" Then
                    unit = FormatNumber(c / 1.21, 2)
                Else
                    unit = FormatNumber(c, 2)
                End If
                Cont = Cont + CantRenglones
                e.Graphics.DrawString("Recargo...", fuente, Brushes.Black, 0, Cont)
                objformat.Alignment = StringAlignment.Far
                e.Graphics.DrawString(unit, fuente, Brushes.Black, 240, Cont, objformat)
            End If

            ' The running total is not drawn. SUBTOTAL, IVA and TOTAL are all derived from
            ' TotFinal.Text instead.
            If FF(0) = "001" Then
                Cont = Cont + CantRenglones + CantRenglones
                e.Graphics.DrawString("SUBTOTAL", fuente, Brushes.Black, 0, Cont)
                objformat.Alignment = StringAlignment.Far
                ' The subtotal is TotFinal / 1.21, rounded. IVA is the remainder, so the two lines
                ' add up exactly to TOTAL: 100.00 gives 82.64 and 17.36.
                unit = FormatNumber(CDbl(TotFinal.Text) / 1.21, 2)
                e.Graphics.DrawString(unit, fuente, Brushes.Black, 240, Cont, objformat)
                Cont = Cont + CantRenglones
                e.Graphics.DrawString("IVA 21%", fuente, Brushes.Black, 0, Cont)
                objformat.Alignment = StringAlignment.Far
                unit = FormatNumber(CDbl(TotFinal.Text) - CDbl(unit), 2)
                e.Graphics.DrawString(unit, fuente, Brushes.Black, 240, Cont, objformat)
            End If

            fuente.Dispose()
            ' TOTAL uses an 11-point font. CantRenglones is still 16 here, so this line sits 32
            ' below the previous one.
            fuente = New Font("Terminal", 11, FontStyle.Regular)
            Cont = Cont + CantRenglones + CantRenglones
            e.Graphics.DrawString("TOTAL", fuente, Brushes.Black, 0, Cont)
            objformat.Alignment = StringAlignment.Far
            e.Graphics.DrawString(TotFinal.Text, fuente, Brushes.Black, 240, Cont, objformat)

            Dim datosQR As New Dictionary(Of String, Object) '     Declaro Datos Para Hacer el QR                                                   '
            Dim nroTexto As String = DatosFiscales(1)
            ' An empty CUIT is replaced by "1" so the conversion below has digits. Dashes are
            ' removed, but spaces or letters still make the assignment to Int64 throw, and then
            ' the QR and CAE lines are never drawn.
            If nroTexto = "" Then nroTexto = "1"
            nroTexto = nroTexto.Replace("-", "")
            Dim nro As Int64 = nroTexto          '                        Ok cuit de la empresa
            Dim Importe As Double
            ' Importe falls back to 0 only for the QR. When FF(0) is not "001", TotFinal.Text has
            ' not been converted before this point.
            Try
                Importe = CDbl(TotFinal.Text)  '         parameter $Importe del Monto 
            Catch ex As Exception
                Importe = 0
            End Try
            ' Fdatos(5) is converted implicitly to the comprobante type code sent as tipoCmp.
            Dim TipoCmp As Integer = Fdatos(5)
            datosQR.Add("ver", 1)
            datosQR.Add("fecha", DateTime.Now.ToString("yyyy-MM-dd"))
            datosQR.Add("cuit", nro)
            ' nro is reused for the point of sale and the note number, so DatosFiscales(8) and
            ' Fdatos(3) must convert to integers.
            nro = DatosFiscales(8)
            datosQR.Add("ptoVta", nro)
            datosQR.Add("tipoCmp", TipoCmp)
            nro = Fdatos(3)
            datosQR.Add("nroCmp", nro)
            datosQR.Add("importe", Importe)
            datosQR.Add("moneda", "PES")
            datosQR.Add("ctz", 1)
            datosQR.Add("tipoDocRec", TipoDoc)
            ' nroDocRec defaults to 1 and is replaced by FF(2), without dashes, only when a
            ' customer document was printed above.
            nro = 1
            If FF(2) <> "1" Then
                nroTexto = FF(2)
                If nroTexto = "" Then nroTexto = "1"
                nroTexto = nroTexto.Replace("-", "")
                nro = nroTexto           ' Cuit del Cliente
            End If

            datosQR.Add("nroDocRec", nro)
            datosQR.Add("tipoCodAut", "E")
            datosQR.Add("codAut", Fdatos(1))
            ' The dictionary becomes JSON, the JSON bytes become Base64, and the Base64 text is
            ' appended as the p parameter of the AFIP QR URL. codAut is Fdatos(1), the same value
            ' printed as the CAE.
            Dim serialized As String = JsonConvert.SerializeObject(datosQR)
            Dim bytes2 As Byte() = System.Text.Encoding.ASCII.GetBytes(serialized)
            Dim PARAMBASE64 As String = System.Convert.ToBase64String(bytes2)    ' este es el parameter al final de la url que es la info comprimida en base 64
            Dim Url As String = "https://www.afip.gob.ar/fe/qr/?p="
            Dim UrlQR As String = Url & PARAMBASE64

            ' Setting Text makes the control produce the QR image, which is then read back from
            ' its Image property.
            QrCodeImgControl1.Text = UrlQR
            ' The previous picture is disposed before it is replaced, so repeated prints do not
            ' keep old bitmaps alive. The drawn image is a clone, independent of the control's own
            ' image.
            If PictureBox1.Image IsNot Nothing Then PictureBox1.Image.Dispose()
            PictureBox1.Image = QrCodeImgControl1.Image.Clone()

            Cont = Cont + CantRenglones + CantRenglones
            ' The QR is drawn at 80 × 80 starting at x = 80, with its top at the current Cont.
            e.Graphics.DrawImage(PictureBox1.Image, 80, Cont, 80, 80)

            ' CANTIDAD DE RENGLONES DE LAS LINEAS ESQUIVADAS
            CantRenglones = 12
            ' AGREGA LAS LINEAS
            Cont = Cont + (CantRenglones * 6) 'RENGLONES
            ' Before this point Cont has moved 6 × 12 = 72 past the QR's top. The 24 added below
            ' brings the CAE line to 96, clear of the 80-pixel image.
            fuente.Dispose()
            fuente = New Font("Terminal", 9, FontStyle.Regular)
            Cont = Cont + CantRenglones + CantRenglones
            objformat.Alignment = StringAlignment.Far
            ' The CAE and its expiry date from Fdatos(2) are right-aligned at x = 240, the same
            ' right edge used for amounts.
            e.Graphics.DrawString("CAE: " & Fdatos(1), fuente, Brushes.Black, 240, Cont, objformat)
            Cont = Cont + CantRenglones
            e.Graphics.DrawString("Fecha Vto CAE: " & Fdatos(2), fuente, Brushes.Black, 240, Cont, objformat)

            objformat.Alignment = StringAlignment.Center
            Cont = Cont + CantRenglones + CantRenglones
            ' x = 120 is half of the 240 right edge, so the thank-you line is centered on the
            ' receipt width.
            e.Graphics.DrawString("Gracias por su compra", fuente, Brushes.Black, 120, Cont, objformat)
            Cont = Cont + CantRenglones + CantRenglones
            e.Graphics.DrawString(".", fuente, Brushes.Black, 0, Cont)
            fuente.Dispose()
            objformat.Dispose()
            ' The receipt is always a single page; there is no continuation for long item lists.
            e.HasMorePages = False
        Catch errores As Exception
            ' Any failure lands here. The page keeps whatever was drawn before the exception.
            MessageBox.Show("ERROR: " & errores.Message, "Administrador", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    ''' <summary>
    ''' Moves to the next sale number and loads its ventas rows and its payment row into the form
    ''' fields.
    ''' </summary>
    Private Sub Button3_Click(sender As Object, e As EventArgs) Handles Button3.Click
        ' With a numeric string, + adds numerically, so "41" becomes 42. Non-numeric or empty text
        ' throws, and this handler has no Try.
        IdVenta.Text = IdVenta.Text + 1

        ' Both queries use LIKE with no wildcards, so they match IdVenta by its exact text form.
        Llenar2("Select * from ventas where IdVenta like '" & IdVenta.Text & "'")
        Dim cstock2 As New DataSet
        Dim adp As New OleDb.OleDbDataAdapter("Select * from PagoVentas where IdVenta like '" & IdVenta.Text & "'", Conn)
        cstock2.Tables.Add("Tabla")
        adp.Fill(cstock2.Tables("Tabla"))
        ' Only the first PagoVentas row is used, even if the query returns more than one.
        If cstock2.Tables("Tabla").Rows.Count > 0 Then

            ' Column 11 of row 0 is read right after Llenar2. When a payment row exists,
            ' DataGridView2 must hold at least one row at this point, or this access throws.
            Cliente.Text = DataGridView2.Item(11, 0).Value.ToString

            ' Button14 appears only for "Manual" sales under either AFIP printer setting.
            ' Button15, just below, appears only for "Fiscal" sales and only under "AFIP
            ' ELECTRONICA".
            If Impresora = "AFIP ELECTRONICA FACT" Or Impresora = "AFIP ELECTRONICA" Then
                If cstock2.Tables("Tabla").Rows(0)("TipoFact").ToString = "Manual" Then
                    Button14.Visible = True
                Else
                    Button14.Visible = False
                End If
            Else
                Button14.Visible = False
            End If

            If Impresora = "AFIP ELECTRONICA" Then
                If cstock2.Tables("Tabla").Rows(0)("TipoFact").ToString = "Fiscal" Then
                    Button15.Visible = True
                Else
                    Button15.Visible = False
                End If
            Else
                Button15.Visible = False
            End If


            Fecha.Text = Format(cstock2.Tables("Tabla").Rows(0)("Fecha").ToString, "Short Date").ToString
            Hora.Text = cstock2.Tables("Tabla").Rows(0)("Hora").ToString
            ' A NULL column yields empty text, which FormatNumber cannot convert. The resulting
            ' exception escapes the click handler.
            TotVta.Text = FormatNumber(cstock2.Tables("Tabla").Rows(0)("TotalVta").ToString, 2)
            ' Desc and Recarg stay as raw percentages, unformatted. PrintAfip converts them with
            ' CDbl and applies them as percent values.
            Desc.Text = cstock2.Tables("Tabla").Rows(0)("TotalDescuento").ToString
            Recarg.Text = cstock2.Tables("Tabla").Rows(0)("TotalRecargo").ToString
            ImpDesc.Text = FormatNumber(cstock2.Tables("Tabla").Rows(0)("ImporteDescuento").ToString, 2)
            ImpRec.Text = FormatNumber(cstock2.Tables("Tabla").Rows(0)("ImporteRecargo").ToString, 2)
            TotFinal.Text = FormatNumber(cstock2.Tables("Tabla").Rows(0)("TotalFinal").ToString, 2)
            Efect.Text = FormatNumber(cstock2.Tables("Tabla").Rows(0)("PagoEfectivo").ToString, 2)
            Tarjeta.Text = FormatNumber(cstock2.Tables("Tabla").Rows(0)("PagoTarjeta").ToString, 2)
            MP.Text = FormatNumber(cstock2.Tables("Tabla").Rows(0)("PagoMercadoPago").ToString, 2)
            TipoTarj.Text = cstock2.Tables("Tabla").Rows(0)("TipoTarjeta").ToString
            TipoFact.Text = cstock2.Tables("Tabla").Rows(0)("TipoFact").ToString
            NroFact.Text = cstock2.Tables("Tabla").Rows(0)("NumeroFact").ToString
            EntidadTarj.Text = cstock2.Tables("Tabla").Rows(0)("EntidadTarjeta").ToString
            CuponTarj.Text = cstock2.Tables("Tabla").Rows(0)("CuponTarjeta").ToString
            CuotasTarj.Text = cstock2.Tables("Tabla").Rows(0)("CuotasTarjeta").ToString
            ComentarioMP.Text = cstock2.Tables("Tabla").Rows(0)("ComentariosMP").ToString
            TxtObservaciones.Text = cstock2.Tables("Tabla").Rows(0)("Observaciones").ToString
        Else
            ' When no payment row matches, every payment field is blanked and both buttons are
            ' hidden. Cliente.Text and the grid are left as they were.
            Fecha.Text = ""
            Hora.Text = ""
            TotVta.Text = ""
            Desc.Text = ""
            Recarg.Text = ""
            ImpDesc.Text = ""
            ImpRec.Text = ""
            TotFinal.Text = ""
            Efect.Text = ""
            Tarjeta.Text = ""
            MP.Text = ""
            TipoTarj.Text = ""
            TipoFact.Text = ""
            NroFact.Text = ""
            EntidadTarj.Text = ""
            CuponTarj.Text = ""
            CuotasTarj.Text = ""
            ComentarioMP.Text = ""
            TxtObservaciones.Text = ""
            Button14.Visible = False
            Button15.Visible = False
        End If
    End Sub


    ''' <summary>
    ''' Mirror of Button3_Click that steps to the previous sale number. There is no lower bound: 1
    ''' goes to 0, which simply finds no rows.
    ''' </summary>
    Private Sub Button5_Click(sender As Object, e As EventArgs) Handles Button5.Click
        ' - converts the text numerically, so "42" becomes 41. Empty or non-numeric text throws.
        IdVenta.Text = IdVenta.Text - 1
        Llenar2("Select * from ventas where IdVenta like '" & IdVenta.Text & "'")
        Dim cstock2 As New DataSet
        Dim adp As New OleDb.OleDbDataAdapter("Select * from PagoVentas where IdVenta like '" & IdVenta.Text & "'", Conn)
        cstock2.Tables.Add("Tabla")
        adp.Fill(cstock2.Tables("Tabla"))
        If cstock2.Tables("Tabla").Rows.Count > 0 Then

            Cliente.Text = DataGridView2.Item(11, 0).Value.ToString

            If Impresora = "AFIP ELECTRONICA FACT" Or Impresora = "AFIP ELECTRONICA" Then
                If cstock2.Tables("Tabla").Rows(0)("TipoFact").ToString = "Manual" Then
                    Button14.Visible = True
                Else
                    Button14.Visible = False
                End If
            Else
                Button14.Visible = False
            End If

            If Impresora = "AFIP ELECTRONICA" Then
                If cstock2.Tables("Tabla").Rows(0)("TipoFact").ToString = "Fiscal" Then
                    Button15.Visible = True
                Else
                    Button15.Visible = False
                End If
            Else
                Button15.Visible = False
            End If


            Fecha.Text = Format(cstock2.Tables("Tabla").Rows(0)("Fecha").ToString, "Short Date").ToString
            Hora.Text = cstock2.Tables("Tabla").Rows(0)("Hora").ToString
            TotVta.Text = FormatNumber(cstock2.Tables("Tabla").Rows(0)("TotalVta").ToString, 2)
            Desc.Text = cstock2.Tables("Tabla").Rows(0)("TotalDescuento").ToString
            Recarg.Text = cstock2.Tables("Tabla").Rows(0)("TotalRecargo").ToString
            ImpDesc.Text = FormatNumber(cstock2.Tables("Tabla").Rows(0)("ImporteDescuento").ToString, 2)
            ImpRec.Text = FormatNumber(cstock2.Tables("Tabla").Rows(0)("ImporteRecargo").ToString, 2)
            TotFinal.Text = FormatNumber(cstock2.Tables("Tabla").Rows(0)("TotalFinal").ToString, 2)
            Efect.Text = FormatNumber(cstock2.Tables("Tabla").Rows(0)("PagoEfectivo").ToString, 2)
            Tarjeta.Text = FormatNumber(cstock2.Tables("Tabla").Rows(0)("PagoTarjeta").ToString, 2)
            MP.Text = FormatNumber(cstock2.Tables("Tabla").Rows(0)("PagoMercadoPago").ToString, 2)
            TipoTarj.Text = cstock2.Tables("Tabla").Rows(0)("TipoTarjeta").ToString
            TipoFact.Text = cstock2.Tables("Tabla").Rows(0)("TipoFact").ToString
            NroFact.Text = cstock2.Tables("Tabla").Rows(0)("NumeroFact").ToString
            EntidadTarj.Text = cstock2.Tables("Tabla").Rows(0)("EntidadTarjeta").ToString
            CuponTarj.Text = cstock2.Tables("Tabla").Rows(0)("CuponTarjeta").ToString
            CuotasTarj.Text = cstock2.Tables("Tabla").Rows(0)("CuotasTarjeta").ToString
            ComentarioMP.Text = cstock2.Tables("Tabla").Rows(0)("ComentariosMP").ToString
            TxtObservaciones.Text = cstock2.Tables("Tabla").Rows(0)("Observaciones").ToString
        Else
            Fecha.Text = ""
            Hora.Text = ""
            TotVta.Text = ""
            Desc.Text = ""
            Recarg.Text = ""
            ImpDesc.Text = ""
            ImpRec.Text = ""
            TotFinal.Text = ""
            Efect.Text = ""
            Tarjeta.Text = ""
            MP.Text = ""
            TipoTarj.Text = ""
            TipoFact.Text = ""
            NroFact.Text = ""
            EntidadTarj.Text = ""
            CuponTarj.Text = ""
            CuotasTarj.Text = ""
            ComentarioMP.Text = ""
            TxtObservaciones.Text = ""
            Button14.Visible = False
            Button15.Visible = False

        End If
    End Sub


    ''' <summary>
    ''' Hides GroupBox7 and enables Button3, Button5, Button2, Button10 and Button4 without checking
    ''' their current state.
    ''' </summary>
    Private Sub Button7_Click(sender As Object, e As EventArgs) Handles Button7.Click
        GroupBox7.Visible = False
        Button3.Enabled = True
        Button5.Enabled = True
        Button2.Enabled = True
        Button10.Enabled = True
        Button4.Enabled = True
    End Sub

End Class
