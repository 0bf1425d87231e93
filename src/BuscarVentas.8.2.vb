' Issues an electronic invoice for a sale through the tax authority's WSFE web service, then
' renders it as a PDF. FactAfip2 makes sure a token and sign are available, either reused, freshly
' obtained or read back from the factelectronica table, and picks the voucher type from the seller
' regime and the customer condition. It then asks for the next voucher number and a CAE, and on
' approval builds the barcode digits and image. Results travel through the shared Fdatos array,
' the Fcontrol flag and PictureBox1, so PrintFactAfip2 must run after an approved FactAfip2, since
' it reads those values to lay out pages of 22 lines through ImpFactura.
Imports System.IO
Imports Newtonsoft.Json
Imports DrateZo.WSFE
Imports System.Security.Cryptography.X509Certificates
Imports System.Drawing.Imaging
Imports System.Net.Mail
Imports System.Data.SqlClient
Imports System.Math

Partial Public Class BuscarVentas
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Credentials sent with both web service calls in FactAfip2, rebuilt on every invocation from
    ''' the CUIT and the current Funcionesbd token and sign.
    ''' </summary>
    Public Property authRequest As FEAuthRequest

    ''' <summary>
    ''' Requests a CAE for the current sale on point of sale PVta. Callers should check Fcontrol
    ''' afterwards: it ends True only when the authority answers with Resultado "A", and False on
    ''' validation failure, rejection or any exception.
    ''' </summary>
    Private Sub FactAfip2(ByVal PVta As String)
        ' The expiry is compared as text against the sortable "s" format, so the comparison is
        ' only chronological if the stored value uses the same yyyy-MM-ddTHH:mm:ss layout.
        Dim vencimientoToken As String = Funcionesbd.Vencimiento
        If (vencimientoToken < DateTime.Now.AddMinutes(0).ToString("s")) Then


            ' A new login object replaces any previous one, and its certificate is later attached
            ' to the invoicing client.
            Funcionesbd.l = New LoginClass("wsfe", Me.url, "C:\certificado.pfx", "CERT_PASSWORD")
            Funcionesbd.l.hacerLogin()

            ' When the login yields no token, the last token, sign and expiry saved in the first
            ' row of factelectronica are used instead. An empty table makes Rows(0) throw before
            ' the Try block.
            If (Funcionesbd.l.Token = Nothing) Then

                Dim RegistroFact As New DataSet
                Dim AdapterFact As New OleDb.OleDbDataAdapter("Select * from factelectronica", Funcionesbd.Conn)
                RegistroFact.Tables.Add("Tabla")
                AdapterFact.Fill(RegistroFact.Tables("Tabla"))
                Funcionesbd.Conn.Close()

                Funcionesbd.Tok = RegistroFact.Tables("Tabla").Rows(0).Item("Token").ToString
                Funcionesbd.Sig = RegistroFact.Tables("Tabla").Rows(0).Item("Sign").ToString
                Funcionesbd.Vencimiento = RegistroFact.Tables("Tabla").Rows(0).Item("Vencimiento").ToString
            Else

                ' On a successful login only the token and sign are taken; Vencimiento keeps its
                ' current value here.
                Funcionesbd.Tok = Funcionesbd.l.Token
                Funcionesbd.Sig = Funcionesbd.l.Sign
            End If

            ' Writes the token, sign and expiry in use back to the table, doubling single quotes
            ' so the values stay inside their SQL string literals.
            Funcionesbd.SQL = "UPDATE FactElectronica SET "
            Funcionesbd.SQL = Funcionesbd.SQL & "Token = '" & Replace(Funcionesbd.Tok, "'", "''") & "', "
            Funcionesbd.SQL = Funcionesbd.SQL & "Sign = '" & Replace(Funcionesbd.Sig, "'", "''") & "', "
            Funcionesbd.SQL = Funcionesbd.SQL & "Vencimiento = '" & Replace(Funcionesbd.Vencimiento, "'", "''") & "'"
            Funcionesbd.Conectarse()

        End If

        Dim Cuit As String
        ' The web service expects the CUIT as digits only, so dashes in the stored fiscal data are
        ' removed.
        Cuit = DatosFiscales(1)
        Cuit = Cuit.Replace("-", "")
        Dim CondicionIVAReceptorIdAfip As Integer
        Dim cbtetipo As String
        Dim TipoDoc As String
        ' Monotributo sellers always issue type "011". Other sellers issue "001" to a Resp
        ' Inscripto customer and "006" to everyone else, matching the Factura C, A and B headers
        ' printed later.
        If Velocidad = "Monotributo" Then
            If FF(0) = "Resp Inscripto" Then
                CondicionIVAReceptorIdAfip = CondicionIVAReceptorInt(FF(0))
                cbtetipo = "011"
                TipoDoc = "80"
                ' A Resp Inscripto customer needs a document number, so the sale is abandoned with
                ' Fcontrol False before any web service call.
                If FF(2) = "" Then
                    MsgBox("El documento no puede estar vacio en responsable inscripto")
                    Fcontrol = False
                    Exit Sub
                End If
            Else
                CondicionIVAReceptorIdAfip = CondicionIVAReceptorInt("Consumidor Final")
                cbtetipo = "011"
                TipoDoc = "96"
            End If
        Else
            If FF(0) = "Resp Inscripto" Then
                CondicionIVAReceptorIdAfip = CondicionIVAReceptorInt(FF(0))
                cbtetipo = "001"
                TipoDoc = "80"
                If FF(2) = "" Then
                    MsgBox("El documento no puede estar vacio en responsable inscripto")
                    Fcontrol = False
                    Exit Sub
                End If
            Else
                CondicionIVAReceptorIdAfip = CondicionIVAReceptorInt("Consumidor Final")
                cbtetipo = "006"
                TipoDoc = "96"
            End If
        End If

        ' For non-inscripto customers FF(2) is not checked. An empty or non-numeric value makes
        ' Int64.Parse below throw, and the outer Catch reports it.
        Dim nudoc = FF(2)
        Try

            Me.authRequest = New FEAuthRequest() With
        {
        .Cuit = Cuit,
        .Sign = Funcionesbd.Sig,
        .Token = Funcionesbd.Tok
        }

            Dim servicioFacturacion As New Service()

            servicioFacturacion.Url =
            "https://servicios1.afip.gov.ar/wsfev1/service.asmx?WSDL"
            ' The client certificate is attached only when a login object exists in Funcionesbd.
            If Funcionesbd.l IsNot Nothing Then servicioFacturacion.ClientCertificates.Add(Funcionesbd.l.certificado)

            '' Crear el mensaje de solcitud de autorización de comprobantes 
            Dim solicitud = New FECAERequest
            Dim cabecera = New FECAECabRequest
            Dim detalle = New FECAEDetRequest

            ' Exactly one voucher is authorized per request, so CbteDesde and CbteHasta below are
            ' equal.
            cabecera.CantReg = 1

            ' Int truncates the numeric value of the point-of-sale text; a non-numeric PVta throws
            ' into the outer Catch.
            cabecera.PtoVta = Int(PVta)

            cabecera.CbteTipo = (Int(cbtetipo))

            solicitud.FeCabReq = cabecera

            With detalle
                .Concepto = 1 '' Productos
                .DocTipo = TipoDoc

                .DocNro = Int64.Parse(nudoc)
                .CondicionIVAReceptorId = CondicionIVAReceptorIdAfip
                .CondicionIVAReceptorIdSpecified = True
            End With

            '' Recuperar el último comprobante para calcular el siguiente
            Dim ultimo = servicioFacturacion.FECompUltimoAutorizado _
               (authRequest, Int(PVta), Int(cbtetipo))

            ' The next number is derived from the last authorized one for this point of sale and
            ' type: if the authority reports 41, the request asks for 42.
            Dim numeroUltimoComprobante = ultimo.CbteNro

            '' Fijar el número de la factura
            detalle.CbteDesde = numeroUltimoComprobante + 1
            detalle.CbteHasta = numeroUltimoComprobante + 1

            '' Fijar la fecha de la factura al día de hoy
            detalle.CbteFch = DateTime.Now.ToString("yyyyMMdd")

            '' Fijar el resto de importes
            If Velocidad = "Monotributo" Then
                ' Under Monotributo the whole total is reported as net with no VAT breakdown or
                ' Iva array.
                detalle.ImpNeto = TotFinal.Text
                detalle.ImpTotal = TotFinal.Text
                detalle.ImpTotConc = 0
                detalle.ImpOpEx = 0
                detalle.ImpTrib = 0
            Else
                Dim impneto As String
                ' Net and VAT are taken back out of a total that already includes 21 percent: a
                ' total of 121 gives net 100.00 and VAT 21.00, and 100 gives 82.64 and 17.36. VAT
                ' is computed as the remainder, so net plus VAT equals the total exactly.
                impneto = FormatNumber(TotFinal.Text / 1.21, 2)
                Dim IVA As String
                IVA = FormatNumber(TotFinal.Text - impneto, 2)

                detalle.ImpNeto = impneto
                detalle.ImpIVA = IVA
                detalle.ImpTotal = TotFinal.Text
                detalle.ImpTotConc = 0
                detalle.ImpOpEx = 0
                detalle.ImpTrib = 0

                ' A single rate entry carries the whole base and VAT, mirroring ImpNeto and ImpIVA
                ' above.
                Dim subtotalConIVA As New AlicIva With {
                .Id = 5,
                .BaseImp = impneto,
                .Importe = IVA
                }

                '' Sólo agregar instancias de AlicIva si se que tengo subtotales 
                '' por aquellos topos de IVA.
                detalle.Iva = New AlicIva() {subtotalConIVA}
            End If


            ' Amounts are in local currency with a fixed exchange rate of 1.
            detalle.MonId = "PES"
            detalle.MonCotiz = 1.0
            detalle.MonCotizSpecified = True

            ''Fijar el detalle al mensaje
            solicitud.FeDetReq = New FECAEDetRequest() {detalle}


            '' Llamar al webservice para solicitar el CAE
            Dim response = servicioFacturacion.FECAESolicitar(authRequest, solicitud)

            ' These slots are filled even when the voucher is rejected. Fcontrol is set True here
            ' and switched back to False in the rejection branch.
            Fdatos(1) = response.FeDetResp(0).CAE
            Fdatos(2) = response.FeDetResp(0).CAEFchVto
            Fdatos(3) = response.FeDetResp(0).CbteDesde
            Fdatos(5) = cbtetipo
            Fdatos(6) = TipoDoc
            Fdatos(7) = nudoc
            Fcontrol = True

            If response.FeCabResp.Resultado = "A" Then

                Try
                    Dim Alto As Single
                    Alto = 0
                    Alto = Convert.ToSingle("30")
                    Dim bmp As Bitmap = Nothing
                    ' The barcode needs the point of sale as five digits, so "2" becomes "00002".
                    ' The padding only affects this local copy.
                    PVta = PVta.PadLeft(5, "0")

                    Dim Codigo As String
                    ' The barcode digits join the dashless CUIT, voucher type, padded point of
                    ' sale, CAE and CAE expiry, in that order.
                    Codigo = Cuit + cbtetipo + PVta & response.FeDetResp(0).CAE & response.FeDetResp(0).CAEFchVto


                    Dim v1, v2 As Integer
                    ' Check digit: digits in odd positions go to v1 and even positions to v2. Mid
                    ' returns text, which is converted implicitly, so a non-digit character throws
                    ' into the inner Catch.
                    For s = 1 To Codigo.Length
                        If s Mod 2 <> 0 Then
                            v1 += Mid(Codigo, s, 1)
                        Else
                            v2 += Mid(Codigo, s, 1)
                        End If
                    Next

                    ' The odd sum is weighted by three before the even sum is added: odd 12 and
                    ' even 9 give 45.
                    v1 = v1 * 3
                    v1 += v2
                    Dim ctrl As Integer = 0

                    ' Counts how far v1 is from the next multiple of ten, so 45 yields a check
                    ' digit of 5 and a sum already ending in 0 yields 0.
                    Do Until Int(v1 / 10) * 10 = v1

                        v1 += 1
                        ctrl += 1

                    Loop

                    ' Asterisks frame the digits before they go to the barcode generator.
                    ' PrintFactAfip2 strips them again before printing the number.
                    Codigo = "*" + Codigo + ctrl.ToString + "*"

                    ' The image is shown only when one is returned, but Fdatos(4) is stored either
                    ' way.
                    bmp = Codigos.codigo25(Codigo, False, Alto)

                    If Not IsNothing(bmp) Then

                        PictureBox1.Image = bmp
                    End If

                    Fdatos(4) = Codigo
                Catch ex As Exception
                    MsgBox(ex.ToString)
                End Try
            Else
                ' On rejection, observations, errors and events are gathered into one message.
                ' Each list may be absent in the response, hence the null checks.
                Fcontrol = False
                Dim Observaciones As String = ""
                If response.FeDetResp(0).Observaciones IsNot Nothing Then
                    For Each observacion As Obs In response.FeDetResp(0).Observaciones
                        Observaciones &= $"Obs: {observacion.Msg} ({observacion.Code})" & vbNewLine
                        'Se guarda en la una var string estas observaciones para ser mostradas por pantalla.
                    Next
                End If
                If response.Errors IsNot Nothing Then
                    For Each er As Err In response.Errors
                        Observaciones &= $"Er: {er.Code}: {er.Msg}" & vbNewLine
                        'Se guarda en la una var string estas observaciones para ser mostradas por pantalla.
                    Next
                End If
                If response.Events IsNot Nothing Then
                    For Each ev As Evt In response.Events
                        Observaciones &= $"Ev: {ev.Code}: {ev.Msg}" & vbNewLine
                        'Se guarda en la una var string estas observaciones para ser mostradas por pantalla.
                    Next
                End If
                MsgBox("Error para realizar comprobante: " & Observaciones, , "AFIP")
            End If

        Catch ex As Exception
            ' Any failure, including parsing errors and web service faults, leaves Fcontrol False
            ' so the sale is not treated as invoiced.
            MsgBox(ex.Message)
            Fcontrol = False
        End Try


    End Sub
    ''' <summary>
    ''' Writes the invoice authorized by FactAfip2 to a PDF under the Facturas folder and opens it.
    ''' It relies on Fdatos(1) to Fdatos(4) and PictureBox1.Image having been set by an approved
    ''' FactAfip2 call.
    ''' </summary>
    Private Sub PrintFactAfip2(ByVal PVta As String)
        Dim nrohojas As String
        Dim hojas As Integer
        Dim TotLin As Integer
        Dim Subtot, Impneto, Iva As String
        Dim tot As Double
        Dim ImpDescRec As Double
        Dim Tres As Integer = 0
        ' Each non-zero discount or surcharge field adds one extra line, so it counts toward the
        ' page total.
        If Desc.Text <> 0 Then Tres = Tres + 1
        If Recarg.Text <> 0 Then Tres = Tres + 1
        If ImpDesc.Text <> 0 Then Tres = Tres + 1
        If ImpRec.Text <> 0 Then Tres = Tres + 1

        TotLin = DataGridView2.Rows.Count + Tres
        ' Pages hold 22 lines and the page count is the first character of TotLin/22 minus 0.01,
        ' plus one. Twenty-two lines give "0.99", so 1 page; 23 give "1.03...", so 2; 44 give
        ' "1.99", so 2.
        nrohojas = TotLin / 22 - 0.01
        hojas = Strings.Left(nrohojas, 1)
        hojas = hojas + 1
        Dim NroFact As String
        NroFact = Fdatos(3)
        ' The file name uses a three-digit point of sale and an eight-digit number: point of sale
        ' 2 and invoice 42 give "002" and "00000042".
        PVta = PVta.PadLeft(3, "0")
        NroFact = NroFact.PadLeft(8, "0")
        Dim Nombre As String

        ' Besides choosing the type code for the file name, this rewrites the shared FF(0): any
        ' condition other than "Resp Inscripto" becomes "Consumidor Final".
        If Velocidad = "Monotributo" Then
            If FF(0) = "Resp Inscripto" Then
                FF(0) = "Resp Inscripto"
                Nombre = DatosFiscales(1) + "011" + PVta + NroFact + ".pdf"
            Else
                FF(0) = "Consumidor Final"
                Nombre = DatosFiscales(1) + "011" + PVta + NroFact + ".pdf"
            End If
        Else
            If FF(0) = "Resp Inscripto" Then
                FF(0) = "Resp Inscripto"
                Nombre = DatosFiscales(1) + "001" + PVta + NroFact + ".pdf"
            Else
                FF(0) = "Consumidor Final"
                Nombre = DatosFiscales(1) + "006" + PVta + NroFact + ".pdf"
            End If
        End If
        Dim NombreCompleto As String = Application.StartupPath & "\Facturas\" & Nombre
        Dim doc As New iTextSharp.text.Document(iTextSharp.text.PageSize.A4, 72.0F, 72.0F, 72.0F, 72.0F)
        ' FileMode.Create overwrites an existing PDF of the same name. The Finally block releases
        ' the stream even if rendering fails.
        Dim fs As New FileStream(NombreCompleto, FileMode.Create, FileAccess.Write, FileShare.None)
        Try
            ImpFactura.Pdfw = iTextSharp.text.pdf.PdfWriter.GetInstance(doc, fs)
            doc.Open()
            ImpFactura.Cb = ImpFactura.Pdfw.DirectContent
            ' Each page redraws the frame, table, customer, header, fiscal data and barcode.
            ' Totals and adjustment lines appear only on the last page.
            For k As Integer = 1 To hojas
                doc.NewPage()
                ImpFactura.ImpresionLineas()
                ImpFactura.ImpresionTabla(k)
                Dim Orden As Integer
                Dim Hasta As Integer
                Orden = 1
                Dim desde As Integer
                ' Page k covers rows (k-1)*22 up to the lesser of k*22 and the line total. Indexes
                ' past the grid's rows are the adjustment slots, which the loop skips here.
                desde = k * 22
                Dim Fin As Integer
                Fin = (k - 1) * 22
                If desde < DataGridView2.Rows.Count + Tres Then
                    Hasta = desde
                Else
                    Hasta = DataGridView2.Rows.Count + Tres
                End If
                For Fila As Integer = Fin To Hasta - 1
                    If Fila <= DataGridView2.Rows.Count - 1 Then
                        ' Only rows with a positive column 4 are printed. For Resp Inscripto
                        ' customers the column 8 price and the line amount are shown without the
                        ' 21 percent VAT.
                        If DataGridView2.Item(4, Fila).Value.ToString > 0 Then
                            If FF(0) = "Resp Inscripto" Then
                                Subtot = FormatNumber(DataGridView2.Item(8, Fila).Value.ToString / 1.21, 2)
                                Impneto = FormatNumber(DataGridView2.Item(8, Fila).Value.ToString * DataGridView2.Item(4, Fila).Value.ToString / 1.21, 2)
                            Else
                                Subtot = FormatNumber(DataGridView2.Item(8, Fila).Value.ToString, 2)
                                Impneto = FormatNumber(DataGridView2.Item(8, Fila).Value.ToString * DataGridView2.Item(4, Fila).Value.ToString, 2)
                            End If
                            ImpFactura.ImpresionTablaItem(Strings.Left(DataGridView2.Item(3, Fila).Value.ToString, 80), DataGridView2.Item(2, Fila).Value.ToString, DataGridView2.Item(4, Fila).Value.ToString, Subtot, Impneto, "Unidades")
                            ' The running total keeps VAT included so it can be compared with
                            ' TotFinal at the end.
                            tot = tot + DataGridView2.Item(8, Fila).Value.ToString * DataGridView2.Item(4, Fila).Value.ToString
                        End If
                    End If
                Next
                If k = hojas Then
                    ' Adjustments apply in order to the running total: 200 with Desc 10 becomes
                    ' 180, then Recarg 5 adds 9 for 189. The fixed amounts ImpDesc and ImpRec are
                    ' then subtracted and added.
                    If Desc.Text <> 0 Then
                        ImpDescRec = (tot * Desc.Text) / 100
                        tot = tot - ImpDescRec
                        If FF(0) = "Resp Inscripto" Then
                            Subtot = FormatNumber(ImpDescRec / 1.21, 2)
                        Else
                            Subtot = FormatNumber(ImpDescRec, 2)
                        End If
                        ImpFactura.ImpresionTablaItem("Descuento", "", "", "", "-" + Subtot, "")
                    End If
                    If Recarg.Text <> 0 Then
                        ImpDescRec = (tot * Recarg.Text) / 100
                        tot = tot + ImpDescRec
                        If FF(0) = "Resp Inscripto" Then
                            Subtot = FormatNumber(ImpDescRec / 1.21, 2)
                        Else
                            Subtot = FormatNumber(ImpDescRec, 2)
                        End If
                        ImpFactura.ImpresionTablaItem("Recargo", "", "", "", Subtot, "")
                    End If
                    If ImpDesc.Text <> 0 Then
                        ImpDescRec = ImpDesc.Text
                        tot = tot - ImpDescRec
                        If FF(0) = "Resp Inscripto" Then
                            Subtot = FormatNumber(ImpDescRec / 1.21, 2)
                        Else
                            Subtot = FormatNumber(ImpDescRec, 2)
                        End If
                        ImpFactura.ImpresionTablaItem("Descuento", "", "", "", "-" + Subtot, "")
                    End If
                    If ImpRec.Text <> 0 Then
                        ImpDescRec = ImpRec.Text
                        tot = tot + ImpDescRec
                        If FF(0) = "Resp Inscripto" Then
                            Subtot = FormatNumber(ImpDescRec / 1.21, 2)
                        Else
                            Subtot = FormatNumber(ImpDescRec, 2)
                        End If
                        ImpFactura.ImpresionTablaItem("Recargo", "", "", "", Subtot, "")
                    End If
                    ' Any gap between the shown total and the rebuilt line total is printed as a
                    ' rounding line, so the item lines add up to TotFinal.
                    If TotFinal.Text <> tot Then
                        Subtot = FormatNumber(TotFinal.Text - tot, 2)
                        If FF(0) = "Resp Inscripto" Then
                            Subtot = FormatNumber(Subtot / 1.21, 2)
                        Else
                            Subtot = FormatNumber(Subtot, 2)
                        End If
                        ImpFactura.ImpresionTablaItem("Redondeo", "", "", "", Subtot, "")
                    End If

                End If
                ImpFactura.FinTabla()
                ImpFactura.Cb.BeginText()
                ImpFactura.Cb.SetColorFill(iTextSharp.text.BaseColor.BLACK)
                ' A document number of "1" is printed as an anonymous final consumer with blank
                ' name and number.
                If FF(2) <> "1" Then
                    If FF(0) = "Resp Inscripto" Then
                        ImpFactura.ImpresionCliente("CUIT", FF(1), "", "Responsable Inscripto", FF(2), "", "", "")
                    Else
                        ImpFactura.ImpresionCliente("DNI", FF(1), "", "Consumidor Final", FF(2), "", "", "")
                    End If
                Else
                    ImpFactura.ImpresionCliente("DNI", "", "", "Consumidor Final", "", "", "", "")
                End If
                NroFact = Fdatos(3)
                NroFact = NroFact.PadLeft(8, "0")
                ' The net and VAT split for the totals box is recomputed from TotFinal with the
                ' same 1.21 division used in FactAfip2.
                Impneto = FormatNumber(TotFinal.Text / 1.21, 2)
                Iva = FormatNumber(TotFinal.Text - Impneto, 2)
                If Velocidad = "Monotributo" Then
                    ImpFactura.ImpresionEncabezado("Factura C", "011", NroFact, Date.Now.ToShortDateString.ToString())
                    If k = hojas Then
                        ImpFactura.ImpresionTotales("Factura C", Impneto, Iva, TotFinal.Text, LeyIB, Leyenda, Ley147)
                    End If
                Else
                    If FF(0) = "Resp Inscripto" Then
                        ImpFactura.ImpresionEncabezado("Factura A", "001", NroFact, Date.Now.ToShortDateString.ToString())
                        If k = hojas Then
                            ImpFactura.ImpresionTotales("Factura A", Impneto, Iva, TotFinal.Text, LeyIB, Leyenda, Ley147)
                        End If
                    Else
                        ImpFactura.ImpresionEncabezado("Factura B", "006", NroFact, Date.Now.ToShortDateString.ToString())
                        If k = hojas Then
                            ImpFactura.ImpresionTotales("Factura B", Impneto, Iva, TotFinal.Text, LeyIB, Leyenda, Ley147)
                        End If
                    End If
                End If
                Dim codigo As String
                ' The printed barcode digits come without the asterisk markers stored by
                ' FactAfip2.
                codigo = Fdatos(4).Replace("*", "")
                ImpFactura.ImpresionBaja(k, hojas, "")
                ImpFactura.ImpresionFiscal(codigo, Fdatos(1), Fdatos(2))
                ImpFactura.Cb.EndText()
                Dim ms As New MemoryStream()
                ' The barcode bitmap is re-encoded as JPEG and placed at a fixed position on every
                ' page.
                PictureBox1.Image.Save(ms, Imaging.ImageFormat.Jpeg)
                Dim byteImage() As Byte = ms.GetBuffer()
                Dim Imagen As iTextSharp.text.Image = iTextSharp.text.Image.GetInstance(byteImage)
                Imagen.ScalePercent(100)
                Imagen.SetAbsolutePosition(40, 60)
                doc.Add(Imagen)
                ImpFactura.Pdfw.Flush()
            Next
            doc.Close()
            ImpFactura.Pdfw = Nothing
            doc = Nothing
        Finally
            fs.Dispose()
        End Try
        ' The finished PDF is opened with the system's default handler for the file.
        Process.Start(NombreCompleto)

    End Sub

End Class
