' Draws one page of an electronic invoice ticket from the sale held in the form, with its fiscal
' QR code. PrintAfip2 is a PrintPage handler. It reads the issuer data, the buyer data, the item
' rows of DataGridView2 and the adjustment and total text boxes, and lays text down the page by
' advancing a running Top offset. The buyer's fiscal category picks the voucher letter and code,
' whether amounts are shown without 21% VAT, and which footers appear. The voucher fields are then
' serialized to JSON, put in base64 behind the AFIP QR address, and rendered by QrCodeImgControl1
' into the image that is printed.
Imports System.Text
Imports Newtonsoft.Json

Partial Public Class BuscarVentas
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Its value, 25, is used below only as the number of description characters printed for each
    ''' item.
    ''' </summary>
    Const AFIP_CODIGO_UNIDAD_MEDIDA_JGO_PQT_MAZO_NAIPES As Integer = 25

    ''' <summary>
    ''' Each element is placed by adding a gap to Top before drawing, so the order of the statements
    ''' is the order on paper. Espacio is 12 for the header and footer and 16 for the item and total
    ''' lines. Any exception is shown in a message box, and the page keeps what was drawn up to that
    ''' point.
    ''' </summary>
    Private Sub PrintAfip2(ByVal sender As Object, ByVal e As System.Drawing.Printing.PrintPageEventArgs)
        Try
            Dim Top As Integer = 0
            Dim Espacio As Integer = 12
            Dim formato As New StringFormat
            Dim Cadena As String
            Dim Cadena1 As String
            Dim Cadena2 As String
            Dim Neto As Double
            Dim SUMATOTAL As Double
            Dim TipoCom As Integer
            Dim TipoDoc As Integer
            ' The font is disposed and replaced whenever the size changes, so one Font object is
            ' held at a time. The last one is disposed at the end of the page.
            Dim Font As New Font("Terminal", 9, FontStyle.Regular)


            Top = Top + Espacio
            e.Graphics.DrawString(DatosFiscales(2), Font, Brushes.Black, 0, Top)
            Top = Top + Espacio
            e.Graphics.DrawString(DatosFiscales(3), Font, Brushes.Black, 0, Top)
            Top = Top + Espacio
            e.Graphics.DrawString("CUIT Nro: " & DatosFiscales(1), Font, Brushes.Black, 0, Top)
            Top = Top + Espacio
            e.Graphics.DrawString("Inicio de Actividades: " & DatosFiscales(7), Font, Brushes.Black, 0, Top)
            Top = Top + Espacio
            e.Graphics.DrawString("Ing. Brutos Nro: " & DatosFiscales(6), Font, Brushes.Black, 0, Top)
            If Velocidad = "Monotributo" Then
                Top = Top + Espacio
                e.Graphics.DrawString("IVA MONOTRIBUTO", Font, Brushes.Black, 0, Top)
            Else
                Top = Top + Espacio
                e.Graphics.DrawString("IVA RESPONSABLE INSCRIPTO", Font, Brushes.Black, 0, Top)
            End If


            ' Each of the three branches sets the voucher letter, the printed code and the two
            ' codes later written into the QR data. TipoCom matches the printed code: 1 for letter
            ' A and 6 for letter B.
            If FF(0) = "Resp Inscripto" Then
                Top = Top + Espacio
                e.Graphics.DrawString("A IVA RESPONSABLE INSCRIPTO", Font, Brushes.Black, 0, Top)
                Font.Dispose()
                Font = New Font("Terminal", 12, FontStyle.Regular)
                formato.Alignment = StringAlignment.Center
                Top = Top + Espacio + 5
                e.Graphics.DrawString("FACTURA A", Font, Brushes.Black, 140, Top, formato)
                Font.Dispose()
                Font = New Font("Terminal", 9, FontStyle.Regular)
                Top = Top + Espacio + 5
                e.Graphics.DrawString("Original (Cod.001)", Font, Brushes.Black, 140, Top, formato)
                TipoDoc = 80
                TipoCom = 1
            ElseIf FF(0) = "Monotributista" Then
                Top = Top + Espacio
                e.Graphics.DrawString("A IVA MONOTRIBUTO", Font, Brushes.Black, 0, Top)
                Font.Dispose()
                Font = New Font("Terminal", 12, FontStyle.Regular)
                formato.Alignment = StringAlignment.Center
                Top = Top + Espacio + 5
                e.Graphics.DrawString("FACTURA A", Font, Brushes.Black, 120, Top, formato)
                Font.Dispose()
                Font = New Font("Terminal", 9, FontStyle.Regular)
                Top = Top + Espacio + 5
                e.Graphics.DrawString("Original (Cod.001)", Font, Brushes.Black, 120, Top, formato)
                TipoDoc = 80
                TipoCom = 1
            Else
                Top = Top + Espacio
                e.Graphics.DrawString("A CONSUMIDOR FINAL", Font, Brushes.Black, 0, Top)
                Font.Dispose()
                Font = New Font("Terminal", 12, FontStyle.Regular)
                formato.Alignment = StringAlignment.Center
                Top = Top + Espacio + 5
                e.Graphics.DrawString("FACTURA B", Font, Brushes.Black, 140, Top, formato)
                Font.Dispose()
                Font = New Font("Terminal", 9, FontStyle.Regular)
                Top = Top + Espacio + 5
                e.Graphics.DrawString("Original (Cod.006)", Font, Brushes.Black, 140, Top, formato)
                TipoDoc = 96
                TipoCom = 6
            End If

            ' Both numbers are zero-padded for print: voucher number 123 prints as 00000123 and
            ' point of sale 2 prints as 00002.
            Cadena = Fdatos(3)
            Cadena = Cadena.PadLeft(8, "0")
            Cadena2 = DatosFiscales(8)
            Cadena2 = Cadena2.PadLeft(5, "0")
            Top = Top + Espacio + 5
            formato.Alignment = StringAlignment.Far
            e.Graphics.DrawString("P.V. Nº " & Cadena2 & " Comp. Nº " & Cadena, Font, Brushes.Black, 280, Top, formato)

            Top = Top + Espacio
            formato.Alignment = StringAlignment.Far
            ' The printed date and time are read from the clock at print time, as is the QR date
            ' further down.
            e.Graphics.DrawString("Fecha " & Date.Now.ToShortDateString.ToString & " Hora " & Date.Now.ToLongTimeString.ToString, Font, Brushes.Black, 280, Top, formato)


            ' A value of "1" here skips the customer block, and the same value leaves nroDocRec at
            ' 1 in the QR data.
            If FF(2) = "1" Then
            Else
                Top = Top + Espacio
                Top = Top + Espacio
                e.Graphics.DrawString("Descripcion: " & FF(1), Font, Brushes.Black, 0, Top)
                Top = Top + Espacio
                e.Graphics.DrawString("Doc./Cuit: " & FF(2), Font, Brushes.Black, 0, Top)
                Top = Top + Espacio
                e.Graphics.DrawString("Direccion: " & FF(3), Font, Brushes.Black, 0, Top)
            End If


            Top = Top + Espacio
            Font.Dispose()
            Font = New Font("Terminal", 9, FontStyle.Regular)
            Espacio = 16
            ' Each item takes two lines. The first shows quantity times unit price; the second
            ' shows the description cut to 25 characters, with the line amount right-aligned.
            If DataGridView2.Rows.Count > 0 Then
                For fila As Integer = 0 To DataGridView2.Rows.Count - 1 'Cantidad de filas del DataGridView
                    Cadena = Microsoft.VisualBasic.Left(DataGridView2.Item(3, fila).Value.ToString, AFIP_CODIGO_UNIDAD_MEDIDA_JGO_PQT_MAZO_NAIPES)
                    Cadena2 = DataGridView2.Item(4, fila).Value.ToString
                    If FF(0) = "Resp Inscripto" Then
                        ' In the Resp Inscripto branch the unit price is shown without 21% VAT. A
                        ' price of 242 prints as 200.00, and with quantity 2 the line amount
                        ' prints as 400.00. Neto still adds the price as stored, VAT included.
                        Cadena1 = FormatNumber(DataGridView2.Item(8, fila).Value.ToString / 1.21, 2)
                    Else
                        Cadena1 = DataGridView2.Item(8, fila).Value.ToString
                    End If

                    Top = Top + Espacio
                    e.Graphics.DrawString(Cadena2 & "  X  " & Cadena1, Font, Brushes.Black, 0, Top)
                    Top = Top + Espacio
                    e.Graphics.DrawString(Cadena, Font, Brushes.Black, 0, Top)
                    formato.Alignment = StringAlignment.Far
                    ' Multiplies the two formatted strings through implicit conversion, so the
                    ' line amount comes from the rounded unit price.
                    Cadena1 = FormatNumber(Cadena1 * Cadena2, 2)
                    e.Graphics.DrawString(Cadena1, Font, Brushes.Black, 240, Top, formato)
                    Neto = Neto + CDbl(DataGridView2.Item(4, fila).Value) * CDbl(DataGridView2.Item(8, fila).Value)
                Next
            End If

            ' Adjustments apply in a fixed order, each one on the running Neto: percentage
            ' discount, percentage surcharge, fixed discount, fixed surcharge. With Neto 100, a
            ' 10% discount leaves 90, and a 10% surcharge then adds 9, giving 99. In the Resp
            ' Inscripto branch the printed adjustment drops the 21% VAT.
            If Desc.Text <> 0 Then
                SUMATOTAL = Neto * Desc.Text / 100
                Neto = Neto - SUMATOTAL
                If FF(0) = "Resp Inscripto" Then
                    Cadena1 = FormatNumber(SUMATOTAL / 1.21, 2)
                Else
                    Cadena1 = FormatNumber(SUMATOTAL, 2)
                End If
                Top = Top + Espacio
                e.Graphics.DrawString("Descuento...", Font, Brushes.Black, 0, Top)
                formato.Alignment = StringAlignment.Far
                e.Graphics.DrawString("-" & Cadena1, Font, Brushes.Black, 280, Top, formato)
            End If
            If Recarg.Text <> 0 Then
                SUMATOTAL = Neto * Recarg.Text / 100
                Neto = Neto + SUMATOTAL
                If FF(0) = "Resp Inscripto" Then
                    Cadena1 = FormatNumber(SUMATOTAL / 1.21, 2)
                Else
                    Cadena1 = FormatNumber(SUMATOTAL, 2)
                End If
                Top = Top + Espacio
                e.Graphics.DrawString("Recargo...", Font, Brushes.Black, 0, Top)
                formato.Alignment = StringAlignment.Far
                e.Graphics.DrawString(Cadena1, Font, Brushes.Black, 280, Top, formato)
            End If

            If ImpDesc.Text <> 0 Then
                ' The fixed amounts are taken as currency values, not percentages. They are
                ' printed the same way as the percentage lines.
                SUMATOTAL = ImpDesc.Text
                Neto = Neto - SUMATOTAL
                If FF(0) = "Resp Inscripto" Then
                    Cadena1 = FormatNumber(SUMATOTAL / 1.21, 2)
                Else
                    Cadena1 = FormatNumber(SUMATOTAL, 2)
                End If
                Top = Top + Espacio
                e.Graphics.DrawString("Descuento...", Font, Brushes.Black, 0, Top)
                formato.Alignment = StringAlignment.Far
                e.Graphics.DrawString("-" & Cadena1, Font, Brushes.Black, 280, Top, formato)
            End If
            If ImpRec.Text <> 0 Then
                SUMATOTAL = ImpRec.Text
                Neto = Neto + SUMATOTAL
                If FF(0) = "Resp Inscripto" Then
                    Cadena1 = FormatNumber(SUMATOTAL / 1.21, 2)
                Else
                    Cadena1 = FormatNumber(SUMATOTAL, 2)
                End If
                Top = Top + Espacio
                e.Graphics.DrawString("Recargo...", Font, Brushes.Black, 0, Top)
                formato.Alignment = StringAlignment.Far
                e.Graphics.DrawString(Cadena1, Font, Brushes.Black, 280, Top, formato)
            End If

            ' The totals are taken from TotFinal.Text, not from Neto. With a total of 121, the
            ' subtotal prints as 100.00 and the VAT line as 21.00. The VAT is found by subtracting
            ' the rounded subtotal from the total, so the two printed lines add back to the total
            ' exactly.
            If FF(0) = "Resp Inscripto" Then
                Top = Top + Espacio + Espacio
                e.Graphics.DrawString("SUBTOTAL", Font, Brushes.Black, 0, Top)
                formato.Alignment = StringAlignment.Far
                Cadena1 = FormatNumber(TotFinal.Text / 1.21, 2)
                e.Graphics.DrawString(Cadena1, Font, Brushes.Black, 280, Top, formato)
                Top = Top + Espacio
                e.Graphics.DrawString("IVA 21%", Font, Brushes.Black, 0, Top)
                formato.Alignment = StringAlignment.Far
                Cadena1 = FormatNumber(TotFinal.Text - Cadena1, 2)
                e.Graphics.DrawString(Cadena1, Font, Brushes.Black, 280, Top, formato)


                Font.Dispose()
                Font = New Font("Terminal", 11, FontStyle.Regular)
                Top = Top + Espacio + Espacio
                e.Graphics.DrawString("TOTAL", Font, Brushes.Black, 0, Top)
                formato.Alignment = StringAlignment.Far
                e.Graphics.DrawString(TotFinal.Text, Font, Brushes.Black, 280, Top, formato)
            Else


                ' For the B voucher the total is shown VAT-included. It is followed by the
                ' transparency block, whose contained VAT is computed the same way as the VAT line
                ' of the A voucher.
                Font.Dispose()
                Font = New Font("Terminal", 11, FontStyle.Regular)
                Top = Top + Espacio + Espacio
                e.Graphics.DrawString("TOTAL", Font, Brushes.Black, 0, Top)
                formato.Alignment = StringAlignment.Far
                e.Graphics.DrawString(TotFinal.Text, Font, Brushes.Black, 240, Top, formato)


                Font.Dispose()
                Font = New Font("Terminal", 7, FontStyle.Regular)
                Top = Top + Espacio + Espacio
                e.Graphics.DrawString("Régimen de Transparencia Fiscal al Consumidor (Ley 27.743)", Font, Brushes.Black, 0, Top)

                Cadena1 = FormatNumber(TotFinal.Text / 1.21, 2)

                Cadena1 = FormatNumber(TotFinal.Text - Cadena1, 2)
                Top = Top + Espacio
                e.Graphics.DrawString("IVA Contenido: $", Font, Brushes.Black, 0, Top)
                formato.Alignment = StringAlignment.Far
                e.Graphics.DrawString(Cadena1, Font, Brushes.Black, 280, Top, formato)
                Top = Top + Espacio
                e.Graphics.DrawString("Otros Impuestos Nacionales Indirectos: $", Font, Brushes.Black, 0, Top)
                formato.Alignment = StringAlignment.Far
                e.Graphics.DrawString("0,00", Font, Brushes.Black, 280, Top, formato)
                ' The legend is wrapped at 40 characters and drawn one line per Espacio step in
                ' the 7-point font.
                If LeyIB = "SI" Then

                    Dim lineasDivididas As List(Of String) = DividirTextoPorCaracteres(Leyenda, 40)

                    For Each linea As String In lineasDivididas
                        Top = Top + Espacio
                        e.Graphics.DrawString(linea, Font, Brushes.Black, 0, Top)
                    Next

                End If
                If Ley147 = "SI" Then
                    Top = Top + Espacio
                    formato.Alignment = StringAlignment.Center
                    e.Graphics.DrawString("147 - Teléfono Gratuito CABA,", Font, Brushes.Black, 120, Top, formato)
                    Top = Top + Espacio
                    e.Graphics.DrawString("Área de Defensa y Protección al Consumidor", Font, Brushes.Black, 120, Top, formato)
                End If
            End If

            ' The QR payload repeats the printed voucher data in a dictionary that Json.NET
            ' serializes as a single JSON object.
            Dim jsonData As New Dictionary(Of String, Object)
            Dim Csin As String
            Dim Cuit As Long
            Dim TOT As Double
            Dim Docc As String
            Dim Num As Long
            Csin = DatosFiscales(1)
            ' An empty issuer id becomes 1, and hyphens are removed before the text is converted
            ' to Long, so 20-1234-5 becomes 2012345. Text that still is not a number raises an
            ' error handled by the outer Catch.
            If Csin = "" Then Csin = "1"
            Csin = Csin.Replace("-", "")
            Cuit = Csin
            ' A total that cannot be read as a number is sent as 0 instead of stopping the print.
            Try
                TOT = TotFinal.Text
            Catch ex As Exception
                TOT = 0
            End Try

            jsonData.Add("ver", 1)
            jsonData.Add("fecha", Date.Now.ToString("yyyy-MM-dd"))
            jsonData.Add("cuit", Cuit)
            ' Cuit is reused as a Long for the point of sale and the voucher number. The
            ' conversion drops the zero padding, so 00002 is sent as 2.
            Cuit = DatosFiscales(8)
            jsonData.Add("ptoVta", Cuit)
            jsonData.Add("tipoCmp", TipoCom)
            Cuit = Fdatos(3)
            jsonData.Add("nroCmp", Cuit)
            jsonData.Add("importe", TOT)
            jsonData.Add("moneda", "PES")
            jsonData.Add("ctz", 1)
            jsonData.Add("tipoDocRec", TipoDoc)
            ' nroDocRec defaults to 1. When a buyer document was entered, it takes that document
            ' without hyphens; an empty document also becomes 1.
            Num = 1
            If FF(2) = "1" Then
            Else
                Docc = FF(2)
                If Docc = "" Then Docc = "1"
                Docc = Docc.Replace("-", "")
                Num = Docc
            End If
            jsonData.Add("nroDocRec", Num)
            jsonData.Add("tipoCodAut", "E")
            jsonData.Add("codAut", Fdatos(1))

            'convert to json string
            Dim json As String = JsonConvert.SerializeObject(jsonData)
            'crear un array de bytes del objeto json
            Dim jsonArrBytes = Encoding.ASCII.GetBytes(json)
            'transformar el json en base64 usando Convert.ToBase64String
            Dim base64 As String = Convert.ToBase64String(jsonArrBytes)
            'armar la url y unir el json en base64
            Dim Url As String = "https://www.afip.gob.ar/fe/qr/?p="
            ' The base64 text is appended as the p query value with no further encoding.
            Dim urlFull As String = Url & base64
            'Mostrar en pantalla
            QrCodeImgControl1.Text = urlFull

            ' The control renders the code from its Text. A clone of that image is put in
            ' PictureBox1, and the previous image is disposed only after the swap. The box
            ' therefore never holds a disposed image, and each print releases the image left by
            ' the one before.
            Dim imagenAnterior As Image = PictureBox1.Image
            PictureBox1.Image = CType(QrCodeImgControl1, PictureBox).Image.Clone
            If imagenAnterior IsNot Nothing Then imagenAnterior.Dispose()

            Top = Top + Espacio + Espacio
            ' The code is drawn at 120 by 120 pixels, starting at x 80.
            e.Graphics.DrawImage(PictureBox1.Image, 80, Top, 120, 120)


            Espacio = 12
            ' Eight 12-pixel steps plus the two steps below add up to 120, which moves Top just
            ' past the bottom of the QR image before the next text.
            Top = Top + (Espacio * 8)
            Font.Dispose()
            Font = New Font("Terminal", 9, FontStyle.Regular)
            Top = Top + Espacio + Espacio
            formato.Alignment = StringAlignment.Center
            e.Graphics.DrawString("Referencia Electronica del Comprobante", Font, Brushes.Black, 140, Top, formato)
            Top = Top + Espacio
            formato.Alignment = StringAlignment.Near
            e.Graphics.DrawString("CAE: " & Fdatos(1), Font, Brushes.Black, 0, Top, formato)
            formato.Alignment = StringAlignment.Far
            e.Graphics.DrawString("Vto.: " & Fdatos(2), Font, Brushes.Black, 280, Top, formato)

            formato.Alignment = StringAlignment.Center
            Top = Top + Espacio + Espacio
            e.Graphics.DrawString("Gracias por su compra", Font, Brushes.Black, 140, Top, formato)
            Top = Top + Espacio + Espacio
            e.Graphics.DrawString(".", Font, Brushes.Black, 0, Top)
            Font.Dispose()
            formato.Dispose()
            ' Only one page is printed, so everything has to fit on it.
            e.HasMorePages = False
        Catch ex As Exception
            MessageBox.Show("ERROR: " & ex.Message, "Administrador", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

    End Sub


    ' Función para dividir el texto en líneas sin cortar palabras
    Private Function DividirTextoPorCaracteres(ByVal texto As String, ByVal maxCaracteres As Integer) As List(Of String)
        ' Returns the words of texto in order, joined by single spaces into lines of at most
        ' maxCaracteres characters. A word longer than the limit gets a line of its own and is not
        ' split. With a limit of 10, "uno dos tres cuatro" gives "uno dos", "tres" and "cuatro".
        ' Runs of spaces produce empty words that vanish in the Trim, and an empty text returns an
        ' empty list.
        Dim lineas As New List(Of String)
        Dim palabras As String() = texto.Split(" "c)
        Dim lineaActual As String = ""

        ' The overflow test never meets an empty lineaActual, because any word longer than the
        ' limit takes the first branch, so no empty lines are added.
        For Each palabra As String In palabras
            ' Verificar si la palabra sola supera el ancho permitido
            If palabra.Length > maxCaracteres Then
                ' Si la línea actual no está vacía, la agregamos antes de colocar la palabra grande
                If lineaActual <> "" Then lineas.Add(lineaActual.Trim())
                ' Agregar la palabra grande como una línea independiente
                lineas.Add(palabra)
                ' Resetting here keeps the next word from being appended to the long word's line.
                lineaActual = ""
            Else
                ' Verificar si añadir la palabra excede el límite
                If (lineaActual & " " & palabra).Trim().Length > maxCaracteres Then
                    ' Si excede, añadimos la línea actual a la lista
                    lineas.Add(lineaActual)
                    ' Reiniciar lineaActual con la palabra actual
                    lineaActual = palabra
                Else
                    ' Si no excede, agregar la palabra a la línea actual
                    lineaActual = (lineaActual & " " & palabra).Trim()
                End If
            End If
        Next

        ' Añadir la última línea si hay texto residual
        If lineaActual <> "" Then lineas.Add(lineaActual)

        Return lineas
    End Function

End Class
