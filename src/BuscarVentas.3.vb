Imports System.Data.OleDb
Imports System.Drawing.Printing
Imports Newtonsoft.Json
Imports System.Text

Partial Public Class BuscarVentas
    Inherits System.Windows.Forms.Form

#Region "Impresion de Ticket"
    ''' <summary>
    ''' Print-page handler that draws a complete credit-note ticket in one pass. It draws the issuer
    ''' header, the note type and number, date and time, the customer, the lines of DataGridView2,
    ''' the percentage and fixed adjustments, the VAT split, the total, a QR code, and the CAE
    ''' lines. It reads DatosFiscales, Fdatos, FF, Velocidad and several text boxes, so all of these
    ''' must be filled before printing starts. Any exception ends the drawing and shows a message
    ''' box, so the rest of the ticket is left off.
    ''' </summary>
    Private Sub PrintAfip(sender As Object, e As PrintPageEventArgs)
        Try
            ' YPosition is the running vertical cursor in page units. Each line first adds
            ' Saltolinea and then draws, so the first header line lands at 12, not 0.
            Dim YPosition = 0
            Dim LeftMargin = 0
            Dim Saltolinea = 12
            Dim Renglon As String


            'Encabezado
            Dim Encabezado As New StringFormat
            ' The same StringFormat, Encabezado, is reused for every aligned string, and its
            ' Alignment is set again before each right-aligned or centred draw.
            Dim TipoEncabezado As New System.Drawing.Font("Terminal", 9, FontStyle.Regular)


            ''''''''''''''''''''''''''''''''''''''''''
            '''''''''''''''DATOS FISCALES'''''''''''''
            ''''''''''''''''''''''''''''''''''''''''''

            YPosition += Saltolinea
            ' The first five header lines print DatosFiscales items 2, 3, 1, 7 and 6 in that
            ' order. Items 1, 8 and 7 are also reused further down, for the QR data and the number
            ' prefix.
            e.Graphics.DrawString(DatosFiscales(2), TipoEncabezado, Brushes.Black, LeftMargin, YPosition)
            YPosition += Saltolinea
            e.Graphics.DrawString(DatosFiscales(3), TipoEncabezado, Brushes.Black, LeftMargin, YPosition)
            YPosition += Saltolinea
            e.Graphics.DrawString("CUIT Nro: " & DatosFiscales(1), TipoEncabezado, Brushes.Black, LeftMargin, YPosition)
            YPosition += Saltolinea
            e.Graphics.DrawString("Inicio de Actividades: " & DatosFiscales(7), TipoEncabezado, Brushes.Black, LeftMargin, YPosition)
            YPosition += Saltolinea
            e.Graphics.DrawString("Ing. Brutos Nro: " & DatosFiscales(6), TipoEncabezado, Brushes.Black, LeftMargin, YPosition)
            ' A Velocidad of "Monotributo" selects the single-category wording. Any other value
            ' prints the registered-VAT wording.
            If Velocidad = "Monotributo" Then
                YPosition += Saltolinea
                e.Graphics.DrawString("IVA MONOTRIBUTO", TipoEncabezado, Brushes.Black, LeftMargin, YPosition)
            Else
                YPosition += Saltolinea
                e.Graphics.DrawString("IVA RESPONSABLE INSCRIPTO", TipoEncabezado, Brushes.Black, LeftMargin, YPosition)
            End If
            ' TipoDoc and TipoCmp are set only in the four branches below and are sent later as
            ' tipoDocRec and tipoCmp in the QR data. The "001" branches pair TipoDoc 80 with the
            ' "IVA RESPONSABLE INSCRIPTO" line, and the others pair 96 with "A CONSUMIDOR FINAL".
            Dim TipoDoc As Integer
            Dim TipoCmp As Integer
            ' The note letter depends on both tests. Monotributo always prints "C" with TipoCmp
            ' 13. Otherwise FF(0) = "001" prints "A" with 3, and anything else prints "B" with 8.
            If Velocidad = "Monotributo" Then
                If FF(0) = "001" Then
                    YPosition += Saltolinea
                    e.Graphics.DrawString("IVA RESPONSABLE INSCRIPTO", TipoEncabezado, Brushes.Black, LeftMargin, YPosition)
                    YPosition += Saltolinea
                    e.Graphics.DrawString("Nota Credito C Nro.", TipoEncabezado, Brushes.Black, LeftMargin, YPosition)
                    TipoDoc = 80
                    TipoCmp = 13
                Else
                    YPosition += Saltolinea
                    e.Graphics.DrawString("A CONSUMIDOR FINAL", TipoEncabezado, Brushes.Black, LeftMargin, YPosition)
                    YPosition += Saltolinea
                    e.Graphics.DrawString("Nota Credito C Nro.", TipoEncabezado, Brushes.Black, LeftMargin, YPosition)
                    TipoDoc = 96
                    TipoCmp = 13
                End If
            Else
                If FF(0) = "001" Then
                    YPosition += Saltolinea
                    e.Graphics.DrawString("IVA RESPONSABLE INSCRIPTO", TipoEncabezado, Brushes.Black, LeftMargin, YPosition)

                    YPosition += Saltolinea
                    e.Graphics.DrawString("Nota Credito A Nro.", TipoEncabezado, Brushes.Black, LeftMargin, YPosition)
                    TipoDoc = 80
                    TipoCmp = 3
                Else
                    YPosition += Saltolinea
                    e.Graphics.DrawString("A CONSUMIDOR FINAL", TipoEncabezado, Brushes.Black, LeftMargin, YPosition)

                    YPosition += Saltolinea
                    e.Graphics.DrawString("Nota Credito B Nro.", TipoEncabezado, Brushes.Black, LeftMargin, YPosition)
                    TipoDoc = 96
                    TipoCmp = 8
                End If
            End If
            ' The receipt number is left-padded to 8 digits and the point-of-sale prefix to 5
            ' digits. For example, "2" and "123" print as "00002-00000123" on the same line as the
            ' note label.
            Renglon = Fdatos(3)
            Renglon = Renglon.PadLeft(8, "0")

            Dim Renglo As String
            Renglo = DatosFiscales(8)
            Renglo = Renglo.PadLeft(5, "0")

            ' With Far alignment the x value 240 is the right edge of the text, so amounts line up
            ' on a right margin of 240.
            Encabezado.Alignment = StringAlignment.Far
            e.Graphics.DrawString(Renglo & "-" & Renglon, TipoEncabezado, Brushes.Black, 240, YPosition, Encabezado)

            YPosition += Saltolinea
            ' Date and time come from the clock at print time, not from the stored sale, so a
            ' reprint shows the moment of printing.
            e.Graphics.DrawString("Fecha " & Date.Now.ToShortDateString().ToString(), TipoEncabezado, Brushes.Black, LeftMargin, YPosition)
            Encabezado.Alignment = StringAlignment.Far
            e.Graphics.DrawString("Hora " & Date.Now.ToLongTimeString().ToString(), TipoEncabezado, Brushes.Black, 240, YPosition, Encabezado)

            ' When FF(2) is "1", the name and document lines are skipped. The same test later
            ' keeps nroDocRec at 1 in the QR data.
            If FF(2) <> "1" Then
                YPosition += Saltolinea
                YPosition += Saltolinea
                e.Graphics.DrawString("Nombre: " & FF(1), TipoEncabezado, Brushes.Black, LeftMargin, YPosition)
                YPosition += Saltolinea
                e.Graphics.DrawString("Documento: " & FF(2), TipoEncabezado, Brushes.Black, LeftMargin, YPosition)
            End If
            YPosition += Saltolinea
            ' The font is disposed and rebuilt before each size or spacing change. Line spacing
            ' grows from 12 to 16 for the detail section.
            TipoEncabezado.Dispose()
            TipoEncabezado = New System.Drawing.Font("Terminal", 9, FontStyle.Regular)
            Saltolinea = 16
            ''''''''''''''''''''''''''''''''''''''''''''''''
            ''''''''''''''DETALLE DE VENTA'''''''''''''''''
            ''''''''''''''''''''''''''''''''''''''''''''''''

            Dim SubTotal As Double
            Dim Precio As String
            Dim Cant As String
            ' Each grid row takes two lines. The first has quantity and unit price, and the second
            ' has the description cut to 20 characters with the line amount right-aligned.
            If DataGridView2.Rows.Count > 0 Then
                For Fila = 0 To DataGridView2.Rows.Count - 1
                    Renglon = Microsoft.VisualBasic.Left(DataGridView2.Item(3, Fila).Value.ToString, 20)
                    Cant = DataGridView2.Item(4, Fila).Value.ToString
                    ' For FF(0) = "001", prices are shown without the 21% VAT. A column-8 value of
                    ' 121 shows as 100.00, and with a quantity of 2 the line amount is 200.00.
                    If FF(0) = "001" Then
                        Precio = FormatNumber(DataGridView2.Item(8, Fila).Value.ToString / 1.21, 2)
                    Else
                        Precio = DataGridView2.Item(8, Fila).Value.ToString
                    End If
                    YPosition += Saltolinea
                    e.Graphics.DrawString(Cant & "  X  " & Precio, TipoEncabezado, Brushes.Black, LeftMargin, YPosition)
                    YPosition += Saltolinea
                    e.Graphics.DrawString(Renglon, TipoEncabezado, Brushes.Black, LeftMargin, YPosition)
                    Encabezado.Alignment = StringAlignment.Far
                    Precio = FormatNumber(Precio * Cant, 2)
                    e.Graphics.DrawString(Precio, TipoEncabezado, Brushes.Black, 240, YPosition, Encabezado)
                    ' SubTotal always builds from the raw column values, with VAT included,
                    ' whatever is displayed.
                    SubTotal += CDbl(DataGridView2.Item(4, Fila).Value) * CDbl(DataGridView2.Item(8, Fila).Value)
                Next
            End If

            ' Desc, Recarg, ImpDesc and ImpRec are compared with 0 after numeric conversion. An
            ' empty or non-numeric text raises a conversion error that the outer Catch reports,
            ' and the ticket stops there.
            If Desc.Text <> 0 Then
                Dim Recar As Double
                ' The percentage discount is applied before the percentage surcharge, so the
                ' surcharge is taken on the reduced amount. For example, a SubTotal of 1000 with
                ' 10% gives 100 off, leaving 900. A 5% surcharge then adds 45.
                Recar = (SubTotal * CDbl(Desc.Text)) / 100
                SubTotal = SubTotal - Recar
                If FF(0) = "001" Then
                    Precio = FormatNumber(Recar / 1.21, 2)
                Else
                    Precio = FormatNumber(Recar, 2)
                End If
                YPosition += Saltolinea
                e.Graphics.DrawString("Descuento...", TipoEncabezado, Brushes.Black, LeftMargin, YPosition)
                Encabezado.Alignment = StringAlignment.Far
                e.Graphics.DrawString("-" & Precio, TipoEncabezado, Brushes.Black, 240, YPosition, Encabezado)
            End If

            ' The surcharge amount prints without a minus sign, unlike the two discount lines.
            If Recarg.Text <> 0 Then
                Dim Recar As Double
                Recar = (SubTotal * CDbl(Recarg.Text)) / 100
                SubTotal = SubTotal + Recar
                If FF(0) = "001" Then
                    Precio = FormatNumber(Recar / 1.21, 2)
                Else
                    Precio = FormatNumber(Recar, 2)
                End If
                YPosition += Saltolinea
                e.Graphics.DrawString("Recargo...", TipoEncabezado, Brushes.Black, LeftMargin, YPosition)
                Encabezado.Alignment = StringAlignment.Far
                e.Graphics.DrawString(Precio, TipoEncabezado, Brushes.Black, 240, YPosition, Encabezado)
            End If

            ' ImpDesc and ImpRec are fixed amounts, not percentages. They are added or subtracted
            ' as they are, and shown net of VAT in the "001" case.
            If ImpDesc.Text <> 0 Then
                Dim Recar As Double
                Recar = CDbl(ImpDesc.Text)
                SubTotal = SubTotal - Recar
                If FF(0) = "001" Then
                    Precio = FormatNumber(Recar / 1.21, 2)
                Else
                    Precio = FormatNumber(Recar, 2)
                End If
                YPosition += Saltolinea
                e.Graphics.DrawString("Descuento...", TipoEncabezado, Brushes.Black, LeftMargin, YPosition)
                Encabezado.Alignment = StringAlignment.Far
                e.Graphics.DrawString("-" & Precio, TipoEncabezado, Brushes.Black, 240, YPosition, Encabezado)
            End If

            If ImpRec.Text <> 0 Then
                Dim Recar As Double
                Recar = CDbl(ImpRec.Text)
                SubTotal = SubTotal + Recar
                If FF(0) = "001" Then
                    Precio = FormatNumber(Recar / 1.21, 2)
                Else
                    Precio = FormatNumber(Recar, 2)
                End If
                YPosition += Saltolinea
                e.Graphics.DrawString("Recargo...", TipoEncabezado, Brushes.Black, LeftMargin, YPosition)
                Encabezado.Alignment = StringAlignment.Far
                e.Graphics.DrawString(Precio, TipoEncabezado, Brushes.Black, 240, YPosition, Encabezado)
            End If

            ' The SUBTOTAL and IVA 21% lines appear only for FF(0) = "001". They are worked out
            ' from TotFinal, not from SubTotal.
            If FF(0) = "001" Then
                YPosition += Saltolinea
                YPosition += Saltolinea
                e.Graphics.DrawString("SUBTOTAL", TipoEncabezado, Brushes.Black, LeftMargin, YPosition)
                Encabezado.Alignment = StringAlignment.Far
                ' For example, a TotFinal of 121.00 gives a SUBTOTAL of 100.00.
                Precio = FormatNumber(CDbl(TotFinal.Text) / 1.21, 2)
                e.Graphics.DrawString(Precio, TipoEncabezado, Brushes.Black, 240, YPosition, Encabezado)

                YPosition += Saltolinea
                e.Graphics.DrawString("IVA 21%", TipoEncabezado, Brushes.Black, LeftMargin, YPosition)
                Encabezado.Alignment = StringAlignment.Far
                Dim Recar As Double
                ' The VAT is the total minus the already rounded subtotal, so the two printed
                ' figures always add up to the printed total. In the example, 121.00 minus 100.00
                ' gives 21.00.
                Recar = CDbl(TotFinal.Text) - CDbl(Precio)
                Precio = FormatNumber(Recar, 2)
                e.Graphics.DrawString(Precio, TipoEncabezado, Brushes.Black, 240, YPosition, Encabezado)
            End If
            TipoEncabezado.Dispose()
            ' The TOTAL line uses an 11-point font. It prints TotFinal.Text as it stands, without
            ' reformatting.
            TipoEncabezado = New System.Drawing.Font("Terminal", 11, FontStyle.Regular)
            YPosition += Saltolinea
            YPosition += Saltolinea
            e.Graphics.DrawString("TOTAL", TipoEncabezado, Brushes.Black, LeftMargin, YPosition)
            Encabezado.Alignment = StringAlignment.Far
            e.Graphics.DrawString(TotFinal.Text, TipoEncabezado, Brushes.Black, 240, YPosition, Encabezado)

            ' The keys below make up the JSON object that is encoded into the QR code. Their order
            ' of insertion is the order they are serialized in.
            Dim postData As New Dictionary(Of String, Object)()
            Dim Document As String
            Document = DatosFiscales(1)
            ' An empty issuer number becomes "1", and dashes are removed before conversion. For
            ' example, "20-12345678-9" becomes 20123456789. A value that is still not numeric
            ' throws, and the outer Catch handles it.
            If Document = "" Then
                Document = "1"
            End If
            Document = Document.Replace("-", "")
            ' Docu is reused in turn for cuit, ptoVta, nroCmp and nroDocRec. Each Add stores the
            ' value it has at that moment.
            Dim Docu As Int64 = CType(Document, Int64)
            Dim imp As Double

            ' Only the amount has its own fallback. A TotFinal that cannot be converted sends an
            ' importe of 0 instead of stopping the print.
            Try
                imp = CDbl(TotFinal.Text)
            Catch ex As Exception
                imp = 0
            End Try

            postData.Add("ver", 1)
            ' The fecha field uses the current date in yyyy-MM-dd form, matching the printed date
            ' rather than the stored sale date.
            postData.Add("fecha", Date.Now.ToString("yyyy-MM-dd"))
            postData.Add("cuit", Docu)
            Docu = CType(DatosFiscales(8), Int64)
            postData.Add("ptoVta", Docu)
            postData.Add("tipoCmp", TipoCmp)
            Docu = CType(Fdatos(3), Int64)
            postData.Add("nroCmp", Docu)
            postData.Add("importe", imp)
            postData.Add("moneda", "PES")
            postData.Add("ctz", 1)
            postData.Add("tipoDocRec", TipoDoc)
            Docu = 1
            ' The customer document follows the same rules as the issuer's. "1" leaves it at 1, an
            ' empty value becomes 1, and dashes are removed.
            If FF(2) <> "1" Then
                Document = FF(2)
                If Document = "" Then
                    Document = "1"
                End If
                Document = Document.Replace("-", "")
                Docu = CType(Document, Int64)
            End If
            postData.Add("nroDocRec", Docu)
            postData.Add("tipoCodAut", "E")
            ' codAut carries Fdatos(1), the same value printed after "CAE:" further down.
            postData.Add("codAut", Fdatos(1))

            ' The JSON text is turned into ASCII bytes, then into Base64, and appended to the
            ' fixed QR base address.
            Dim jsonString = JsonConvert.SerializeObject(postData)
            Dim byteArray As Byte() = Encoding.ASCII.GetBytes(jsonString)
            Dim Coderet As String
            Coderet = Convert.ToBase64String(byteArray)

            Dim Resultado As String
            Dim Link As String

            Link = "https://www.afip.gob.ar/fe/qr/?p="
            Resultado = Link & Coderet

            ' The QR image is read from the control only after its Text has been set to the full
            ' address.
            QrCodeImgControl1.Text = Resultado
            ' The previous picture is disposed before it is replaced, so repeated prints do not
            ' keep earlier bitmaps.
            If PictureBox1.Image IsNot Nothing Then PictureBox1.Image.Dispose()
            PictureBox1.Image = QrCodeImgControl1.Image.Clone

            YPosition += Saltolinea
            YPosition += Saltolinea
            ' The QR image is drawn as an 80×80 square starting at x 80, which centres it within
            ' the 240-wide layout.
            e.Graphics.DrawImage(PictureBox1.Image, 80, YPosition, 80, 80)

            Saltolinea = 12

            ' This gap clears the image. It starts at image top Y0, then adds 6×12 and 2×12, which
            ' puts the CAE line at Y0+96, below the image bottom at Y0+80.
            YPosition += (Saltolinea * 6)
            TipoEncabezado.Dispose()
            TipoEncabezado = New System.Drawing.Font("Terminal", 9, FontStyle.Regular)

            YPosition += Saltolinea
            YPosition += Saltolinea

            Encabezado.Alignment = StringAlignment.Far
            ' The CAE and its expiry date are printed right-aligned from Fdatos(1) and Fdatos(2).
            e.Graphics.DrawString("CAE: " & Fdatos(1), TipoEncabezado, Brushes.Black, 240, YPosition, Encabezado)

            YPosition += Saltolinea
            e.Graphics.DrawString("Fecha Vto CAE: " & Fdatos(2), TipoEncabezado, Brushes.Black, 240, YPosition, Encabezado)


            ' Centre alignment at x 120 places the closing message in the middle of the 240-wide
            ' layout.
            Encabezado.Alignment = StringAlignment.Center

            YPosition += Saltolinea
            YPosition += Saltolinea
            e.Graphics.DrawString("Gracias por su compra", TipoEncabezado, Brushes.Black, 120, YPosition, Encabezado)

            YPosition += Saltolinea
            YPosition += Saltolinea
            ' A single dot is drawn as the last item, which marks the end of the printed content.
            e.Graphics.DrawString(".", TipoEncabezado, Brushes.Black, LeftMargin, YPosition)


            TipoEncabezado.Dispose()
            Encabezado.Dispose()
            ' HasMorePages is always False, so the whole ticket must fit on one page.
            e.HasMorePages = False
        Catch ex As Exception
            ' The message box is the only error report, and whatever was drawn before the failure
            ' still prints.
            MessageBox.Show("ERROR: " & ex.Message, "Administrador", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub
#End Region

    ''' <summary>
    ''' Moves to the next sale id and reloads the form from ventas and PagoVentas. Button5_Click
    ''' repeats the same loading code with a step of −1, so a change to one usually needs the same
    ''' change in the other.
    ''' </summary>
    Private Sub Button3_Click(sender As Object, e As EventArgs)

        ' The id moves even if no sale exists for the new number. The form then shows empty
        ' fields, and the next click continues from there. A non-numeric id raises an exception
        ' here because this handler has no Try.
        IdVenta.Text = CDbl(IdVenta.Text) + 1
        ' The sale's lines are loaded first through Llenar2, because Cliente is taken below from
        ' DataGridView2 row 0, column 11.
        Llenar2("Select * from ventas where IdVenta like '" & IdVenta.Text & "'")

        Dim Da2 As OleDbDataAdapter
        Dim Ds2 As New DataSet

        ' The payment header comes from PagoVentas. Only its first row is used, even if several
        ' rows match the id.
        Da2 = New OleDbDataAdapter("Select * from PagoVentas where IdVenta like '" & IdVenta.Text & "'", Funcionesbd.Conn)
        Ds2.Tables.Add("Tabla")
        Da2.Fill(Ds2.Tables("Tabla"))

        ' If no payment row is found, every field is cleared and both buttons are hidden, as in
        ' the Else branch.
        If Ds2.Tables("Tabla").Rows.Count > 0 Then
            Cliente.Text = DataGridView2.Item(11, 0).Value.ToString
            ' Button14 appears only for the two electronic printer modes when the sale was
            ' invoiced as "Manual".
            If Impresora = "AFIP ELECTRONICA FACT" Or Impresora = "AFIP ELECTRONICA" Then
                If Ds2.Tables("Tabla").Rows(0).Item("TipoFact").ToString = "Manual" Then
                    Button14.Visible = True
                Else
                    Button14.Visible = False
                End If
            Else
                Button14.Visible = False
            End If
            ' Button15 appears only in the "AFIP ELECTRONICA" mode and only for sales marked
            ' "Fiscal".
            If Impresora = "AFIP ELECTRONICA" Then
                If Ds2.Tables("Tabla").Rows(0).Item("TipoFact").ToString = "Fiscal" Then
                    Button15.Visible = True
                Else
                    Button15.Visible = False
                End If
            Else
                Button15.Visible = False
            End If

            Fecha.Text = Format(Ds2.Tables("Tabla").Rows(0).Item("Fecha").ToString, "Short Date").ToString
            Hora.Text = Ds2.Tables("Tabla").Rows(0).Item("Hora").ToString
            TotVta.Text = FormatNumber(Ds2.Tables("Tabla").Rows(0).Item("TotalVta").ToString, 2)
            ' Desc and Recarg keep the raw stored percentages, while the amount fields are
            ' formatted to two decimals. PrintAfip later converts all four back to numbers.
            Desc.Text = Ds2.Tables("Tabla").Rows(0).Item("TotalDescuento").ToString
            Recarg.Text = Ds2.Tables("Tabla").Rows(0).Item("TotalRecargo").ToString
            ImpDesc.Text = FormatNumber(Ds2.Tables("Tabla").Rows(0).Item("ImporteDescuento").ToString, 2)
            ImpRec.Text = FormatNumber(Ds2.Tables("Tabla").Rows(0).Item("ImporteRecargo").ToString, 2)
            TotFinal.Text = FormatNumber(Ds2.Tables("Tabla").Rows(0).Item("TotalFinal").ToString, 2)
            Efect.Text = FormatNumber(Ds2.Tables("Tabla").Rows(0).Item("PagoEfectivo").ToString, 2)
            Tarjeta.Text = FormatNumber(Ds2.Tables("Tabla").Rows(0).Item("PagoTarjeta").ToString, 2)
            MP.Text = FormatNumber(Ds2.Tables("Tabla").Rows(0).Item("PagoMercadoPago").ToString, 2)
            TipoTarj.Text = Ds2.Tables("Tabla").Rows(0).Item("TipoTarjeta").ToString
            TipoFact.Text = Ds2.Tables("Tabla").Rows(0).Item("TipoFact").ToString
            NroFact.Text = Ds2.Tables("Tabla").Rows(0).Item("NumeroFact").ToString
            EntidadTarj.Text = Ds2.Tables("Tabla").Rows(0).Item("EntidadTarjeta").ToString
            CuponTarj.Text = Ds2.Tables("Tabla").Rows(0).Item("CuponTarjeta").ToString
            CuotasTarj.Text = Ds2.Tables("Tabla").Rows(0).Item("CuotasTarjeta").ToString
            ComentarioMP.Text = Ds2.Tables("Tabla").Rows(0).Item("ComentariosMP").ToString
            TxtObservaciones.Text = Ds2.Tables("Tabla").Rows(0).Item("Observaciones").ToString

        Else
            ' Cleared fields leave Desc, Recarg, ImpDesc, ImpRec and TotFinal empty, and PrintAfip
            ' cannot convert empty values. A ticket is printable only after a sale has been
            ' loaded.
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
    ''' This handler mirrors Button3_Click but steps back one id. The same rules apply on a missing
    ''' record and on a non-numeric id.
    ''' </summary>
    Private Sub Button5_Click(sender As Object, e As EventArgs)
        IdVenta.Text = CDbl(IdVenta.Text) - 1

        Llenar2("Select * from ventas where IdVenta like '" & IdVenta.Text & "'")


        Dim Da2 As OleDbDataAdapter
        Dim Ds2 As New DataSet

        Da2 = New OleDbDataAdapter("Select * from PagoVentas where IdVenta like '" & IdVenta.Text & "'", Funcionesbd.Conn)
        Ds2.Tables.Add("Tabla")
        Da2.Fill(Ds2.Tables("Tabla"))

        If Ds2.Tables("Tabla").Rows.Count > 0 Then
            Cliente.Text = DataGridView2.Item(11, 0).Value.ToString
            If Impresora = "AFIP ELECTRONICA FACT" Or Impresora = "AFIP ELECTRONICA" Then
                If Ds2.Tables("Tabla").Rows(0).Item("TipoFact").ToString = "Manual" Then
                    Button14.Visible = True
                Else
                    Button14.Visible = False
                End If
            Else
                Button14.Visible = False
            End If
            If Impresora = "AFIP ELECTRONICA" Then
                If Ds2.Tables("Tabla").Rows(0).Item("TipoFact").ToString = "Fiscal" Then
                    Button15.Visible = True
                Else
                    Button15.Visible = False
                End If
            Else
                Button15.Visible = False
            End If
            Fecha.Text = Format(Ds2.Tables("Tabla").Rows(0).Item("Fecha").ToString, "Short Date").ToString
            Hora.Text = Ds2.Tables("Tabla").Rows(0).Item("Hora").ToString
            TotVta.Text = FormatNumber(Ds2.Tables("Tabla").Rows(0).Item("TotalVta").ToString, 2)
            Desc.Text = Ds2.Tables("Tabla").Rows(0).Item("TotalDescuento").ToString
            Recarg.Text = Ds2.Tables("Tabla").Rows(0).Item("TotalRecargo").ToString
            ImpDesc.Text = FormatNumber(Ds2.Tables("Tabla").Rows(0).Item("ImporteDescuento").ToString, 2)
            ImpRec.Text = FormatNumber(Ds2.Tables("Tabla").Rows(0).Item("ImporteRecargo").ToString, 2)
            TotFinal.Text = FormatNumber(Ds2.Tables("Tabla").Rows(0).Item("TotalFinal").ToString, 2)
            Efect.Text = FormatNumber(Ds2.Tables("Tabla").Rows(0).Item("PagoEfectivo").ToString, 2)
            Tarjeta.Text = FormatNumber(Ds2.Tables("Tabla").Rows(0).Item("PagoTarjeta").ToString, 2)
            MP.Text = FormatNumber(Ds2.Tables("Tabla").Rows(0).Item("PagoMercadoPago").ToString, 2)
            TipoTarj.Text = Ds2.Tables("Tabla").Rows(0).Item("TipoTarjeta").ToString
            TipoFact.Text = Ds2.Tables("Tabla").Rows(0).Item("TipoFact").ToString
            NroFact.Text = Ds2.Tables("Tabla").Rows(0).Item("NumeroFact").ToString
            EntidadTarj.Text = Ds2.Tables("Tabla").Rows(0).Item("EntidadTarjeta").ToString
            CuponTarj.Text = Ds2.Tables("Tabla").Rows(0).Item("CuponTarjeta").ToString
            CuotasTarj.Text = Ds2.Tables("Tabla").Rows(0).Item("CuotasTarjeta").ToString
            ComentarioMP.Text = Ds2.Tables("Tabla").Rows(0).Item("ComentariosMP").ToString
            TxtObservaciones.Text = Ds2.Tables("Tabla").Rows(0).Item("Observaciones").ToString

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
    ''' Hides GroupBox7 and re-enables Button3, Button5, Button2, Button10 and Button4 so that these
    ''' buttons can be used again.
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
