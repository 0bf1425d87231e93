' Requests an electronic authorization code (CAE) for one sale from the WSFE web service and, when
' it is approved, builds and shows the printable barcode. FactAfip first refreshes the shared
' Token and Sign in Funcionesbd when the stored expiry has passed, then picks the voucher and
' document types from Velocidad and FF. It asks the service for the last authorized number, sends
' the next one, and stores the results in Fdatos. Fcontrol reports success or failure to the
' callers through shared state.
Partial Public Class BuscarVentas
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Rebuilt on every FactAfip call from the CUIT and the current Sign and Token, then used for
    ''' both service calls in that call.
    ''' </summary>
    Public Property authRequest As WSFE.FEAuthRequest

    Private Sub FactAfip(ByVal PVta As String)
        Dim CadenaFechaBase, FechaBase As String
        CadenaFechaBase = Funcionesbd.Vencimiento
        FechaBase = Date.Now.AddMinutes(0).ToString("s")
        ' Compares the dates as strings, so this works only if Vencimiento is stored in the same
        ' sortable "s" format (yyyy-MM-ddTHH:mm:ss) that FechaBase uses.
        If CadenaFechaBase < FechaBase Then
            Funcionesbd.l = New LoginClass("wsfe", url, "C:\certificado.pfx", "CERT_PASSWORD")
            Funcionesbd.l.hacerLogin()
            ' If the login returns no token, the first row of factelectronica supplies the Token,
            ' Sign and expiry that were saved before.
            If Funcionesbd.l.Token = Nothing Then
                Dim ds As New DataSet
                Dim dataAdapter As New OleDb.OleDbDataAdapter("Select * from factelectronica", Funcionesbd.Conn)
                ds.Tables.Add("Tabla")
                dataAdapter.Fill(ds.Tables("Tabla"))
                Funcionesbd.Conn.Close()
                Funcionesbd.Tok = ds.Tables("Tabla").Rows(0).Item("Token").ToString
                Funcionesbd.Sig = ds.Tables("Tabla").Rows(0).Item("Sign").ToString
                Funcionesbd.Vencimiento = ds.Tables("Tabla").Rows(0).Item("Vencimiento").ToString
            Else
                Funcionesbd.Tok = Funcionesbd.l.Token
                Funcionesbd.Sig = Funcionesbd.l.Sign
            End If
            Funcionesbd.SQL = "UPDATE FactElectronica SET "
            ' Doubles each single quote so the values stay valid inside the SQL string literals.
            Funcionesbd.SQL = Funcionesbd.SQL + "Token = '" + Replace(Funcionesbd.Tok, "'", "''") + "', "
            Funcionesbd.SQL = Funcionesbd.SQL + "Sign = '" + Replace(Funcionesbd.Sig, "'", "''") + "', "
            Funcionesbd.SQL = Funcionesbd.SQL + "Vencimiento = '" + Replace(Funcionesbd.Vencimiento, "'", "''") + "'"
            ' The UPDATE text is left in Funcionesbd.SQL before Conectarse is called.
            Funcionesbd.Conectarse()
        End If
        Dim CUIT, CbteTipo, DocTipo, DocNro As String
        Dim CondicionIVAReceptorID As Integer
        CUIT = DatosFiscales(1)
        ' Strips the dashes, so "12-345-6" becomes "123456".
        CUIT = CUIT.Replace("-", "")
        ' Velocidad decides the voucher type, and FF(0) = "001" decides the receiver type.
        ' Monotributo always uses 013, otherwise 003 or 008 is used. A responsable inscripto
        ' receiver needs a document number, and without one the method ends with Fcontrol False.
        If Velocidad = "Monotributo" Then
            If FF(0) = "001" Then
                CondicionIVAReceptorID = CondicionIVAReceptorInt("Resp Inscripto")
                CbteTipo = "013"
                DocTipo = "80"
                If FF(2) = "" Then
                    MsgBox("El documento no puede estar vacio en responsable inscripto")
                    Fcontrol = False
                    Exit Sub
                End If
            Else
                CondicionIVAReceptorID = CondicionIVAReceptorInt("Consumidor Final")
                CbteTipo = "013"
                DocTipo = "96"
            End If
        Else
            If FF(0) = "001" Then
                CondicionIVAReceptorID = CondicionIVAReceptorInt("Resp Inscripto")
                CbteTipo = "003"
                DocTipo = "80"
                If FF(2) = "" Then
                    MsgBox("El documento no puede estar vacio en responsable inscripto")
                    Fcontrol = False
                    Exit Sub
                End If
            Else
                CondicionIVAReceptorID = CondicionIVAReceptorInt("Consumidor Final")
                CbteTipo = "008"
                DocTipo = "96"
            End If
        End If
        DocNro = FF(2)
        Dim Respuesta As WSFE.FECAEResponse
        Try
            authRequest = New WSFE.FEAuthRequest
            authRequest.Cuit = CUIT
            authRequest.Sign = Funcionesbd.Sig
            authRequest.Token = Funcionesbd.Tok
            Dim Servicio As New WSFE.Service
            Servicio.Url = "https://servicios1.afip.gov.ar/wsfev1/service.asmx?WSDL"
            ' Uses the certificate held by Funcionesbd.l, so a login must already have created l,
            ' either in this call or an earlier one.
            Servicio.ClientCertificates.Add(Funcionesbd.l.certificado)
            Dim Solicitud As New WSFE.FECAERequest
            Dim Cab As New WSFE.FECAECabRequest
            Dim Det As New WSFE.FECAEDetRequest
            Dim Asoc As New WSFE.CbteAsoc
            ' Datos de la cabecera del FE
            Cab.CantReg = 1 ' Cantidad de comprobantes a registrar
            Cab.PtoVta = Int(PVta) ' Punto de venta
            Cab.CbteTipo = Int(CbteTipo)
            Solicitud.FeCabReq = Cab
            ' Datos del detalle del FE
            With Det
                .Concepto = 1 ' Productos
                .DocTipo = CInt(DocTipo) ' CUIT
                ' An empty or non-numeric DocNro throws here, and the outer Catch reports it and
                ' sets Fcontrol to False.
                .DocNro = Long.Parse(DocNro)
                .CondicionIVAReceptorId = CondicionIVAReceptorID
                .CondicionIVAReceptorIdSpecified = True

                Asoc.Cuit = CUIT
                Asoc.Nro = NroFact.Text
                Asoc.PtoVta = PVta
                Asoc.Tipo = FF(0)
                .CbtesAsoc = {Asoc}

                ' Primero extraemos el último comprobante registrado
                Dim ComprobanteEmitido = Servicio.FECompUltimoAutorizado(authRequest, Int(PVta), Int(CbteTipo))
                ' Con "CbteNro" obtenemos el último número de comprobante emitido
                Dim ComprobanteNro As Integer = ComprobanteEmitido.CbteNro
                ' Le asignamos el número subsiguiente al último emitido (hasta el último rango de emisión autorizado)
                .CbteDesde = ComprobanteNro + 1
                ' Desde and Hasta are equal because only one voucher is sent (CantReg = 1). If the
                ' last authorized number is 41, both become 42.
                .CbteHasta = ComprobanteNro + 1
                ' La fecha debe ser de hasta 5 dias anteriores a la fecha de emisión
                .CbteFch = Date.Now.ToString("yyyyMMdd")
                If Velocidad = "Monotributo" Then
                    .ImpNeto = TotFinal.Text ' Neto Gravado
                    ' Importe total del comprobante
                    .ImpTotal = TotFinal.Text
                    .ImpTotConc = 0 ' Neto No Gravado
                    .ImpOpEx = 0 ' Exento
                    .ImpTrib = 0 ' Total de los tributos
                Else
                    ' Takes the 21% VAT out of the final total. A total of 121 gives Sumatoria
                    ' "100.00" and Iva "21.00".
                    Dim Sumatoria As String = FormatNumber(TotFinal.Text / 1.21, 2), Iva As String = FormatNumber(TotFinal.Text - Sumatoria, 2)
                    .ImpNeto = Sumatoria ' Neto Gravado
                    .ImpIVA = Iva ' IVA
                    ' Importe total del comprobante
                    .ImpTotal = TotFinal.Text
                    .ImpTotConc = 0 ' Neto No Gravado
                    .ImpOpEx = 0 ' Exento
                    .ImpTrib = 0 ' Total de los tributos

                    Dim alicuota1 As New WSFE.AlicIva
                    ' The net and VAT from the split above become the base and amount of the
                    ' single rate entry.
                    alicuota1.Id = 5
                    alicuota1.BaseImp = Sumatoria
                    alicuota1.Importe = Iva

                    ' Condición tributaria, se puede enviar más de uno en un arreglo
                    .Iva = {alicuota1}
                End If
                ' Tipo de moneda
                .MonId = "PES"
                .MonCotiz = 1
                .MonCotizSpecified = True
            End With
            Solicitud.FeDetReq = {Det}
            Respuesta = Servicio.FECAESolicitar(authRequest, Solicitud)
            ' Cargamos los datos relevantes en los campos que se detallan
            If Respuesta.FeDetResp IsNot Nothing Then
                Fdatos(1) = Respuesta.FeDetResp(0).CAE
                Fdatos(2) = Respuesta.FeDetResp(0).CAEFchVto
                Fdatos(3) = Respuesta.FeDetResp(0).CbteDesde
            End If
            Fdatos(5) = CbteTipo
            Fdatos(6) = DocTipo
            Fdatos(7) = DocNro
            ' This is set before the result is checked, and it is switched back to False below
            ' when the result is not "A".
            Fcontrol = True

            ' The barcode is built only for an approved result, from the CUIT, voucher type,
            ' padded sales point, CAE and CAE expiry.
            If Respuesta.FeCabResp.Resultado = "A" Then
                Try
                    Dim v As Single
                    ' v: VELOCIDAD de aceso en pixel de am1 a am2
                    v = 0
                    v = Convert.ToSingle("30")
                    Dim bmpR As Bitmap = Nothing
                    ' Pads the sales point to five characters, so "3" becomes "00003".
                    PVta = PVta.PadLeft(5, "0")
                    Dim cadena As String
                    cadena = CUIT & CbteTipo & PVta & Respuesta.FeDetResp(0).CAE & Respuesta.FeDetResp(0).CAEFchVto
                    Dim i, j As Integer

                    ' Adds the digits at odd positions into i and the digits at even positions
                    ' into j. A character that is not a digit throws, and the inner Catch shows
                    ' the error.
                    For h = 1 To cadena.Length
                        If h Mod 2 <> 0 Then
                            i = i + Mid(cadena, h, 1)
                        Else
                            j = j + Mid(cadena, h, 1)
                        End If
                    Next
                    i = i * 3
                    i = i + j
                    Dim carc As Integer
                    carc = 0
                    ' carc is the amount needed to reach the next multiple of ten. If the odd
                    ' digits sum to 10 and the even digits to 5, then 10 * 3 + 5 = 35, so carc is
                    ' 5. A value that is already a multiple of ten gives 0.
                    Do While Int(i / 10) * 10 <> i
                        i = i + 1
                        carc = carc + 1
                    Loop
                    ' The check digit is added to the string, and the string is framed with
                    ' asterisks before it is rendered. The same string is kept in Fdatos(4).
                    cadena = "*" & cadena & carc & "*"
                    bmpR = Codigos.codigo25(cadena, False, v)
                    If Not IsNothing(bmpR) Then PictureBox1.Image = bmpR
                    Fdatos(4) = cadena
                Catch ex As Exception
                    MsgBox(ex.ToString)
                End Try
            Else
                Fcontrol = False
                Dim TextError As String = ""
                ' Gathers the observations on the first detail, the errors and the events into a
                ' single message.
                If Respuesta.FeDetResp IsNot Nothing AndAlso Respuesta.FeDetResp(0).Observaciones IsNot Nothing Then
                    For Each Obs As WSFE.Obs In Respuesta.FeDetResp(0).Observaciones
                        TextError = TextError + (String.Format("Obs: {0} ({1})", Obs.Msg, Obs.Code)) + vbCrLf
                    Next
                End If
                If Respuesta.Errors IsNot Nothing Then
                    For Each Err As WSFE.Err In Respuesta.Errors
                        TextError = TextError + (String.Format("Er: {0}: {1}", Err.Code, Err.Msg)) + vbCrLf
                    Next
                End If
                If Respuesta.Events IsNot Nothing Then
                    For Each Evt As WSFE.Evt In Respuesta.Events
                        TextError = TextError + (String.Format("Ev: {0}: {1}", Evt.Code, Evt.Msg)) + vbCrLf
                    Next
                End If
                MsgBox("Error para realizar comprobante: " + TextError, , "AFIP")
            End If
        Catch ex As Exception
            MsgBox(ex.Message)
            Fcontrol = False
        End Try
    End Sub

End Class
