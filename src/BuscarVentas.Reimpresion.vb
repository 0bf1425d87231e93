' Reprints the fiscal ticket of a sale that was already found, and refills the card-entity list
' when the payment type changes. Button15_Click loads the customer's billing condition, name and
' document into FF and the stored CAE data into Fdatos. It then prints a PrintDocument whose
' PrintPage handler, PrintAfipReimpresion, draws the whole ticket from those arrays, DatosFiscales
' and the form's controls, so FF and Fdatos must be filled before Print is called. The ticket ends
' with a QR built from a JSON dictionary, followed by the CAE reference. CondicionIVAReceptorInt
' maps a billing-condition text to an integer code and touches no form state.
Imports System.Data.OleDb
Imports System.Drawing.Printing
Imports Newtonsoft.Json

Partial Public Class BuscarVentas
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Printer name that Button15_Click sets on each reprint job.
    ''' </summary>
    Dim IP As String


    ''' <summary>
    ''' Draws the whole reprint on one page: issuer header, invoice letter, receiver, item lines,
    ''' adjustments, totals, QR and CAE block. Layout uses a 280-unit-wide column. Text at x 0 is
    ''' left-aligned, text at x 140 with Center alignment is centered, and text at x 280 with Far
    ''' alignment ends at the right edge. Linea is the running y position and Reng is the step added
    ''' before each line.
    ''' </summary>
    Private Sub PrintAfipReimpresion(ByVal sender As Object, ByVal e As System.Drawing.Printing.PrintPageEventArgs)
        ' Any exception shows a message box and stops drawing; whatever was already drawn stays on
        ' the page.
        Try
            Dim Linea As Integer
            Dim Reng As Integer
            Linea = 0
            Reng = 12

            Dim CAdena As String

            Dim Gr As Graphics = e.Graphics

            Dim Pv As String

            Dim Pf As String
            Dim TipoDoc As Integer

            Dim SubT As Double

            Dim TP As String

            Dim StrFormat As StringFormat = New StringFormat()


            ' Changing the font size means disposing the current Font and creating a new one, and
            ' every size switch below does both in that order.
            Dim MiFuente As Font = New Font("Terminal", 9, FontStyle.Regular)

            'uso la 25 Mazo de Cartas, para mantener los datos en la tabla y por si hubiera que cambiar el rubro el dia de mañana

            Dim TipoCmp As Integer

            Linea = Linea + Reng
            Gr.DrawString(DatosFiscales(2), MiFuente, Brushes.Black, 0, Linea)


            Linea = Linea + Reng
            Gr.DrawString(DatosFiscales(3), MiFuente, Brushes.Black, 0, Linea)

            Linea = Linea + Reng
            Gr.DrawString("CUIT Nro: " & DatosFiscales(1), MiFuente, Brushes.Black, 0, Linea)

            Linea = Linea + Reng
            Gr.DrawString("Inicio de Actividades: " & DatosFiscales(7), MiFuente, Brushes.Black, 0, Linea)

            Linea = Linea + Reng
            Gr.DrawString("Ing. Brutos Nro: " & DatosFiscales(6), MiFuente, Brushes.Black, 0, Linea)

            ' Velocidad chooses the issuer's IVA line; any value other than exactly Monotributo
            ' prints Responsable Inscripto.
            If Velocidad = "Monotributo" Then
                Linea = Linea + Reng
                Gr.DrawString("IVA MONOTRIBUTO", MiFuente, Brushes.Black, 0, Linea)
            Else
                Linea = Linea + Reng
                Gr.DrawString("IVA RESPONSABLE INSCRIPTO", MiFuente, Brushes.Black, 0, Linea)

            End If

            ' Resp Inscripto gets invoice A (type 1, receiver document type 80); every other
            ' condition, Monotributista too, gets invoice B (type 6, type 80 replaced by 96), the
            ' type FactAfip2 authorizes. TipoDoc and TipoCmp feed the QR.
            If FF(0) = "Resp Inscripto" Then
                Linea = Linea + Reng
                Gr.DrawString("A IVA RESPONSABLE INSCRIPTO", MiFuente, Brushes.Black, 0, Linea)

                MiFuente.Dispose()
                MiFuente = New Font("Terminal", 12, FontStyle.Regular)
                StrFormat.Alignment = StringAlignment.Center
                Linea = Linea + Reng + 5
                Gr.DrawString("FACTURA A", MiFuente, Brushes.Black, 140, Linea, StrFormat)

                MiFuente.Dispose()
                MiFuente = New Font("Terminal", 9, FontStyle.Regular)
                Linea = Linea + Reng + 5
                Gr.DrawString("Original (Cod.001)", MiFuente, Brushes.Black, 140, Linea, StrFormat)

                TipoDoc = 80
                TipoCmp = 1
            ElseIf FF(0) = "Monotributista" Then
                Linea = Linea + Reng
                Gr.DrawString("A IVA MONOTRIBUTO", MiFuente, Brushes.Black, 0, Linea)

                MiFuente.Dispose()
                MiFuente = New Font("Terminal", 12, FontStyle.Regular)
                StrFormat.Alignment = StringAlignment.Center
                Linea = Linea + Reng + 5
                Gr.DrawString("FACTURA B", MiFuente, Brushes.Black, 140, Linea, StrFormat)

                MiFuente.Dispose()
                MiFuente = New Font("Terminal", 9, FontStyle.Regular)
                Linea = Linea + Reng + 5
                Gr.DrawString("Original (Cod.006)", MiFuente, Brushes.Black, 140, Linea, StrFormat)

                TipoDoc = 96
                TipoCmp = 6

            Else

                Linea = Linea + Reng
                Gr.DrawString("A CONSUMIDOR FINAL", MiFuente, Brushes.Black, 0, Linea)

                MiFuente.Dispose()
                MiFuente = New Font("Terminal", 12, FontStyle.Regular)
                StrFormat.Alignment = StringAlignment.Center
                Linea = Linea + Reng + 5
                Gr.DrawString("FACTURA B", MiFuente, Brushes.Black, 140, Linea, StrFormat)

                MiFuente.Dispose()
                MiFuente = New Font("Terminal", 9, FontStyle.Regular)
                Linea = Linea + Reng + 5
                Gr.DrawString("Original (Cod.006)", MiFuente, Brushes.Black, 140, Linea, StrFormat)


                TipoDoc = 96
                TipoCmp = 6

            End If


            ' Invoice number and point of sale are left-padded with zeros: NroFact 123 prints as
            ' 00000123, and point of sale 3 prints as 00003.
            TP = NroFact.Text

            TP = TP.PadLeft(8, "0"c)
            Pv = DatosFiscales(8)
            Pv = Pv.PadLeft(5, "0"c)
            Linea = Linea + Reng + 5
            ' One StrFormat is shared by every DrawString call, so its alignment carries over;
            ' each draw that needs a particular alignment sets it first.
            StrFormat.Alignment = StringAlignment.Far
            Gr.DrawString("P.V. Nº " & Pv & " Comp. Nº " & TP, MiFuente, Brushes.Black, 280, Linea, StrFormat)

            Linea = Linea + Reng
            StrFormat.Alignment = StringAlignment.Far
            Gr.DrawString("Fecha " & Fecha.Text & " Hora " & Hora.Text, MiFuente, Brushes.Black, 280, Linea, StrFormat)


            ' FF(2) equal to 1 is the placeholder document Button15_Click assigns when there is no
            ' customer record, so the receiver block is printed only when a real document is
            ' known.
            If FF(2) <> "1" Then
                Linea = Linea + Reng
                Linea = Linea + Reng
                Gr.DrawString("Descripcion: " & FF(1), MiFuente, Brushes.Black, 0, Linea)
                Linea = Linea + Reng
                Gr.DrawString("Doc./Cuit: " & FF(2), MiFuente, Brushes.Black, 0, Linea)
                Linea = Linea + Reng
                Gr.DrawString("Direccion: " & FF(3), MiFuente, Brushes.Black, 0, Linea)

            End If
            Linea = Linea + Reng
            MiFuente.Dispose()
            MiFuente = New Font("Terminal", 9, FontStyle.Regular)
            ' Item lines and adjustments use a taller 16-unit step; it returns to 12 before the
            ' CAE block.
            Reng = 16
            Dim x, y As Integer
            If DataGridView2.Rows.Count > 0 Then
                x = DataGridView2.Rows.Count - 1
                For y = 0 To x
                    ' Left keeps at most AFIP_CODIGO_UNIDAD_MEDIDA_JGO_PQT_MAZO_NAIPES characters
                    ' of the column 3 text, and the whole text when it is shorter.
                    TP = Microsoft.VisualBasic.Left(DataGridView2.Item(3, y).Value.ToString, AFIP_CODIGO_UNIDAD_MEDIDA_JGO_PQT_MAZO_NAIPES)
                    Pf = DataGridView2.Item(4, y).Value.ToString
                    ' For Resp Inscripto, the column 8 price is shown without the 21% IVA: 121
                    ' becomes 121 / 1.21 = 100.00. Other receivers see the price as stored.
                    If FF(0) = "Resp Inscripto" Then
                        CAdena = FormatNumber(CDbl(DataGridView2.Item(8, y).Value.ToString) / 1.21, 2)
                    Else
                        CAdena = DataGridView2.Item(8, y).Value.ToString
                    End If
                    Linea = Linea + Reng
                    Gr.DrawString(Pf & "  X  " & CAdena, MiFuente, Brushes.Black, 0, Linea)
                    Linea = Linea + Reng
                    Gr.DrawString(TP, MiFuente, Brushes.Black, 0, Linea)
                    StrFormat.Alignment = StringAlignment.Far
                    ' The line amount is the shown price times the column 4 value, so for Resp
                    ' Inscripto it is also net: 2 at 121 prints 2 x 100.00 = 200.00.
                    CAdena = FormatNumber((CDbl(CAdena) * CDbl(Pf)), 2)

                    Gr.DrawString(CAdena, MiFuente, Brushes.Black, 280, Linea, StrFormat)
                    ' SubT accumulates gross amounts (column 4 times column 8) regardless of what
                    ' is printed, and serves as the base for the percentage adjustments below.
                    SubT = SubT + CDbl(DataGridView2.Item(4, y).Value) * CDbl(DataGridView2.Item(8, y).Value)

                Next
            End If

            Dim Importe As Double

            ' The percentage discount and surcharge are applied one after the other to the running
            ' SubT, so the surcharge is taken on the discounted amount. For example, SubT 200 with
            ' Desc 10 gives -20 and SubT 180; then Recarg 5 gives +9 and SubT 189. Desc, Recarg,
            ' ImpDesc and ImpRec must hold numbers, because CDbl throws on empty or non-numeric
            ' text and the catch then ends the page.
            If CDbl(Desc.Text) <> 0 Then

                Importe = (SubT * CDbl(Desc.Text)) / 100
                SubT = SubT - Importe
                If FF(0) = "Resp Inscripto" Then
                    CAdena = FormatNumber(Importe / 1.21, 2)
                Else
                    CAdena = FormatNumber(Importe, 2)
                End If
                Linea = Linea + Reng
                Gr.DrawString("Descuento...", MiFuente, Brushes.Black, 0, Linea)
                StrFormat.Alignment = StringAlignment.Far
                Gr.DrawString("-" & CAdena, MiFuente, Brushes.Black, 280, Linea, StrFormat)
            End If

            If CDbl(Recarg.Text) <> 0 Then
                Importe = (SubT * CDbl(Recarg.Text)) / 100
                SubT = SubT + Importe
                If FF(0) = "Resp Inscripto" Then
                    CAdena = FormatNumber(Importe / 1.21, 2)
                Else
                    CAdena = FormatNumber(Importe, 2)
                End If
                Linea = Linea + Reng
                Gr.DrawString("Recargo...", MiFuente, Brushes.Black, 0, Linea)
                StrFormat.Alignment = StringAlignment.Far
                Gr.DrawString(CAdena, MiFuente, Brushes.Black, 280, Linea, StrFormat)
            End If


            ' ImpDesc and ImpRec are fixed amounts rather than percentages; like the percentage
            ' adjustments, they are shown net of IVA for Resp Inscripto.
            If CDbl(ImpDesc.Text) <> 0 Then
                Importe = CDbl(ImpDesc.Text)
                SubT = SubT - Importe
                If FF(0) = "Resp Inscripto" Then
                    CAdena = FormatNumber(Importe / 1.21, 2)
                Else
                    CAdena = FormatNumber(Importe, 2)
                End If
                Linea = Linea + Reng
                Gr.DrawString("Descuento...", MiFuente, Brushes.Black, 0, Linea)
                StrFormat.Alignment = StringAlignment.Far
                Gr.DrawString("-" & CAdena, MiFuente, Brushes.Black, 280, Linea, StrFormat)
            End If

            If CDbl(ImpRec.Text) <> 0 Then
                Importe = CDbl(ImpRec.Text)
                SubT = SubT + Importe
                If FF(0) = "Resp Inscripto" Then
                    CAdena = FormatNumber(Importe / 1.21, 2)
                Else
                    CAdena = FormatNumber(Importe, 2)
                End If
                Linea = Linea + Reng
                Gr.DrawString("Recargo...", MiFuente, Brushes.Black, 0, Linea)
                StrFormat.Alignment = StringAlignment.Far
                Gr.DrawString(CAdena, MiFuente, Brushes.Black, 280, Linea, StrFormat)
            End If

            ' Printed totals come from TotFinal.Text, not from SubT. For an invoice A the total is
            ' split: TotFinal 121 gives SUBTOTAL 100.00 and IVA 21.00. IVA is taken as the
            ' remainder, so the two lines add back to the total after rounding.
            If FF(0) = "Resp Inscripto" Then
                Linea = Linea + Reng + Reng
                Gr.DrawString("SUBTOTAL", MiFuente, Brushes.Black, 0, Linea)
                StrFormat.Alignment = StringAlignment.Far
                CAdena = FormatNumber(CDbl(TotFinal.Text) / 1.21, 2)
                Gr.DrawString(CAdena, MiFuente, Brushes.Black, 280, Linea, StrFormat)
                Linea = Linea + Reng
                Gr.DrawString("IVA 21%", MiFuente, Brushes.Black, 0, Linea)
                StrFormat.Alignment = StringAlignment.Far
                CAdena = FormatNumber(CDbl(TotFinal.Text) - CDbl(CAdena), 2)
                Gr.DrawString(CAdena, MiFuente, Brushes.Black, 280, Linea, StrFormat)

                MiFuente.Dispose()
                MiFuente = New Font("Terminal", 11, FontStyle.Regular)
                Linea = Linea + Reng + Reng
                Gr.DrawString("TOTAL", MiFuente, Brushes.Black, 0, Linea)
                StrFormat.Alignment = StringAlignment.Far
                Gr.DrawString(TotFinal.Text, MiFuente, Brushes.Black, 280, Linea, StrFormat)
            Else
                MiFuente.Dispose()
                MiFuente = New Font("Terminal", 11, FontStyle.Regular)
                Linea = Linea + Reng + Reng
                Gr.DrawString("TOTAL", MiFuente, Brushes.Black, 0, Linea)
                StrFormat.Alignment = StringAlignment.Far
                ' In this branch TOTAL is right-aligned at x 240 instead of 280.
                Gr.DrawString(TotFinal.Text, MiFuente, Brushes.Black, 240, Linea, StrFormat)

                MiFuente.Dispose()
                MiFuente = New Font("Terminal", 7, FontStyle.Regular)
                Linea = Linea + Reng + Reng
                ' Invoices B carry the consumer transparency block. The IVA contained is computed
                ' like the invoice A split, so TotFinal 121 gives 21.00, and other indirect
                ' national taxes are printed as 0,00.
                Gr.DrawString("Régimen de Transparencia Fiscal al Consumidor (Ley 27.743)", MiFuente, Brushes.Black, 0, Linea)

                CAdena = FormatNumber(CDbl(TotFinal.Text) / 1.21, 2)
                CAdena = FormatNumber(CDbl(TotFinal.Text) - CDbl(CAdena), 2)


                Linea = Linea + Reng
                Gr.DrawString("IVA Contenido: $", MiFuente, Brushes.Black, 0, Linea)
                StrFormat.Alignment = StringAlignment.Far
                Gr.DrawString(CAdena, MiFuente, Brushes.Black, 280, Linea, StrFormat)
                Linea = Linea + Reng
                Gr.DrawString("Otros Impuestos Nacionales Indirectos: $", MiFuente, Brushes.Black, 0, Linea)
                StrFormat.Alignment = StringAlignment.Far
                Gr.DrawString("0,00", MiFuente, Brushes.Black, 280, Linea, StrFormat)

                If LeyIB = "SI" Then

                    ' DividirTextoPorCaracteres is called with width 40, and each string it
                    ' returns is drawn on its own line.
                    Dim rows = DividirTextoPorCaracteres(Leyenda, 40)

                    ' Iterar sobre cada elemento (una fila en este caso) de la lista resultante
                    For Each row As String In rows
                        Linea = Linea + Reng
                        Gr.DrawString(row, MiFuente, Brushes.Black, 0, Linea)
                    Next
                End If

                ' LeyIB and Ley147 enable their blocks only when they equal exactly SI; Ley147
                ' adds two centered lines.
                If Ley147 = "SI" Then
                    StrFormat.Alignment = StringAlignment.Center
                    Linea = Linea + Reng
                    Gr.DrawString("147 - Teléfono Gratuito CABA,", MiFuente, Brushes.Black, 140, Linea, StrFormat)
                    Linea = Linea + Reng
                    Gr.DrawString("Área de Defensa y Protección al Consumidor", MiFuente, Brushes.Black, 140, Linea, StrFormat)

                End If

            End If

            ' Values are added in this order and serialized by Json.NET as a JSON object with
            ' these keys.
            Dim datosQR As New Dictionary(Of String, Object)
            Dim nro As Long
            Dim nroTexto As String
            ' Dashes are stripped from the issuer CUIT before CLng, so 20-1234-5 becomes 2012345,
            ' and an empty CUIT becomes 1. Any other non-digit character makes CLng throw, which
            ' ends the page.
            nroTexto = DatosFiscales(1)
            If nroTexto = "" Then
                nroTexto = "1"
            End If
            nroTexto = nroTexto.Replace("-", "")
            nro = CLng(nroTexto)
            Dim total As Double
            ' A TotFinal that cannot be parsed puts importe 0 in the QR instead of raising an
            ' exception here.
            Try
                total = CDbl(TotFinal.Text)
            Catch ex As Exception
                total = 0
            End Try
            datosQR.Add("ver", 1) 'Versión del formato de los datos (1: Por defecto)
            ' CDate parses Fecha.Text with the current culture, and the QR date is written as
            ' yyyy-MM-dd.
            datosQR.Add("fecha", CDate(Fecha.Text).ToString("yyyy-MM-dd")) 'Fecha de emisión del comprobante
            datosQR.Add("cuit", nro)      'Cuit del Vendedor
            nro = CLng(DatosFiscales(8)) 'Punto la Venta
            datosQR.Add("ptoVta", nro)     'Punto de venta
            datosQR.Add("tipoCmp", TipoCmp) 'Tipo de Comprobante
            ' nroCmp comes from Fdatos(3), which holds either the CompAfip number or the sale
            ' number, and it must be numeric for CLng.
            nro = CLng(Fdatos(3))
            datosQR.Add("nroCmp", nro)       'Número de comprobante
            datosQR.Add("importe", total)    'Importe del comprobante expresado en pesos (en Reclibo X) 
            datosQR.Add("moneda", "PES")  'Código de la moneda del importe expresado.
            datosQR.Add("ctz", 1)         'Cotización de la moneda

            datosQR.Add("tipoDocRec", TipoDoc)    'Código de documento del receptor
            ' The receiver document defaults to 1 and is replaced only when FF(2) holds a real
            ' document; dashes are stripped the same way as for the CUIT.
            nro = 1
            If FF(2) <> "1" Then
                nroTexto = FF(2)
                If nroTexto = "" Then
                    nroTexto = "1"
                End If
                nroTexto = nroTexto.Replace("-", "")
                nro = CLng(nroTexto)
            End If
            datosQR.Add("nroDocRec", nro)  'Número de documento del receptor

            datosQR.Add("tipoCodAut", "E")  'Código del tipo de emisión del comprobante (E: CAE ó autorizacionDelComprobante)
            ' codAut is the CAE text from Fdatos(1), which is empty when the sale has no CompAfip
            ' row.
            datosQR.Add("codAut", Fdatos(1)) 'CAE

            ' The QR payload is the JSON of datosQR, ASCII encoded and Base64 appended to the AFIP
            ' QR URL; any non-ASCII character in a value would turn into "?".
            Dim strFromDic As String = JsonConvert.SerializeObject(datosQR)
            Dim enBytes As Byte() = System.Text.Encoding.ASCII.GetBytes(strFromDic)
            Dim AFIPtoBase64 As String = Convert.ToBase64String(enBytes)
            Dim URLAFIP As String = "https://www.afip.gob.ar/fe/qr/?p="
            Dim finalURL As String = URLAFIP + AFIPtoBase64
            ' The URL is assigned to the QR control's Text, and its Image is then cloned so
            ' PictureBox1 owns its own copy. The old PictureBox image is disposed only after it
            ' has been replaced, so the box never holds a disposed image.
            QrCodeImgControl1.Text = finalURL
            Dim imgAnterior As Image = PictureBox1.Image
            PictureBox1.Image = CType(QrCodeImgControl1.Image.Clone, Image)
            If imgAnterior IsNot Nothing Then imgAnterior.Dispose()
            Linea = Linea + Reng + Reng
            ' The QR is drawn 120 by 120 at x 80, which centers it on the 280 column (80 to 200).
            e.Graphics.DrawImage(PictureBox1.Image, 80, Linea, 120, 120)
            '################################################################################################################
            Reng = 12
            ' With Reng back at 12, the 96 added here plus the 24 on the next step move Linea by
            ' 120, exactly past the QR image.
            Linea = Linea + (Reng * 8)
            MiFuente.Dispose()
            MiFuente = New Font("Terminal", 9, FontStyle.Regular)
            Linea = Linea + Reng + Reng
            StrFormat.Alignment = StringAlignment.Center
            Gr.DrawString("Referencia Electronica del Comprobante", MiFuente, Brushes.Black, 140, Linea, StrFormat)
            Linea = Linea + Reng
            StrFormat.Alignment = StringAlignment.Near
            ' Alignment is set back to Near because the previous draw left it at Center.
            Gr.DrawString("CAE: " & Fdatos(1), MiFuente, Brushes.Black, 0, Linea, StrFormat)
            StrFormat.Alignment = StringAlignment.Far
            Gr.DrawString("Vto.: " & Fdatos(2), MiFuente, Brushes.Black, 280, Linea, StrFormat)

            StrFormat.Alignment = StringAlignment.Center
            Linea = Linea + Reng + Reng
            Gr.DrawString("Gracias por su compra", MiFuente, Brushes.Black, 140, Linea, StrFormat)
            Linea = Linea + Reng + Reng
            ' The lone dot two steps below the thank-you line is the last item drawn on the page.
            Gr.DrawString(".", MiFuente, Brushes.Black, 0, Linea)

            MiFuente.Dispose()
            StrFormat.Dispose()
            e.HasMorePages = False

        Catch ex As Exception
            MessageBox.Show("ERROR: " & ex.Message, "Administrador", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try


    End Sub
    'PrintAfipReimpresion


    Private Sub Button15_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button15.Click

        ' A customer code of - means no customer. That case, and a code that matches anything
        ' other than exactly one Clientes row, both fall back to Consumidor Final with an empty
        ' name and document 1, the placeholder the print handler checks.
        If Cliente.Text <> "-" Then

            Dim dt222 As New DataSet
            ' The code is passed as a positional OleDb parameter, and the shared connection is
            ' closed right after Fill.
            Dim da222 As New OleDbDataAdapter("Select * from Clientes where CodCliente = ?", Funcionesbd.Conn)
            da222.SelectCommand.Parameters.AddWithValue("?", Cliente.Text)
            dt222.Tables.Add("Tabla")
            da222.Fill(dt222.Tables("Tabla"))
            Funcionesbd.Conn.Close()
            If dt222.Tables("Tabla").Rows.Count = 1 Then
                FF(0) = dt222.Tables("Tabla").Rows(0).Item("Facturacion").ToString
                FF(1) = dt222.Tables("Tabla").Rows(0).Item("DescCliente").ToString
                FF(2) = dt222.Tables("Tabla").Rows(0).Item("Documento").ToString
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

        ' The CAE, its expiry and the AFIP number are read from the first CompAfip row for
        ' IdVenta.
        Dim dt333 As New DataSet
        Dim da333 As New OleDbDataAdapter("Select * from CompAfip where IdVenta = ?", Funcionesbd.Conn)
        da333.SelectCommand.Parameters.AddWithValue("?", IdVenta.Text)
        dt333.Tables.Add("Tabla")
        da333.Fill(dt333.Tables("Tabla"))
        Funcionesbd.Conn.Close()
        ' If no CompAfip row exists for the sale, it has no CAE, and the QR takes the sale's own
        ' number, the one the header prints.
        If dt333.Tables("Tabla").Rows.Count > 0 Then
            Fdatos(1) = dt333.Tables("Tabla").Rows(0).Item("CAE").ToString
            Fdatos(2) = dt333.Tables("Tabla").Rows(0).Item("VencCAE").ToString
            Fdatos(3) = dt333.Tables("Tabla").Rows(0).Item("NumeroComp").ToString
        Else
            Fdatos(1) = ""
            Fdatos(2) = ""
            Fdatos(3) = NroFact.Text
        End If

        ' The handler reads FF and Fdatos when Print raises PrintPage, so both must be filled
        ' beforehand, as done above. The paper is 280 wide, matching the x positions the handler
        ' uses, with height MAX_COMMAND.
        Dim myDoc As New PrintDocument
        AddHandler myDoc.PrintPage, AddressOf PrintAfipReimpresion

        myDoc.PrinterSettings.PrinterName = IP
        Dim pSize As New PaperSize("Custom Paper Size", 280, MAX_COMMAND)

        myDoc.PrinterSettings.DefaultPageSettings.PaperSize = pSize
        myDoc.Print()

        Exit Sub

    End Sub

    ''' <summary>
    ''' Rebuilds Entidad on each payment-type change. CREDITO lists enabled credit cards; DEBITO
    ''' lists enabled debit cards and sets Cuotas to 1; any other type leaves only TRANSFERENCIA and
    ''' sets Cuotas to 1. Only rows whose Habilitada is exactly SI are listed, shown by their
    ''' Descripcion.
    ''' </summary>
    Private Sub TipoTarjeta_SelectedIndexChanged(sender As Object, e As EventArgs) Handles TipoTarjeta.SelectedIndexChanged
        If TipoTarjeta.Text = "CREDITO" Then
            Dim dt111 As New DataSet
            Dim da111 As New OleDbDataAdapter("Select * from TarjetasCredito where Habilitada = 'SI'", Funcionesbd.Conn)
            dt111.Tables.Add("Tabla")
            da111.Fill(dt111.Tables("Tabla"))
            Funcionesbd.Conn.Close()
            ' The list is cleared before adding, so repeated changes never accumulate entries; the
            ' credit branch leaves Cuotas as it was.
            Entidad.Items.Clear()
            For n As Integer = 0 To dt111.Tables("Tabla").Rows.Count - 1
                Entidad.Items.Add(dt111.Tables("Tabla").Rows(n)("Descripcion").ToString)
            Next
            ' With no enabled card the list is empty and nothing is selected.
            If Entidad.Items.Count > 0 Then Entidad.SelectedIndex = 0

        ElseIf TipoTarjeta.Text = "DEBITO" Then

            Dim dt111 As New DataSet
            Dim da111 As New OleDbDataAdapter("Select * from TarjetasDebito where Habilitada = 'SI'", Funcionesbd.Conn)
            dt111.Tables.Add("Tabla")
            da111.Fill(dt111.Tables("Tabla"))
            Funcionesbd.Conn.Close()
            Entidad.Items.Clear()
            For n As Integer = 0 To dt111.Tables("Tabla").Rows.Count - 1
                Entidad.Items.Add(dt111.Tables("Tabla").Rows(n)("Descripcion").ToString)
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
    ''' Maps a billing-condition label, such as the FF(0) values compared above, to its integer
    ''' code. The text must match one of these labels exactly; any other text, empty included,
    ''' returns 0. Being Shared, the function reads no form state.
    ''' </summary>
    Public Shared Function CondicionIVAReceptorInt(ByVal Facturacion As String) As Integer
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
                Return 0

        End Select

    End Function


End Class
