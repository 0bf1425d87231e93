' Edits the payment split of an existing sale and turns manually invoiced sales into electronic
' fiscal receipts. Button9_Click rewrites the cash, MercadoPago and card amounts in PagoVentas and
' rebuilds the sale's Caja rows. Button14_Click requests the fiscal receipt, prints it, stores it
' in CompAfip and marks the sale as "Fiscal". When Web is not "NO", both handlers send the whole
' PagoVentas row online through ActualizarPagoVentaAsync. The payment edit does this before
' touching the local database and aborts if it fails; fiscalization does it after the local
' writes. Every write goes through EjecutarComando on the shared Funcionesbd.Conn.
Imports MySql.Data.MySqlClient
Imports ClosedXML.Excel
Imports System.Drawing.Printing
Imports iTextSharp.text
Imports iTextSharp.text.pdf
Partial Public Class BuscarVentas
    Inherits System.Windows.Forms.Form

    Private Async Sub Button9_Click(sender As Object, e As EventArgs) Handles Button9.Click
        ' The edit only proceeds when the remaining-balance box holds exactly the text "0"; a
        ' value such as "0.00" falls through to the warning message.
        If TxtResto.Text = "0" Then

            ' Slots 0 to 4 hold the card type, entity, coupon, installments and the MercadoPago
            ' comments, each built from one DataGridView3 column.
            Dim TipTarje(7) As String
            ' The whole form is disabled while the awaited online call runs, so the button cannot
            ' be clicked again; each early exit below re-enables it.
            Enabled = False

            If CDbl(TImporte.Text) > 0 Then
                TipTarje(0) = ""
                TipTarje(1) = ""
                TipTarje(2) = ""
                TipTarje(3) = ""
                TipTarje(7) = ""
                ' The values of each card row are joined with "/". Two rows with types A and B,
                ' coupons 11 and 22, and blank installments in the second row give "A/B", "11/22"
                ' and "3/-".
                For i As Integer = 0 To DataGridView3.Rows.Count - 1
                    ' An empty slot 0 marks the first row, which starts the strings instead of
                    ' appending to them.
                    If TipTarje(0) = "" Then
                        TipTarje(0) = DataGridView3.Item(0, i).Value
                        TipTarje(1) = DataGridView3.Item(4, i).Value
                        TipTarje(2) = DataGridView3.Item(5, i).Value
                        TipTarje(4) = DataGridView3.Item(1, i).Value
                        ' A blank installments cell becomes "-" so every position in the joined
                        ' string still lines up with its card row.
                        If DataGridView3.Item(3, i).Value <> "" Then
                            TipTarje(3) = DataGridView3.Item(3, i).Value
                        Else
                            TipTarje(3) = "-"
                        End If
                    Else
                        TipTarje(0) = TipTarje(0) + "/" & DataGridView3.Item(0, i).Value
                        TipTarje(1) = TipTarje(1) + "/" & DataGridView3.Item(4, i).Value
                        TipTarje(2) = TipTarje(2) + "/" & DataGridView3.Item(5, i).Value
                        TipTarje(4) = TipTarje(4) + "/" & DataGridView3.Item(1, i).Value
                        If DataGridView3.Item(3, i).Value <> "" Then
                            TipTarje(3) = TipTarje(3) + "/" & DataGridView3.Item(3, i).Value
                        Else
                            TipTarje(3) = TipTarje(3) + "/" + "-"
                        End If
                    End If
                Next
            Else
                ' With no card amount, the same "NO" and "-" placeholders are stored that the
                ' local UPDATE writes in its non-card branch; the MercadoPago comments also become
                ' "-" here.
                TipTarje(0) = "NO"
                TipTarje(1) = "-"
                TipTarje(2) = "-"
                TipTarje(3) = "-"
                TipTarje(4) = "-"
            End If
            ' The online copy is updated first. A missing local row, an unsuccessful response or
            ' any exception shows the message and leaves the local tables unchanged.
            If Web <> "NO" Then
                Try
                    Dim dsW As New DataSet, daW As New OleDb.OleDbDataAdapter("Select * from PagoVentas where IdVenta = ?", Funcionesbd.Conn)
                    daW.SelectCommand.Parameters.AddWithValue("@IdVenta", CInt(IdVenta.Text))
                    dsW.Tables.Add("Tabla")
                    daW.Fill(dsW.Tables("Tabla"))
                    If dsW.Tables("Tabla").Rows.Count > 0 Then
                        ' Date, time, totals and invoice fields come from the stored row; only the
                        ' payment fields and the observations come from the form.
                        Dim fecha = DateTime.Parse(dsW.Tables("Tabla").Rows(0)("Fecha").ToString())
                        Dim ventaModificada = New PagoVentaDto With {
                            .IdVenta = CInt(IdVenta.Text),
                            .Fecha = fecha.Date.ToString("dd/MM/yyyy"),
                            .Hora = dsW.Tables("Tabla").Rows(0)("Hora").ToString(),
                            .TotalVta = CDec(dsW.Tables("Tabla").Rows(0)("TotalVta").ToString()),
                            .TotalDescuento = dsW.Tables("Tabla").Rows(0)("TotalDescuento").ToString(),
                            .TotalRecargo = dsW.Tables("Tabla").Rows(0)("TotalRecargo").ToString(),
                            .ImporteDescuento = dsW.Tables("Tabla").Rows(0)("ImporteDescuento").ToString(),
                            .ImporteRecargo = dsW.Tables("Tabla").Rows(0)("ImporteRecargo").ToString(),
                            .TotalFinal = CDec(dsW.Tables("Tabla").Rows(0)("TotalFinal").ToString()),
                            .PagoEfectivo = CDec(TxtEfect.Text),
                            .PagoMercadoPago = CDec(MImporte.Text),
                            .PagoTarjeta = CDec(TImporte.Text),
                            .TipoTarjeta = If(CDbl(TImporte.Text) > 0, TipTarje(0), "NO"),
                            .EntidadTarjeta = If(CDbl(TImporte.Text) > 0, TipTarje(1), "-"),
                            .CuponTarjeta = If(CDbl(TImporte.Text) > 0, TipTarje(2), "-"),
                            .CuotasTarjeta = If(CDbl(TImporte.Text) > 0, TipTarje(3), "-"),
                            .ComentariosMP = TipTarje(4),
                            .TipoFact = dsW.Tables("Tabla").Rows(0)("TipoFact").ToString(),
                            .NumeroFact = dsW.Tables("Tabla").Rows(0)("NumeroFact").ToString(),
                            .Observaciones = TxtObservaciones.Text}
                        ' The await returns to the UI thread; the form stays disabled until the
                        ' handler finishes.
                        Dim respuestaVenta = Await DratezoApiClient.ActualizarPagoVentaAsync(Web, CInt(IdVenta.Text), ventaModificada)
                        If Not respuestaVenta.Exitoso Then
                            MsgBox("Error en servidor online no se puede cambiar en este momento")
                            Enabled = True
                            Exit Sub
                        End If
                    Else
                        MsgBox("Error en servidor online no se puede cambiar en este momento")
                        Enabled = True
                        Exit Sub
                    End If
                Catch ex As Exception
                    MsgBox("Error en servidor online no se puede cambiar en este momento")
                    Enabled = True
                    Exit Sub
                End Try
            End If
            ' The provider binds the "?" placeholders by position, so the values passed to
            ' EjecutarComando must follow the SET order, with IdVenta last.
            Funcionesbd.SQL = "UPDATE PagoVentas SET "
            Funcionesbd.SQL = Funcionesbd.SQL + "PagoEfectivo = ?, "
            Funcionesbd.SQL = Funcionesbd.SQL + "PagoMercadoPago = ?, "
            Funcionesbd.SQL = Funcionesbd.SQL + "PagoTarjeta = ?, "
            Funcionesbd.SQL = Funcionesbd.SQL + "TipoTarjeta = ?, "
            Funcionesbd.SQL = Funcionesbd.SQL + "EntidadTarjeta = ?, "
            Funcionesbd.SQL = Funcionesbd.SQL + "CuponTarjeta = ?, "
            Funcionesbd.SQL = Funcionesbd.SQL + "CuotasTarjeta = ?, "
            Funcionesbd.SQL = Funcionesbd.SQL + "ComentariosMP = ? "
            Funcionesbd.SQL = Funcionesbd.SQL + "WHERE IdVenta = ?"
            ' The card branch stores the joined grid strings. Otherwise fixed placeholders are
            ' written, and only the comments slot comes from TipTarje.
            If CDbl(TImporte.Text) > 0 Then
                EjecutarComando(Funcionesbd.SQL, TxtEfect.Text, MImporte.Text, TImporte.Text, TipTarje(0), TipTarje(1), TipTarje(2), TipTarje(3), TipTarje(4), CInt(IdVenta.Text))
            Else
                EjecutarComando(Funcionesbd.SQL, TxtEfect.Text, MImporte.Text, TImporte.Text, "NO", "-", "-", "-", TipTarje(4), CInt(IdVenta.Text))
            End If

            ' All Caja rows for the sale are deleted and then re-created, one per payment method
            ' with a positive amount. For example, cash 500, card 0 and MercadoPago 300 leave two
            ' rows: Efectivo 500 and MercadoPago 300.
            Funcionesbd.SQL = "DELETE FROM Caja WHERE Idventa = ?"
            EjecutarComando(Funcionesbd.SQL, CInt(IdVenta.Text))
            If CDbl(TxtEfect.Text) > 0 Then
                Funcionesbd.SQL = "Insert into Caja (IdVenta, Fecha, Hora, Descripcion, TipoCaja, Ingreso, Egreso, Cierre, Usuario) "
                Funcionesbd.SQL = Funcionesbd.SQL + "values (?,?,?,'Venta de Productos o Servicios','Efectivo',?,'0','NO',?)"
                ' Each row gets the current date and time, not the sale's, with Egreso '0', Cierre
                ' 'NO' and the logged-in user from the MDI parent.
                EjecutarComando(Funcionesbd.SQL, IdVenta.Text, CStr(Date.Now.Date), TimeString, TxtEfect.Text, MDIParent1.Usuario.Text)
            End If
            If CDbl(TImporte.Text) > 0 Then
                Funcionesbd.SQL = "Insert into Caja (IdVenta, Fecha, Hora, Descripcion, TipoCaja, Ingreso, Egreso, Cierre, Usuario) "
                Funcionesbd.SQL = Funcionesbd.SQL + "values (?,?,?,'Venta de Productos o Servicios','Tarjeta',?,'0','NO',?)"
                EjecutarComando(Funcionesbd.SQL, IdVenta.Text, CStr(Date.Now.Date), TimeString, TImporte.Text, MDIParent1.Usuario.Text)
            End If

            If CDbl(MImporte.Text) > 0 Then
                Funcionesbd.SQL = "Insert into Caja (IdVenta, Fecha, Hora, Descripcion, TipoCaja, Ingreso, Egreso, Cierre, Usuario) "
                Funcionesbd.SQL = Funcionesbd.SQL + "values (?,?,?,'Venta de Productos o Servicios','MercadoPago',?,'0','NO',?)"
                EjecutarComando(Funcionesbd.SQL, IdVenta.Text, CStr(Date.Now.Date), TimeString, MImporte.Text, MDIParent1.Usuario.Text)
            End If
            MsgBox("Se modificó correctamente")
            ' Hides the payment panel and re-enables the action buttons.
            GroupBox7.Visible = False
            Button3.Enabled = True
            Button5.Enabled = True
            Button2.Enabled = True
            Button10.Enabled = True
            Button4.Enabled = True

        Else
            MsgBox("El resto tiene q ser 0")
        End If
        Enabled = True

    End Sub
    ''' <summary>
    ''' Sends a manually invoiced sale for fiscalization, prints the receipt, records it and then
    ''' syncs the updated sale online.
    ''' </summary>
    Private Async Sub Button14_Click(sender As Object, e As EventArgs) Handles Button14.Click
        Dim resp As String
        Dim Impresora = Me.Impresora
        ' Only the two electronic printer modes, on sales still marked "Manual", can be
        ' fiscalized. After fiscalization TipoFact becomes "Fiscal", so a second click does
        ' nothing.
        If (Impresora = "AFIP ELECTRONICA" And TipoFact.Text = "Manual") Or (Impresora = "AFIP ELECTRONICA FACT" And TipoFact.Text = "Manual") Then
            resp = MsgBox("Esta seguro que desea fiscalizar esta venta? No se puede deshacer", MsgBoxStyle.YesNoCancel, "Confirmación")
            If resp = MsgBoxResult.Yes Then
                Enabled = False
                ' FF(0) holds the billing category, FF(1) the customer name and FF(2) the
                ' document. A "-" customer, or a lookup that does not return exactly one row,
                ' falls back to "Consumidor Final" with document "1".
                If Cliente.Text <> "-" Then
                    Dim dsC As New DataSet, daC As New OleDb.OleDbDataAdapter("Select * from Clientes where CodCliente = ?", Funcionesbd.Conn)
                    daC.SelectCommand.Parameters.AddWithValue("@CodCliente", Cliente.Text)
                    dsC.Tables.Add("Tabla")
                    daC.Fill(dsC.Tables("Tabla"))
                    ' The connection is closed after the fill; EjecutarComando reopens it for each
                    ' later write.
                    Funcionesbd.Conn.Close()
                    If dsC.Tables("Tabla").Rows.Count = 1 Then
                        FF(0) = dsC.Tables("Tabla").Rows(0)("Facturacion").ToString
                        FF(1) = dsC.Tables("Tabla").Rows(0)("DescCliente").ToString
                        FF(2) = dsC.Tables("Tabla").Rows(0)("Documento").ToString
                        If FF(2) = "" Then
                            FF(2) = "1"
                        End If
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
                ' The printing and recording steps run only if Fcontrol is True after this call.
                FactAfip2(Puerto)
                If Fcontrol = True Then
                    If Impresora = "AFIP ELECTRONICA" Then
                        Dim pd As New PrintDocument()
                        AddHandler pd.PrintPage, AddressOf PrintAfip2
                        pd.PrinterSettings.PrinterName = IP
                        ' PaperSize measures in hundredths of an inch, so the page is 2.8 inches
                        ' wide and MAX_COMMAND units tall.
                        Dim ps As New PaperSize("Custom Paper Size", 280, MAX_COMMAND)
                        pd.PrinterSettings.DefaultPageSettings.PaperSize = ps
                        pd.Print()

                    ElseIf Impresora = "AFIP ELECTRONICA FACT" Then
                        PrintFactAfip2(Puerto)
                    End If
                    Dim Subt As String
                    Dim Iva As String
                    ' The final total is split assuming 21% VAT: 121.00 gives Subt 100.00 and Iva
                    ' 21.00, so rounding leaves the two parts summing to the total.
                    Subt = FormatNumber(CDbl(TotFinal.Text) / 1.21, 2, TriState.UseDefault, TriState.UseDefault, TriState.UseDefault)
                    Iva = FormatNumber(CDbl(TotFinal.Text) - CDbl(Subt), 2, TriState.UseDefault, TriState.UseDefault, TriState.UseDefault)
                    ' Asterisks are removed from Fdatos(4) before it is stored as the barcode.
                    Fdatos(4) = Fdatos(4).Replace("*", "")
                    Funcionesbd.SQL = "Insert into CompAfip (IdVenta, Fecha, TipoComp, Neto, Iva, Total, CAE, VencCAE, PuntoVta, NumeroComp, CodBarras, TipoDoc, NumDoc, ApellidoyNombre) "
                    Funcionesbd.SQL = Funcionesbd.SQL + "values (?,?,?,?,?,?,?,?,?,?,?,?,?,?)"
                    ' Fdatos slots map to columns as follows: 5 TipoComp, 1 CAE, 2 VencCAE, 3
                    ' NumeroComp, 4 CodBarras, 6 TipoDoc, 7 NumDoc. Puerto is stored as the point
                    ' of sale.
                    EjecutarComando(Funcionesbd.SQL, IdVenta.Text, CStr(Date.Now.Date), Fdatos(5), Subt, Iva, TotFinal.Text, Fdatos(1), Fdatos(2), CStr(Puerto), Fdatos(3), Fdatos(4), Fdatos(6), Fdatos(7), FF(1))
                    Funcionesbd.SQL = "UPDATE PagoVentas SET "
                    Funcionesbd.SQL = Funcionesbd.SQL + "Fecha = ?, "
                    Funcionesbd.SQL = Funcionesbd.SQL + "Hora = ?, "
                    Funcionesbd.SQL = Funcionesbd.SQL + "TipoFact = ?, "
                    Funcionesbd.SQL = Funcionesbd.SQL + "NumeroFact = ? "
                    Funcionesbd.SQL = Funcionesbd.SQL + "WHERE IdVenta = ?"
                    ' The sale's date and time are reset to now, and its invoice number becomes
                    ' the fiscal receipt number.
                    EjecutarComando(Funcionesbd.SQL, CStr(Date.Now.Date), TimeString, "Fiscal", Fdatos(3), CInt(IdVenta.Text))
                    ' This sync runs after the local writes, so a failure here only warns that the
                    ' sale is saved locally. If no row is found, nothing is sent and no message is
                    ' shown.
                    If Web <> "NO" Then

                        Try
                            Dim dsW As New DataSet, daW As New OleDb.OleDbDataAdapter("Select * from PagoVentas where IdVenta = ?", Funcionesbd.Conn)
                            daW.SelectCommand.Parameters.AddWithValue("@IdVenta", CInt(IdVenta.Text))
                            dsW.Tables.Add("Tabla")
                            daW.Fill(dsW.Tables("Tabla"))
                            If dsW.Tables("Tabla").Rows.Count > 0 Then
                                Dim fecha = DateTime.Parse(dsW.Tables("Tabla").Rows(0)("Fecha").ToString())
                                ' Every field comes from the freshly updated local row, so the
                                ' online copy gets the new "Fiscal" type, number, date and time.
                                Dim ventaModificada = New PagoVentaDto With {
                                .IdVenta = CInt(IdVenta.Text),
                                .Fecha = fecha.Date.ToString("dd/MM/yyyy"),
                                .Hora = dsW.Tables("Tabla").Rows(0)("Hora").ToString(),
                                .TotalVta = CDec(dsW.Tables("Tabla").Rows(0)("TotalVta").ToString()),
                                .TotalDescuento = dsW.Tables("Tabla").Rows(0)("TotalDescuento").ToString(),
                                .TotalRecargo = dsW.Tables("Tabla").Rows(0)("TotalRecargo").ToString(),
                                .ImporteDescuento = dsW.Tables("Tabla").Rows(0)("ImporteDescuento").ToString(),
                                .ImporteRecargo = dsW.Tables("Tabla").Rows(0)("ImporteRecargo").ToString(),
                                .TotalFinal = CDec(dsW.Tables("Tabla").Rows(0)("TotalFinal").ToString()),
                                .PagoEfectivo = CDec(dsW.Tables("Tabla").Rows(0)("PagoEfectivo").ToString()),
                                .PagoMercadoPago = CDec(dsW.Tables("Tabla").Rows(0)("PagoMercadoPago").ToString()),
                                .PagoTarjeta = CDec(dsW.Tables("Tabla").Rows(0)("PagoTarjeta").ToString()),
                                .TipoTarjeta = dsW.Tables("Tabla").Rows(0)("TipoTarjeta").ToString(),
                                .EntidadTarjeta = dsW.Tables("Tabla").Rows(0)("EntidadTarjeta").ToString(),
                                .CuponTarjeta = dsW.Tables("Tabla").Rows(0)("CuponTarjeta").ToString(),
                                .CuotasTarjeta = dsW.Tables("Tabla").Rows(0)("CuotasTarjeta").ToString(),
                                .ComentariosMP = dsW.Tables("Tabla").Rows(0)("ComentariosMP").ToString(),
                                .TipoFact = dsW.Tables("Tabla").Rows(0)("TipoFact").ToString(),
                                .NumeroFact = dsW.Tables("Tabla").Rows(0)("NumeroFact").ToString(),
                                .Observaciones = dsW.Tables("Tabla").Rows(0)("Observaciones").ToString()}
                                Dim respuestaVenta = Await DratezoApiClient.ActualizarPagoVentaAsync(Web, CInt(IdVenta.Text), ventaModificada)
                                If Not respuestaVenta.Exitoso Then
                                    MsgBox("Error en servidor online no se pudo cambiar la venta, pero si quedo registrada localmente")
                                    Enabled = True
                                    ' The unsuccessful-response path re-enables the form and exits
                                    ' here; the exception path continues to the re-enable below.
                                    Exit Sub
                                End If
                            End If
                        Catch ex As Exception
                            MsgBox("Error en servidor online no se pudo cambiar la venta, pero si quedo registrada localmente")
                        End Try
                    End If
                End If
                Enabled = True
            End If
        Else
            Enabled = True
        End If
    End Sub

    ''' <summary>
    ''' Runs one non-query, binding each value in order to the "?" placeholders of sql. A Nothing
    ''' value is sent as an empty string.
    ''' </summary>
    Private Sub EjecutarComando(sql As String, ParamArray valores() As Object)
        Using cmd As New OleDb.OleDbCommand(sql, Funcionesbd.Conn)
            For Each valor As Object In valores
                ' The parameter name is ignored for "?" placeholders; only the order in which
                ' values are added matters.
                cmd.Parameters.AddWithValue("?", If(valor, CObj("")))
            Next
            ' The connection is opened only if it is not already open, and closed only if this
            ' call opened it, so a connection the caller left open stays open.
            Dim abrir As Boolean = Funcionesbd.Conn.State <> ConnectionState.Open
            If abrir Then Funcionesbd.Conn.Open()
            Try
                ' Finally closes the connection even if the command throws; the exception still
                ' reaches the calling handler.
                cmd.ExecuteNonQuery()
            Finally
                If abrir Then Funcionesbd.Conn.Close()
            End Try
        End Using
    End Sub

End Class
