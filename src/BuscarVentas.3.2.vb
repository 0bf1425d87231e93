' Cancels a recorded sale and reverses its effects. After two confirmations, it deletes the sale
' from the online MySQL tables, then issues a reversal document on the fiscal device chosen by the
' Impresora setting and records that document in CompAfip. It then puts the sold quantities back
' into stock, copies each line to VentasEliminadas, and removes the sale, its payments, its cash
' entries and any customer account charge from the local OleDb database. Every local write goes
' through EjecutarSql, which binds positional parameters on the shared Funcionesbd.Conn
' connection. The fiscal branches exit on the failures they check, so those cases stop before any
' local row is changed.
Imports iTextSharp.text
Imports iTextSharp.text.pdf
Imports MySql.Data.MySqlClient
Imports System.Text
Imports hfl.argentina


Partial Public Class BuscarVentas
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Cancels the sale whose id is in IdVenta. Only a sale shown with today's date can be
    ''' cancelled, unless the MDI parent's access level text is "1". The grid DataGridView2 holds
    ''' the sale lines: column 2 is the product id, column 3 the description, column 4 the quantity
    ''' and column 8 the unit price. The summary fields Desc, Recarg, ImpDesc, ImpRec, Efect,
    ''' Tarjeta, MP and TotFinal drive the fiscal document.
    ''' </summary>
    Private Sub Button2_Click(sender As Object, e As EventArgs) Handles Button2.Click
        Dim Res As String
        Dim ArtBBDD As Integer
        ' Running amount used by the fiscal branches. It starts at 0, adds quantity times price
        ' for each line, and is then moved by each discount or surcharge. Percentage adjustments
        ' are computed from it, so its value at each step matters.
        Dim total As Double
        ' The exact string decides which fiscal branch runs, and only when TipoFact is "Fiscal".
        ' If the value matches no branch, no fiscal document is issued, but stock, history and the
        ' local deletes still happen.
        Dim Impresora As String = Me.Impresora
        ' Fecha.Text is compared with today's date through VB's implicit conversion. Or evaluates
        ' both sides, so the access level is read even when the date already matches.
        If Fecha.Text = Date.Today Or MDIParent1.NivelAcceso.Text = "1" Then
            ' MsgBox returns a result that is compared with vbYes. No or Cancel on either prompt
            ' leaves every table untouched.
            Res = MsgBox("Realmente desea anular esta venta, se borraran todos los datos y registro de caja, etc.", vbYesNoCancel, "Atención")
            If Res = vbYes Then
                Res = MsgBox("Esta operación no se puede deshacer continuar de todos modos?", vbYesNoCancel, "Confirmación")
                If Res = vbYes Then
                    ' With no detail rows, the online delete, the fiscal document, the stock
                    ' restore and the VentasEliminadas copy are all skipped. The local Ventas,
                    ' PagoVentas, Caja and account rows are still deleted further down.
                    If DataGridView2.Rows.Count > 0 Then
                        ' Web "NO" turns off the online copy. Any other value is appended to the
                        ' table names; for example, "_2" targets ventas_2 and pagoventas_2.
                        If Web <> "NO" Then
                            Try
                                ' Each delete opens its own connection, which Using disposes. If
                                ' the first delete succeeds and the second throws, the online
                                ' ventas row is already gone when the user is asked whether to go
                                ' on.
                                Using scn As New MySqlConnection(ConexionCadena)
                                    Dim cm As New MySqlCommand("Delete from ventas" & Web & " where idventa = @idventa", scn)
                                    cm.Parameters.AddWithValue("@idventa", IdVenta.Text)
                                    cm.Connection.Open()
                                    cm.ExecuteNonQuery()
                                End Using
                                Using scn As New MySqlConnection(ConexionCadena)
                                    Dim cm As New MySqlCommand("Delete from pagoventas" & Web & " where idventa = @idventa", scn)
                                    cm.Parameters.AddWithValue("@idventa", IdVenta.Text)
                                    cm.Connection.Open()
                                    cm.ExecuteNonQuery()
                                End Using
                            Catch ex As Exception
                                ' Lets the user carry on with the local cancellation while the
                                ' online database is unreachable. Any answer other than Yes
                                ' returns before any fiscal or local change.
                                MsgBox("Error en servidor online no se puede eliminar en este momento")
                                Res = MsgBox("Desea continuar de todos modos?", vbYesNo, "Confirmación")
                                If Res <> vbYes Then Exit Sub

                            End Try
                        End If

                        ' For the electronic voucher, the CompAfip row already stored for this
                        ' sale is read first. When exactly one row exists, its TipoComp, TipoDoc
                        ' and NumDoc are copied into FF(0), FF(1) and FF(2) before FactAfip is
                        ' called with Puerto. With zero rows or several rows, FF keeps whatever it
                        ' held before.
                        If Impresora = "AFIP ELECTRONICA" And TipoFact.Text = "Fiscal" Then
                            Dim ds As New DataSet
                            Dim da As New OleDb.OleDbDataAdapter("Select * from CompAfip where IdVenta = ?", Funcionesbd.Conn)
                            da.SelectCommand.Parameters.AddWithValue("?", IdVenta.Text)
                            ds.Tables.Add("Tabla")
                            da.Fill(ds.Tables("Tabla"))
                            If ds.Tables("Tabla").Rows.Count = 1 Then
                                FF(0) = ds.Tables("Tabla").Rows(0).Item("TipoComp").ToString
                                FF(1) = ds.Tables("Tabla").Rows(0).Item("TipoDoc").ToString
                                FF(2) = ds.Tables("Tabla").Rows(0).Item("NumDoc").ToString
                            End If
                            FactAfip(Puerto)
                            ' Fcontrol is read after FactAfip returns. When it is False, the
                            ' handler stops before printing, before the new CompAfip row is
                            ' written, and before stock or local records change.
                            If Not Fcontrol Then Exit Sub
                            ' Printing goes through a PrintDocument whose PrintPage handler is
                            ' PrintAfip, sent to the printer named by IP. PaperSize takes
                            ' hundredths of an inch, so the page is 240 wide and MAX_COMMAND tall.
                            Dim docToPrint1 As New Printing.PrintDocument
                            AddHandler docToPrint1.PrintPage, AddressOf PrintAfip
                            docToPrint1.PrinterSettings.PrinterName = IP
                            Dim ps As New Printing.PaperSize("Custom Paper Size", 240, MAX_COMMAND)
                            docToPrint1.PrinterSettings.DefaultPageSettings.PaperSize = ps
                            docToPrint1.Print()

                            Dim Neto As String
                            Dim Iva As String
                            ' Neto is TotFinal divided by 1.21, rounded to two decimals, and Iva
                            ' is the remainder, so Neto plus Iva equals the total exactly. For
                            ' example, TotFinal 100 gives Neto 82.64 and Iva 17.36. Both values
                            ' are culture-formatted strings; CDbl parses Neto back under the same
                            ' culture.
                            Neto = FormatNumber(CDbl(TotFinal.Text) / 1.21, 2)
                            Iva = FormatNumber(CDbl(TotFinal.Text) - CDbl(Neto), 2)
                            ' Asterisks are stripped from Fdatos(4) because it is stored as
                            ' CodBarras.
                            Fdatos(4) = Fdatos(4).Replace("*", "")
                            SQL = "Insert into CompAfip (IdVenta, Fecha, TipoComp, Neto, Iva, Total, CAE, VencCAE, PuntoVta, NumeroComp, CodBarras, TipoDoc, NumDoc) "
                            SQL = SQL & "values (?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?)"
                            ' OleDb binds "?" by position, so the argument order must follow the
                            ' column list. Fdatos(5) goes to TipoComp, Fdatos(1) to CAE, Fdatos(2)
                            ' to VencCAE, Puerto to PuntoVta, Fdatos(3) to NumeroComp, Fdatos(4)
                            ' to CodBarras, and Fdatos(6) and Fdatos(7) to TipoDoc and NumDoc.
                            ' Fecha is today's date as text.
                            EjecutarSql(SQL, IdVenta.Text, CStr(Date.Now.Date), Convert.ToString(Fdatos(5)), Neto, Iva, TotFinal.Text, Convert.ToString(Fdatos(1)), Convert.ToString(Fdatos(2)), Convert.ToString(Puerto), Convert.ToString(Fdatos(3)), Convert.ToString(Fdatos(4)), Convert.ToString(Fdatos(6)), Convert.ToString(Fdatos(7)))
                        End If
                        ' This variant matches the one above except for two points. FF(1) receives
                        ' ApellidoyNombre instead of TipoDoc, and printing is done by
                        ' PrintFactAfip(Puerto) instead of a PrintDocument. The Fcontrol check and
                        ' the CompAfip insert are the same.
                        If Impresora = "AFIP ELECTRONICA FACT" And TipoFact.Text = "Fiscal" Then
                            Dim ds As New DataSet
                            Dim da As New OleDb.OleDbDataAdapter("Select * from CompAfip where IdVenta = ?", Funcionesbd.Conn)
                            da.SelectCommand.Parameters.AddWithValue("?", IdVenta.Text)
                            ds.Tables.Add("Tabla")
                            da.Fill(ds.Tables("Tabla"))
                            If ds.Tables("Tabla").Rows.Count = 1 Then
                                FF(0) = ds.Tables("Tabla").Rows(0).Item("TipoComp").ToString
                                FF(1) = ds.Tables("Tabla").Rows(0).Item("ApellidoyNombre").ToString
                                FF(2) = ds.Tables("Tabla").Rows(0).Item("NumDoc").ToString
                            End If
                            FactAfip(Puerto)
                            If Not Fcontrol Then Exit Sub
                            PrintFactAfip(Puerto)
                            Dim Neto As String
                            Dim Iva As String
                            Neto = FormatNumber(CDbl(TotFinal.Text) / 1.21, 2)
                            Iva = FormatNumber(CDbl(TotFinal.Text) - CDbl(Neto), 2)
                            Fdatos(4) = Fdatos(4).Replace("*", "")
                            SQL = "Insert into CompAfip (IdVenta, Fecha, TipoComp, Neto, Iva, Total, CAE, VencCAE, PuntoVta, NumeroComp, CodBarras, TipoDoc, NumDoc) "
                            SQL = SQL & "values (?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?)"
                            EjecutarSql(SQL, IdVenta.Text, CStr(Date.Now.Date), Convert.ToString(Fdatos(5)), Neto, Iva, TotFinal.Text, Convert.ToString(Fdatos(1)), Convert.ToString(Fdatos(2)), Convert.ToString(Puerto), Convert.ToString(Fdatos(3)), Convert.ToString(Fdatos(4)), Convert.ToString(Fdatos(6)), Convert.ToString(Fdatos(7)))
                        End If

                        ' The serial-driver sequence is port, speed, Conectar, AbrirComprobante,
                        ' items, adjustments, subtotal, payments, number query, CerrarComprobante,
                        ' then Desconectar. A non-zero result from Conectar stops the handler
                        ' before anything is opened on the device.
                        If Impresora = "EPSON 2GEN" And TipoFact.Text = "Fiscal" Then
                            ' Buffer of capacity 200 that receives the current voucher number. The
                            ' same 200 is passed as its size to ConsultarNumeroComprobanteActual.
                            Dim respuesta As New StringBuilder(200)

                            ConfigurarPuerto(Puerto)
                            ConfigurarVelocidad(Velocidad)
                            retorno = Conectar()
                            If retorno <> 0 Then
                                MsgBox("Error Conexion" & retorno)
                                Exit Sub
                            End If

                            'abre el conprobante c respecto a los objtener formas de pago'
                            retorno = AbrirComprobante(3)

                            Dim monto As Double
                            Dim descripcion As String
                            Dim importe As String
                            Dim cantidad As String

                            If DataGridView2.Rows.Count > 0 Then
                                For X = 0 To DataGridView2.Rows.Count - 1
                                    ' The description is cut with Strings.Left to the length held
                                    ' in that constant.
                                    descripcion = Strings.Left(DataGridView2.Item(3, X).Value.ToString(), AFIP_CODIGO_UNIDAD_MEDIDA_JGO_PQT_MAZO_NAIPES)
                                    cantidad = DataGridView2.Item(4, X).Value.ToString()
                                    ' The amount is turned into the device's text format. Under a
                                    ' culture that groups with "." and uses "," for decimals,
                                    ' 1234.5 becomes "1.234,50", then "1234,50", then "1234.50",
                                    ' and the appended "00" gives "1234.5000".
                                    importe = FormatNumber(DataGridView2.Item(8, X).Value.ToString(), 2)
                                    importe = importe.Replace(".", "")
                                    importe = importe.Replace(",", ".")
                                    importe = importe & "00"
                                    retorno = ImprimirItem(200, descripcion, cantidad, importe, 5, 0, "", 1, "1234567890", "", 7)
                                    ' The cell values are multiplied through late binding. For
                                    ' example, lines of 2 at 150 and 1 at 100 leave total at 400.
                                    total = total + (DataGridView2.Item(4, X).Value * DataGridView2.Item(8, X).Value)
                                Next

                            End If

                            ' Adjustments run in a fixed order: percentage discount, percentage
                            ' surcharge, fixed discount, fixed surcharge. With total 400, Desc 10
                            ' gives 40 off, leaving 360. Recarg 5 is then taken on 360, adding 18
                            ' to make 378. Reordering the blocks changes the amounts sent.
                            If Desc.Text <> 0 Then
                                monto = total * Desc.Text / 100
                                total = total - monto
                                ' Precio sin decimales?
                                importe = FormatNumber(monto, 2)
                                importe = importe.Replace(".", "")
                                importe = importe.Replace(",", ".")
                                importe = importe & "00"
                                ' Discounts go with ID_MODIFICADOR_AJUSTE_NEGATIVO and surcharges
                                ' with ID_MODIFICADOR_AJUSTE. Both use the same four-decimal
                                ' string format as the items.
                                retorno = CargarAjuste(ID_MODIFICADOR_AJUSTE_NEGATIVO, "Descuento", importe, 0, "DescuentoPorc")
                            End If

                            If Recarg.Text <> 0 Then
                                monto = total * Recarg.Text / 100
                                total = total + monto
                                ' Precio sin decimales?
                                importe = FormatNumber(monto, 2)
                                importe = importe.Replace(".", "")
                                importe = importe.Replace(",", ".")
                                importe = importe & "00"
                                retorno = CargarAjuste(ID_MODIFICADOR_AJUSTE, "Recargo", importe, 0, "RecargoPorc")
                            End If

                            ' ImpDesc and ImpRec are fixed amounts taken as they stand, not
                            ' percentages of total.
                            If ImpDesc.Text <> 0 Then
                                monto = ImpDesc.Text
                                total = total - monto
                                ' Precio sin decimales?
                                importe = FormatNumber(monto, 2)
                                importe = importe.Replace(".", "")
                                importe = importe.Replace(",", ".")
                                importe = importe & "00"
                                retorno = CargarAjuste(ID_MODIFICADOR_AJUSTE_NEGATIVO, "Descuento Imp", importe, 0, "DescuentoImp")
                            End If

                            If ImpRec.Text <> 0 Then
                                monto = ImpRec.Text
                                total = total + monto
                                ' Precio sin decimales?
                                importe = FormatNumber(monto, 2)
                                importe = importe.Replace(".", "")
                                importe = importe.Replace(",", ".")
                                importe = importe & "00"
                                retorno = CargarAjuste(ID_MODIFICADOR_AJUSTE, "Recargo Imp", importe, 0, "RecargoImp")
                            End If

                            ' The subtotal is printed after every adjustment and before any
                            ' payment is loaded.
                            retorno = ImprimirSubtotal()


                            ' Each payment field with a positive amount is loaded separately, with
                            ' its own numeric code and the same string format. A sale split
                            ' between cash and card therefore sends two payments.
                            If Efect.Text > 0 Then
                                importe = FormatNumber(Efect.Text, 2)
                                importe = importe.Replace(".", "")
                                importe = importe.Replace(",", ".")
                                importe = importe & "00"
                                retorno = CargarPago(200, 8, 1, importe, "", "", "", "")
                            End If

                            If Tarjeta.Text > 0 Then
                                ' TipoTarj "CREDITO" selects code 20; any other card type selects
                                ' code 21.
                                If TipoTarj.Text = "CREDITO" Then
                                    importe = FormatNumber(Tarjeta.Text, 2)
                                    importe = importe.Replace(".", "")
                                    importe = importe.Replace(",", ".")
                                    importe = importe & "00"
                                    ' A "-" in CuotasTarj is rewritten to "1" on the form itself
                                    ' so that CInt can parse it. Any other non-numeric text would
                                    ' make CInt throw here.
                                    If CuotasTarj.Text = "-" Then CuotasTarj.Text = "1"
                                    retorno = CargarPago(200, 20, CInt(CuotasTarj.Text), importe, "", "", "", "")
                                Else
                                    importe = FormatNumber(Tarjeta.Text, 2)
                                    importe = importe.Replace(".", "")
                                    importe = importe.Replace(",", ".")
                                    importe = importe & "00"
                                    If CuotasTarj.Text = "-" Then CuotasTarj.Text = "1"
                                    retorno = CargarPago(200, 21, CInt(CuotasTarj.Text), importe, "", "", "", "")
                                End If
                            End If

                            If MP.Text > 0 Then
                                importe = FormatNumber(MP.Text, 2)
                                importe = importe.Replace(".", "")
                                importe = importe.Replace(",", ".")
                                importe = importe & "00"
                                retorno = CargarPago(200, 99, 1, importe, "", "", "", "")
                            End If

                            ' The number is read into respuesta before CerrarComprobante, and its
                            ' text becomes F.NumeroComprobante. The other F values set here are
                            ' fixed codes plus TotFinal; they feed the CompAfip insert below.
                            retorno = ConsultarNumeroComprobanteActual(respuesta, 200)
                            F.NumeroComprobante = (respuesta.ToString())
                            F.TipoComprobante = "110"
                            F.NumDocumento = "1"
                            F.CodDocumento = "96"
                            F.ApellidoyNombre = ""
                            F.TotalFinal = TotFinal.Text
                            'cerrar comprobante
                            retorno = CerrarComprobante()
                            retorno = Desconectar()
                            Dim Neto As String
                            Dim Iva As String
                            Neto = FormatNumber(CDbl(TotFinal.Text) / 1.21, 2)
                            Iva = FormatNumber(CDbl(TotFinal.Text) - CDbl(Neto), 2)
                            ' Unlike the electronic inserts, this one adds ApellidoyNombre. It
                            ' stores "-" for CAE, VencCAE and CodBarras, and takes PuntoVta from
                            ' F.PuntoVentas, which this handler does not set.
                            SQL = "Insert into CompAfip (IdVenta, Fecha, TipoComp, Neto, Iva, Total, CAE, VencCAE, PuntoVta, NumeroComp, CodBarras, TipoDoc, NumDoc, ApellidoyNombre) "
                            SQL = SQL & "values (?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?)"
                            EjecutarSql(SQL, IdVenta.Text, CStr(Date.Now.Date), Convert.ToString(F.TipoComprobante), Neto, Iva, TotFinal.Text, "-", "-", Convert.ToString(F.PuntoVentas), Convert.ToString(F.NumeroComprobante), "-", Convert.ToString(F.CodDocumento), Convert.ToString(F.NumDocumento), Convert.ToString(F.ApellidoyNombre))
                        End If

                        If Impresora = "EPSON 1GEN" And TipoFact.Text = "Fiscal" Then
                            ' g_lngPort is set to -1 first so that the check after IF_OPEN sees -1
                            ' whenever the open fails.
                            g_lngPort = -1
                            Dim descripcion As String
                            Dim cantidad As String
                            Dim monto As Double
                            Dim importe As String


                            Dim x_Port As String
                            Dim x_BaudRate As Long
                            Dim x_RetValue As Long

                            x_Port = Puerto
                            x_BaudRate = Velocidad
                            g_objIFiscal.SerialNumber = "27-0163848-435"
                            g_lngPort = g_objIFiscal.IF_OPEN(x_Port, x_BaudRate)
                            If (g_lngPort = -1) Then
                                MsgBox("Error en la Apertura del puerto")
                                Exit Sub
                            End If

                            ' The document is opened with fixed customer data ("Cliente General",
                            ' DNI "99999995", "Sin Domicilio") and a text that includes NroFact.
                            x_RetValue = g_objIFiscal.FACTABRE("M", "C", "B", 1, "P", "10", "E", "F", "Cliente General", "", "DNI", "99999995", "N", "Sin Domicilio", "", "", "Fact Nro " & NroFact.Text, "", "C")


                            If DataGridView2.Rows.Count > 0 Then
                                For X = 0 To DataGridView2.Rows.Count - 1
                                    descripcion = Strings.Left(DataGridView2.Item(3, X).Value.ToString(), AFIP_CODIGO_UNIDAD_MEDIDA_JGO_PQT_MAZO_NAIPES)
                                    cantidad = DataGridView2.Item(4, X).Value.ToString()
                                    importe = FormatNumber(DataGridView2.Item(8, X).Value.ToString(), 2)
                                    ' Unlike the 2GEN branch, FACTITEM receives the FormatNumber
                                    ' string unchanged, along with the rate argument 21.
                                    x_RetValue = g_objIFiscal.FACTITEM(descripcion, cantidad, importe, 21, "M", 1, 0, "", "", "", 0, 0)
                                    total = total + (DataGridView2.Item(4, X).Value * DataGridView2.Item(8, X).Value)
                                Next
                            End If

                            ' Adjustments are sent through FACTPAGO, with "D" for discounts and
                            ' "R" for surcharges. They follow the same order and running-total
                            ' rule as the 2GEN branch.
                            If Desc.Text <> 0 Then
                                monto = total * Desc.Text / 100
                                total = total - monto
                                importe = FormatNumber(monto, 2)
                                x_RetValue = g_objIFiscal.FACTPAGO("DESCUENTO", importe, "D")
                            End If

                            If Recarg.Text <> 0 Then
                                monto = total * Recarg.Text / 100
                                total = total + monto
                                importe = FormatNumber(monto, 2)
                                x_RetValue = g_objIFiscal.FACTPAGO("RECARGO", importe, "R")
                            End If

                            If ImpDesc.Text <> 0 Then
                                monto = ImpDesc.Text
                                total = total - monto
                                importe = FormatNumber(monto, 2)
                                x_RetValue = g_objIFiscal.FACTPAGO("DESCUENTO", importe, "D")
                            End If

                            If ImpRec.Text <> 0 Then
                                monto = ImpRec.Text
                                total = total + monto
                                importe = FormatNumber(monto, 2)
                                x_RetValue = g_objIFiscal.FACTPAGO("RECARGO", importe, "R")
                            End If

                            ' The whole TotFinal is sent as one payment marked "T", whatever split
                            ' between cash, card and MP the sale had.
                            x_RetValue = g_objIFiscal.FACTPAGO("Su Pago...", TotFinal.Text, "T")
                            x_RetValue = g_objIFiscal.FACTCIERRA("M", "B", "FINAL")

                            ' IF_READ(3) supplies the voucher number and is called before
                            ' IF_CLOSE.
                            F.NumeroComprobante = g_objIFiscal.IF_READ(3)
                            ' The port is closed again, for the next document or the Z close.
                            x_RetValue = g_objIFiscal.IF_CLOSE()
                            F.TipoComprobante = "110"
                            F.NumDocumento = "1"
                            F.CodDocumento = "96"
                            F.ApellidoyNombre = ""
                            F.TotalFinal = TotFinal.Text
                            Dim Neto As String
                            Dim Iva As String
                            Neto = FormatNumber(CDbl(TotFinal.Text) / 1.21, 2)
                            Iva = FormatNumber(CDbl(TotFinal.Text) - CDbl(Neto), 2)
                            SQL = "Insert into CompAfip (IdVenta, Fecha, TipoComp, Neto, Iva, Total, CAE, VencCAE, PuntoVta, NumeroComp, CodBarras, TipoDoc, NumDoc, ApellidoyNombre) "
                            SQL = SQL & "values (?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?)"
                            EjecutarSql(SQL, IdVenta.Text, CStr(Date.Now.Date), Convert.ToString(F.TipoComprobante), Neto, Iva, TotFinal.Text, "-", "-", Convert.ToString(F.PuntoVentas), Convert.ToString(F.NumeroComprobante), "-", Convert.ToString(F.CodDocumento), Convert.ToString(F.NumDocumento), Convert.ToString(F.ApellidoyNombre))
                        End If

                        ' Everything in this branch is inside one Try. Any exception, from setup
                        ' through the CompAfip insert, shows its message and exits before stock,
                        ' history or local deletes are touched.
                        If Impresora = "HASAR 1GEN" And TipoFact.Text = "Fiscal" Then
                            'AÑADIR LA REFERENCIA FISCALPRINTERLIB Y USARLA PARA LAS IMPRESORAS HASAR529

                            Dim oHasar441 As FiscalPrinterLib.HASAR
                            Try
                                ' The controller is set to model P441 on the serial port, using
                                ' Puerto and Velocidad. AutodetectarControlador must run after
                                ' these settings and before any document command.
                                oHasar441 = New FiscalPrinterLib.HASAR
                                oHasar441.Modelo = FiscalPrinterLib.ModelosDeImpresoras.MODELO_P441
                                oHasar441.Transporte = FiscalPrinterLib.TiposDeTransporte.PUERTO_SERIE
                                oHasar441.Puerto = Puerto
                                oHasar441.Baudios = Velocidad
                                Dim cant As String
                                Dim artic As String
                                Dim precio As String
                                Dim monto As Double
                                Dim NroComp As Integer
                                oHasar441.AutodetectarControlador()
                                oHasar441.NumeroComprobante = NroFact.Text
                                ' Fixed final-consumer customer data is set before AbrirDNFH opens
                                ' the TICKET_NOTA_CREDITO_B document.
                                oHasar441.DatosCliente("Consumidor Final", "99999999", FiscalPrinterLib.TiposDeDocumento.TIPO_DNI, FiscalPrinterLib.TiposDeResponsabilidades.CONSUMIDOR_FINAL, "NO")
                                oHasar441.AbrirDNFH(FiscalPrinterLib.DocumentosNoFiscales.TICKET_NOTA_CREDITO_B)

                                If DataGridView2.Rows.Count > 0 Then
                                    For X = 0 To DataGridView2.Rows.Count - 1
                                        ' Rows whose quantity is not above zero are skipped.
                                        ' Descriptions are cut to 20 characters.
                                        If DataGridView2.Item(4, X).Value.ToString > 0 Then
                                            artic = Strings.Left(DataGridView2.Item(3, X).Value.ToString(), 20)
                                            cant = DataGridView2.Item(4, X).Value.ToString()
                                            precio = DataGridView2.Item(8, X).Value.ToString()
                                            precio.Replace(".", "")
                                            precio.Replace(",", ".")
                                            oHasar441.ImprimirItem(artic, cant, precio, 21)
                                            total = total + (DataGridView2.Item(4, X).Value * DataGridView2.Item(8, X).Value)
                                        End If
                                    Next
                                End If

                                If Desc.Text <> 0 Then
                                    monto = total * Desc.Text / 100
                                    total = total - monto
                                    precio = monto
                                    precio.Replace(".", "")
                                    precio.Replace(",", ".")
                                    ' DevolucionDescuento takes True for the two discount blocks
                                    ' and False for the two surcharge blocks. The amounts come
                                    ' from monto, computed on the running total as in the other
                                    ' branches.
                                    oHasar441.DevolucionDescuento("Descuento", precio, 21, , True)
                                End If

                                If Recarg.Text <> 0 Then
                                    monto = total * Recarg.Text / 100
                                    total = total + monto
                                    precio = monto
                                    precio.Replace(".", "")
                                    precio.Replace(",", ".")
                                    oHasar441.DevolucionDescuento("Recargo", precio, 21, , False)
                                End If

                                If ImpDesc.Text <> 0 Then
                                    monto = (ImpDesc.Text)
                                    total = total - monto
                                    precio = monto
                                    precio.Replace(".", "")
                                    precio.Replace(",", ".")
                                    oHasar441.DevolucionDescuento("Descuento", precio, 21, , True)
                                End If

                                If ImpRec.Text <> 0 Then
                                    monto = (ImpRec.Text)
                                    total = total + monto
                                    precio = monto
                                    precio.Replace(".", "")
                                    precio.Replace(",", ".")
                                    oHasar441.DevolucionDescuento("Recargo", precio, 21, , False)
                                End If

                                precio = TotFinal.Text
                                precio.Replace(".", "")
                                precio.Replace(",", ".")
                                ' The full TotFinal is sent as a single payment.
                                ' F.NumeroComprobante is then taken from NroComp after CerrarDNFH
                                ' returns.
                                oHasar441.ImprimirPago("Pago...", precio)
                                oHasar441.CerrarDNFH(1, NroComp)
                                F.NumeroComprobante = NroComp.ToString()
                                F.TipoComprobante = "110"
                                F.NumDocumento = "1"
                                F.CodDocumento = "96"
                                F.ApellidoyNombre = ""
                                F.TotalFinal = TotFinal.Text
                                Dim Neto As String
                                Dim Iva As String
                                Neto = FormatNumber(CDbl(TotFinal.Text) / 1.21, 2)
                                Iva = FormatNumber(CDbl(TotFinal.Text) - CDbl(Neto), 2)
                                SQL = "Insert into CompAfip (IdVenta, Fecha, TipoComp, Neto, Iva, Total, CAE, VencCAE, PuntoVta, NumeroComp, CodBarras, TipoDoc, NumDoc, ApellidoyNombre) "
                                SQL = SQL & "values (?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?)"
                                EjecutarSql(SQL, IdVenta.Text, CStr(Date.Now.Date), Convert.ToString(F.TipoComprobante), Neto, Iva, TotFinal.Text, "-", "-", Convert.ToString(F.PuntoVentas), Convert.ToString(F.NumeroComprobante), "-", Convert.ToString(F.CodDocumento), Convert.ToString(F.NumDocumento), Convert.ToString(F.ApellidoyNombre))
                            Catch ex As Exception
                                MsgBox("Error en Impresión Fiscal " & ex.Message, vbCritical, "ERROR conexión...")
                                Exit Sub
                            End Try

                        End If

                        ' The first Try sets the log file "DLL_IFH2G.log" and the timeouts (30000
                        ' and 35000 milliseconds). It then connects to IP with 300 as the second
                        ' argument and asks for the version. ConsultarVersion is the first command
                        ' sent, so a device that accepts the connection but does not answer fails
                        ' inside this Try.
                        If Impresora = "HASAR 2GEN" And TipoFact.Text = "Fiscal" Then
                            Dim nl As String
                            Dim rtnVersion As hfl.argentina.HasarImpresoraFiscalRG3561.RespuestaConsultarVersion    ' Respuesta ConsultarVersion()

                            Try
                                Me.Cursor = Cursors.WaitCursor
                                ' A) "ESTABLECER EL ARCHIVO DE REGISTRO" NOMBRE DEL ARCHIVO
                                nl = "Registrando actividad en archivo: '" & "DLL_IFH2G.log" & "' ..." & vbNewLine & vbNewLine

                                hasar.archivoRegistro("DLL_IFH2G.log")

                                ' B) ESTABLECER EL TIEMPO DE ESPERA

                                hasar.establecerTiempoDeEspera(30000)               ' uso un valor gordo  !
                                hasar.establecerTiempoDeEsperaLecturaEscritura(35000)
                                ' C) CONECTAR  //  COM??  para Puerto serie hasta   1 - 9   ..obvio..

                                hasar.conectar(IP, 300)
                                Me.Cursor = Cursors.Arrow

                                ' D) EJECUTAR u OBTENER DATOS ( Comando de SOLO CONSULTA )
                                Me.Cursor = Cursors.WaitCursor
                                rtnVersion = hasar.ConsultarVersion()
                                Me.Cursor = Cursors.Arrow
                            Catch ex As Exception
                                Me.Cursor = Cursors.Arrow
                                ' The message is built from Err.Number and Err.Description, which
                                ' VB fills from the caught exception. The cursor is restored first
                                ' so the dialog does not show the wait cursor.
                                nl = "Código: " & vbTab & Err.Number & vbNewLine & "Mensaje: " & vbTab & Err.Description & vbNewLine & vbNewLine &
                                "Luego de ACEPTAR ..." & vbNewLine & "Haga click en el botón TERMINAR ..."
                                MsgBox(nl, vbCritical, "ERROR conexión...")
                                Exit Sub
                            End Try

                            Me.Cursor = Cursors.WaitCursor

                            ' Ver Manual del Usuario de esta DLL:  Manual_de_Usuario_Hasar_Web_OCX_
                            '  Sección:  6.1 Comandos Fiscales -  AbrirDocumento() -  ( Pág. 24 )
                            estilo.setNegrita(False)
                            estilo.setDobleAncho(False)
                            estilo.setCentrado(False)
                            estilo.setBorradoTexto(False)
                            Dim monto As Double
                            Dim rtnDocumento As hfl.argentina.HasarImpresoraFiscalRG3561.RespuestaAbrirDocumento

                            Try
                                ' Opens a TIQUE_NOTA_CREDITO. The response, rtnDocumento, is kept
                                ' because the voucher number stored in CompAfip is read from it
                                ' later.
                                rtnDocumento = hasar.AbrirDocumento(hfl.argentina.HasarImpresoraFiscalRG3561.TiposComprobante.TIQUE_NOTA_CREDITO)
                                Me.Cursor = Cursors.Arrow

                                ' Ver Manual del Usuario de esta DLL:  Manual_de_Usuario_Hasar_Web_OCX_
                                '  Sección:  6.1 Comandos Fiscales -  ImprimirItem() -  ( Pág. 28 )
                                Me.Cursor = Cursors.WaitCursor


                                If DataGridView2.Rows.Count > 0 Then
                                    For X = 0 To DataGridView2.Rows.Count - 1
                                        Dim rtnItem As hfl.argentina.HasarImpresoraFiscalRG3561.RespuestaImprimirItem
                                        ' The full description is sent without truncation, with
                                        ' the quantity and price as cell text. The item uses the
                                        ' RESPONSABLE_INSCRIPTO condition with 21, in
                                        ' PRECIO_SIN_IMPUESTO mode, and column 1's text as the
                                        ' code argument.
                                        rtnItem = hasar.ImprimirItem(DataGridView2.Item(3, X).Value.ToString(), DataGridView2.Item(4, X).Value.ToString(), DataGridView2.Item(8, X).Value.ToString(), hfl.argentina.HasarImpresoraFiscalRG3561.CondicionesIVA.RESPONSABLE_INSCRIPTO, 21, hfl.argentina.HasarImpresoraFiscalRG3561.ModosDeMonto.NO_NEGATIVO, hfl.argentina.HasarImpresoraFiscalRG3561.ModosDeImpuestosInternos.IMPUESTOS_TOTALES, 0, hfl.argentina.HasarImpresoraFiscalRG3561.ModosDeDisplay.PARCIAL, hfl.argentina.HasarImpresoraFiscalRG3561.ModosDePrecio.PRECIO_SIN_IMPUESTO, 1, DataGridView2.Item(1, X).Value.ToString(), "01", hfl.argentina.HasarImpresoraFiscalRG3561.UnidadesMedida.UNIDAD)
                                        total = total + (DataGridView2.Item(4, X).Value * DataGridView2.Item(8, X).Value)
                                    Next
                                End If

                                ' Adjustments are sent through ImprimirAjuste as the Double monto,
                                ' using DESCUENTO_GLOBAL_NO_NEGATIVO or
                                ' RECARGO_GLOBAL_NO_NEGATIVO. They follow the same order and
                                ' running-total rule as the other branches.
                                If Desc.Text <> 0 Then
                                    monto = total * Desc.Text / 100
                                    total = total - monto
                                    hasar.ImprimirAjuste("Descuento", monto, hfl.argentina.HasarImpresoraFiscalRG3561.ModosDeDisplay.PARCIAL, hfl.argentina.HasarImpresoraFiscalRG3561.ModosDePrecio.PRECIO_SIN_IMPUESTO, "1", hfl.argentina.HasarImpresoraFiscalRG3561.TiposDeAjustes.DESCUENTO_GLOBAL_NO_NEGATIVO)
                                End If

                                If Recarg.Text <> 0 Then
                                    monto = total * Recarg.Text / 100
                                    total = total + monto
                                    hasar.ImprimirAjuste("Recargo", monto, hfl.argentina.HasarImpresoraFiscalRG3561.ModosDeDisplay.PARCIAL, hfl.argentina.HasarImpresoraFiscalRG3561.ModosDePrecio.PRECIO_SIN_IMPUESTO, "1", hfl.argentina.HasarImpresoraFiscalRG3561.TiposDeAjustes.RECARGO_GLOBAL_NO_NEGATIVO)
                                End If

                                If ImpDesc.Text <> 0 Then
                                    monto = ImpDesc.Text
                                    total = total - monto
                                    hasar.ImprimirAjuste("Descuento", monto, hfl.argentina.HasarImpresoraFiscalRG3561.ModosDeDisplay.PARCIAL, hfl.argentina.HasarImpresoraFiscalRG3561.ModosDePrecio.PRECIO_SIN_IMPUESTO, "1", hfl.argentina.HasarImpresoraFiscalRG3561.TiposDeAjustes.DESCUENTO_GLOBAL_NO_NEGATIVO)
                                End If

                                If ImpRec.Text <> 0 Then
                                    monto = ImpRec.Text
                                    total = total + monto
                                    hasar.ImprimirAjuste("Recargo", monto, hfl.argentina.HasarImpresoraFiscalRG3561.ModosDeDisplay.PARCIAL, hfl.argentina.HasarImpresoraFiscalRG3561.ModosDePrecio.PRECIO_SIN_IMPUESTO, "1", hfl.argentina.HasarImpresoraFiscalRG3561.TiposDeAjustes.RECARGO_GLOBAL_NO_NEGATIVO)
                                End If


                                ' Each positive payment field becomes its own ImprimirPago call
                                ' with its own TiposPago. TipoTarj "CREDITO" picks
                                ' TARJETA_CREDITO; any other value picks TARJETA_DEBITO.
                                If Efect.Text > 0 Then
                                    Dim rtnPago2 As hfl.argentina.HasarImpresoraFiscalRG3561.RespuestaImprimirPago
                                    rtnPago2 = hasar.ImprimirPago("Su pago...", Efect.Text, hfl.argentina.HasarImpresoraFiscalRG3561.ModosDePago.PRECIO_SIN_IMPUESTO, hfl.argentina.HasarImpresoraFiscalRG3561.ModosDeDisplay.PARCIAL, "Efectivo...", hfl.argentina.HasarImpresoraFiscalRG3561.TiposPago.EFECTIVO)
                                End If

                                If Tarjeta.Text > 0 Then
                                    If TipoTarj.Text = "CREDITO" Then
                                        Dim rtnPago2 As hfl.argentina.HasarImpresoraFiscalRG3561.RespuestaImprimirPago
                                        rtnPago2 = hasar.ImprimirPago("Su pago...", Tarjeta.Text, hfl.argentina.HasarImpresoraFiscalRG3561.ModosDePago.PRECIO_SIN_IMPUESTO, hfl.argentina.HasarImpresoraFiscalRG3561.ModosDeDisplay.PARCIAL, "Tarjeta...", hfl.argentina.HasarImpresoraFiscalRG3561.TiposPago.TARJETA_CREDITO)
                                    Else
                                        Dim rtnPago2 As hfl.argentina.HasarImpresoraFiscalRG3561.RespuestaImprimirPago
                                        rtnPago2 = hasar.ImprimirPago("Su pago...", Tarjeta.Text, hfl.argentina.HasarImpresoraFiscalRG3561.ModosDePago.PRECIO_SIN_IMPUESTO, hfl.argentina.HasarImpresoraFiscalRG3561.ModosDeDisplay.PARCIAL, "Tarjeta...", hfl.argentina.HasarImpresoraFiscalRG3561.TiposPago.TARJETA_DEBITO)
                                    End If
                                End If

                                If MP.Text > 0 Then
                                    Dim rtnPago2 As hfl.argentina.HasarImpresoraFiscalRG3561.RespuestaImprimirPago
                                    rtnPago2 = hasar.ImprimirPago("Su pago...", MP.Text, hfl.argentina.HasarImpresoraFiscalRG3561.ModosDePago.PRECIO_SIN_IMPUESTO, hfl.argentina.HasarImpresoraFiscalRG3561.ModosDeDisplay.PARCIAL, "MercadoPago...", hfl.argentina.HasarImpresoraFiscalRG3561.TiposPago.PAGO_ELECTRONICO)
                                End If

                                Me.Cursor = Cursors.Arrow


                                Me.Cursor = Cursors.WaitCursor
                                Dim rtnSubtotal As hfl.argentina.HasarImpresoraFiscalRG3561.RespuestaConsultarSubtotal
                                ' The subtotal is queried after the payments and before
                                ' CerrarDocumento.
                                rtnSubtotal = hasar.ConsultarSubtotal()

                                Me.Cursor = Cursors.Arrow

                                ' Ver Manual del Usuario de esta DLL:  Manual_de_Usuario_Hasar_Web_OCX_
                                '  Sección:  6.1 Comandos Fiscales -  CerrarDocumento() -  ( Pág. 20 )
                                Me.Cursor = Cursors.WaitCursor
                                Dim rtnCerrar As hfl.argentina.HasarImpresoraFiscalRG3561.RespuestaCerrarDocumento
                                rtnCerrar = hasar.CerrarDocumento()

                                Me.Cursor = Cursors.Arrow
                                ' The number comes from the AbrirDocumento response, not from the
                                ' CerrarDocumento response.
                                F.NumeroComprobante = rtnDocumento.getNumeroComprobante
                                F.TipoComprobante = "110"
                                F.NumDocumento = "1"
                                F.CodDocumento = "96"
                                F.ApellidoyNombre = ""
                                F.TotalFinal = TotFinal.Text
                                Dim Neto As String
                                Dim Iva As String
                                Neto = FormatNumber(CDbl(TotFinal.Text) / 1.21, 2)
                                Iva = FormatNumber(CDbl(TotFinal.Text) - CDbl(Neto), 2)
                                SQL = "Insert into CompAfip (IdVenta, Fecha, TipoComp, Neto, Iva, Total, CAE, VencCAE, PuntoVta, NumeroComp, CodBarras, TipoDoc, NumDoc, ApellidoyNombre) "
                                SQL = SQL & "values (?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?)"
                                EjecutarSql(SQL, IdVenta.Text, CStr(Date.Now.Date), Convert.ToString(F.TipoComprobante), Neto, Iva, TotFinal.Text, "-", "-", Convert.ToString(F.PuntoVentas), Convert.ToString(F.NumeroComprobante), "-", Convert.ToString(F.CodDocumento), Convert.ToString(F.NumDocumento), Convert.ToString(F.ApellidoyNombre))
                            Catch ex As Exception
                                Me.Cursor = Cursors.Arrow
                                nl = "Código: " & vbTab & Err.Number & vbNewLine & "Mensaje: " & vbTab & Err.Description
                                MsgBox(nl, vbCritical, "ERROR Imprimiendo: TIQUE NOTA DE CRÉDITO ...")
                                Exit Sub
                            End Try
                        End If

                        ' For each sale line, the product is looked up by column 2. When
                        ' ControlaStock is "SI", the line's quantity is added back: stock 7 with 3
                        ' returned is stored as 10. ArtBBDD is an Integer, so a fractional sum is
                        ' rounded when assigned; 8.5 becomes 8.
                        For x = 0 To DataGridView2.Rows.Count - 1
                            Dim dsStock As New DataSet
                            Dim conn2 As New OleDb.OleDbDataAdapter("Select Cantstock, ControlaStock from Productos where IdProducto = ?", Funcionesbd.Conn)
                            conn2.SelectCommand.Parameters.AddWithValue("?", CStr(DataGridView2.Item(2, x).Value))
                            dsStock.Tables.Add("Tabla")
                            conn2.Fill(dsStock.Tables("Tabla"))
                            If dsStock.Tables("Tabla").Rows(0).Item("ControlaStock").ToString = "SI" Then
                                ArtBBDD = Val(dsStock.Tables("Tabla").Rows(0).Item("CantStock").ToString) + Val(DataGridView2.Item(4, x).Value)
                                SQL = "UPDATE Productos SET "
                                SQL = SQL & "CantStock = ? "
                                SQL = SQL + "WHERE IdProducto = ?"
                                EjecutarSql(SQL, CStr(ArtBBDD), Convert.ToString(DataGridView2.Item(2, x).Value))
                            End If
                            ' Grid columns 0 to 11 map in order to IdVenta through Cliente.
                            ' Eliminada receives today's date and Usuario2 the current user from
                            ' the MDI parent.
                            SQL = "Insert into VentasEliminadas (IdVenta, Fecha, IdProducto, Descripcion, Cantidad, Precio, Descuento, Recargo, PrecioVta, TipoVenta, Usuario, Cliente, Eliminada, Usuario2) "
                            SQL = SQL + "values (?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?)"
                            EjecutarSql(SQL, Convert.ToString(DataGridView2.Item(0, x).Value), Convert.ToString(DataGridView2.Item(1, x).Value), Convert.ToString(DataGridView2.Item(2, x).Value), Convert.ToString(DataGridView2.Item(3, x).Value), Convert.ToString(DataGridView2.Item(4, x).Value), Convert.ToString(DataGridView2.Item(5, x).Value), Convert.ToString(DataGridView2.Item(6, x).Value), Convert.ToString(DataGridView2.Item(7, x).Value), Convert.ToString(DataGridView2.Item(8, x).Value), Convert.ToString(DataGridView2.Item(9, x).Value), Convert.ToString(DataGridView2.Item(10, x).Value), Convert.ToString(DataGridView2.Item(11, x).Value), CStr(Date.Now.Date), MDIParent1.Usuario.Text)
                        Next
                    End If
                    ' These deletes use the numeric Val(IdVenta.Text). They run even when the sale
                    ' had no detail rows.
                    SQL = "DELETE FROM Ventas WHERE Idventa = ?"
                    EjecutarSql(SQL, Val(IdVenta.Text))
                    SQL = "DELETE FROM PagoVentas WHERE Idventa = ?"
                    EjecutarSql(SQL, Val(IdVenta.Text))
                    SQL = "DELETE FROM Caja WHERE Idventa = ?"
                    EjecutarSql(SQL, Val(IdVenta.Text))

                    ' When the sale was charged to a customer account, that customer's Saldo is
                    ' reduced by the first ClientesCC row's Importe. For example, saldo 500 and
                    ' importe 120 give 380, and an empty Saldo counts as 0. All ClientesCC rows
                    ' for the sale are then deleted. Closing the shared connection after each Fill
                    ' leaves it closed, so EjecutarSql opens and closes it around each statement.
                    Dim dsCC As New DataSet
                    Dim daCC As New OleDb.OleDbDataAdapter("Select * from ClientesCC where IdVenta = ?", Funcionesbd.Conn)
                    daCC.SelectCommand.Parameters.AddWithValue("?", Val(IdVenta.Text))
                    dsCC.Tables.Add("Tabla")
                    daCC.Fill(dsCC.Tables("Tabla"))
                    Funcionesbd.Conn.Close()
                    If dsCC.Tables("Tabla").Rows.Count > 0 Then
                        Dim ds1 As New DataSet
                        Dim Conn1 As New OleDb.OleDbDataAdapter("Select Saldo from Clientes where CodCliente = ?", Funcionesbd.Conn)
                        Conn1.SelectCommand.Parameters.AddWithValue("?", dsCC.Tables("Tabla").Rows(0).Item("CodCliente").ToString)
                        ds1.Tables.Add("Tabla")
                        Conn1.Fill(ds1.Tables("Tabla"))
                        Dim saldo As Double
                        Funcionesbd.Conn.Close()
                        If ds1.Tables("Tabla").Rows(0).Item("Saldo").ToString = "" Then
                            saldo = 0
                        Else
                            saldo = ds1.Tables("Tabla").Rows(0).Item("Saldo").ToString
                        End If
                        saldo = saldo - dsCC.Tables("Tabla").Rows(0).Item("Importe").ToString
                        SQL = "UPDATE Clientes SET "
                        SQL = SQL & "Saldo = ? "
                        SQL = SQL + "WHERE CodCliente = ?"
                        EjecutarSql(SQL, CStr(saldo), dsCC.Tables("Tabla").Rows(0).Item("CodCliente").ToString)
                        SQL = "DELETE FROM ClientesCC WHERE Idventa = ?"
                        EjecutarSql(SQL, Val(IdVenta.Text))
                    End If
                    ' After the confirmation message, the details panel is hidden and
                    ' Button1_Click runs with the same sender and arguments.
                    MsgBox("La Venta fue eliminida correctamente")
                    GroupBox4.Visible = False
                    Button1_Click(sender, e)
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Runs one non-query on the shared Funcionesbd.Conn. The values are bound to the "?" markers
    ''' in the order given, and AddWithValue infers each parameter type from the .NET value, so a
    ''' string is sent as text and a Val result as a number. The connection is opened only if it was
    ''' closed, and closed only in that case, even when the command throws. A caller that already
    ''' holds it open keeps it open. Using disposes the command but not the shared connection.
    ''' </summary>
    Private Sub EjecutarSql(consulta As String, ParamArray valores() As Object)
        Using cmd As New OleDb.OleDbCommand(consulta, Funcionesbd.Conn)
            For Each valor As Object In valores
                cmd.Parameters.AddWithValue("?", valor)
            Next
            Dim estabaAbierta As Boolean = cmd.Connection.State = ConnectionState.Open
            If Not estabaAbierta Then cmd.Connection.Open()
            Try
                cmd.ExecuteNonQuery()
            Finally
                If Not estabaAbierta Then cmd.Connection.Close()
            End Try
        End Using
    End Sub

End Class
