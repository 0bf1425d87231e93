Imports System.Data.OleDb
Imports System.Drawing.Printing
Imports System.Text
Imports hfl.argentina.HasarImpresoraFiscalRG3561
Partial Public Class BuscarVentas
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Cancels a recorded sale. The user must pass a date and access check and confirm twice, and
    ''' the form stays disabled while the work runs. When the sale has item rows, the handler first
    ''' asks the online service to delete the sale, then issues a credit note on the configured
    ''' fiscal device and saves a new CompAfip row. It then puts each item back into stock and
    ''' copies each item into VentasEliminadas. After that it deletes the sale's rows from Ventas,
    ''' PagoVentas and Caja, and reverses any current-account charge on the customer's balance. The
    ''' steps run in a fixed order: the online deletion comes before any printing, and the printing
    ''' comes before any local delete. An early exit at any failure point therefore leaves the local
    ''' database untouched.
    ''' </summary>
    Private Async Sub Button2_Click(sender As Object, e As EventArgs) Handles Button2.Click
        ' The printer type is copied once into a local. Each fiscal branch below matches it
        ' against an exact literal string, so a value that matches none of them issues no credit
        ' note, and the local cancellation still goes ahead.
        Dim Impresora = Me.Impresora
        Dim res As String
        Dim Tot As Double
        Dim importe As Double
        ' A sale from a day other than today can only be cancelled when the parent form's access
        ' level is "1". Otherwise the handler returns silently, with no message and before the
        ' form is disabled.
        If CDate(Me.Fecha.Text) <> Date.Today And Not MDIParent1.NivelAcceso.Text = "1" Then
            Exit Sub
        End If
        ' Both prompts must be answered Yes. No or Cancel at either prompt skips straight to the
        ' final re-enable, and nothing has been changed by then.
        res = MsgBox("Realmente desea anular esta venta, se borraran todos los datos y registro de caja, etc.", vbYesNoCancel, "Atención")
        If res = vbYes Then
            res = MsgBox("Esta operación no se puede deshacer continuar de todos modos?", vbYesNoCancel, "Confirmación")
            If res = vbYes Then
                ' The form stays disabled for the whole operation. Every early Exit Sub below sets
                ' Enabled back to True first, so a new exit path must do the same.
                Me.Enabled = False
                'Las primeras 10 consultas son para borrar los items de la venta y devolver los productos al stock-------------------
                If Me.DataGridView2.Rows.Count > 0 Then
                    ' The online deletion happens before anything local. If it fails, or throws,
                    ' and the user declines to continue, the handler leaves with no fiscal
                    ' document printed and no local row touched.
                    If Web <> "NO" Then
                        Dim Resultado As ResultadoApi
                        Dim res2 As String
                        Try
                            ' The await frees the UI thread while the service call runs. The
                            ' disabled form keeps the user from starting a second cancellation
                            ' meanwhile.
                            Resultado = Await DratezoApiClient.EliminarVentaCompletaAsync(Me.Web, Me.IdVenta.Text)
                            If Not Resultado.Exitoso Then
                                MsgBox("Error en servidor online no se puede eliminar en este momento")
                                res2 = MsgBox("Desea continuar de todos modos?", vbYesNo, "Confirmación")
                                If res2 <> vbYes Then
                                    Me.Enabled = True
                                    Exit Sub
                                End If
                            End If
                        Catch ex As Exception
                            MsgBox("Error en servidor online no se puede eliminar en este momento")
                            res2 = MsgBox("Desea continuar de todos modos?", vbYesNo, "Confirmación")
                            If res2 <> vbYes Then
                                Me.Enabled = True
                                Exit Sub
                            End If
                        End Try

                    End If
                    ' This branch issues the electronic note. It reloads the sale's existing
                    ' CompAfip record, calls FactAfip, prints through the PrintAfip handler, and
                    ' then stores the new document's data as another CompAfip row.
                    If Impresora = "AFIP ELECTRONICA" And Me.TipoFact.Text = "Fiscal" Then
                        Dim Ds As New DataSet
                        ' IdVenta is quoted here as text, while the DELETE statements further down
                        ' use it unquoted.
                        Dim DataAdap As OleDb.OleDbDataAdapter = New OleDbDataAdapter("Select * from CompAfip where IdVenta = '" & Me.IdVenta.Text & "'", Conn)
                        Ds.Tables.Add("Tabla")
                        DataAdap.Fill(Ds.Tables("Tabla"))
                        ' FF is filled only when exactly one earlier CompAfip row exists for the
                        ' sale. With zero rows or several rows, FF keeps whatever values it
                        ' already held when FactAfip reads it.
                        If Ds.Tables("Tabla").Rows.Count = 1 Then
                            FF(0) = Ds.Tables("Tabla").Rows(0)("TipoComp").ToString
                            FF(1) = Ds.Tables("Tabla").Rows(0)("ApellidoyNombre").ToString
                            FF(2) = Ds.Tables("Tabla").Rows(0)("NumDoc").ToString
                        End If
                        ' FactAfip receives the Puerto field. If Fcontrol is False after the call,
                        ' the cancellation stops before printing and before any database change.
                        FactAfip(Puerto)
                        If Fcontrol = False Then
                            Me.Enabled = True
                            Exit Sub
                        End If
                        ' The receipt goes to the printer whose name is held in the IP field, and
                        ' the PrintAfip handler draws the page.
                        Dim docu As New PrintDocument()
                        AddHandler docu.PrintPage, AddressOf PrintAfip
                        docu.PrinterSettings.PrinterName = Me.IP
                        ' PaperSize takes its width and height in hundredths of an inch, so the
                        ' width of 240 gives a page 2.4 inches wide.
                        Dim ps As New PaperSize("Custom Paper Size", 240, MAX_COMMAND)
                        docu.PrinterSettings.DefaultPageSettings.PaperSize = ps
                        docu.Print()

                        ' The total is split as if it included a 21% tax. For example, a TotFinal
                        ' of 121 gives a Neto of 121 / 1.21 = 100.00 and an iva of 121 − 100.00 =
                        ' 21.00.
                        Dim Neto As String = FormatNumber(Me.TotFinal.Text / 1.21, 2)
                        Dim iva As String = FormatNumber(Me.TotFinal.Text - Neto, 2)
                        ' Asterisks are removed from Fdatos(4) before it is saved as CodBarras. In
                        ' the INSERT, Fdatos 1, 2, 3, 5, 6 and 7 fill CAE, VencCAE, NumeroComp,
                        ' TipoComp, TipoDoc and NumDoc, and Puerto is saved as PuntoVta.
                        Fdatos(4) = Fdatos(4).Replace("*", "")
                        SQL = "Insert into CompAfip (IdVenta, Fecha, TipoComp, Neto, Iva, Total, CAE, VencCAE, PuntoVta, NumeroComp, CodBarras, TipoDoc, NumDoc) "
                        SQL = SQL & "values ('" & Me.IdVenta.Text & "','" & Date.Now.Date & "','" & Fdatos(5) & "','" & Neto & "','" &
                            iva & "','" & Me.TotFinal.Text & "','" & Fdatos(1) & "','" & Fdatos(2) & "','" & Puerto & "','" & Fdatos(3) & "','" & Fdatos(4) & "','" & Fdatos(6) & "','" & Fdatos(7) & "')"
                        Conectarse()
                    End If
                    ' This branch matches the one above, except that printing is done by
                    ' PrintFactAfip(Puerto) rather than by a PrintDocument.
                    If Impresora = "AFIP ELECTRONICA FACT" And Me.TipoFact.Text = "Fiscal" Then
                        Dim Ds As New DataSet
                        Dim DataAdap As OleDb.OleDbDataAdapter = New OleDbDataAdapter("Select * from CompAfip where IdVenta = '" & Me.IdVenta.Text & "'", Conn)
                        Ds.Tables.Add("Tabla")
                        DataAdap.Fill(Ds.Tables("Tabla"))
                        If Ds.Tables("Tabla").Rows.Count = 1 Then
                            FF(0) = Ds.Tables("Tabla").Rows(0)("TipoComp").ToString
                            FF(1) = Ds.Tables("Tabla").Rows(0)("ApellidoyNombre").ToString
                            FF(2) = Ds.Tables("Tabla").Rows(0)("NumDoc").ToString
                        End If
                        FactAfip(Puerto)
                        If Fcontrol = False Then
                            Me.Enabled = True
                            Exit Sub
                        End If
                        PrintFactAfip(Puerto)

                        Dim Neto As String = FormatNumber(Me.TotFinal.Text / 1.21, 2)
                        Dim iva As String = FormatNumber(Me.TotFinal.Text - Neto, 2)
                        Fdatos(4) = Fdatos(4).Replace("*", "")
                        SQL = "Insert into CompAfip (IdVenta, Fecha, TipoComp, Neto, Iva, Total, CAE, VencCAE, PuntoVta, NumeroComp, CodBarras, TipoDoc, NumDoc) "
                        SQL = SQL & "values ('" & Me.IdVenta.Text & "','" & Date.Now.Date & "','" & Fdatos(5) & "','" & Neto & "','" &
                            iva & "','" & Me.TotFinal.Text & "','" & Fdatos(1) & "','" & Fdatos(2) & "','" & Puerto & "','" & Fdatos(3) & "','" & Fdatos(4) & "','" & Fdatos(6) & "','" & Fdatos(7) & "')"
                        Conectarse()
                    End If
                    ' This branch drives the printer through module-level functions. It sets port
                    ' and speed, connects, opens a document, sends items, then adjustments, then
                    ' the subtotal and payments, reads the document number, and finally closes and
                    ' disconnects.
                    If Impresora = "EPSON 2GEN" And Me.TipoFact.Text = "Fiscal" Then
                        Dim ss As New StringBuilder(200)
                        ConfigurarPuerto(Me.Puerto)
                        ConfigurarVelocidad(Me.Velocidad)
                        ' Only the connection's return code decides whether to go on. Every later
                        ' call writes into retorno, and each write replaces the previous value.
                        retorno = Conectar()
                        If Not retorno = 0 Then
                            MsgBox("Error Conexion" & retorno)
                            Me.Enabled = True
                            Exit Sub
                        End If
                        retorno = AbrirComprobante(3)
                        Dim Codigo As String
                        Dim art As String
                        Dim Cant As String
                        If Me.DataGridView2.Rows.Count > 0 Then
                            For fila = 0 To Me.DataGridView2.Rows.Count - 1
                                ' The item code is cut to the length given by the constant. Column
                                ' 4 is sent as the item's price or description field, and column 8
                                ' as its quantity.
                                Codigo = Microsoft.VisualBasic.Left(Me.DataGridView2.Item(3, fila).Value.ToString, AFIP_CODIGO_UNIDAD_MEDIDA_JGO_PQT_MAZO_NAIPES)
                                art = Me.DataGridView2.Item(4, fila).Value.ToString
                                ' The amount is rewritten as text for the device. Under a culture
                                ' that uses "." for thousands and "," for decimals, 1234.5 becomes
                                ' "1.234,50", then "1234,50", then "1234.50", and then "1234.5000"
                                ' once "00" is appended.
                                Cant = FormatNumber(Me.DataGridView2.Item(8, fila).Value.ToString, 2)
                                Cant = Cant.Replace(".", "")
                                Cant = Cant.Replace(",", ".")
                                Cant = Cant & "00"
                                retorno = ImprimirItem(200, Codigo, art, Cant, 5, 0, "", 1, "1234567890", "", 7)
                                ' Tot sums column 4 times column 8 for each row. It is used only
                                ' as the base for the percentage adjustments below, and it is
                                ' never sent as the document total.
                                Tot = Tot + (Me.DataGridView2.Item(4, fila).Value * Me.DataGridView2.Item(8, fila).Value)
                            Next
                        End If
                        ' Percentage adjustments are applied in sequence to the running Tot. With
                        ' Tot = 1000, a 10% discount gives an importe of 100 and Tot = 900. A 5%
                        ' surcharge then gives 45 and Tot = 945.
                        If Not Me.Desc.Text = 0 Then
                            importe = Tot * (Me.Desc.Text) / 100
                            Tot = Tot - importe
                            Cant = FormatNumber(importe, 2)
                            Cant = Cant.Replace(".", "")
                            Cant = Cant.Replace(",", ".")
                            Cant = Cant & "00"
                            retorno = CargarAjuste(ID_MODIFICADOR_AJUSTE_NEGATIVO, "Descuento", Cant, 0, "DescuentoPorc")
                        End If
                        If Not Me.Recarg.Text = 0 Then
                            importe = Tot * (Me.Recarg.Text) / 100
                            Tot = Tot + importe
                            Cant = FormatNumber(importe, 2)
                            Cant = Cant.Replace(".", "")
                            Cant = Cant.Replace(",", ".")
                            Cant = Cant & "00"
                            retorno = CargarAjuste(ID_MODIFICADOR_AJUSTE, "Recargo", Cant, 0, "RecargoPorc")
                        End If
                        ' The fixed-amount discount and surcharge use the entered value as it
                        ' stands, not a percentage, and they still move Tot.
                        If Not Me.ImpDesc.Text = 0 Then
                            importe = Me.ImpDesc.Text
                            Tot = Tot - importe
                            Cant = FormatNumber(importe, 2)
                            Cant = Cant.Replace(".", "")
                            Cant = Cant.Replace(",", ".")
                            Cant = Cant & "00"
                            retorno = CargarAjuste(ID_MODIFICADOR_AJUSTE_NEGATIVO, "Descuento Imp", Cant, 0, "DescuentoImp")
                        End If
                        If Not Me.ImpRec.Text = 0 Then
                            importe = Me.ImpRec.Text
                            Tot = Tot + importe
                            Cant = FormatNumber(importe, 2)
                            Cant = Cant.Replace(".", "")
                            Cant = Cant.Replace(",", ".")
                            Cant = Cant & "00"
                            retorno = CargarAjuste(ID_MODIFICADOR_AJUSTE, "Recargo Imp", Cant, 0, "RecargoImp")
                        End If
                        ' The subtotal is printed after all items and adjustments and before any
                        ' payment line.
                        retorno = ImprimirSubtotal()
                        ' The text-to-number comparison means a blank or non-numeric value here
                        ' raises a conversion error.
                        If Me.Efect.Text > 0 Then
                            Cant = FormatNumber(Me.Efect.Text, 2)
                            Cant = Cant.Replace(".", "")
                            Cant = Cant.Replace(",", ".")
                            Cant = Cant & "00"
                            retorno = CargarPago(200, 8, 1, Cant, "", "", "", "")
                        End If
                        If Me.Tarjeta.Text > 0 Then
                            If Me.TipoTarj.Text = "CREDITO" Then
                                Cant = FormatNumber(Me.Tarjeta.Text, 2)
                                Cant = Cant.Replace(".", "")
                                Cant = Cant.Replace(",", ".")
                                Cant = Cant & "00"
                                ' A "-" in the installments field is replaced by "1" both in the
                                ' call and in the textbox itself, so the form shows the change
                                ' afterwards.
                                If Me.CuotasTarj.Text = "-" Then Me.CuotasTarj.Text = "1"
                                retorno = CargarPago(200, 20, Me.CuotasTarj.Text, Cant, "", "", "", "")
                            Else
                                Cant = FormatNumber(Me.Tarjeta.Text, 2)
                                Cant = Cant.Replace(".", "")
                                Cant = Cant.Replace(",", ".")
                                Cant = Cant & "00"
                                If Me.CuotasTarj.Text = "-" Then Me.CuotasTarj.Text = "1"
                                retorno = CargarPago(200, 21, Me.CuotasTarj.Text, Cant, "", "", "", "")
                            End If
                        End If
                        If Me.MP.Text > 0 Then
                            Cant = FormatNumber(Me.MP.Text, 2)
                            Cant = Cant.Replace(".", "")
                            Cant = Cant.Replace(",", ".")
                            Cant = Cant & "00"
                            retorno = CargarPago(200, 99, 1, Cant, "", "", "", "")
                        End If
                        ' The current document number is read into ss before the document is
                        ' closed. Its text becomes F.NumeroComprobante.
                        retorno = ConsultarNumeroComprobanteActual(ss, 200)
                        F.NumeroComprobante = ss.ToString
                        ' The credit note is saved with fixed type and document values and a blank
                        ' name. The CAE, VencCAE and CodBarras columns are stored as "-" because
                        ' this device gives none of them.
                        F.TipoComprobante = "110"
                        F.NumDocumento = "1"
                        F.CodDocumento = "96"
                        F.ApellidoyNombre = ""
                        F.TotalFinal = Me.TotFinal.Text
                        retorno = CerrarComprobante()
                        retorno = Desconectar()
                        Dim Neto As String = FormatNumber(Me.TotFinal.Text / 1.21, 2)
                        Dim iva As String = FormatNumber(Me.TotFinal.Text - Neto, 2)
                        SQL = "Insert into CompAfip (IdVenta, Fecha, TipoComp, Neto, Iva, Total, CAE, VencCAE, PuntoVta, NumeroComp, CodBarras, TipoDoc, NumDoc, ApellidoyNombre) "
                        SQL = SQL & "values ('" & Me.IdVenta.Text & "','" & Date.Now.Date & "','" & F.TipoComprobante & "','" & Neto & "','" &
                            iva & "','" & Me.TotFinal.Text & "','" & "-" & "','" & "-" & "','" & F.PuntoVentas & "','" & F.NumeroComprobante & "','" & "-" & "','" & F.CodDocumento & "','" & F.NumDocumento & "','" & F.ApellidoyNombre & "')"
                        Conectarse()
                    End If

                    ' This branch goes through the g_objIFiscal driver over the serial port. It
                    ' opens the port, builds the document with FACTABRE, FACTITEM and FACTPAGO,
                    ' closes the document, reads the number, and closes the port.
                    If Impresora = "EPSON 1GEN" And Me.TipoFact.Text = "Fiscal" Then
                        ' −1 means "port not open". If IF_OPEN still returns −1, the branch
                        ' re-enables the form and exits before sending anything.
                        g_lngPort = -1
                        Dim comPort As String = Puerto
                        Dim lngBaudRate As Long = Velocidad
                        'La placa de control: (rom)
                        CType(g_objIFiscal, FiscalNET.DriverFiscal).SerialNumber = "XX-XXXXXXX-XXX"
                        g_lngPort = CType(g_objIFiscal, FiscalNET.DriverFiscal).IF_OPEN(comPort, lngBaudRate)
                        If g_lngPort = -1 Then
                            MsgBox("Error en la Apertura del puerto")
                            Me.Enabled = True
                            Exit Sub
                        End If
                        'Abro el comprobante fiscal:          
                        Dim lngRta As Long
                        ' The document is opened for a generic customer. Its reference text is
                        ' "Fact Nro " followed by the original invoice number, which ties the note
                        ' to that sale.
                        lngRta = g_objIFiscal.FACTABRE("M", "C", "B", 1, "P", "10", "E", "F", "Cliente General", "", "DNI", "99999995", "N", "Sin Domicilio", "", "", "Fact Nro " & Me.NroFact.Text, "", "C")

                        Dim Codigo As String
                        Dim art As String
                        Dim Cant As String
                        If Me.DataGridView2.Rows.Count > 0 Then
                            For fila = 0 To Me.DataGridView2.Rows.Count - 1
                                Codigo = Microsoft.VisualBasic.Left(Me.DataGridView2.Item(3, fila).Value.ToString, AFIP_CODIGO_UNIDAD_MEDIDA_JGO_PQT_MAZO_NAIPES)
                                art = Me.DataGridView2.Item(4, fila).Value.ToString
                                Cant = FormatNumber(Me.DataGridView2.Item(8, fila).Value.ToString, 2)
                                ' The price and quantity strings go back through CDbl, so they are
                                ' parsed in the current culture with a 21 tax rate on each item.
                                ' Column 8 is rounded to two decimals by FormatNumber first.
                                lngRta = g_objIFiscal.FACTITEM(Codigo, CDbl(art), CDbl(Cant), 21, "M", 1, 0.0, "", "", "", 0, 0)
                                Tot = Tot + (Me.DataGridView2.Item(4, fila).Value * Me.DataGridView2.Item(8, fila).Value)
                            Next
                        End If
                        If Not Me.Desc.Text = 0 Then
                            importe = Tot * (Me.Desc.Text) / 100
                            Tot = Tot - importe
                            Cant = FormatNumber(importe, 2)
                            ' In this driver the discounts and surcharges are sent as FACTPAGO
                            ' lines. "D" marks a discount and "R" a surcharge. The final "T" line
                            ' below pays the whole TotFinal.
                            lngRta = g_objIFiscal.FACTPAGO("DESCUENTO", CDbl(Cant), "D")
                        End If
                        If Not Me.Recarg.Text = 0 Then
                            importe = Tot * (Me.Recarg.Text) / 100
                            Tot = Tot + importe
                            Cant = FormatNumber(importe, 2)
                            lngRta = g_objIFiscal.FACTPAGO("RECARGO", CDbl(Cant), "R")
                        End If
                        If Not Me.ImpDesc.Text = 0 Then
                            importe = Me.ImpDesc.Text
                            Tot = Tot - importe
                            Cant = FormatNumber(importe, 2)
                            lngRta = g_objIFiscal.FACTPAGO("DESCUENTO", CDbl(Cant), "D")
                        End If
                        If Not Me.ImpRec.Text = 0 Then
                            importe = Me.ImpRec.Text
                            Tot = Tot + importe
                            Cant = FormatNumber(importe, 2)
                            lngRta = g_objIFiscal.FACTPAGO("RECARGO", CDbl(Cant), "R")
                        End If
                        'En l.mient.
                        lngRta = g_objIFiscal.FACTPAGO("Su Pago...", CDbl(Me.TotFinal.Text), "T")
                        'Cerramos el Comp.fiscal:
                        lngRta = g_objIFiscal.FACTCIERRA("M", "B", "FINAL")
                        'Obtengo.      
                        F.NumeroComprobante = CType(g_objIFiscal, FiscalNET.DriverFiscal).IF_READ(3)
                        'Cierro el puerto, para el próximo comprobante o el cierre Z:
                        lngRta = CType(g_objIFiscal, FiscalNET.DriverFiscal).IF_CLOSE()
                        ' The values saved to CompAfip are the same fixed ones the other printer
                        ' branches use. Only the number read back from the device differs.
                        F.TipoComprobante = "110"
                        F.NumDocumento = "1"
                        F.CodDocumento = "96"
                        F.ApellidoyNombre = ""
                        F.TotalFinal = Me.TotFinal.Text
                        Dim Neto As String = FormatNumber(Me.TotFinal.Text / 1.21, 2)
                        Dim iva As String = FormatNumber(Me.TotFinal.Text - Neto, 2)
                        SQL = "Insert into CompAfip (IdVenta, Fecha, TipoComp, Neto, Iva, Total, CAE, VencCAE, PuntoVta, NumeroComp, CodBarras, TipoDoc, NumDoc, ApellidoyNombre) "
                        SQL = SQL & "values ('" & Me.IdVenta.Text & "','" & Date.Now.Date & "','" & F.TipoComprobante & "','" & Neto & "','" &
                            iva & "','" & Me.TotFinal.Text & "','" & "-" & "','" & "-" & "','" & F.PuntoVentas & "','" & F.NumeroComprobante & "','" & "-" & "','" & F.CodDocumento & "','" & F.NumDocumento & "','" & F.ApellidoyNombre & "')"
                        Conectarse()
                    End If

                    ' Everything in this branch sits in one Try block. Any exception from the
                    ' printer object shows its message, re-enables the form and exits, so nothing
                    ' after the failure is written to the database.
                    If Impresora = "HASAR 1GEN" And Me.TipoFact.Text = "Fiscal" Then
                        Try
                            ' A fresh HASAR object is created and set up on every call: model,
                            ' serial transport, port, baud rate and controller detection.
                            Dim HasarFiscal As New FiscalPrinterLib.HASAR
                            HasarFiscal.Modelo = FiscalPrinterLib.ModelosDeImpresoras.MODELO_P441
                            HasarFiscal.Transporte = FiscalPrinterLib.TiposDeTransporte.PUERTO_SERIE
                            HasarFiscal.Puerto = Me.Puerto
                            HasarFiscal.Baudios = Me.Velocidad
                            HasarFiscal.AutodetectarControlador()
                            ' The first header line carries the original invoice number. The
                            ' customer is set as a generic final consumer before the credit note
                            ' is opened.
                            HasarFiscal.Encabezado(1) = Me.NroFact.Text
                            HasarFiscal.DatosCliente("Consumidor Final", "99999999", FiscalPrinterLib.TiposDeDocumento.TIPO_DNI, FiscalPrinterLib.TiposDeResponsabilidades.CONSUMIDOR_FINAL, "NO")
                            HasarFiscal.AbrirDNFH(FiscalPrinterLib.DocumentosNoFiscales.TICKET_NOTA_CREDITO_B)
                            Dim Codigo As String
                            Dim art As String
                            Dim Cant As String
                            If Me.DataGridView2.Rows.Count > 0 Then
                                For fila = 0 To Me.DataGridView2.Rows.Count - 1
                                    ' Rows whose column 4 is not greater than zero are skipped.
                                    ' They are neither printed nor added to Tot, so they take no
                                    ' part in the percentage adjustments.
                                    If Me.DataGridView2.Item(4, fila).Value.ToString > 0 Then
                                        ' In this branch the item code is cut to 20 characters.
                                        Codigo = Microsoft.VisualBasic.Left(Me.DataGridView2.Item(3, fila).Value.ToString, 20)
                                        art = Me.DataGridView2.Item(4, fila).Value.ToString
                                        Cant = Me.DataGridView2.Item(8, fila).Value.ToString
                                        Cant.Replace(".", "")
                                        Cant.Replace(",", ".")
                                        HasarFiscal.ImprimirItem(Codigo, art, Cant, 21, 0)
                                        Tot = Tot + (Me.DataGridView2.Item(4, fila).Value * Me.DataGridView2.Item(8, fila).Value)
                                    End If
                                Next
                            End If
                            If Not Me.Desc.Text = 0 Then
                                importe = Tot * (Me.Desc.Text) / 100
                                Tot = Tot - importe
                                Cant = importe
                                Cant.Replace(".", "")
                                Cant.Replace(",", ".")
                                ' DevolucionDescuento takes True for a discount and False for a
                                ' surcharge. Its amount is the importe computed the same way as in
                                ' the other branches.
                                HasarFiscal.DevolucionDescuento("Descuento", Cant, 21, 0, True, FiscalPrinterLib.TiposDeDescuentos.DESCUENTO_RECARGO)
                            End If
                            If Not Me.Recarg.Text = 0 Then
                                importe = Tot * (Me.Recarg.Text) / 100
                                Tot = Tot + importe
                                Cant = importe
                                Cant.Replace(".", "")
                                Cant.Replace(",", ".")
                                HasarFiscal.DevolucionDescuento("Recargo", Cant, 21, 0, False, FiscalPrinterLib.TiposDeDescuentos.DESCUENTO_RECARGO)
                            End If
                            If Not Me.ImpDesc.Text = 0 Then
                                importe = Me.ImpDesc.Text
                                Tot = Tot - importe
                                Cant = importe
                                Cant.Replace(".", "")
                                Cant.Replace(",", ".")
                                HasarFiscal.DevolucionDescuento("Descuento", Cant, 21, 0, True, FiscalPrinterLib.TiposDeDescuentos.DESCUENTO_RECARGO)
                            End If
                            If Not Me.ImpRec.Text = 0 Then
                                importe = Me.ImpRec.Text
                                Tot = Tot + importe
                                Cant = importe
                                Cant.Replace(".", "")
                                Cant.Replace(",", ".")
                                HasarFiscal.DevolucionDescuento("Recargo", Cant, 21, 0, False, FiscalPrinterLib.TiposDeDescuentos.DESCUENTO_RECARGO)
                            End If
                            ' The payment line carries the full TotFinal as one amount, whatever
                            ' the mix of payment methods.
                            Cant = Me.TotFinal.Text
                            Cant.Replace(".", "")
                            Cant.Replace(",", ".")
                            Dim Nro As Long
                            HasarFiscal.ImprimirPago("Pago...", Cant)
                            ' Nro is passed to CerrarDNFH and is then read back as the credit
                            ' note's number.
                            HasarFiscal.CerrarDNFH(1, Nro)
                            F.NumeroComprobante = Nro.ToString
                            F.TipoComprobante = "110"
                            F.NumDocumento = "1"
                            F.CodDocumento = "96"
                            F.ApellidoyNombre = ""
                            F.TotalFinal = Me.TotFinal.Text
                            Dim Neto As String = FormatNumber(Me.TotFinal.Text / 1.21, 2)
                            Dim iva As String = FormatNumber(Me.TotFinal.Text - Neto, 2)
                            SQL = "Insert into CompAfip (IdVenta, Fecha, TipoComp, Neto, Iva, Total, CAE, VencCAE, PuntoVta, NumeroComp, CodBarras, TipoDoc, NumDoc, ApellidoyNombre) "
                            SQL = SQL & "values ('" & Me.IdVenta.Text & "','" & Date.Now.Date & "','" & F.TipoComprobante & "','" & Neto & "','" &
                                iva & "','" & Me.TotFinal.Text & "','" & "-" & "','" & "-" & "','" & F.PuntoVentas & "','" & F.NumeroComprobante & "','" & "-" & "','" & F.CodDocumento & "','" & F.NumDocumento & "','" & F.ApellidoyNombre & "')"
                            Conectarse()
                        Catch ex As Exception
                            MsgBox("Error en Impresión Fiscal " & ex.Message, MsgBoxStyle.Critical, "ERROR conexión...")
                            Me.Enabled = True
                            Exit Sub
                        End Try
                    End If

                    ' This branch connects to the printer at the address in the IP field and
                    ' checks the link with ConsultarVersion. It then opens a credit note, sends
                    ' items, adjustments and payments, checks the subtotal, closes the note, and
                    ' saves the record.
                    If Impresora = "HASAR 2GEN" And Me.TipoFact.Text = "Fiscal" Then
                        Dim errorMsg As String
                        Try
                            Me.Cursor = Cursors.WaitCursor
                            errorMsg = "Registrando actividad en archivo: 'DLL_IFH2G.log' ..." & vbCrLf & vbCrLf
                            ' The driver's activity is written to DLL_IFH2G.log. The two wait
                            ' limits are set before conecting, so they already apply to the
                            ' connection attempt.
                            hasar.archivoRegistro("DLL_IFH2G.log")
                            hasar.establecerTiempoDeEspera(30000)
                            hasar.establecerTiempoDeEsperaLecturaEscritura(35000)
                            hasar.conectar(Me.IP, 300)
                            Me.Cursor = Cursors.Arrow
                            Me.Cursor = Cursors.WaitCursor
                            Dim versionDLL As RespuestaConsultarVersion
                            ' The version query is the second call that can fail. An error from it
                            ' or from conectar lands in the Catch, which shows Err.Number and
                            ' Err.Description and exits.
                            versionDLL = hasar.ConsultarVersion()
                            Me.Cursor = Cursors.Arrow
                        Catch
                            Me.Cursor = Cursors.Arrow
                            errorMsg = "Código: " & vbTab & Err.Number & vbCrLf & "Mensaje: " & vbTab & Err.Description & vbCrLf & vbCrLf & "Luego de ACEPTAR ..." & vbCrLf & "Haga click en el botón TERMINAR ..."
                            MsgBox(errorMsg, MsgBoxStyle.Critical, "ERROR conexión...")
                            Me.Enabled = True
                            Exit Sub
                        End Try
                        Me.Cursor = Cursors.WaitCursor
                        ' The text style is reset to plain before the document is opened, so no
                        ' bold, wide, centred or strike-through setting carries over.
                        estilo.setNegrita(False)
                        estilo.setDobleAncho(False)
                        estilo.setCentrado(False)
                        estilo.setBorradoTexto(False)

                        Dim abrirDocumentoResultado As RespuestaAbrirDocumento
                        Try
                            ' The open response is kept because the credit note's number is read
                            ' from it after the document closes.
                            abrirDocumentoResultado = hasar.AbrirDocumento(TiposComprobante.TIQUE_NOTA_CREDITO)
                            Me.Cursor = Cursors.Arrow
                            Me.Cursor = Cursors.WaitCursor

                            'Hasta aquí: (espero nuevas definiciones ...)

                            If Me.DataGridView2.Rows.Count > 0 Then
                                For fila = 0 To Me.DataGridView2.Rows.Count - 1
                                    Dim itemResultado As RespuestaImprimirItem

                                    ' Each item is sent with its full column-3 text (not
                                    ' truncated), column 4, column 8 and column 1. Every item is
                                    ' taxed at 21 and priced as a total.
                                    itemResultado = hasar.ImprimirItem(Me.DataGridView2.Item(3, fila).Value.ToString, Me.DataGridView2.Item(4, fila).Value.ToString, Me.DataGridView2.Item(8, fila).Value.ToString, CondicionesIVA.GRAVADO, 21, ModosDeMonto.MODO_SUMA_MONTO, ModosDeImpuestosInternos.IIVARIABLE_PORCENTUAL, 0, ModosDeDisplay.DISPLAY_NO, ModosDePrecio.MODO_PRECIO_TOTAL, 1, Me.DataGridView2.Item(1, fila).Value.ToString, "01", UnidadesMedida.UNIDAD)
                                    Tot = Tot + (Me.DataGridView2.Item(4, fila).Value * Me.DataGridView2.Item(8, fila).Value)
                                Next
                            End If
                            If Not Me.Desc.Text = 0 Then
                                importe = Tot * (Me.Desc.Text) / 100
                                Tot = Tot - importe
                                ' Adjustments are passed as amounts in pesos, already computed
                                ' from Tot, not as percentages.
                                hasar.ImprimirAjuste("Descuento", importe, ModosDeDisplay.DISPLAY_NO, ModosDePrecio.MODO_PRECIO_TOTAL, "1", TiposDeAjustes.DESCUENTO_EN_PESOS)
                            End If
                            If Not Me.Recarg.Text = 0 Then
                                importe = Tot * (Me.Recarg.Text) / 100
                                Tot = Tot + importe
                                hasar.ImprimirAjuste("Recargo", importe, ModosDeDisplay.DISPLAY_NO, ModosDePrecio.MODO_PRECIO_TOTAL, "1", TiposDeAjustes.RECARGO_EN_PESOS)
                            End If
                            If Not Me.ImpDesc.Text = 0 Then
                                importe = Me.ImpDesc.Text
                                Tot = Tot - importe
                                hasar.ImprimirAjuste("Descuento", importe, ModosDeDisplay.DISPLAY_NO, ModosDePrecio.MODO_PRECIO_TOTAL, "1", TiposDeAjustes.DESCUENTO_EN_PESOS)
                            End If
                            If Not Me.ImpRec.Text = 0 Then
                                importe = Me.ImpRec.Text
                                Tot = Tot + importe
                                hasar.ImprimirAjuste("Recargo", importe, ModosDeDisplay.DISPLAY_NO, ModosDePrecio.MODO_PRECIO_TOTAL, "1", TiposDeAjustes.RECARGO_EN_PESOS)
                            End If
                            Dim itemResultado2 As RespuestaImprimirPago
                            ' Each payment method with a positive amount gets its own line. Card
                            ' payments choose credit or debit from TipoTarj, and any text other
                            ' than "CREDITO" counts as debit.
                            If Me.Efect.Text > 0 Then
                                itemResultado2 = hasar.ImprimirPago("Su pago...", CDbl(Me.Efect.Text), ModosDePago.PAGAR, ModosDeDisplay.DISPLAY_NO, "Efectivo...", TiposPago.EFECTIVO, 0, "", "")
                            End If
                            If Me.Tarjeta.Text > 0 Then
                                If Me.TipoTarj.Text = "CREDITO" Then
                                    itemResultado2 = hasar.ImprimirPago("Su pago...", CDbl(Me.Tarjeta.Text), ModosDePago.PAGAR, ModosDeDisplay.DISPLAY_NO, "Tarjeta...", TiposPago.TARJETA_DE_CREDITO, 0, "", "")
                                Else
                                    itemResultado2 = hasar.ImprimirPago("Su pago...", CDbl(Me.Tarjeta.Text), ModosDePago.PAGAR, ModosDeDisplay.DISPLAY_NO, "Tarjeta...", TiposPago.TARJETA_DE_DEBITO, 0, "", "")
                                End If
                            End If
                            If Me.MP.Text > 0 Then
                                itemResultado2 = hasar.ImprimirPago("Su pago...", CDbl(Me.MP.Text), ModosDePago.PAGAR, ModosDeDisplay.DISPLAY_NO, "MercadoPago...", TiposPago.OTRAS_FORMAS_PAGO, 0, "", "")
                            End If

                            Dim subtotalResultado As RespuestaConsultarSubtotal
                            Me.Cursor = Cursors.Arrow
                            Me.Cursor = Cursors.WaitCursor
                            ' The subtotal is checked after the payments and before the document
                            ' is closed.
                            subtotalResultado = hasar.ConsultarSubtotal()
                            Me.Cursor = Cursors.Arrow
                            Me.Cursor = Cursors.WaitCursor
                            Dim cerrarDocumentoResultado As RespuestaCerrarDocumento
                            cerrarDocumentoResultado = hasar.CerrarDocumento()
                            Me.Cursor = Cursors.Arrow

                            ' The number comes from the AbrirDocumento response obtained when the
                            ' note was opened.
                            F.NumeroComprobante = abrirDocumentoResultado.getNumeroComprobante
                            F.TipoComprobante = "110"
                            F.NumDocumento = "1"
                            F.CodDocumento = "96"
                            F.ApellidoyNombre = ""
                            F.TotalFinal = Me.TotFinal.Text
                            Dim Neto As String = FormatNumber(Me.TotFinal.Text / 1.21, 2)
                            Dim iva As String = FormatNumber(Me.TotFinal.Text - Neto, 2)
                            SQL = "Insert into CompAfip (IdVenta, Fecha, TipoComp, Neto, Iva, Total, CAE, VencCAE, PuntoVta, NumeroComp, CodBarras, TipoDoc, NumDoc, ApellidoyNombre) "
                            SQL = SQL & "values ('" & Me.IdVenta.Text & "','" & Date.Now.Date & "','" & F.TipoComprobante & "','" & Neto & "','" &
                                iva & "','" & Me.TotFinal.Text & "','" & "-" & "','" & "-" & "','" & F.PuntoVentas & "','" & F.NumeroComprobante & "','" & "-" & "','" & F.CodDocumento & "','" & F.NumDocumento & "','" & F.ApellidoyNombre & "')"
                            Conectarse()
                        Catch
                            Me.Cursor = Cursors.Arrow
                            ' Any failure after the note was opened is reported under the
                            ' credit-note title. The form is re-enabled and the handler exits
                            ' before the stock and delete steps.
                            errorMsg = "Código: " & vbTab & Err.Number & vbCrLf & "Mensaje: " & vbTab & Err.Description
                            MsgBox(errorMsg, MsgBoxStyle.Critical, "ERROR Imprimiendo: TIQUE NOTA DE CRÉDITO ...")
                            Me.Enabled = True
                            Exit Sub
                        End Try
                    End If

                    ' This loop runs for every grid row, whatever the printer type, and only after
                    ' any fiscal branch has finished without exiting.
                    For J = 0 To Me.DataGridView2.Rows.Count - 1
                        Dim DsV As New DataSet
                        ' Column 2 of the grid holds the product key. The lookup reads the current
                        ' stock and whether the product tracks stock.
                        Dim DataAdapV As OleDb.OleDbDataAdapter = New OleDbDataAdapter("Select Cantstock, ControlaStock from Productos where IdProducto = '" & Me.DataGridView2.Item(2, J).Value & "'", Conn)
                        DsV.Tables.Add("Tabla")
                        DataAdapV.Fill(DsV.Tables("Tabla"))

                        ' Stock goes back only for a product that exists and has ControlaStock =
                        ' "SI". Otherwise only the VentasEliminadas copy is written.
                        If DsV.Tables("Tabla").Rows.Count > 0 AndAlso DsV.Tables("Tabla").Rows(0)("ControlaStock").ToString = "SI" Then
                            ' The returned quantity is column 4, added to the stored stock and
                            ' held as an Integer. For example, a stock of 7 and a quantity of 3
                            ' give 10. Val treats a blank or non-numeric value as 0.
                            Dim CantS As Integer = Val(DsV.Tables("Tabla").Rows(0)("CantStock").ToString) + Val(Me.DataGridView2.Item(4, J).Value)
                            SQL = "UPDATE Productos SET "
                            SQL = SQL & "CantStock = '" & CantS & "' "
                            SQL += "WHERE IdProducto = '" & Me.DataGridView2.Item(2, J).Value & "'"
                            Conectarse()
                        End If
                        'Ahora al de ventasEliminadas
                        SQL = "Insert into VentasEliminadas (IdVenta, Fecha, IdProducto, Descripcion, Cantidad, Precio, Descuento, Recargo, PrecioVta, TipoVenta, Usuario, Cliente, Eliminada, Usuario2) "
                        ' Grid columns 0 to 11 map in order onto the VentasEliminadas columns.
                        ' Single quotes are doubled only in the description, TipoVenta, user and
                        ' customer texts. Eliminada gets today's date and Usuario2 the logged-in
                        ' user.
                        SQL += "values ('" & Me.DataGridView2.Item(0, J).Value & "','" & Me.DataGridView2.Item(1, J).Value & "','" &
                           Me.DataGridView2.Item(2, J).Value & "','" & Convert.ToString(Me.DataGridView2.Item(3, J).Value).Replace("'", "''") & "','" & Me.DataGridView2.Item(4, J).Value &
                           "','" & Me.DataGridView2.Item(5, J).Value & "','" & Me.DataGridView2.Item(6, J).Value & "','" & Me.DataGridView2.Item(7, J).Value &
                           "','" & Me.DataGridView2.Item(8, J).Value & "','" & Me.DataGridView2.Item(9, J).Value & "','" & Convert.ToString(Me.DataGridView2.Item(10, J).Value).Replace("'", "''") &
                           "','" & Convert.ToString(Me.DataGridView2.Item(11, J).Value).Replace("'", "''") & "','" & Date.Now.Date & "','" & MDIParent1.Usuario.Text.Replace("'", "''") & "')"
                        Conectarse()
                    Next
                End If
                'Y ahora a borrar todo----
                SQL = "DELETE FROM Ventas WHERE Idventa = " & Me.IdVenta.Text
                ' Ventas, PagoVentas and Caja are cleared by IdVenta. Here the key goes into the
                ' SQL without quotes, so the field must hold a plain number.
                Conectarse()
                SQL = "DELETE FROM PagoVentas WHERE Idventa = " & Me.IdVenta.Text
                Conectarse()
                SQL = "DELETE FROM Caja WHERE Idventa = " & Me.IdVenta.Text
                Conectarse()


                'Ahora devolvemos el saldo trucho del cliente
                Dim DsV2 As New DataSet
                ' The current-account entry is looked up before its rows are deleted, because its
                ' customer code and amount are needed to adjust the balance.
                Dim DataAdapV2 As OleDb.OleDbDataAdapter = New OleDbDataAdapter("Select * from ClientesCC where IdVenta = " & Me.IdVenta.Text, Conn)
                DsV2.Tables.Add("Tabla")
                DataAdapV2.Fill(DsV2.Tables("Tabla"))
                ' The shared connection is closed after each fill, before the next query opens it
                ' again.
                Conn.Close()
                If DsV2.Tables("Tabla").Rows.Count > 0 Then
                    Dim Saldo As Double
                    Dim DsV As New DataSet
                    ' Only the first ClientesCC row for the sale is used, both for the customer
                    ' code and for the amount to reverse.
                    Dim DataAdapV As OleDb.OleDbDataAdapter = New OleDbDataAdapter("Select Saldo from Clientes where CodCliente = '" & DsV2.Tables("Tabla").Rows(0)("CodCliente").ToString & "'", Conn)
                    DsV.Tables.Add("Tabla")
                    DataAdapV.Fill(DsV.Tables("Tabla"))
                    Conn.Close()
                    ' A blank balance counts as 0, so the reversal gives a negative balance. For
                    ' example, 0 − 500 = −500.
                    If DsV.Tables("Tabla").Rows(0)("Saldo").ToString = "" Then
                        Saldo = 0
                    Else
                        Saldo = DsV.Tables("Tabla").Rows(0)("Saldo").ToString
                    End If
                    ' The charge is taken off the balance. A stored balance of 1500 with an entry
                    ' of 500 saves 1000.
                    Saldo -= CDbl(DsV2.Tables("Tabla").Rows(0)("Importe").ToString)
                    'Guardamos el saldo
                    SQL = "UPDATE Clientes SET "
                    SQL += "Saldo = '" & Saldo & "' "
                    SQL += "WHERE CodCliente = '" & DsV2.Tables("Tabla").Rows(0)("CodCliente").ToString & "'"
                    Conectarse()
                    ' The current-account rows are deleted only after the customer's balance has
                    ' been updated.
                    SQL = "DELETE FROM ClientesCC WHERE Idventa = " & Me.IdVenta.Text
                    Conectarse()
                End If
                MsgBox("La Venta fue eliminida correctamente")
                Me.GroupBox4.Visible = False
                ' The results panel is hidden and Button1's handler runs again with the same
                ' arguments, which refreshes the form after the sale is removed.
                Me.Button1_Click(sender, e)
            End If
        End If
        ' Every path that does not exit early re-enables the form here, whether the user declined
        ' or the cancellation finished.
        Me.Enabled = True
    End Sub
End Class
