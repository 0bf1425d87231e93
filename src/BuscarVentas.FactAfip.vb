' Lists sales in DataGridView1, exports that grid to an Excel workbook, opens one sale and its
' PagoVentas record in the GroupBox4 panel, and requests an electronic voucher authorization from
' the AFIP web service. FactAfip reads TotFinal and NroFact from the panel's text boxes, so those
' boxes must hold the chosen sale's values before it runs. FactAfip renews the shared Token and
' Sign in Funcionesbd when the stored expiry has passed. It then builds a one-voucher request, and
' on approval derives a barcode with a check digit. Its results go to Fdatos and to the flag
' Fcontrol.
Imports System.Data.OleDb
Imports ClosedXML.Excel
Imports HasarImpresoraFiscal
Imports System.Data.SqlClient
Imports System.Linq
Imports MySql.Data.MySqlClient
Imports DrateZo.WSFE

Partial Public Class BuscarVentas
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Compared against "AFIP ELECTRONICA FACT" and "AFIP ELECTRONICA" when a sale is opened, to
    ''' decide whether Button14 and Button15 appear.
    ''' </summary>
    Dim Impresora As String
    ''' <summary>
    ''' The value "Monotributo" makes FactAfip use voucher type 013 and send the total with no tax
    ''' split; any other value takes the 003/008 branch, which divides the total by 1.21.
    ''' </summary>
    Dim Velocidad As String
    ''' <summary>
    ''' Outcome of the last FactAfip call: True once the service answered without an exception, and
    ''' False after a missing document, a rejected result or any exception.
    ''' </summary>
    Dim Fcontrol As Boolean

    Friend WithEvents DataGridView1 As System.Windows.Forms.DataGridView
    Friend WithEvents GroupBox4 As System.Windows.Forms.GroupBox
    Friend WithEvents DataGridView2 As System.Windows.Forms.DataGridView
    Friend WithEvents MP As System.Windows.Forms.TextBox
    Friend WithEvents Tarjeta As System.Windows.Forms.TextBox
    Friend WithEvents Efect As System.Windows.Forms.TextBox
    Friend WithEvents TotFinal As System.Windows.Forms.TextBox
    Friend WithEvents Recarg As System.Windows.Forms.TextBox
    Friend WithEvents Desc As System.Windows.Forms.TextBox
    Friend WithEvents TotVta As System.Windows.Forms.TextBox
    Friend WithEvents Hora As System.Windows.Forms.TextBox
    Friend WithEvents Fecha As System.Windows.Forms.TextBox
    Friend WithEvents NroFact As System.Windows.Forms.TextBox
    Friend WithEvents TipoFact As System.Windows.Forms.TextBox
    Friend WithEvents TipoTarj As System.Windows.Forms.TextBox
    Friend WithEvents IdVenta As System.Windows.Forms.Label
    Friend WithEvents ComentarioMP As System.Windows.Forms.TextBox
    Friend WithEvents CuotasTarj As System.Windows.Forms.TextBox
    Friend WithEvents CuponTarj As System.Windows.Forms.TextBox
    Friend WithEvents EntidadTarj As System.Windows.Forms.TextBox
    Friend WithEvents ImpRec As System.Windows.Forms.TextBox
    Friend WithEvents ImpDesc As System.Windows.Forms.TextBox

#Region "AFIP"

    ''' <summary>
    ''' Credentials sent with both service calls in FactAfip; rebuilt on every call from the CUIT
    ''' and whatever Funcionesbd.Tok and Sig hold at that moment.
    ''' </summary>
    Public Property authRequest() As FEAuthRequest
#End Region

    ''' <summary>
    ''' Copies every non-new row of DataGridView1 into a DataTable whose columns take the grid's
    ''' header texts, then saves it as sheet "Datos". Cancelling the dialog does nothing. Any
    ''' failure, including a duplicate header text that DataTable rejects as a column name, is shown
    ''' in a message box instead of raised.
    ''' </summary>
    Private Sub Button8_Click(sender As Object, e As EventArgs) Handles Button8.Click
        Try
            ' Crear un cuadro de diálogo para guardar el archivo
            Dim saveFileDialog As New SaveFileDialog()
            saveFileDialog.Filter = "Excel Workbook (*.xlsx)|*.xlsx"
            saveFileDialog.Title = "Guardar archivo Excel"

            ' Mostrar el cuadro de diálogo y verificar si el usuario presionó "Aceptar"
            If saveFileDialog.ShowDialog() = DialogResult.OK Then
                ' Aquí se inicia el proceso de exportación solo si se selecciona un archivo
                Dim dataTableExport As New DataTable()

                ' Agregar los encabezados de columnas al DataTable
                For Each column As DataGridViewColumn In DataGridView1.Columns
                    dataTableExport.Columns.Add(column.HeaderText)
                Next

                ' Llenar el DataTable con los datos del DataGridView
                For Each dr As DataGridViewRow In DataGridView1.Rows
                    If Not dr.IsNewRow Then
                        Dim dataRow As DataRow = dataTableExport.NewRow()
                        For i As Integer = 0 To DataGridView1.Columns.Count - 1
                            ' Cells are copied by position, so the DataTable column order follows
                            ' the grid's column order; a Nothing cell becomes an empty string.
                            dataRow(i) = If(dr.Cells(i).Value IsNot Nothing, dr.Cells(i).Value.ToString(), "")
                        Next
                        dataTableExport.Rows.Add(dataRow)
                    End If
                Next

                ' Convertir el DataTable a Excel
                Using workbook As New XLWorkbook()
                    workbook.Worksheets.Add(dataTableExport, "Datos")
                    workbook.SaveAs(saveFileDialog.FileName)
                End Using

                MessageBox.Show("Archivo exportado correctamente en: " & saveFileDialog.FileName)
            End If
        Catch ex As Exception
            MessageBox.Show("Error al exportar: " & ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Pressing Enter in this search box runs the same search as Button1, passing the text box as
    ''' sender.
    ''' </summary>
    Private Sub Dato1_KeyPress(ByVal sender As Object, ByVal e As KeyPressEventArgs) Handles Dato1.KeyPress
        If e.KeyChar = ChrW(Keys.Enter) Then
            Button1_Click(sender, e)
        End If
    End Sub

    ''' <summary>
    ''' The same Enter shortcut as Dato1, so either search field triggers Button1's search.
    ''' </summary>
    Private Sub Dato2_KeyPress(ByVal sender As Object, ByVal e As KeyPressEventArgs) Handles Dato2.KeyPress
        If e.KeyChar = ChrW(Keys.Enter) Then
            Button1_Click(sender, e)
        End If
    End Sub

    Private Sub DataGridView1_CellDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DataGridView1.CellDoubleClick
        ' A click on the header row reports index -1 and has no sale to open.
        If e.RowIndex = -1 Then Exit Sub

        GroupBox4.Location = New Point(10, 12)
        GroupBox4.Visible = True

        ' The sale id from column 0 of the clicked row is spliced into the query text; with no
        ' wildcard characters in it, LIKE behaves as an exact match.
        Llenar2("Select * from ventas where IdVenta like '" & Me.DataGridView1.Item(0, e.RowIndex).Value.ToString & "'")
        IdVenta.Text = Me.DataGridView1.Item(0, e.RowIndex).Value.ToString
        ' Reads column 11 of the first row of DataGridView2, so that grid must already hold at
        ' least one row when this line runs.
        Cliente.Text = Me.DataGridView2.Item(11, 0).Value.ToString

        Dim DSVenta As New DataSet
        ' OleDb binds '?' markers by position, so the name given to AddWithValue plays no part in
        ' matching.
        Dim DAVenta As New OleDbDataAdapter("Select * from PagoVentas where IdVenta like ?", Conn)
        DAVenta.SelectCommand.Parameters.AddWithValue("@IdVenta", Me.DataGridView1.Item(0, e.RowIndex).Value.ToString)
        DSVenta.Tables.Add("Tabla")
        DAVenta.Fill(DSVenta.Tables("Tabla"))

        ' Button14 shows only for a "Manual" sale under either electronic printer value; Button15
        ' below shows only for a "Fiscal" sale, and only under "AFIP ELECTRONICA".
        If Impresora = "AFIP ELECTRONICA FACT" Or Impresora = "AFIP ELECTRONICA" Then
            ' Rows(0) assumes the sale has a PagoVentas row; with none, the indexer throws, and
            ' with no handler here the exception leaves the event.
            If DSVenta.Tables("Tabla").Rows(0).Item("TipoFact").ToString = "Manual" Then
                Button14.Visible = True
            Else
                Button14.Visible = False
            End If
        Else
            Button14.Visible = False
        End If

        If Impresora = "AFIP ELECTRONICA" Then
            If DSVenta.Tables("Tabla").Rows(0).Item("TipoFact").ToString = "Fiscal" Then
                Button15.Visible = True
            Else
                Button15.Visible = False
            End If
        Else
            Button15.Visible = False
        End If

        Fecha.Text = Format(DSVenta.Tables("Tabla").Rows(0).Item("Fecha").ToString, "Short Date").ToString
        Hora.Text = DSVenta.Tables("Tabla").Rows(0).Item("Hora").ToString
        ' FormatNumber converts the string first, so an empty or non-numeric database value raises
        ' an exception here.
        TotVta.Text = FormatNumber(DSVenta.Tables("Tabla").Rows(0).Item("TotalVta").ToString, 2)
        Desc.Text = DSVenta.Tables("Tabla").Rows(0).Item("TotalDescuento").ToString
        Recarg.Text = DSVenta.Tables("Tabla").Rows(0).Item("TotalRecargo").ToString
        ImpDesc.Text = FormatNumber(DSVenta.Tables("Tabla").Rows(0).Item("ImporteDescuento").ToString, 2)
        ImpRec.Text = FormatNumber(DSVenta.Tables("Tabla").Rows(0).Item("ImporteRecargo").ToString, 2)
        ' FactAfip later parses this formatted text with CDbl, so the amount shown here is the
        ' amount invoiced.
        TotFinal.Text = FormatNumber(DSVenta.Tables("Tabla").Rows(0).Item("TotalFinal").ToString, 2)

        Efect.Text = FormatNumber(DSVenta.Tables("Tabla").Rows(0).Item("PagoEfectivo").ToString, 2)
        Tarjeta.Text = FormatNumber(DSVenta.Tables("Tabla").Rows(0).Item("PagoTarjeta").ToString, 2)
        MP.Text = FormatNumber(DSVenta.Tables("Tabla").Rows(0).Item("PagoMercadoPago").ToString, 2)

        TipoTarj.Text = DSVenta.Tables("Tabla").Rows(0).Item("TipoTarjeta").ToString
        TipoFact.Text = DSVenta.Tables("Tabla").Rows(0).Item("TipoFact").ToString
        ' FactAfip reads this box with CLng as the associated voucher number.
        NroFact.Text = DSVenta.Tables("Tabla").Rows(0).Item("NumeroFact").ToString
        EntidadTarj.Text = DSVenta.Tables("Tabla").Rows(0).Item("EntidadTarjeta").ToString
        CuponTarj.Text = DSVenta.Tables("Tabla").Rows(0).Item("CuponTarjeta").ToString
        CuotasTarj.Text = DSVenta.Tables("Tabla").Rows(0).Item("CuotasTarjeta").ToString
        ComentarioMP.Text = DSVenta.Tables("Tabla").Rows(0).Item("ComentariosMP").ToString
        TxtObservaciones.Text = DSVenta.Tables("Tabla").Rows(0).Item("Observaciones").ToString

    End Sub

    Private Sub Button4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button4.Click
        ' Only hides the panel; the loaded values stay in the boxes until another sale is opened.
        GroupBox4.Visible = False

    End Sub

    Private Sub DataGridView1_CellContentClick(sender As Object, e As DataGridViewCellEventArgs) Handles DataGridView1.CellContentClick

    End Sub

    ''' <summary>
    ''' Requests authorization for one voucher at point of sale PVta. It first renews the login when
    ''' the stored expiry has passed, then picks voucher and document types from Velocidad and FF.
    ''' It asks the service for the last authorized number, uses the next one and sends the request.
    ''' On approval it stores the CAE, due date and number in Fdatos and draws a barcode; on
    ''' rejection it joins every observation, error and event into one message.
    ''' </summary>
    Private Sub FactAfip(PVta As String)
        Dim venc As String = Funcionesbd.Vencimiento
        Dim cuit, tipoComprobante, tipoDocumento, nroDocumento As String
        Dim condicionIva As Integer
        Dim fechaActual As DateTime = DateTime.Now
        fechaActual = fechaActual.AddMinutes(0)

        ' Compares strings: text in the "s" format sorts in the same order as the times it
        ' encodes, so the test holds only if Vencimiento is stored in that same layout.
        If venc < fechaActual.ToString("s") Then
            Dim rutaCertificado As String = Application.StartupPath & "\Certificado\certificado.pfx"
            Funcionesbd.l = New LoginClass("wsfe", url, rutaCertificado, "<certificate-password>")
            Funcionesbd.l.hacerLogin()
            ' With no token from the login, the first row of factelectronica supplies Token, Sign
            ' and Vencimiento instead, so that table must hold at least one row.
            If Funcionesbd.l.Token = Nothing Then
                Dim DSFact As New DataSet
                Dim DAFact As New OleDbDataAdapter("Select * from factelectronica", Funcionesbd.Conn)
                DSFact.Tables.Add("Tabla")
                DAFact.Fill(DSFact.Tables("Tabla"))
                Funcionesbd.Conn.Close()
                Funcionesbd.Tok = DSFact.Tables("Tabla").Rows(0).Item("Token").ToString
                Funcionesbd.Sig = DSFact.Tables("Tabla").Rows(0).Item("Sign").ToString
                Funcionesbd.Vencimiento = DSFact.Tables("Tabla").Rows(0).Item("Vencimiento").ToString
            Else
                Funcionesbd.Tok = Funcionesbd.l.Token
                Funcionesbd.Sig = Funcionesbd.l.Sign
            End If
            ' The UPDATE has no WHERE clause, so it targets every row of FactElectronica; the text
            ' is left in Funcionesbd.SQL before Conectarse is called.
            Funcionesbd.SQL = "UPDATE FactElectronica SET "
            Funcionesbd.SQL = Funcionesbd.SQL & "Token = '" & Funcionesbd.Tok & "', "
            Funcionesbd.SQL = Funcionesbd.SQL & "Sign = '" & Funcionesbd.Sig & "', "
            Funcionesbd.SQL = Funcionesbd.SQL & "Vencimiento = '" & Funcionesbd.Vencimiento & "'"
            Funcionesbd.Conectarse()
        End If

        ' Dashes are stripped so that CLng can parse the CUIT below; for example, 20-12345678-9
        ' becomes 20123456789.
        cuit = DatosFiscales(1)
        cuit = cuit.Replace("-", "")

        ' When FF(0) is "001", the first branch is taken under either regime, and there an empty
        ' FF(2) ends the call with Fcontrol False before anything is sent.
        If Velocidad = "Monotributo" Then
            If FF(0) = "001" Then
                condicionIva = CondicionIVAReceptorInt("Resp Inscripto")
                tipoComprobante = "013"
                tipoDocumento = "80"
                If FF(2) = "" Then
                    MsgBox("El documento no puede estar vacio en responsable inscripto")
                    Fcontrol = False
                    Exit Sub
                End If
            Else
                condicionIva = CondicionIVAReceptorInt("Consumidor Final")
                tipoComprobante = "013"
                tipoDocumento = "96"
            End If
        Else
            If FF(0) = "001" Then
                condicionIva = CondicionIVAReceptorInt("Resp Inscripto")
                tipoComprobante = "003"
                tipoDocumento = "80"
                If FF(2) = "" Then
                    MsgBox("El documento no puede estar vacio en responsable inscripto")
                    Fcontrol = False
                    Exit Sub
                End If
            Else
                condicionIva = CondicionIVAReceptorInt("Consumidor Final")
                tipoComprobante = "008"
                tipoDocumento = "96"
            End If
        End If

        nroDocumento = FF(2)
        ' In the other branch, an empty document is replaced by type 99 and number 0.
        If nroDocumento = "" Then
            tipoDocumento = "99"
            nroDocumento = "0"
        End If

        ' Both sums start at 0 and are only accumulated in the barcode loop below.
        Dim sumaImpares, sumaPares As Integer
        Try
            authRequest = New FEAuthRequest()
            authRequest.Cuit = CLng(cuit)
            authRequest.Sign = Funcionesbd.Sig
            authRequest.Token = Funcionesbd.Tok

            Dim servicio As New Service()
            servicio.Url = "https://servicios1.afip.gov.ar/wsfev1/service.asmx?WSDL"
            ' Reuses the certificate held by Funcionesbd.l, which this method only assigns when
            ' the expiry test passes.
            servicio.ClientCertificates.Add(Funcionesbd.l.certificado)

            Dim request As New FECAERequest()
            Dim cabecera As New FECAECabRequest()
            Dim detalle As New FECAEDetRequest()
            Dim comprobanteAsoc As New CbteAsoc()

            ' CantReg 1 matches the single detail placed in FeDetReq.
            cabecera.CantReg = 1
            ' Int applied to the string gives a truncated number; for example, "3" gives 3.
            ' Non-numeric text throws and is caught by the outer Catch.
            cabecera.PtoVta = CInt(Int(PVta))
            cabecera.CbteTipo = CInt(Int(tipoComprobante))
            request.FeCabReq = cabecera

            With detalle
                .Concepto = 1
                .DocTipo = CInt(tipoDocumento)
                .DocNro = Long.Parse(nroDocumento)
                .CondicionIVAReceptorId = condicionIva
                .CondicionIVAReceptorIdSpecified = True

                comprobanteAsoc.Cuit = cuit
                ' CLng on an empty NroFact throws, ending the call with Fcontrol False.
                comprobanteAsoc.Nro = CLng(NroFact.Text)
                comprobanteAsoc.PtoVta = CInt(PVta)
                comprobanteAsoc.Tipo = CInt(FF(0))
                .CbtesAsoc = New CbteAsoc() {comprobanteAsoc}

                ' The next number comes from the last authorized one for this point of sale and
                ' type; for example, 41 gives 42 for both CbteDesde and CbteHasta.
                Dim ultimo As FERecuperaLastCbteResponse = servicio.FECompUltimoAutorizado(authRequest, CInt(Int(PVta)), CInt(Int(tipoComprobante)))
                Dim ultimoNro As Integer = ultimo.CbteNro
                .CbteDesde = ultimoNro + 1
                .CbteHasta = ultimoNro + 1
                fechaActual = DateTime.Now
                .CbteFch = fechaActual.ToString("yyyyMMdd")

                If Velocidad = "Monotributo" Then
                    .ImpNeto = CDbl(TotFinal.Text)
                    .ImpTotal = CDbl(TotFinal.Text)
                    .ImpTotConc = 0
                    .ImpOpEx = 0
                    .ImpTrib = 0
                Else
                    ' Splits the total: 121.00 / 1.21 gives neto 100.00, and iva is 121.00 -
                    ' 100.00 = 21.00. Taking iva as the remainder keeps neto plus iva equal to the
                    ' total after rounding.
                    Dim neto As String = FormatNumber(CDbl(TotFinal.Text) / 1.21, 2)
                    Dim iva As String = FormatNumber(CDbl(TotFinal.Text) - CDbl(neto), 2)
                    .ImpNeto = CDbl(neto)
                    .ImpIVA = CDbl(iva)
                    .ImpTotal = CDbl(TotFinal.Text)
                    .ImpTotConc = 0
                    .ImpOpEx = 0
                    .ImpTrib = 0

                    ' The single rate entry repeats the header's base and amount, so the two stay
                    ' consistent.
                    Dim alicuota As New AlicIva()
                    alicuota.Id = 5
                    alicuota.BaseImp = CDbl(neto)
                    alicuota.Importe = CDbl(iva)
                    .Iva = New AlicIva() {alicuota}
                End If

                .MonId = "PES"
                .MonCotiz = 1
                .MonCotizSpecified = True
            End With

            request.FeDetReq = New FECAEDetRequest() {detalle}

            Dim respuesta As FECAEResponse = servicio.FECAESolicitar(authRequest, request)

            ' The CAE, due date and number are written only when detail data came back; slots 5 to
            ' 7 are written either way.
            If respuesta.FeDetResp IsNot Nothing Then
                Fdatos(1) = respuesta.FeDetResp(0).CAE
                Fdatos(2) = respuesta.FeDetResp(0).CAEFchVto
                Fdatos(3) = CStr(respuesta.FeDetResp(0).CbteDesde)
            End If
            Fdatos(5) = tipoComprobante
            Fdatos(6) = tipoDocumento
            Fdatos(7) = nroDocumento
            ' Set before the result is checked; the rejection branch below resets it to False.
            Fcontrol = True

            If respuesta.FeCabResp IsNot Nothing AndAlso respuesta.FeCabResp.Resultado = "A" Then
                Try
                    Dim tamano As Single = 0
                    tamano = Convert.ToSingle("30")
                    Dim imagen As Bitmap = Nothing
                    ' The point of sale is padded to five digits for the barcode; for example, "3"
                    ' becomes "00003".
                    PVta = PVta.PadLeft(5, "0"c)
                    Dim codigoBarras As String = cuit & tipoComprobante & PVta & respuesta.FeDetResp(0).CAE & respuesta.FeDetResp(0).CAEFchVto
                    Dim digito As Integer

                    ' Positions count from 1, so the first character goes into the odd sum. A
                    ' non-digit makes CDbl throw, and the inner Catch shows it, leaving Fdatos(4)
                    ' unset.
                    For i As Integer = 1 To codigoBarras.Length
                        If i Mod 2 <> 0 Then
                            sumaImpares = CInt(sumaImpares + CDbl(Mid(codigoBarras, i, 1)))
                        Else
                            sumaPares = CInt(sumaPares + CDbl(Mid(codigoBarras, i, 1)))
                        End If
                    Next

                    sumaImpares = sumaImpares * 3
                    sumaImpares = sumaImpares + sumaPares
                    digito = 0
                    ' Adds one until the weighted sum reaches a multiple of 10, and the number of
                    ' steps is the check digit. For "1234", the odd sum is 1+3=4 and the even sum
                    ' is 2+4=6; 4*3+6=18 takes two steps to reach 20, so the digit is 2.
                    Do While Not (Int(sumaImpares / 10) * 10 = sumaImpares)
                        sumaImpares = sumaImpares + 1
                        digito = digito + 1
                    Loop

                    ' Asterisks wrap the digits and check digit before drawing, and the same
                    ' wrapped string is kept in Fdatos(4).
                    codigoBarras = "*" & codigoBarras & CStr(digito) & "*"
                    imagen = Codigos.codigo25(codigoBarras, False, tamano)
                    If Not IsNothing(imagen) Then
                        PictureBox1.Image = imagen
                    End If
                    Fdatos(4) = codigoBarras
                Catch ex As Exception
                    MsgBox(ex.ToString)
                End Try
            Else
                Fcontrol = False
                Dim mensaje As String = ""
                ' Observations are read only from the first detail.
                If respuesta.FeDetResp IsNot Nothing AndAlso respuesta.FeDetResp(0).Observaciones IsNot Nothing Then
                    For Each obs As Obs In respuesta.FeDetResp(0).Observaciones
                        mensaje = mensaje & String.Format("Obs: {0} ({1})", obs.Msg, obs.Code) & vbCrLf
                    Next
                End If
                If respuesta.Errors IsNot Nothing Then
                    For Each err As Err In respuesta.Errors
                        mensaje = mensaje & String.Format("Er: {0}: {1}", err.Code, err.Msg) & vbCrLf
                    Next
                End If
                If respuesta.Events IsNot Nothing Then
                    For Each evt As Evt In respuesta.Events
                        mensaje = mensaje & String.Format("Ev: {0}: {1}", evt.Code, evt.Msg) & vbCrLf
                    Next
                End If
                MsgBox("Error para realizar comprobante: " & mensaje, MsgBoxStyle.OkOnly, "AFIP")
            End If
        Catch ex As Exception
            ' Catches failures from parsing, the login object and both service calls, and reports
            ' only the message.
            MsgBox(ex.Message)
            Fcontrol = False
        End Try
    End Sub

End Class
