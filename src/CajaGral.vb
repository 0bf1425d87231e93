Imports MySql.Data.MySqlClient
Imports System.Data.OleDb
Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.Shared
Imports System.Drawing.Printing
Imports ClosedXML.Excel

''' <summary>
''' Shows the cash-desk balances, totals a chosen date range and lets staff inspect single sales,
''' add manual cash movements and export the movement list. On load, Calcular sums the whole Caja
''' table into the four read-only balance boxes. Button1 loads the range's Caja rows into
''' DataGridView1 through Llenar, then builds the summary in DataGridView2 from that grid and from a
''' separate PagoVentas query. DataGridView1 is shared state: double-clicking a row reads its sale
''' id from column 1, and the Excel export copies whatever the grid currently holds. The hidden
''' IdVenta label keeps the sale being viewed, so the previous and next buttons step from it by one.
''' The manual-entry panel's LblTipo text, set by Button5 or Button2, decides in Button11 whether
''' the amount is stored as Ingreso or as Egreso.
''' </summary>
Public Class CajaGral

    ''' <summary>
    ''' Totals the chosen range in two passes. The first pass reads the Caja rows that Llenar has
    ''' just bound to DataGridView1. The second pass reads PagoVentas for the same dates and splits
    ''' the amounts by invoice type and by card issuer.
    ''' </summary>
    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        Dim TotFact, TotFactManual As Double
        ' Slot 1 accumulates income, slot 2 expenses and slot 0 the net. The T and M arrays below
        ' use the same layout for card and Mercado Pago.
        Dim Ingresos(2) As Double 'Para uso del Efectivo
        Dim IngresosT(2) As Double 'Para uso de Tarjeta
        Dim IngresosM(2) As Double 'Para uso de Mercado Pago
        Dim totTransf As Double
        ' The dates are written as MM/dd/yyyy between # signs, the date-literal form OleDb passes
        ' to the database. Both ends of the range are inclusive, and rows come back in id order.
        Llenar("Select * from Caja where Fecha >= #" & Format(DateTimePicker1.Value, "MM\/dd\/yyyy") & "# and Fecha <= #" & Format(DateTimePicker2.Value, "MM\/dd\/yyyy") & "# order by id")

        ' Clears the previous summary so that a new search does not stack its rows under the old
        ' ones.
        DataGridView2.Rows.Clear()

        If DataGridView1.Rows.Count > 0 Then
            For i = 0 To DataGridView1.Rows.Count - 1
                ' Columns are read by position from the Select * result: 5 is the cash type, 6 the
                ' income and 7 the expense. Reordering the Caja table's columns would shift these
                ' indexes.
                If DataGridView1.Item(5, i).Value.ToString = "Efectivo" Then
                    ' The cell text is converted to Double implicitly as it is added. A blank or
                    ' non-numeric cell raises a conversion error.
                    Ingresos(1) = Ingresos(1) + DataGridView1.Item(6, i).Value.ToString
                    Ingresos(2) = Ingresos(2) + DataGridView1.Item(7, i).Value.ToString
                End If
                If DataGridView1.Item(5, i).Value.ToString = "Tarjeta" Then
                    IngresosT(1) = IngresosT(1) + DataGridView1.Item(6, i).Value.ToString
                    IngresosT(2) = IngresosT(2) + DataGridView1.Item(7, i).Value.ToString
                End If
                If DataGridView1.Item(5, i).Value.ToString = "MercadoPago" Then
                    IngresosM(1) = IngresosM(1) + DataGridView1.Item(6, i).Value.ToString
                    IngresosM(2) = IngresosM(2) + DataGridView1.Item(7, i).Value.ToString
                End If
            Next
        End If

        DataGridView2.Rows.Add()
        DataGridView2.Item(0, DataGridView2.Rows.Count - 1).Value = "Ingreso Efectivo"
        DataGridView2.Item(1, DataGridView2.Rows.Count - 1).Value = FormatNumber(Ingresos(1), 2)

        DataGridView2.Rows.Add()
        DataGridView2.Item(0, DataGridView2.Rows.Count - 1).Value = "Egreso Efectivo"
        DataGridView2.Item(1, DataGridView2.Rows.Count - 1).Value = FormatNumber(Ingresos(2), 2)

        ' Net cash equals income minus expenses. For example, rows with income 100 and 50 and one
        ' expense of 30 show 150, 30 and 120.
        Ingresos(0) = Ingresos(1) - Ingresos(2)
        DataGridView2.Rows.Add()
        DataGridView2.Item(0, DataGridView2.Rows.Count - 1).Value = "Efectivo Total"
        ' With -1 decimals, FormatNumber falls back to the regional default digit count instead of
        ' a fixed 2.
        DataGridView2.Item(1, DataGridView2.Rows.Count - 1).Value = FormatNumber(Ingresos(0), -1)
        '-----------------------------------------
        '--------Cálculos del Total en Tarjeta----
        '-----------------------------------------
        '''''''INICIO
        DataGridView2.Rows.Add()
        DataGridView2.Item(0, DataGridView2.Rows.Count - 1).Value = "Ingreso Tarjeta"
        DataGridView2.Item(1, DataGridView2.Rows.Count - 1).Value = FormatNumber(IngresosT(1), 2)
        DataGridView2.Rows.Add()
        DataGridView2.Item(0, DataGridView2.Rows.Count - 1).Value = "Egreso Tarjeta"
        DataGridView2.Item(1, DataGridView2.Rows.Count - 1).Value = FormatNumber(IngresosT(2), 2)

        IngresosT(0) = IngresosT(1) - IngresosT(2)
        DataGridView2.Rows.Add()
        DataGridView2.Item(0, DataGridView2.Rows.Count - 1).Value = "Tarjeta Total"
        DataGridView2.Item(1, DataGridView2.Rows.Count - 1).Value = FormatNumber(IngresosT(0), -1)

        '''''''FIN

        '-----------------------------------------
        '--------Cálculos del Total en MercadoPago----
        '-----------------------------------------
        '''''''INICIO
        DataGridView2.Rows.Add()
        DataGridView2.Item(0, DataGridView2.Rows.Count - 1).Value = "Ingreso MercadoPago"
        DataGridView2.Item(1, DataGridView2.Rows.Count - 1).Value = FormatNumber(IngresosM(1), 2)
        DataGridView2.Rows.Add()
        DataGridView2.Item(0, DataGridView2.Rows.Count - 1).Value = "Egreso MercadoPago"
        DataGridView2.Item(1, DataGridView2.Rows.Count - 1).Value = FormatNumber(IngresosM(2), 2)

        IngresosM(0) = IngresosM(1) - IngresosM(2)
        DataGridView2.Rows.Add()
        DataGridView2.Item(0, DataGridView2.Rows.Count - 1).Value = "MercadoPago Total"
        DataGridView2.Item(1, DataGridView2.Rows.Count - 1).Value = FormatNumber(IngresosM(0), 2)

        '''''''FIN


        ' ''' Datos tarjeta ''''
        totTransf = 0
        ' Each table holds up to 11 issuers, indexed 0 to 10. Column 1 keeps the issuer name and
        ' column 2 its running total as text. Slots start as Nothing, and VB treats Nothing as
        ' equal to "", so an unused slot passes the empty test further down.
        Dim DataTarjCred(10, 2), DataTarjDeb(10, 2) As String

        Dim SQLTabla As String = "Select * from PagoVentas where Fecha >= #" & Format(DateTimePicker1.Value, "MM\/dd\/yyyy") & "# and Fecha <= #" & Format(DateTimePicker2.Value, "MM\/dd\/yyyy") & "#"

        Dim ds As New DataSet
        Dim da As New OleDbDataAdapter(SQLTabla, Conn)
        ds.Tables.Add("Tabla")
        da.Fill(ds.Tables("Tabla"))

        Dim porciones() As String
        Dim porciones2() As String
        Dim porciones3() As String
        Dim Cadena As String, pos As Boolean


        If ds.Tables("Tabla").Rows.Count > 0 Then
            For i = 0 To ds.Tables("Tabla").Rows.Count - 1
                ' Only the exact texts "Fiscal" and "Manual" are counted. Any other TipoFact still
                ' passes through the card breakdown but adds to neither invoice total.
                If ds.Tables("Tabla").Rows(i)("TipoFact").ToString = "Fiscal" Then
                    TotFact = TotFact + ds.Tables("Tabla").Rows(i)("PagoEfectivo").ToString
                    TotFact = TotFact + ds.Tables("Tabla").Rows(i)("PagoMercadoPago").ToString
                    TotFact = TotFact + ds.Tables("Tabla").Rows(i)("PagoTarjeta").ToString
                End If


                If ds.Tables("Tabla").Rows(i)("TipoFact").ToString = "Manual" Then
                    TotFactManual = TotFactManual + ds.Tables("Tabla").Rows(i)("PagoEfectivo").ToString
                    TotFactManual = TotFactManual + ds.Tables("Tabla").Rows(i)("PagoMercadoPago").ToString
                    TotFactManual = TotFactManual + ds.Tables("Tabla").Rows(i)("PagoTarjeta").ToString
                End If

                ' TipoTarjeta, EntidadTarjeta and the amount text are all split on "/" and matched
                ' by position. The j-th card type therefore goes with the j-th issuer and the j-th
                ' amount.
                Cadena = ds.Tables("Tabla").Rows(i)("TipoTarjeta").ToString
                porciones = Cadena.Split("/"c)

                Cadena = ds.Tables("Tabla").Rows(i)("EntidadTarjeta").ToString
                porciones2 = Cadena.Split("/"c)

                ' A single card type takes its amount from PagoTarjeta. A mixed payment takes one
                ' amount per part from ComentariosMP. For example, TipoTarjeta "CREDITO/DEBITO",
                ' EntidadTarjeta "A/B" and ComentariosMP "500/300" add 500 to credit issuer A and
                ' 300 to debit issuer B. If either list has fewer parts than TipoTarjeta, the
                ' indexing raises an error.
                If porciones.Length = 1 Then
                    Cadena = ds.Tables("Tabla").Rows(i)("PagoTarjeta").ToString
                Else
                    Cadena = ds.Tables("Tabla").Rows(i)("ComentariosMP").ToString
                End If
                porciones3 = Cadena.Split("/"c)

                For j = 0 To porciones.Length - 1
                    If porciones(j) = "CREDITO" Then
                        pos = False
                        ' Adds the amount to the slot whose name matches this issuer. When that
                        ' happens, pos records that no new slot is needed.
                        For x = 0 To 10
                            If DataTarjCred(x, 1) = porciones2(j) Then
                                DataTarjCred(x, 2) = CDbl(DataTarjCred(x, 2)) + CDbl(porciones3(j))
                                pos = True
                            End If
                        Next
                        If pos = False Then
                            ' Takes the first empty slot for a new issuer. The pos test stops the
                            ' loop from filling later empty slots too. If all 11 slots already
                            ' hold other names, the amount goes into no slot.
                            For y = 0 To 10
                                If DataTarjCred(y, 1) = "" And pos = False Then
                                    DataTarjCred(y, 1) = porciones2(j)
                                    DataTarjCred(y, 2) = CDbl(porciones3(j))
                                    pos = True
                                End If
                            Next
                        End If
                    End If


                    If porciones(j) = "DEBITO" Then
                        pos = False
                        For x1 = 0 To 10
                            If DataTarjDeb(x1, 1) = porciones2(j) Then
                                DataTarjDeb(x1, 2) = CDbl(DataTarjDeb(x1, 2)) + CDbl(porciones3(j))
                                pos = True
                            End If
                        Next
                        If pos = False Then
                            For y1 = 0 To 10
                                If DataTarjDeb(y1, 1) = "" And pos = False Then
                                    DataTarjDeb(y1, 1) = porciones2(j)
                                    DataTarjDeb(y1, 2) = CDbl(porciones3(j))
                                    pos = True
                                End If
                            Next
                        End If
                    End If

                    ' Transfers are not split by issuer, so they all add to one total.
                    If porciones(j) = "TRANSFERENCIA" Then
                        totTransf = totTransf + porciones3(j)

                    End If

                Next
            Next

            ' ''' Fin datos tarjeta ''

            DataGridView2.Rows.Add()
            ' The invoice and issuer rows are added only when PagoVentas returned rows for the
            ' range. Otherwise the summary ends after the Mercado Pago lines.
            DataGridView2.Item(0, DataGridView2.Rows.Count - 1).Value = "Total Factura Fiscal"
            DataGridView2.Item(1, DataGridView2.Rows.Count - 1).Value = FormatNumber(TotFact, 2)

            IngresosM(0) = IngresosM(1) - IngresosM(2)

            DataGridView2.Rows.Add()
            DataGridView2.Item(0, DataGridView2.Rows.Count - 1).Value = "Total Factura Manual"
            DataGridView2.Item(1, DataGridView2.Rows.Count - 1).Value = FormatNumber(TotFactManual, 2)

            DataGridView2.Rows.Add()
            DataGridView2.Item(0, DataGridView2.Rows.Count - 1).Value = "Tarj. de Crédito"
            DataGridView2.Item(1, DataGridView2.Rows.Count - 1).Value = "--------------"

            ' Lists only the slots that were filled, in the order in which each issuer first
            ' appeared in the range.
            For x = 0 To 10
                If DataTarjCred(x, 1) <> "" Then
                    DataGridView2.Rows.Add()
                    DataGridView2.Item(0, DataGridView2.Rows.Count - 1).Value = DataTarjCred(x, 1)
                    DataGridView2.Item(1, DataGridView2.Rows.Count - 1).Value = FormatNumber(DataTarjCred(x, 2), 2)
                End If
            Next

            DataGridView2.Rows.Add()
            DataGridView2.Item(0, DataGridView2.Rows.Count - 1).Value = "Tarj. de Débito"
            DataGridView2.Item(1, DataGridView2.Rows.Count - 1).Value = "--------------"
            For x = 0 To 10
                If DataTarjDeb(x, 1) <> "" Then
                    DataGridView2.Rows.Add()
                    DataGridView2.Item(0, DataGridView2.Rows.Count - 1).Value = DataTarjDeb(x, 1)
                    DataGridView2.Item(1, DataGridView2.Rows.Count - 1).Value = FormatNumber(DataTarjDeb(x, 2), 2)
                End If
            Next

            DataGridView2.Rows.Add()
            DataGridView2.Item(0, DataGridView2.Rows.Count - 1).Value = "Transferencias"
            DataGridView2.Item(1, DataGridView2.Rows.Count - 1).Value = FormatNumber(totTransf, 2)
        End If


        ' Resizes the columns after all rows are added, so the widths fit the final contents.
        DataGridView2.AutoResizeColumns()

    End Sub


    ''' <summary>
    ''' Fills the balance boxes as soon as the form opens, before any date search.
    ''' </summary>
    Private Sub CajaGral_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Calcular()
    End Sub

    ''' <summary>
    ''' Runs any query on Conn and binds the result to DataGridView1, replacing the previous source.
    ''' Button1 and the export read the grid's rows and column positions afterwards.
    ''' </summary>
    Public Sub Llenar(ByVal SQLString As String)

        Dim SQLTabla As String = SQLString

        Dim ds As New DataSet
        Dim da As New OleDbDataAdapter(SQLTabla, Conn)
        ds.Tables.Add("Tabla")
        da.Fill(ds.Tables("Tabla"))

        DataGridView1.DataSource = ds.Tables("Tabla")

        DataGridView1.AutoResizeColumns()

    End Sub


    ''' <summary>
    ''' Walks every Caja row with no date limit and keeps a net balance per cash type. Slot 1 is
    ''' cash, 2 card and 3 Mercado Pago. EfecCaja is a second cash net that skips rows whose Cierre
    ''' is "NO".
    ''' </summary>
    Public Sub Calcular()
        Dim Ingresos(3) As Double, EfecCaja As Double
        Dim ds As New DataSet, da As New OleDbDataAdapter("Select ingreso,egreso,tipocaja,cierre from caja", Conn)
        ds.Tables.Add("Tabla")
        da.Fill(ds.Tables("Tabla"))

        For i = 0 To ds.Tables("Tabla").Rows.Count - 1
            If ds.Tables("Tabla").Rows(i)("TipoCaja").ToString = "Efectivo" Then
                Ingresos(1) = Ingresos(1) + ds.Tables("Tabla").Rows(i)("Ingreso").ToString
                Ingresos(1) = Ingresos(1) - ds.Tables("Tabla").Rows(i)("Egreso").ToString
                ' Any Cierre value other than "NO" counts, including blank. Manual entries are
                ' saved with "SI", so they always count. For example, cash rows +500 with "SI",
                ' +200 with "NO" and -100 with "SI" give Efectivo 600 and EfectCaja 400.
                If ds.Tables("Tabla").Rows(i)("Cierre").ToString <> "NO" Then EfecCaja = EfecCaja + ds.Tables("Tabla").Rows(i)("Ingreso").ToString
                If ds.Tables("Tabla").Rows(i)("Cierre").ToString <> "NO" Then EfecCaja = EfecCaja - ds.Tables("Tabla").Rows(i)("Egreso").ToString
            End If

            If ds.Tables("Tabla").Rows(i)("TipoCaja").ToString = "Tarjeta" Then
                Ingresos(2) = Ingresos(2) + ds.Tables("Tabla").Rows(i)("Ingreso").ToString
                Ingresos(2) = Ingresos(2) - ds.Tables("Tabla").Rows(i)("Egreso").ToString
            End If

            If ds.Tables("Tabla").Rows(i)("TipoCaja").ToString = "MercadoPago" Then
                Ingresos(3) = Ingresos(3) + ds.Tables("Tabla").Rows(i)("Ingreso").ToString
                Ingresos(3) = Ingresos(3) - ds.Tables("Tabla").Rows(i)("Egreso").ToString
            End If
        Next

        Efectivo.Text = FormatNumber(Ingresos(1), 2)
        Tarjeta.Text = FormatNumber(Ingresos(2), 2)
        MercadoPago.Text = FormatNumber(Ingresos(3), 2)
        EfectCaja.Text = FormatNumber(EfecCaja, 2)


    End Sub

    Private Sub Button4_Click(sender As Object, e As EventArgs) Handles Button4.Click
        Me.Close()
    End Sub

    Private Sub DataGridView1_CellContentClick(sender As Object, e As DataGridViewCellEventArgs) Handles DataGridView1.CellContentClick

    End Sub

    ''' <summary>
    ''' A double-click on a header row has a negative index and is ignored. Any other row opens the
    ''' sale panel for the sale id in column 1.
    ''' </summary>
    Private Sub DataGridView1_CellDoubleClick(sender As Object, e As DataGridViewCellEventArgs) Handles DataGridView1.CellDoubleClick
        If e.RowIndex < 0 Then Exit Sub

        ' Moves the panel from its designer position off to the right into the visible area of the
        ' fixed-size form.
        GroupBox4.Location = New Point(10, 12)
        GroupBox4.Visible = True

        LlenarVenta(DataGridView1.Item(1, e.RowIndex).Value.ToString)

        ' Stores the id so that the previous and next buttons can step from it.
        IdVenta.Text = DataGridView1.Item(1, e.RowIndex).Value.ToString

        Dim ds As New DataSet
        Dim da As OleDbDataAdapter = AdaptadorVenta("Select * from PagoVentas where IdVenta like ?", DataGridView1.Item(1, e.RowIndex).Value.ToString)
        ds.Tables.Add("Tabla")
        da.Fill(ds.Tables("Tabla"))
        ' A sale with no PagoVentas row blanks the fields, as the previous and next buttons do.
        ' Only the first payment row is shown.
        If ds.Tables("Tabla").Rows.Count > 0 Then
            Fecha.Text = Format(ds.Tables("Tabla").Rows(0)("Fecha").ToString, "Short Date").ToString
            Hora.Text = ds.Tables("Tabla").Rows(0)("Hora").ToString
            TotVta.Text = FormatNumber(ds.Tables("Tabla").Rows(0)("TotalVta").ToString, 2)
            Desc.Text = ds.Tables("Tabla").Rows(0)("TotalDescuento").ToString
            Recarg.Text = ds.Tables("Tabla").Rows(0)("TotalRecargo").ToString
            ImpDesc.Text = FormatNumber(ds.Tables("Tabla").Rows(0)("ImporteDescuento").ToString, 2)
            ImpRec.Text = FormatNumber(ds.Tables("Tabla").Rows(0)("ImporteRecargo").ToString, 2)
            TotFinal.Text = FormatNumber(ds.Tables("Tabla").Rows(0)("TotalFinal").ToString, 2)
            Efect.Text = FormatNumber(ds.Tables("Tabla").Rows(0)("PagoEfectivo").ToString, 2)
            Tarjeta.Text = FormatNumber(ds.Tables("Tabla").Rows(0)("PagoTarjeta").ToString, 2)
            MP.Text = FormatNumber(ds.Tables("Tabla").Rows(0)("PagoMercadoPago").ToString, 2)
            TipoTarj.Text = ds.Tables("Tabla").Rows(0)("TipoTarjeta").ToString
            TipoFact.Text = ds.Tables("Tabla").Rows(0)("TipoFact").ToString
            NroFact.Text = ds.Tables("Tabla").Rows(0)("NumeroFact").ToString
            EntidadTarj.Text = ds.Tables("Tabla").Rows(0)("EntidadTarjeta").ToString
            CuponTarj.Text = ds.Tables("Tabla").Rows(0)("CuponTarjeta").ToString
            CuotasTarj.Text = ds.Tables("Tabla").Rows(0)("CuotasTarjeta").ToString
            ComentarioMP.Text = ds.Tables("Tabla").Rows(0)("ComentariosMP").ToString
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
        End If
    End Sub

    ''' <summary>
    ''' Binds the result of a query to DataGridView3, the item grid of the sale panel, in the same
    ''' way Llenar binds DataGridView1.
    ''' </summary>
    Public Sub Llenar2(ByVal SQLString As String)

        Dim SQLTabla As String = SQLString

        Dim ds As New DataSet
        Dim da As New OleDbDataAdapter(SQLTabla, Conn)
        ds.Tables.Add("Tabla")
        da.Fill(ds.Tables("Tabla"))

        DataGridView3.DataSource = ds.Tables("Tabla")

        DataGridView3.AutoResizeColumns()

    End Sub

    ''' <summary>
    ''' OleDb parameters are positional, so the single value added here fills the only ? in the
    ''' query. The id travels as text. Because it contains no wildcard, LIKE matches only that exact
    ''' text.
    ''' </summary>
    Private Function AdaptadorVenta(ByVal SQLString As String, ByVal Id As String) As OleDbDataAdapter
        Dim da As New OleDbDataAdapter(SQLString, Conn)
        da.SelectCommand.Parameters.AddWithValue("?", Id)
        Return da
    End Function

    ''' <summary>
    ''' Loads the items of one sale from ventas into the item grid of the sale panel.
    ''' </summary>
    Private Sub LlenarVenta(ByVal Id As String)
        Dim ds As New DataSet
        Dim da As OleDbDataAdapter = AdaptadorVenta("Select * from ventas where IdVenta like ?", Id)
        ds.Tables.Add("Tabla")
        da.Fill(ds.Tables("Tabla"))

        DataGridView3.DataSource = ds.Tables("Tabla")

        DataGridView3.AutoResizeColumns()
    End Sub

    ''' <summary>
    ''' Hides the panel and refills the balances, whose Tarjeta box the sale's card payment
    ''' overwrote. The other fields keep their values until another sale is opened.
    ''' </summary>
    Private Sub Button8_Click(sender As Object, e As EventArgs) Handles Button8.Click
        GroupBox4.Visible = False
        Calcular()
    End Sub

    Private Sub Button6_Click(sender As Object, e As EventArgs) Handles Button6.Click
        ' The label text is converted to a number, incremented and written back. For example, "41"
        ' becomes 42.
        IdVenta.Text = IdVenta.Text + 1

        LlenarVenta(IdVenta.Text)

        Dim ds As New DataSet
        Dim da As OleDbDataAdapter = AdaptadorVenta("Select * from PagoVentas where IdVenta like ?", IdVenta.Text)
        ds.Tables.Add("Tabla")
        da.Fill(ds.Tables("Tabla"))

        ' Ids without a payment row are allowed here. The fields are blanked instead of reading a
        ' missing row, and the item grid shows whatever LlenarVenta found.
        If ds.Tables("Tabla").Rows.Count > 0 Then
            Fecha.Text = Format(ds.Tables("Tabla").Rows(0)("Fecha").ToString, "Short Date").ToString
            Hora.Text = ds.Tables("Tabla").Rows(0)("Hora").ToString
            TotVta.Text = FormatNumber(ds.Tables("Tabla").Rows(0)("TotalVta").ToString, 2)
            Desc.Text = ds.Tables("Tabla").Rows(0)("TotalDescuento").ToString
            Recarg.Text = ds.Tables("Tabla").Rows(0)("TotalRecargo").ToString
            ImpDesc.Text = FormatNumber(ds.Tables("Tabla").Rows(0)("ImporteDescuento").ToString, 2)
            ImpRec.Text = FormatNumber(ds.Tables("Tabla").Rows(0)("ImporteRecargo").ToString, 2)
            TotFinal.Text = FormatNumber(ds.Tables("Tabla").Rows(0)("TotalFinal").ToString, 2)
            Efect.Text = FormatNumber(ds.Tables("Tabla").Rows(0)("PagoEfectivo").ToString, 2)
            Tarjeta.Text = FormatNumber(ds.Tables("Tabla").Rows(0)("PagoTarjeta").ToString, 2)
            MP.Text = FormatNumber(ds.Tables("Tabla").Rows(0)("PagoMercadoPago").ToString, 2)
            TipoTarj.Text = ds.Tables("Tabla").Rows(0)("TipoTarjeta").ToString
            TipoFact.Text = ds.Tables("Tabla").Rows(0)("TipoFact").ToString
            NroFact.Text = ds.Tables("Tabla").Rows(0)("NumeroFact").ToString
            EntidadTarj.Text = ds.Tables("Tabla").Rows(0)("EntidadTarjeta").ToString
            CuponTarj.Text = ds.Tables("Tabla").Rows(0)("CuponTarjeta").ToString
            CuotasTarj.Text = ds.Tables("Tabla").Rows(0)("CuotasTarjeta").ToString
            ComentarioMP.Text = ds.Tables("Tabla").Rows(0)("ComentariosMP").ToString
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
        End If


    End Sub

    Private Sub Button3_Click(sender As Object, e As EventArgs) Handles Button3.Click
        ' Steps back by one id, with the same lookup and blanking as the next button. Nothing
        ' stops the id from going to zero or below.
        IdVenta.Text = IdVenta.Text - 1

        LlenarVenta(IdVenta.Text)

        Dim ds As New DataSet
        Dim da As OleDbDataAdapter = AdaptadorVenta("Select * from PagoVentas where IdVenta like ?", IdVenta.Text)
        ds.Tables.Add("Tabla")
        da.Fill(ds.Tables("Tabla"))

        If ds.Tables("Tabla").Rows.Count > 0 Then

            Fecha.Text = Format(ds.Tables("Tabla").Rows(0)("Fecha").ToString, "Short Date").ToString
            Hora.Text = ds.Tables("Tabla").Rows(0)("Hora").ToString
            TotVta.Text = FormatNumber(ds.Tables("Tabla").Rows(0)("TotalVta").ToString, 2)
            Desc.Text = ds.Tables("Tabla").Rows(0)("TotalDescuento").ToString
            Recarg.Text = ds.Tables("Tabla").Rows(0)("TotalRecargo").ToString
            ImpDesc.Text = FormatNumber(ds.Tables("Tabla").Rows(0)("ImporteDescuento").ToString, 2)
            ImpRec.Text = FormatNumber(ds.Tables("Tabla").Rows(0)("ImporteRecargo").ToString, 2)
            TotFinal.Text = FormatNumber(ds.Tables("Tabla").Rows(0)("TotalFinal").ToString, 2)
            Efect.Text = FormatNumber(ds.Tables("Tabla").Rows(0)("PagoEfectivo").ToString, 2)
            Tarjeta.Text = FormatNumber(ds.Tables("Tabla").Rows(0)("PagoTarjeta").ToString, 2)
            MP.Text = FormatNumber(ds.Tables("Tabla").Rows(0)("PagoMercadoPago").ToString, 2)
            TipoTarj.Text = ds.Tables("Tabla").Rows(0)("TipoTarjeta").ToString
            TipoFact.Text = ds.Tables("Tabla").Rows(0)("TipoFact").ToString
            NroFact.Text = ds.Tables("Tabla").Rows(0)("NumeroFact").ToString
            EntidadTarj.Text = ds.Tables("Tabla").Rows(0)("EntidadTarjeta").ToString
            CuponTarj.Text = ds.Tables("Tabla").Rows(0)("CuponTarjeta").ToString
            CuotasTarj.Text = ds.Tables("Tabla").Rows(0)("CuotasTarjeta").ToString
            ComentarioMP.Text = ds.Tables("Tabla").Rows(0)("ComentariosMP").ToString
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
        End If
    End Sub

    ''' <summary>
    ''' Opens the manual panel in income mode. Button11 checks the "INGRESO" text to choose the
    ''' Ingreso column.
    ''' </summary>
    Private Sub Button5_Click(sender As Object, e As EventArgs) Handles Button5.Click
        GroupBox2.Location = New Point(15, 127)
        GroupBox2.Visible = True
        LblTipo.Text = "INGRESO"
        ' Setting Text on a DropDownList combo selects the matching item, so cash is the default
        ' type.
        TipoCaja.Text = "Efectivo"
        TxtDescrip.Select()
        ' Clearing both boxes means the save check fails until the user types a description and an
        ' amount.
        TxtDescrip.Text = ""
        TxtImporte.Text = ""
    End Sub

    ''' <summary>
    ''' Same as Button5 but in expense mode. Any LblTipo text other than "INGRESO" makes Button11
    ''' store the amount as Egreso.
    ''' </summary>
    Private Sub Button2_Click(sender As Object, e As EventArgs) Handles Button2.Click
        GroupBox2.Location = New Point(15, 127)
        GroupBox2.Visible = True
        LblTipo.Text = "EGRESO"
        TipoCaja.Text = "Efectivo"
        TxtDescrip.Select()
        TxtDescrip.Text = ""
        TxtImporte.Text = ""
    End Sub

    Private Sub Button11_Click(sender As Object, e As EventArgs) Handles Button11.Click
        ' The description must be non-empty and the amount numeric and above zero. For example,
        ' "0", "-5" and "abc" are rejected with a message and nothing is saved.
        If TxtDescrip.Text <> "" AndAlso IsNumeric(TxtImporte.Text) AndAlso CDbl(TxtImporte.Text) > 0 Then
            If LblTipo.Text = "INGRESO" Then
                ' IdVenta '0' marks a manual movement. Cierre 'SI' makes Calcular count it in
                ' EfectCaja. Single quotes in the texts are doubled so that they stay inside the
                ' SQL string literals.
                SQL = "Insert into Caja (IdVenta, Fecha, Hora, Descripcion, TipoCaja, Ingreso, Egreso, Cierre, Usuario) "
                SQL = SQL & "values ('0','" & Date.Now.Date & "','" & TimeString & "','" & TxtDescrip.Text.Replace("'", "''") & "','" & TipoCaja.Text.Replace("'", "''") & "','" & TxtImporte.Text.Replace("'", "''") & "','0','SI','" & MDIParent1.Usuario.Text.Replace("'", "''") & "')"
            Else
                SQL = "Insert into Caja (IdVenta, Fecha, Hora, Descripcion, TipoCaja, Ingreso, Egreso, Cierre, Usuario) "
                ' An expense stores '0' as Ingreso and the typed amount as Egreso, the reverse of
                ' an income row.
                SQL = SQL & "values ('0','" & Date.Now.Date & "','" & TimeString & "','" & TxtDescrip.Text.Replace("'", "''") & "','" & TipoCaja.Text.Replace("'", "''") & "','0','" & TxtImporte.Text.Replace("'", "''") & "','SI','" & MDIParent1.Usuario.Text.Replace("'", "''") & "')"
            End If

            ' The statement is placed in SQL before Conectarse is called. The success message
            ' appears once Conectarse returns.
            Conectarse()
            MsgBox("Se Guardó Correctamente")
            GroupBox2.Visible = False
        Else
            MsgBox("No puede dejar campos en blanco o el importe debe ser mayor a 0", , "Atención")
        End If
    End Sub

    Private Sub Button10_Click(sender As Object, e As EventArgs) Handles Button10.Click
        GroupBox2.Visible = False
    End Sub

    ''' <summary>
    ''' Writes the current contents of DataGridView1 to a new .xlsx chosen by the user. Cancelling
    ''' the dialog does nothing, and any error is reported in a message box.
    ''' </summary>
    Private Sub Button7_Click(sender As Object, e As EventArgs) Handles Button7.Click
        Try
            ' 1. Crear diálogo para guardar archivo
            Dim dialogo As New SaveFileDialog()
            dialogo.Filter = "Excel Workbook (*.xlsx)|*.xlsx"
            dialogo.Title = "Guardar archivo Excel"

            ' 2. Mostrar el diálogo y esperar la acción del usuario
            If dialogo.ShowDialog() = DialogResult.OK Then

                ' 3. Crear DataTable con los datos del DataGridView
                Dim dt As New DataTable()

                ' Crear columnas (basadas en el DataGridView)
                For Each col As DataGridViewColumn In DataGridView1.Columns
                    ' Columns are named after the grid's header texts and are untyped, so every
                    ' exported value is text.
                    dt.Columns.Add(col.HeaderText)
                Next

                ' Agregar filas
                For Each row As DataGridViewRow In DataGridView1.Rows
                    ' Skips the grid's placeholder row for new entries. This matters only if
                    ' adding rows is ever allowed.
                    If Not row.IsNewRow Then
                        Dim dRow As DataRow = dt.NewRow()
                        For i As Integer = 0 To DataGridView1.Columns.Count - 1
                            ' Null cells become empty strings. DBNull cells, which are not
                            ' Nothing, become their ToString text.
                            dRow(i) = If(row.Cells(i).Value IsNot Nothing, row.Cells(i).Value.ToString(), "")
                        Next
                        dt.Rows.Add(dRow)
                    End If
                Next

                ' 4. Exportar a Excel usando ClosedXML
                Using wb As New XLWorkbook()
                    ' ClosedXML writes the DataTable to a single sheet named "Datos". The Using
                    ' block releases the workbook once it has been saved.
                    wb.Worksheets.Add(dt, "Datos")
                    wb.SaveAs(dialogo.FileName)
                End Using

                MessageBox.Show("Archivo exportado correctamente en: " & dialogo.FileName)
            End If

        Catch ex As Exception
            MessageBox.Show("Error al exportar: " & ex.Message)
        End Try
    End Sub

End Class
