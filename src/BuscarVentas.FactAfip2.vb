' Authorizes a sale as an electronic invoice with the AFIP WSFE web service, then renders the
' authorized invoice as a PDF. FactAfip2 refreshes the access ticket when it has expired, picks
' the invoice letter and buyer data from the fiscal regime and FF, requests the next voucher
' number and a CAE, and stores the results in Fdatos and the barcode in PictureBox1.
' PrintFactAfip2 reads those same Fdatos slots and that image, so it must run after a successful
' FactAfip2. Fcontrol tells the caller whether authorization succeeded.
Imports System.Data.SqlClient
Imports System.Data.OleDb
Imports CrystalDecisions.CrystalReports.Engine
Imports System.IO
Imports iTextSharp.text
Imports iTextSharp.text.pdf
Imports iTextSharp.text.html
Imports System.Security.Cryptography.X509Certificates
Partial Public Class BuscarVentas
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Legend texts passed unchanged to ImpFactura.ImpresionTotales on the last page of each PDF.
    ''' </summary>
    Dim LeyIB As String
    Dim Ley147 As String
    Dim Leyenda As String

    ''' <summary>
    ''' Requests authorization for TotFinal on point of sale PVta, and sets Fcontrol to True only on
    ''' an approved result or when the barcode step alone fails.
    ''' </summary>
    Private Sub FactAfip2(ByVal PVta As String)

        Dim FVto As String = Vencimiento
        Dim fecha As New DateTime
        fecha = DateTime.Now

        fecha = fecha.AddMinutes(0)
        ' This is a string comparison, so it orders correctly only while Vencimiento uses the same
        ' sortable "s" layout (year first, then month, day and time).
        If FVto < fecha.ToString("s") Then
            Dim cert As String
            cert = Application.StartupPath
            cert = cert & "\Certificado\certificado.pfx"
            ' The login object is kept in the shared field l; its certificado is attached to the
            ' service below, so l must be set even when this block is skipped because the ticket
            ' is still valid.
            l = New LoginClass("wsfe", url, cert, "<certificate-password>")
            l.hacerLogin()

            ' When login returns no token, the ticket stored in the first row of factelectronica
            ' is used instead; an empty table makes Rows(0) throw, and since that happens before
            ' the Try it leaves the method.
            If l.Token = Nothing Then
                Dim dst As New DataSet
                Dim dav As New OleDb.OleDbDataAdapter("Select * from factelectronica", Conn)
                dst.Tables.Add("Tabla")
                dav.Fill(dst.Tables("Tabla"))
                Conn.Close()

                Tok = dst.Tables("Tabla").Rows(0).Item("Token").ToString
                Sig = dst.Tables("Tabla").Rows(0).Item("Sign").ToString
                Vencimiento = dst.Tables("Tabla").Rows(0).Item("Vencimiento").ToString
            Else
                Tok = l.Token
                Sig = l.Sign
            End If
            ' Quotes are doubled so that values containing an apostrophe stay inside their SQL
            ' literals; the statement goes into the shared SQL field before Conectarse is called.
            SQL = "UPDATE FactElectronica SET "
            SQL = SQL & "Token = '" & Tok.Replace("'", "''") & "', "
            SQL = SQL & "Sign = '" & Sig.Replace("'", "''") & "', "
            SQL = SQL & "Vencimiento = '" & Vencimiento.Replace("'", "''") & "'"
            Conectarse()
        End If

        Dim Cuit As String
        ' Dashes are stripped so the CUIT is digits only, e.g. "20-12345678-9" becomes
        ' "20123456789", both for the request and for the barcode digits.
        Cuit = DatosFiscales(1)
        Cuit = Cuit.Replace("-", "")

        Dim TipoFactura, CondVenta, DocCliente As String
        Dim CondCliente As Integer

        ' Monotributo always issues type 011 (C); otherwise a Resp Inscripto buyer gets 001 (A)
        ' and anyone else 006 (B), matching the CbteTipo notes below.
        If Velocidad = "Monotributo" Then
            If FF(0) = "Resp Inscripto" Then
                CondCliente = CondicionIVAReceptorInt(FF(0))
                TipoFactura = "011"
                CondVenta = "80"
                ' A Resp Inscripto buyer needs a document number, so the method stops here with
                ' Fcontrol False before any web service call.
                If FF(2) = "" Then MsgBox("El documento no puede estar vacio en responsable inscripto") : Fcontrol = False : Exit Sub
            Else
                CondCliente = CondicionIVAReceptorInt("Consumidor Final")
                TipoFactura = "011"
                CondVenta = "96"
            End If
        Else
            If FF(0) = "Resp Inscripto" Then
                CondCliente = CondicionIVAReceptorInt(FF(0))
                TipoFactura = "001"
                CondVenta = "80"
                If FF(2) = "" Then MsgBox("El documento no puede estar vacio en responsable inscripto") : Fcontrol = False : Exit Sub
            Else
                CondCliente = CondicionIVAReceptorInt("Consumidor Final")
                TipoFactura = "006"
                CondVenta = "96"
            End If
        End If

        DocCliente = FF(2)
        ' Only non-Resp Inscripto buyers can reach this with an empty document, since the Resp
        ' Inscripto branches exit first; they are sent with DocTipo 99 and number 0.
        If DocCliente = "" Then
            CondVenta = "99"
            DocCliente = "0"
        End If

        Try
            ' Este es un objeto de negocios que contiene todos los datos
            ' que se necesitan para realizar la autorizacion.
            authRequest = New WSFE.FEAuthRequest()

            ' Cargamos el cuit emisor (representado por el certificado usado para la
            ' comunicacion con el webservice).
            authRequest.Cuit = Cuit
            ' Token and Sign come from whichever branch above ran, or from values already held
            ' when the ticket had not expired.
            authRequest.Sign = Sig
            authRequest.Token = Tok
            ' Creamos el servicio de comunicacion con el webservice.
            Dim service As New WSFE.Service()

            service.Url = "https://servicios1.afip.gov.ar/wsfev1/service.asmx?WSDL"

            ' Agregamos el certificado al servicio para autenticarnos.
            service.ClientCertificates.Add(l.certificado)
            ' Este es un objeto del tipo que tenemos que devolverle al webservice
            ' para que nos autorice.

            Dim req As New WSFE.FECAERequest()

            ' Con esto informamos toda la cabecera.
            Dim cab As New WSFE.FECAECabRequest()

            ' 1 = Factura Tipo Servicios
            ' 2 = Factura Tipo Producto
            ' 3 = Factura Tipo Producto y Servicios
            Dim detalle As New WSFE.FECAEDetRequest()
            Dim det As WSFE.FECAEDetRequest

            ' The request carries exactly one voucher, so CantReg is 1 and FeDetReq below holds a
            ' single detail.
            cab.CantReg = 1
            ' En este caso, solo estamos mandando un solo tipo de factura.
            ' Tambien se podria hacer con Factura B y C pero se tendria
            ' que declarar de a un objeto por tipo (periodicamente).
            cab.PtoVta = Int(PVta)

            ' 1 = Factura A
            ' 6 = Factura B
            ' 11 = Factura C
            cab.CbteTipo = Int(TipoFactura)

            ' Termina la cabecera.

            ' Ahora agregamos los detalles.
            req.FeCabReq = cab

            det = detalle
            detalle.Concepto = 1

            ' Tipo de documento
            detalle.DocTipo = CInt(CondVenta)
            ' A document with non-digits makes Long.Parse throw; the outer Catch shows the message
            ' and sets Fcontrol to False.
            detalle.DocNro = Long.Parse(DocCliente)
            detalle.CondicionIVAReceptorId = CondCliente
            ' With XmlSerializer proxies, a value whose Specified flag is False is left out of the
            ' request, so the flag must be set for the id to be sent.
            detalle.CondicionIVAReceptorIdSpecified = True

            ' Estos dos numeros indican el rango de facturas que se estan declarando
            ' en este bloque (periodico). Si solo queremos agregar una, entonces van
            ' los dos con el mismo numero.

            ' Como no queremos dejar baches, declaramos la siguiente. Para saber cual
            ' es la siguiente, le pedimos el ultimo comprobante realizado al web service,
            ' y le sumamos uno.

            ' Ojo, preguntar continuamente este dato puede ocasionar un bloqueo.
            ' Lo mejor es guardar este dato en una tabla de parametros (por ejemplo)
            ' y usarlo para autorizar una factura.

            Dim ultimo As WSFE.FERecuperaLastCbteResponse
            Dim nroSiguiente As Integer

            ' The next number is the last authorized number for this point of sale and type plus
            ' one; e.g. last 41 gives CbteDesde = CbteHasta = 42.
            ultimo = service.FECompUltimoAutorizado(authRequest, Int(PVta), Int(TipoFactura))
            nroSiguiente = ultimo.CbteNro
            detalle.CbteDesde = nroSiguiente + 1
            detalle.CbteHasta = nroSiguiente + 1

            ' Fecha de la factura a autorizar en formato "YYYYMMDD".
            fecha = DateTime.Now
            detalle.CbteFch = fecha.ToString("yyyyMMdd")

            If Velocidad = "Monotributo" Then
                ' Monotributo invoices carry no VAT, so net and total are the same amount and no
                ' Iva array is sent.
                detalle.ImpNeto = TotFinal.Text
                detalle.ImpTotal = TotFinal.Text
                detalle.ImpTotConc = 0
                detalle.ImpOpEx = 0
                detalle.ImpTrib = 0

            Else
                ' Net is the total without 21% VAT and the VAT is the rest, so both add back to
                ' the total: 121 gives 100.00 and 21.00; 100 gives 82.64 and 17.36.
                Dim Neto As String = FormatNumber(TotFinal.Text / 1.21, 2)
                Dim Impiva As String = FormatNumber(TotFinal.Text - Neto, 2)

                detalle.ImpNeto = Neto
                detalle.ImpIVA = Impiva
                detalle.ImpTotal = TotFinal.Text
                detalle.ImpTotConc = 0
                detalle.ImpOpEx = 0
                detalle.ImpTrib = 0

                ' Alicuotas de IVA que comprenden a esta operacion.
                ' 3=Exento *** 4=10.5 *** 7=27 **** 5=21

                Dim Alicuota As New WSFE.AlicIva

                ' The whole net goes into one 21% rate entry, so BaseImp and Importe equal ImpNeto
                ' and ImpIVA.
                Alicuota.Id = 5 '4= 10.5 5=21
                Alicuota.BaseImp = Neto
                Alicuota.Importe = Impiva

                detalle.Iva = New WSFE.AlicIva() {Alicuota}

            End If


            ' Tambien se podria cargar Tributos, pero no lo usaremos.

            ' Tambien se puede usar Opcionales, pero no es necesario.
            ' E incluso el completar el detalle de IVA. En este caso
            ' pasa assi.

            ' Y moneda. Si es peso se pasa "PES".

            detalle.MonId = "PES"

            ' En caso de que no sea peso argentino, la cotizacion
            ' debe ser especificada en este campo.

            detalle.MonCotiz = 1
            ' As with CondicionIVAReceptorIdSpecified, the rate is sent only when this flag is
            ' True.
            detalle.MonCotizSpecified = True

            det = Nothing

            ' Agregamos este detalle a la lista de detalles del request
            ' principal. Esto permite ir declarando varios tipos de facturas
            ' en una sola llamada.
            req.FeDetReq = New WSFE.FECAEDetRequest() {detalle}

            Dim resp As WSFE.FECAEResponse

            resp = service.FECAESolicitar(authRequest, req)

            ' The CAE, its due date and the issued number go into Fdatos(1) to (3); PrintFactAfip2
            ' later reads them for the file name, header and fiscal block.
            If resp.FeDetResp IsNot Nothing Then
                Fdatos(1) = resp.FeDetResp(0).CAE
                Fdatos(2) = resp.FeDetResp(0).CAEFchVto
                Fdatos(3) = resp.FeDetResp(0).CbteDesde
            End If
            ' These slots are filled whatever the result, so they do not by themselves show that
            ' authorization succeeded.
            Fdatos(5) = TipoFactura
            Fdatos(6) = CondVenta
            Fdatos(7) = DocCliente
            Fcontrol = True
            ' Only the "A" result counts as success; any other result, or a missing header, shows
            ' every observation, error and event below.
            If resp.FeCabResp IsNot Nothing AndAlso resp.FeCabResp.Resultado = "A" Then
                Try

                    Dim altbar As Single = 0
                    altbar = Convert.ToSingle("30")
                    Dim imagebarcode As Bitmap = Nothing
                    ' The point of sale is padded to five digits for the barcode, e.g. "2" becomes
                    ' "00002"; the PDF name pads it separately to three.
                    PVta = PVta.PadLeft(5, "0")
                    Dim codigo As String
                    codigo = Cuit & TipoFactura & PVta & resp.FeDetResp(0).CAE & resp.FeDetResp(0).CAEFchVto
                    Dim total1, total2 As Integer
                    ' Check digit: digits at odd positions (1-based) are summed and tripled, even
                    ' positions are added, and the digit is what brings the sum to the next
                    ' multiple of ten. For "1234": (1+3)*3 + (2+4) = 18, so the digit is 2.
                    For i = 1 To Len(codigo)
                        If (i Mod 2 <> 0) Then
                            total1 += Mid(codigo, i, 1)
                        Else
                            total2 += Mid(codigo, i, 1)
                        End If
                    Next
                    total1 = total1 * 3
                    total1 = total1 + total2
                    Dim VNumero As Integer = 0
                    ' Counting up until the sum is a multiple of ten gives 0 when it already is,
                    ' so the digit stays between 0 and 9.
                    While ((Int(total1 / 10) * 10) <> total1)
                        total1 += 1
                        VNumero += 1
                    End While

                    ' The asterisks go to Codigos.codigo25 and are stored in Fdatos(4);
                    ' PrintFactAfip2 removes them before printing the digits.
                    codigo = "*" & codigo & VNumero & "*"

                    imagebarcode = Codigos.codigo25(codigo, False, altbar)
                    If IsNothing(imagebarcode) = False Then
                        PictureBox1.Image = imagebarcode

                    End If
                    Fdatos(4) = codigo

                Catch ex As System.Exception
                    MsgBox(ex.ToString)
                End Try

            Else
                Fcontrol = False
                Dim salida = ""
                If resp.FeDetResp IsNot Nothing AndAlso resp.FeDetResp(0).Observaciones IsNot Nothing Then
                    For Each o As WSFE.Obs In resp.FeDetResp(0).Observaciones
                        salida = salida + String.Format("Obs: {0} ({1})", o.Msg, o.Code) & vbCrLf
                    Next
                End If

                If resp.Errors IsNot Nothing Then


                    For Each o As WSFE.Err In resp.Errors
                        salida = salida + String.Format("Er: {0}: {1}", o.Code, o.Msg) & vbCrLf
                    Next
                End If

                If resp.Events IsNot Nothing Then
                    For Each e As WSFE.Evt In resp.Events
                        salida = salida + String.Format("Ev: {0}: {1}", e.Code, e.Msg) & vbCrLf
                    Next
                End If
                MsgBox("Error para realizar comprobante: " & salida, , "AFIP")
            End If

        Catch ex As System.Exception
            MsgBox(ex.Message)
            Fcontrol = False
        End Try
    End Sub

    ''' <summary>
    ''' Writes the authorized invoice to
    ''' Facturas\&lt;CUIT&gt;&lt;type&gt;&lt;PVta&gt;&lt;number&gt;.pdf under the startup folder and
    ''' opens it; it relies on Fdatos and PictureBox1 having been filled by FactAfip2.
    ''' </summary>
    Private Sub PrintFactAfip2(ByVal PVta As String)
        Dim NroHoja As String
        Dim PagTotal As Integer
        Dim Unitario As Double

        'CABECERA
        Dim itemPrecio As String
        Dim itemPrecioUnitario As String
        Dim itemTotal As Double
        Dim Descuento As Integer = 0
        ' Each nonzero discount or surcharge field adds one extra line to the item table, and
        ' these lines are counted for the page split.
        If Desc.Text <> 0 Then Descuento = Descuento + 1
        If Recarg.Text <> 0 Then Descuento = Descuento + 1
        If ImpDesc.Text <> 0 Then Descuento = Descuento + 1
        If ImpRec.Text <> 0 Then Descuento = Descuento + 1

        ' Pages hold 22 rows, and each nonzero discount or surcharge field takes a row.
        ' Subtracting 0.01 keeps exact multiples on one page fewer. Only the integer part is
        ' kept, then 1 is added: 22 rows gives 0.99, so 1 page; 23 rows gives 1.035, so 2 pages.
        NroHoja = (DataGridView2.Rows.Count + Descuento) / 22 - 0.01
        PagTotal = Int(CDbl(NroHoja))
        PagTotal = PagTotal + 1
        ' NroHoja is reused for the issued voucher number, padded to eight digits, e.g. 42 gives
        ' "00000042".
        NroHoja = Fdatos(3)
        NroHoja = NroHoja.PadLeft(8, "0")
        PVta = PVta.PadLeft(3, "0")
        Dim PdfNombre As String

        ' FF(0) is rewritten so that any value other than "Resp Inscripto" becomes "Consumidor
        ' Final", which the later FF(0) checks in this method depend on.
        If Velocidad = "Monotributo" Then
            If FF(0) = "Resp Inscripto" Then
                FF(0) = "Resp Inscripto"
                PdfNombre = DatosFiscales(1) & "011" & PVta & NroHoja & ".pdf"

            Else
                FF(0) = "Consumidor Final"
                PdfNombre = DatosFiscales(1) & "011" & PVta & NroHoja & ".pdf"
            End If
        Else
            If FF(0) = "Resp Inscripto" Then
                FF(0) = "Resp Inscripto"
                PdfNombre = DatosFiscales(1) & "001" & PVta & NroHoja & ".pdf"

            Else
                FF(0) = "Consumidor Final"
                PdfNombre = DatosFiscales(1) & "006" & PVta & NroHoja & ".pdf"
            End If
        End If

        Dim Carpeta = Application.StartupPath & "\Facturas\" & PdfNombre
        Dim doc As New Document(PageSize.A4, 72, 72, 72, 72)
        ' FileMode.Create overwrites an existing PDF of the same name, and FileShare.None fails if
        ' that file is open elsewhere; the Catch closes the stream and rethrows.
        Dim fs As New FileStream(Carpeta, FileMode.Create, FileAccess.Write, FileShare.None)
        Try
            ImpFactura.Pdfw = PdfWriter.GetInstance(doc, fs)
            doc.Open()

            ImpFactura.Cb = ImpFactura.Pdfw.DirectContent
            For i = 1 To PagTotal
                doc.NewPage()
                ImpFactura.ImpresionLineas()
                ImpFactura.ImpresionTabla(i)

                'CUERPO DE FACTURA
                Dim bandera As Integer = 1
                Dim iPosition As Integer
                Dim fPosition As Integer
                ' Page i covers table positions (i-1)*22 up to i*22-1, capped at grid rows plus
                ' adjustment lines; e.g. 30 rows and one adjustment print positions 0-21 on page 1
                ' and 22-30 on page 2.
                iPosition = (i * 22)
                fPosition = (i - 1) * 22
                Dim IngProductos As Integer

                If iPosition < (DataGridView2.Rows.Count + Descuento) Then
                    IngProductos = iPosition
                Else
                    IngProductos = DataGridView2.Rows.Count + Descuento
                End If
                Dim Neto As String
                Dim Impiva As String

                For j = fPosition To IngProductos - 1
                    ' Positions past the last grid row are left for the adjustment lines printed
                    ' on the last page, so only real rows are printed here.
                    If j <= (DataGridView2.Rows.Count - 1) Then
                        ' Rows whose column 4 quantity is not above zero are neither printed nor
                        ' added to the running total.
                        If DataGridView2.Item(4, j).Value.ToString > 0 Then
                            If FF(0) = "Resp Inscripto" Then
                                ' For Resp Inscripto buyers prices are shown without 21% VAT;
                                ' itemPrecio holds the column 8 value and itemPrecioUnitario that
                                ' value times the column 4 quantity.
                                itemPrecio = FormatNumber(DataGridView2.Item(8, j).Value.ToString / 1.21, 2)
                                itemPrecioUnitario = FormatNumber(CDbl(DataGridView2.Item(8, j).Value.ToString) * CDbl(DataGridView2.Item(4, j).Value.ToString) / 1.21, 2)
                            Else
                                itemPrecio = FormatNumber(DataGridView2.Item(8, j).Value.ToString, 2)
                                itemPrecioUnitario = FormatNumber(CDbl(DataGridView2.Item(8, j).Value.ToString) * CDbl(DataGridView2.Item(4, j).Value.ToString), 2)
                            End If
                            ImpFactura.ImpresionTablaItem(Microsoft.VisualBasic.Left(DataGridView2.Item(3, j).Value.ToString, 80), DataGridView2.Item(2, j).Value.ToString, DataGridView2.Item(4, j).Value.ToString, itemPrecio, itemPrecioUnitario, "Unidades")
                            ' Unitario is declared outside the page loop, so by the last page it
                            ' holds the gross sum of all printed rows, which the adjustments below
                            ' start from.
                            Unitario = Unitario + (CDbl(DataGridView2.Item(8, j).Value.ToString) * CDbl(DataGridView2.Item(4, j).Value.ToString))
                        End If

                    End If
                Next

                If i = PagTotal Then
                    ' Adjustments apply in a fixed order on the running total: percent discount,
                    ' percent surcharge, fixed discount, fixed surcharge. E.g. 1000 with 10% off
                    ' gives 900, then a 5% surcharge adds 45 to give 945.
                    If Desc.Text <> 0 Then
                        itemTotal = Unitario * Desc.Text / 100
                        Unitario = Unitario - itemTotal
                        If FF(0) = "Resp Inscripto" Then
                            itemPrecio = FormatNumber(itemTotal / 1.21, 2)
                        Else
                            itemPrecio = FormatNumber(itemTotal, 2)
                        End If
                        ImpFactura.ImpresionTablaItem("Descuento", "", "", "", "-" + itemPrecio, "")
                    End If
                    If Recarg.Text <> 0 Then
                        itemTotal = Unitario * Recarg.Text / 100
                        Unitario = Unitario + itemTotal

                        If FF(0) = "Resp Inscripto" Then
                            itemPrecio = FormatNumber(itemTotal / 1.21, 2)
                        Else
                            itemPrecio = FormatNumber(itemTotal, 2)
                        End If

                        ImpFactura.ImpresionTablaItem("Recargo", "", "", "", itemPrecio, "")
                    End If
                    If ImpDesc.Text <> 0 Then
                        itemTotal = ImpDesc.Text
                        Unitario = Unitario - itemTotal

                        If FF(0) = "Resp Inscripto" Then
                            itemPrecio = FormatNumber(itemTotal / 1.21, 2)
                        Else
                            itemPrecio = FormatNumber(itemTotal, 2)
                        End If

                        ImpFactura.ImpresionTablaItem("Descuento", "", "", "", "-" + itemPrecio, "")
                    End If
                    If ImpRec.Text <> 0 Then
                        itemTotal = ImpRec.Text
                        Unitario = Unitario + itemTotal
                        If FF(0) = "Resp Inscripto" Then
                            itemPrecio = FormatNumber(itemTotal / 1.21, 2)
                        Else
                            itemPrecio = FormatNumber(itemTotal, 2)
                        End If
                        ImpFactura.ImpresionTablaItem("Recargo", "", "", "", itemPrecio, "")
                    End If
                    ' Any gap between TotFinal and the computed total is printed as a rounding
                    ' line; e.g. TotFinal 945.50 against 945 prints 0.50, shown without VAT for
                    ' Resp Inscripto.
                    If TotFinal.Text <> Unitario Then
                        itemPrecio = FormatNumber(TotFinal.Text - Unitario, 2)
                        If FF(0) = "Resp Inscripto" Then
                            itemPrecio = FormatNumber(itemPrecio / 1.21, 2)
                        Else
                            itemPrecio = FormatNumber(itemPrecio, 2)
                        End If
                        ImpFactura.ImpresionTablaItem("Redondeo", "", "", "", itemPrecio, "")
                    End If
                End If

                'Fin de tabla datos
                ImpFactura.FinTabla()
                'Impresion de datos Cliente
                Dim Numero As String
                ' Text drawn on the direct content must sit between BeginText and EndText, so the
                ' client, header, totals and fiscal blocks are all written inside this pair.
                ImpFactura.Cb.BeginText()
                ImpFactura.Cb.SetColorFill(BaseColor.BLACK)
                ' A document of "1" prints an empty Consumidor Final block with no name or number.
                If FF(2) <> "1" Then
                    If FF(0) = "Resp Inscripto" Then
                        ImpFactura.ImpresionCliente("CUIT", FF(1), "", "Responsable Inscripto", FF(2), "", "", "")
                    Else
                        ImpFactura.ImpresionCliente("DNI", FF(1), "", "Consumidor Final", FF(2), "", "", "")
                    End If
                Else

                    'Imprimo Comprobante 
                    ImpFactura.ImpresionCliente("DNI", "", "", "Consumidor Final", "", "", "", "")

                End If

                Numero = Fdatos(3)
                Numero = Numero.PadLeft(8, "0")

                ' Neto and Impiva use the same 1.21 split as the authorization request and are
                ' passed to the totals block for every letter, Monotributo included.
                Neto = FormatNumber(TotFinal.Text / 1.21, 2)
                Impiva = FormatNumber(TotFinal.Text - Neto, 2)
                If Velocidad = "Monotributo" Then
                    ImpFactura.ImpresionEncabezado("Factura C", "011", Numero, System.DateTime.Now.ToShortDateString.ToString())
                    If i = PagTotal Then ImpFactura.ImpresionTotales("Factura C", Neto, Impiva, TotFinal.Text, LeyIB, Leyenda, Ley147)
                Else
                    If FF(0) = "Resp Inscripto" Then
                        ImpFactura.ImpresionEncabezado("Factura A", "001", Numero, System.DateTime.Now.ToShortDateString.ToString())
                        If i = PagTotal Then ImpFactura.ImpresionTotales("Factura A", Neto, Impiva, TotFinal.Text, LeyIB, Leyenda, Ley147)
                    Else
                        ImpFactura.ImpresionEncabezado("Factura B", "006", Numero, System.DateTime.Now.ToShortDateString.ToString())
                        If i = PagTotal Then ImpFactura.ImpresionTotales("Factura B", Neto, Impiva, TotFinal.Text, LeyIB, Leyenda, Ley147)
                    End If
                End If
                ' The barcode digits without asterisks are printed next to the CAE and its due
                ' date.
                Numero = Fdatos(4).Replace("*", "")
                ImpFactura.ImpresionBaja(i, PagTotal, "")
                ImpFactura.ImpresionFiscal(Numero, Fdatos(1), Fdatos(2))

                ImpFactura.Cb.EndText()
                Dim jpg1_aux As New MemoryStream
                ' The barcode image made by FactAfip2 is converted to JPEG and placed at the same
                ' position on every page; PictureBox1.Image must be set before this call.
                PictureBox1.Image.Save(jpg1_aux, System.Drawing.Imaging.ImageFormat.Jpeg)
                Dim bytes_jpg1() As Byte
                bytes_jpg1 = jpg1_aux.GetBuffer()
                Dim jpg1 As iTextSharp.text.Image
                jpg1 = iTextSharp.text.Image.GetInstance(bytes_jpg1)
                jpg1.ScalePercent(100)
                jpg1.SetAbsolutePosition(40, 60)
                doc.Add(jpg1)
                ImpFactura.Pdfw.Flush()
            Next

            doc.Close()
        Catch
            fs.Close()
            Throw
        End Try
        ImpFactura.Pdfw = Nothing
        doc = Nothing
        ' The finished PDF is opened through the shell with whatever program is set for that file
        ' type.
        Process.Start(Carpeta)
    End Sub

End Class
