' Builds a paginated PDF invoice for the current sale in the Facturas folder under the startup
' path, then opens it with the system's default handler. Item rows come from DataGridView2, and
' the discount and surcharge boxes add extra lines on the last sheet. The header, totals and
' fiscal data come from the FF, Fdatos and DatosFiscales arrays. All drawing goes through
' ImpFactura, whose Pdfw and Cb are set here before any of its printing methods are called. Every
' sheet also gets an AFIP verification QR image.
Imports System.Data.OleDb
Imports Newtonsoft.Json
Imports System.Text
Imports iTextSharp
Imports iTextSharp.text
Imports System.IO
Imports iTextSharp.text.pdf
Imports System.Drawing.Printing
Imports System.Data.SqlClient

Partial Public Class BuscarVentas
    Inherits System.Windows.Forms.Form

    Private Sub PrintFactAfip(ByVal PVta As String)
        Dim TipoFact As String
        Dim cantHojas As String
        Dim CantHojas2 As Integer
        Dim PuntosTot As Double
        Dim Neto As String
        Dim Iva As String
        Dim descuento As Double
        Dim Adic As Integer = 0
        ' Each non-zero adjustment box reserves one extra table line, so page counting includes
        ' the adjustment lines that will be printed after the items.
        If Desc.Text <> 0 Then
            Adic = Adic + 1
        End If
        If Recarg.Text <> 0 Then
            Adic = Adic + 1
        End If
        If ImpDesc.Text <> 0 Then
            Adic = Adic + 1
        End If
        If ImpRec.Text <> 0 Then
            Adic = Adic + 1
        End If

        ' The page count takes the first character of the quotient and adds one, with 22 lines per
        ' sheet. For example, 30 rows plus 2 adjustments gives 32/22 - 0.01 = 1.44, which makes 2
        ' sheets. Exactly 22 lines gives 0.99, which makes 1 sheet.
        cantHojas = (DataGridView2.Rows.Count + Adic) / 22 - 0.01
        CantHojas2 = Microsoft.VisualBasic.Left(cantHojas, 1)
        CantHojas2 = CantHojas2 + 1

        TipoFact = Fdatos(3)
        ' Pads the number to eight digits, so "123" becomes "00000123". It is recomputed inside
        ' the loop because TipoFact is reused later for another value.
        TipoFact = TipoFact.PadLeft(8, "0")

        PVta = PVta.PadLeft(3, "0")

        Dim NFact As String

        ' Chooses the voucher code for the file name. The code is always 013 under Monotributo,
        ' and otherwise 003 or 008. FF(0) is overwritten with a readable label, and every later
        ' branch compares against that label rather than "001".
        If Velocidad = "Monotributo" Then
            If FF(0) = "001" Then
                FF(0) = "Resp Inscripto"
                NFact = DatosFiscales(1) & "013" & PVta & TipoFact & ".pdf"
            Else
                FF(0) = "Consumidor Final"
                NFact = DatosFiscales(1) & "013" & PVta & TipoFact & ".pdf"
            End If
        Else
            If FF(0) = "001" Then
                FF(0) = "Resp Inscripto"
                NFact = DatosFiscales(1) & "003" & PVta & TipoFact & ".pdf"
            Else
                FF(0) = "Consumidor Final"
                NFact = DatosFiscales(1) & "008" & PVta & TipoFact & ".pdf"
            End If
        End If

        Dim Titulo As String = Application.StartupPath & "\Facturas\" & NFact

        Dim doc As Document = New Document(PageSize.A4, 72, 72, 72, 72)
        ' FileMode.Create overwrites an existing PDF with the same name. FileShare.None makes this
        ' call throw if that file is still open elsewhere.
        ImpFactura.Pdfw = PdfWriter.GetInstance(doc, New System.IO.FileStream(Titulo, System.IO.FileMode.Create, FileAccess.Write, FileShare.None))
        doc.Open()
        ' DirectContent is only available after Open, and ImpFactura draws through Cb for the rest
        ' of the method.
        ImpFactura.Cb = ImpFactura.Pdfw.DirectContent

        Dim hoja As Integer = 1
        Dim iniciofor As Integer
        Dim finalfor As Integer
        Dim cli As Integer
        Dim Hoja1 As Integer = 1
        Dim MensajeTotal As String

        Dim i As Integer
        Dim Descripcion As String
        Dim PUnit As String
        Dim PTotal As String
        Dim EnPalabras As String

        While CantHojas2 >= hoja
            doc.NewPage()
            ImpFactura.ImpresionLineas()
            ImpFactura.ImpresionTabla(hoja)
            Hoja1 = 1
            ' Each sheet covers indices [(hoja-1)*22, hoja*22), clipped to the item count plus
            ' adjustments. Indices past the grid rows are the reserved adjustment slots, so the
            ' row check below skips them.
            finalfor = hoja * 22
            iniciofor = (hoja - 1) * 22
            If finalfor < (DataGridView2.Rows.Count + Adic) Then
                cli = finalfor
            Else
                cli = DataGridView2.Rows.Count + Adic
            End If
            For i = iniciofor To cli - 1
                If i <= DataGridView2.Rows.Count - 1 Then
                    ' Rows with a quantity of zero or less are not printed and are not added to
                    ' the running total.
                    If DataGridView2.Item(4, i).Value.ToString > 0 Then
                        If FF(0) = "Resp Inscripto" Then
                            ' For a registered taxpayer, prices are shown without the 21% VAT. A
                            ' price of 121 with quantity 2 prints 100.00 and 200.00.
                            PUnit = FormatNumber(DataGridView2.Item(8, i).Value.ToString / 1.21, 2)
                            PTotal = FormatNumber((DataGridView2.Item(8, i).Value.ToString * DataGridView2.Item(4, i).Value.ToString) / 1.21, 2)
                        Else
                            PUnit = FormatNumber(DataGridView2.Item(8, i).Value.ToString, 2)
                            PTotal = FormatNumber(DataGridView2.Item(8, i).Value.ToString * DataGridView2.Item(4, i).Value.ToString, 2)
                        End If
                        If Licencia = "Multi Lorralor" Then
                            ImpFactura.ImpresionTablaItem(Microsoft.VisualBasic.Left(DataGridView2.Item(3, i).Value.ToString, 40), DataGridView2.Item(2, i).Value.ToString, DataGridView2.Item(4, i).Value.ToString, PUnit, PTotal, "Unidades")
                        Else
                            ImpFactura.ImpresionTablaItem(Microsoft.VisualBasic.Left(DataGridView2.Item(3, i).Value.ToString, 40), DataGridView2.Item(2, i).Value.ToString, DataGridView2.Item(4, i).Value.ToString, PUnit, PTotal, "Unidades")
                        End If

                        ' PuntosTot keeps the gross amount including VAT and is never reset
                        ' between sheets, so on the last sheet it covers all items.
                        PuntosTot = PuntosTot + (DataGridView2.Item(8, i).Value.ToString * DataGridView2.Item(4, i).Value.ToString)
                    End If
                End If
            Next

            ' Adjustments are applied only on the final sheet and in a fixed order. The percentage
            ' surcharge is computed on the already discounted total: 1000 with 10% off becomes
            ' 900, then a 5% surcharge adds 45 for 945.
            If hoja = CantHojas2 Then
                If Desc.Text <> 0 Then
                    descuento = PuntosTot * Desc.Text / 100
                    PuntosTot = PuntosTot - descuento
                    If FF(0) = "Resp Inscripto" Then
                        PUnit = FormatNumber(descuento / 1.21, 2)
                    Else
                        PUnit = FormatNumber(descuento, 2)
                    End If
                    ImpFactura.ImpresionTablaItem("Descuento", "", "", "", "-" + PUnit, "")
                End If

                If Recarg.Text <> 0 Then
                    descuento = PuntosTot * Recarg.Text / 100
                    PuntosTot = PuntosTot + descuento
                    If FF(0) = "Resp Inscripto" Then
                        PUnit = FormatNumber(descuento / 1.21, 2)
                    Else
                        PUnit = FormatNumber(descuento, 2)
                    End If
                    ImpFactura.ImpresionTablaItem("Recargo", "", "", "", PUnit, "")
                End If

                If ImpDesc.Text <> 0 Then
                    descuento = CDbl(ImpDesc.Text)
                    PuntosTot = PuntosTot - descuento
                    If FF(0) = "Resp Inscripto" Then
                        PUnit = FormatNumber(descuento / 1.21, 2)
                    Else
                        PUnit = FormatNumber(descuento, 2)
                    End If
                    ImpFactura.ImpresionTablaItem("Descuento", "", "", "", "-" + PUnit, "")
                End If

                If ImpRec.Text <> 0 Then
                    descuento = CDbl(ImpRec.Text)
                    PuntosTot = PuntosTot + descuento
                    If FF(0) = "Resp Inscripto" Then
                        PUnit = FormatNumber(descuento / 1.21, 2)
                    Else
                        PUnit = FormatNumber(descuento, 2)
                    End If
                    ImpFactura.ImpresionTablaItem("Recargo", "", "", "", PUnit, "")
                End If

                ' Any gap between the displayed final total and the recomputed total is printed as
                ' a rounding line, net of VAT for a registered taxpayer.
                If TotFinal.Text <> PuntosTot Then
                    PUnit = FormatNumber(TotFinal.Text - PuntosTot, 2)
                    If FF(0) = "Resp Inscripto" Then
                        PUnit = FormatNumber(CDbl(PUnit) / 1.21, 2)
                    Else
                        PUnit = FormatNumber(PUnit, 2)
                    End If
                    ImpFactura.ImpresionTablaItem("Redondeo", "", "", "", PUnit, "")
                End If
            End If

            ImpFactura.FinTabla()

            ' The client, header, totals, footer and fiscal text calls must run between BeginText
            ' and EndText on the direct content.
            ImpFactura.Cb.BeginText()
            ImpFactura.Cb.SetColorFill(BaseColor.BLACK)

            Dim tipoDoc As Integer
            ' An FF(2) value of "1" means no client document was given, so the client is printed
            ' as an anonymous final consumer. tipoDoc pairs 80 with CUIT and 96 with DNI for the
            ' QR data.
            If FF(2) <> "1" Then
                If FF(0) = "Resp Inscripto" Then
                    ImpFactura.ImpresionCliente("CUIT", FF(1), "", "Responsable Inscripto", FF(2), "", "", "")
                    tipoDoc = 80
                ElseIf FF(0) = "Exento" Then
                    ImpFactura.ImpresionCliente("CUIT", FF(1), "", "Exento", FF(2), "", "", "")
                    tipoDoc = 80
                Else
                    ImpFactura.ImpresionCliente("DNI", FF(1), "", "Consumidor Final", FF(2), "", "", "")
                    tipoDoc = 96
                End If
            Else
                ImpFactura.ImpresionCliente("DNI", "", "", "Consumidor Final", "", "", "", "")
                tipoDoc = 96
            End If

            TipoFact = Fdatos(3)
            TipoFact = TipoFact.PadLeft(8, "0")

            ' Net and VAT are derived from the final total by dividing out 21%, so 1210 gives
            ' 1,000.00 and 210.00.
            Neto = FormatNumber(TotFinal.Text / 1.21, 2)
            Iva = FormatNumber(TotFinal.Text - Neto, 2)
            Dim tipoCmp As Integer

            ' tipoCmp mirrors the header code (13, 3 or 8) for the QR payload. The totals block is
            ' printed only on the last sheet.
            If Velocidad = "Monotributo" Then
                ImpFactura.ImpresionEncabezado("Nota de Credito C", "013", TipoFact, Date.Now.ToShortDateString.ToString)
                tipoCmp = 13
                If hoja = CantHojas2 Then
                    ImpFactura.ImpresionTotales("Factura C", Neto, Iva, TotFinal.Text, LeyIB, Leyenda, Ley147)
                End If
            Else
                If FF(0) = "Resp Inscripto" Then
                    ImpFactura.ImpresionEncabezado("Nota de Credito A", "003", TipoFact, Date.Now.ToShortDateString.ToString)
                    tipoCmp = 3
                    If hoja = CantHojas2 Then
                        ImpFactura.ImpresionTotales("Factura A", Neto, Iva, TotFinal.Text, LeyIB, Leyenda, Ley147)
                    End If
                Else
                    ImpFactura.ImpresionEncabezado("Nota de Credito B", "008", TipoFact, Date.Now.ToShortDateString.ToString)
                    tipoCmp = 8
                    If hoja = CantHojas2 Then
                        ImpFactura.ImpresionTotales("Factura B", Neto, Iva, TotFinal.Text, LeyIB, Leyenda, Ley147)
                    End If
                End If
            End If
            TipoFact = Fdatos(4).Replace("*", "")
            ImpFactura.ImpresionBaja(hoja, CantHojas2, "")
            ImpFactura.ImpresionFiscal(TipoFact, Fdatos(1), Fdatos(2))
            ImpFactura.Cb.EndText()

            Dim datosQR = New Dictionary(Of String, Object)
            Dim nroTexto As String = DatosFiscales(1)
            ' An empty value falls back to 1, and dashes are stripped so that CLng can parse a
            ' formatted number such as "20-12345678-9".
            If nroTexto = "" Then nroTexto = CStr(1)
            nroTexto = nroTexto.Replace("-", "")
            Dim nro As Long = CLng(nroTexto)
            Dim importe As Double
            ' A non-numeric final total puts 0 in the QR amount instead of aborting the print.
            Try
                importe = CDbl(TotFinal.Text)
            Catch ex As Exception
                importe = 0
            End Try
            datosQR.Add("ver", 1)
            datosQR.Add("fecha", Date.Now.ToString("yyyy-MM-dd"))
            datosQR.Add("cuit", nro)
            nro = CLng(DatosFiscales(8))
            datosQR.Add("ptoVta", nro)
            datosQR.Add("tipoCmp", tipoCmp)
            nro = CLng(Fdatos(3))
            datosQR.Add("nroCmp", nro)
            datosQR.Add("importe", importe)
            datosQR.Add("moneda", "PES")
            datosQR.Add("ctz", 1)
            datosQR.Add("tipoDocRec", tipoDoc)
            nro = 1
            If FF(2) <> "1" Then
                nroTexto = FF(2)
                If nroTexto = "" Then nroTexto = CStr(1)
                nroTexto = nroTexto.Replace("-", "")
                nro = CLng(nroTexto)
            End If
            datosQR.Add("nroDocRec", nro)
            datosQR.Add("tipoCodAut", "E")
            datosQR.Add("codAut", Fdatos(1))

            ' The dictionary is serialized to JSON, encoded as ASCII bytes and then base64, and
            ' the result is appended to the AFIP QR query parameter.
            Dim json As String = JsonConvert.SerializeObject(datosQR)
            Dim plainTextBytes As Byte() = System.Text.Encoding.ASCII.GetBytes(json)
            Dim base64String As String = System.Convert.ToBase64String(plainTextBytes)

            Dim direc = "https://www.afip.gob.ar/fe/qr/?p="

            Dim direcEncriptada = direc & base64String

            ' Setting Text makes the QR control render the URL. Its image is cloned into
            ' PictureBox1 so it can be saved independently.
            QrCodeImgControl1.Text = direcEncriptada

            PictureBox1.Image = QrCodeImgControl1.Image.Clone

            Dim tStream As New System.IO.MemoryStream
            PictureBox1.Image.Save(tStream, System.Drawing.Imaging.ImageFormat.Jpeg)
            ' The JPEG bytes in the memory stream feed iTextSharp's image loader.
            Dim bytImage As Byte() = tStream.GetBuffer()

            Dim logo As iTextSharp.text.Image = iTextSharp.text.Image.GetInstance(bytImage)
            logo.ScalePercent(70)
            ' The QR is placed at an absolute position near the bottom-left corner, scaled to 70%,
            ' and repeated on every sheet.
            logo.SetAbsolutePosition(20, 20)
            doc.Add(logo)

            ImpFactura.Pdfw.Flush()
            hoja = hoja + 1
        End While
        ' Closing the document finishes writing the PDF, and it must happen before Process.Start
        ' opens it.
        doc.Close()

        ImpFactura.Pdfw = Nothing
        doc = Nothing

        Process.Start(Titulo)

    End Sub

End Class
