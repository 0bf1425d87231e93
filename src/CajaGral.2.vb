Imports ClosedXML.Excel
Imports System.Drawing.Printing
Imports System.Runtime.InteropServices
Imports System.Data.OleDb
Public Class CajaGral
    ''' <summary>
    ''' Builds the period report in DataGridView2 for the dates between DateTimePicker1 and
    ''' DateTimePicker2. First it reloads the Caja movements into DataGridView1 through Llenar and
    ''' sums them by payment kind. If PagoVentas has sales in the same range, it then adds invoice
    ''' totals, card totals per entity and transfer totals. DataGridView2 is cleared on every click,
    ''' so the report always reflects only the current range.
    ''' </summary>
    Private Sub Button1_Click(sender As System.Object, e As System.EventArgs) Handles Button1.Click
        ' In each array, index 1 collects income, index 2 collects expense and index 0 gets their
        ' difference. CajaTotales is for Efectivo, CajaTotal2 for Tarjeta and CajaTotal3 for
        ' MercadoPago.
        Dim CajaTotales(2), CajaTotal2(2), CajaTotal3(2) As Double
        ' The backslash in "MM\/dd\/yyyy" makes each slash literal, so the date between the #
        ' delimiters keeps month/day/year order whatever date separator the machine's culture
        ' uses. Both ends of the range are inclusive.
        Llenar("Select * from Caja where Fecha >= #" & Format(DateTimePicker1.Value, "MM\/dd\/yyyy") & "# and Fecha <= #" & Format(DateTimePicker2.Value, "MM\/dd\/yyyy") & "# order by id")
        DataGridView2.Rows.Clear()
        If DataGridView1.Rows.Count > 0 Then
            For i = 0 To DataGridView1.Rows.Count - 1
                ' The sums read DataGridView1 by column position rather than by name. Column 5
                ' must hold the kind text, and columns 6 and 7 the income and expense amounts, in
                ' the order the Caja table returns them. Rows whose kind matches none of the three
                ' texts are ignored.
                If DataGridView1.Item(5, i).Value.ToString = "Efectivo" Then
                    ' The cell text is converted to Double implicitly, so every counted row needs
                    ' numeric text in columns 6 and 7 under the current culture.
                    CajaTotales(1) = CajaTotales(1) + (DataGridView1.Item(6, i).Value.ToString)
                    CajaTotales(2) = CajaTotales(2) + (DataGridView1.Item(7, i).Value.ToString)
                End If
                If DataGridView1.Item(5, i).Value.ToString = "Tarjeta" Then
                    CajaTotal2(1) = CajaTotal2(1) + (DataGridView1.Item(6, i).Value.ToString)
                    CajaTotal2(2) = CajaTotal2(2) + (DataGridView1.Item(7, i).Value.ToString)
                End If
                If DataGridView1.Item(5, i).Value.ToString = "MercadoPago" Then
                    CajaTotal3(1) = CajaTotal3(1) + (DataGridView1.Item(6, i).Value.ToString)
                    CajaTotal3(2) = CajaTotal3(2) + (DataGridView1.Item(7, i).Value.ToString)
                End If
            Next
        End If
        ' Each summary line appends a row and then fills the last row, Rows.Count - 1, which is
        ' the one just added.
        DataGridView2.Rows.Add()
        DataGridView2.Item(0, DataGridView2.Rows.Count - 1).Value = "Ingreso Efectivo"
        DataGridView2.Item(1, DataGridView2.Rows.Count - 1).Value = FormatNumber(CajaTotales(1), 2)
        DataGridView2.Rows.Add()
        DataGridView2.Item(0, DataGridView2.Rows.Count - 1).Value = "Egreso Efectivo"
        DataGridView2.Item(1, DataGridView2.Rows.Count - 1).Value = FormatNumber(CajaTotales(2), 2)
        ' Net equals income minus expense. For example, income 1500 and expense 400 gives an
        ' Efectivo Total of 1100.
        CajaTotales(0) = CajaTotales(1) - CajaTotales(2)
        DataGridView2.Rows.Add()
        DataGridView2.Item(0, DataGridView2.Rows.Count - 1).Value = "Efectivo Total"
        ' A digit count of -1 takes the number of decimals from the regional settings, while the
        ' other lines force 2.
        DataGridView2.Item(1, DataGridView2.Rows.Count - 1).Value = FormatNumber(CajaTotales(0), -1)
        DataGridView2.Rows.Add()
        DataGridView2.Item(0, DataGridView2.Rows.Count - 1).Value = "Ingreso Tarjeta"
        DataGridView2.Item(1, DataGridView2.Rows.Count - 1).Value = FormatNumber(CajaTotal2(1), 2)
        DataGridView2.Rows.Add()
        DataGridView2.Item(0, DataGridView2.Rows.Count - 1).Value = "Egreso Tarjeta"
        DataGridView2.Item(1, DataGridView2.Rows.Count - 1).Value = FormatNumber(CajaTotal2(2), 2)
        CajaTotal2(0) = CajaTotal2(1) - CajaTotal2(2)
        DataGridView2.Rows.Add()
        DataGridView2.Item(0, DataGridView2.Rows.Count - 1).Value = "Tarjeta Total"
        DataGridView2.Item(1, DataGridView2.Rows.Count - 1).Value = FormatNumber(CajaTotal2(0), -1)
        DataGridView2.Rows.Add()
        DataGridView2.Item(0, DataGridView2.Rows.Count - 1).Value = "Ingreso MercadoPago"
        DataGridView2.Item(1, DataGridView2.Rows.Count - 1).Value = FormatNumber(CajaTotal3(1), 2)
        DataGridView2.Rows.Add()
        DataGridView2.Item(0, DataGridView2.Rows.Count - 1).Value = "Egreso MercadoPago"
        DataGridView2.Item(1, DataGridView2.Rows.Count - 1).Value = FormatNumber(CajaTotal3(2), 2)
        CajaTotal3(0) = CajaTotal3(1) - CajaTotal3(2)
        DataGridView2.Rows.Add()
        DataGridView2.Item(0, DataGridView2.Rows.Count - 1).Value = "MercadoPago Total"
        DataGridView2.Item(1, DataGridView2.Rows.Count - 1).Value = FormatNumber(CajaTotal3(0), 2)
        ' Fiscal and Manual add all three payment columns of each sale whose TipoFact is exactly
        ' "Fiscal" or "Manual". TranserQF sums the amounts of the parts marked TRANSFERENCIA.
        Dim Fiscal, Manual, TranserQF As Double
        TranserQF = 0
        ' Each array has 11 slots (0 to 10). Column 1 holds a card entity name and column 2 its
        ' running total stored as text; column 0 is not used. vector collects credit cards and
        ' vector2 collects debit cards.
        Dim vector(10, 2), vector2(10, 2) As String
        Dim ds As New DataSet()
        ' This uses the same inclusive date filter as the Caja query, but it reads PagoVentas
        ' directly instead of going through a grid.
        Dim da As New OleDbDataAdapter("Select * from PagoVentas where Fecha >= #" & Format(DateTimePicker1.Value, "MM\/dd\/yyyy") & "# and Fecha <= #" & Format(DateTimePicker2.Value, "MM\/dd\/yyyy") & "#", Funcionesbd.Conn)
        ds.Tables.Add("Tabla")
        da.Fill(ds.Tables("Tabla"))
        If ds.Tables("Tabla").Rows.Count > 0 Then
            For i = 0 To ds.Tables("Tabla").Rows.Count - 1
                ' The implicit conversion requires the three payment columns to hold numeric text
                ' for every Fiscal or Manual row.
                If ds.Tables("Tabla").Rows(i).Item("TipoFact").ToString = "Fiscal" Then
                    Fiscal = Fiscal + ds.Tables("Tabla").Rows(i).Item("PagoEfectivo").ToString
                    Fiscal = Fiscal + ds.Tables("Tabla").Rows(i).Item("PagoMercadoPago").ToString
                    Fiscal = Fiscal + ds.Tables("Tabla").Rows(i).Item("PagoTarjeta").ToString
                End If
                If ds.Tables("Tabla").Rows(i).Item("TipoFact").ToString = "Manual" Then
                    Manual = Manual + ds.Tables("Tabla").Rows(i).Item("PagoEfectivo").ToString
                    Manual = Manual + ds.Tables("Tabla").Rows(i).Item("PagoMercadoPago").ToString
                    Manual = Manual + ds.Tables("Tabla").Rows(i).Item("PagoTarjeta").ToString
                End If
                ' One sale may be split across several cards. TipoTarjeta and EntidadTarjeta hold
                ' the parts separated by "/", and position z in each split refers to the same
                ' part.
                Dim CadenaTipoTarjeta As String = ds.Tables("Tabla").Rows(i).Item("TipoTarjeta").ToString
                Dim CadenaPartida() As String = CadenaTipoTarjeta.Split("/")
                CadenaTipoTarjeta = ds.Tables("Tabla").Rows(i).Item("EntidadTarjeta").ToString
                Dim CadenaPartida2() As String = CadenaTipoTarjeta.Split("/")
                ' With a single part, the whole PagoTarjeta amount belongs to it. With several
                ' parts, the per-part amounts are read from ComentariosMP, also separated by "/".
                ' For example, TipoTarjeta "CREDITO/DEBITO", EntidadTarjeta "A/B" and
                ' ComentariosMP "100/50" add 100 to credit A and 50 to debit B.
                If CadenaPartida.Length = 1 Then
                    CadenaTipoTarjeta = ds.Tables("Tabla").Rows(i).Item("PagoTarjeta").ToString
                Else
                    CadenaTipoTarjeta = ds.Tables("Tabla").Rows(i).Item("ComentariosMP").ToString
                End If
                ' CadenaPartida2 and CadenaPartida3 are indexed with the same z as CadenaPartida,
                ' so each must have at least as many parts as TipoTarjeta.
                Dim CadenaPartida3() As String = CadenaTipoTarjeta.Split("/")
                ' Each part is checked against the exact upper-case texts CREDITO, DEBITO and
                ' TRANSFERENCIA. Any other text is skipped.
                For z = 0 To CadenaPartida.Length - 1
                    If CadenaPartida(z) = "CREDITO" Then
                        Dim cte As Boolean = False
                        ' The first pass adds the amount to the slot already holding this entity
                        ' name. cte then records that a match was found, so no new slot is opened.
                        For r = 0 To 10
                            If vector(r, 1) = CadenaPartida2(z) Then
                                vector(r, 2) = CDbl(vector(r, 2)) + CadenaPartida3(z)
                                cte = True
                            End If
                        Next
                        ' With no match, the amount goes to the first empty slot, and cte stops
                        ' further slots from being claimed in the same pass. If all 11 slots
                        ' already hold other names, the amount is not recorded anywhere.
                        If Not cte Then
                            For j = 0 To 10
                                If vector(j, 1) = "" And Not cte Then
                                    vector(j, 1) = CadenaPartida2(z)
                                    vector(j, 2) = CDbl(CadenaPartida3(z))
                                    cte = True
                                End If
                            Next
                        End If
                    End If
                    If CadenaPartida(z) = "DEBITO" Then
                        Dim cte As Boolean = False
                        For r = 0 To 10
                            If vector2(r, 1) = CadenaPartida2(z) Then
                                vector2(r, 2) = CDbl(vector2(r, 2)) + CadenaPartida3(z)
                                cte = True
                            End If
                        Next
                        If Not cte Then
                            For j = 0 To 10
                                If vector2(j, 1) = "" And Not cte Then
                                    vector2(j, 1) = CadenaPartida2(z)
                                    vector2(j, 2) = CDbl(CadenaPartida3(z))
                                    cte = True
                                End If
                            Next
                        End If
                    End If
                    ' A transfer part only adds its amount to TranserQF and is not kept per
                    ' entity.
                    If CadenaPartida(z) = "TRANSFERENCIA" Then
                        TranserQF = TranserQF + CadenaPartida3(z)
                    End If
                Next
            Next
            ' The sales section is appended only when PagoVentas returned at least one row in the
            ' range, so the report then has just the nine Caja lines.
            DataGridView2.Rows.Add()
            DataGridView2.Item(0, DataGridView2.Rows.Count - 1).Value = "Total Factura Fiscal"
            DataGridView2.Item(1, DataGridView2.Rows.Count - 1).Value = FormatNumber(Fiscal, 2)
            CajaTotal3(0) = CajaTotal3(1) - CajaTotal3(2)

            DataGridView2.Rows.Add()
            DataGridView2.Item(0, DataGridView2.Rows.Count - 1).Value = "Total Factura Manual"
            DataGridView2.Item(1, DataGridView2.Rows.Count - 1).Value = FormatNumber(Manual, 2)

            ' A dashed header row is added, followed by one row per filled slot in slot order.
            ' This is the order in which the entities first appeared in the sales.
            DataGridView2.Rows.Add()
            DataGridView2.Item(0, DataGridView2.Rows.Count - 1).Value = "Tarj. de Crédito"
            DataGridView2.Item(1, DataGridView2.Rows.Count - 1).Value = "--------------"
            For i = 0 To 10
                If vector(i, 1) <> "" Then
                    DataGridView2.Rows.Add()
                    DataGridView2.Item(0, DataGridView2.Rows.Count - 1).Value = vector(i, 1)
                    DataGridView2.Item(1, DataGridView2.Rows.Count - 1).Value = FormatNumber(vector(i, 2), 2)
                End If
            Next

            DataGridView2.Rows.Add()
            DataGridView2.Item(0, DataGridView2.Rows.Count - 1).Value = "Tarj. de Débito"
            DataGridView2.Item(1, DataGridView2.Rows.Count - 1).Value = "--------------"
            For i = 0 To 10
                If vector2(i, 1) <> "" Then
                    DataGridView2.Rows.Add()
                    DataGridView2.Item(0, DataGridView2.Rows.Count - 1).Value = vector2(i, 1)
                    DataGridView2.Item(1, DataGridView2.Rows.Count - 1).Value = FormatNumber(vector2(i, 2), 2)
                End If
            Next

            DataGridView2.Rows.Add()
            DataGridView2.Item(0, DataGridView2.Rows.Count - 1).Value = "Transferencias"
            DataGridView2.Item(1, DataGridView2.Rows.Count - 1).Value = FormatNumber(TranserQF, 2)
        End If
        ' Column widths are recomputed once, after every row has been appended.
        DataGridView2.AutoResizeColumns()
    End Sub
    ''' <summary>
    ''' The balance labels are filled as soon as the form opens, before any date range has been
    ''' queried.
    ''' </summary>
    Private Sub CajaGral_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load
        Calcular()
    End Sub
    ''' <summary>
    ''' Every call builds a new DataSet and rebinds DataGridView1 to its single table "Tabla",
    ''' replacing whatever the grid showed before. Button1 reads the rows back from the grid right
    ''' after this call.
    ''' </summary>
    Sub Llenar(ByVal SQLString As String)
        Dim ds As New DataSet()
        Dim da As New OleDbDataAdapter(SQLString, Funcionesbd.Conn)
        ds.Tables.Add("Tabla")
        da.Fill(ds.Tables("Tabla"))
        DataGridView1.DataSource = ds.Tables("Tabla")
        DataGridView1.AutoResizeColumns()
    End Sub
    ''' <summary>
    ''' The balances are computed over the whole Caja table with no date filter. Each of the three
    ''' kinds gets income minus expense in saldos(1) to saldos(3); saldos(0) is unused.
    ''' </summary>
    Sub Calcular()
        Dim saldos(3), EfectTotal As Double
        Dim ds As New DataSet()
        ' Only the four columns used below are selected. The later lookups by name work because
        ' column names in a DataRow are matched case-insensitively.
        Dim da As New OleDbDataAdapter("Select ingreso,egreso,tipocaja,cierre from caja", Funcionesbd.Conn)
        ds.Tables.Add("Tabla")
        da.Fill(ds.Tables("Tabla"))
        For i = 0 To ds.Tables("Tabla").Rows.Count - 1
            If ds.Tables("Tabla").Rows(i).Item("TipoCaja").ToString = "Efectivo" Then
                saldos(1) = saldos(1) + ds.Tables("Tabla").Rows(i).Item("Ingreso").ToString
                saldos(1) = saldos(1) - ds.Tables("Tabla").Rows(i).Item("Egreso").ToString
                ' EfectTotal counts only Efectivo rows whose Cierre is anything other than "NO".
                ' Rows saved through Button11 carry "SI", so they are counted.
                If ds.Tables("Tabla").Rows(i).Item("Cierre").ToString <> "NO" Then
                    EfectTotal = EfectTotal + ds.Tables("Tabla").Rows(i).Item("Ingreso").ToString
                End If
                If ds.Tables("Tabla").Rows(i).Item("Cierre").ToString <> "NO" Then
                    EfectTotal = EfectTotal - ds.Tables("Tabla").Rows(i).Item("Egreso").ToString
                End If
            End If
            If ds.Tables("Tabla").Rows(i).Item("TipoCaja").ToString = "Tarjeta" Then
                saldos(2) = saldos(2) + ds.Tables("Tabla").Rows(i).Item("Ingreso").ToString
                saldos(2) = saldos(2) - ds.Tables("Tabla").Rows(i).Item("Egreso").ToString
            End If
            If ds.Tables("Tabla").Rows(i).Item("TipoCaja").ToString = "MercadoPago" Then
                saldos(3) = saldos(3) + ds.Tables("Tabla").Rows(i).Item("Ingreso").ToString
                saldos(3) = saldos(3) - ds.Tables("Tabla").Rows(i).Item("Egreso").ToString
            End If
        Next
        ' The Tarjeta label shown here is the same control the sale detail view overwrites with
        ' one sale's card payment. Rerunning this method restores the balance.
        Efectivo.Text = FormatNumber(saldos(1), 2)
        Tarjeta.Text = FormatNumber(saldos(2), 2)
        MercadoPago.Text = FormatNumber(saldos(3), 2)
        EfectCaja.Text = FormatNumber(EfectTotal, 2)
    End Sub
    Private Sub Button4_Click(sender As System.Object, e As System.EventArgs) Handles Button4.Click
        Me.Close()
    End Sub
    Private Sub DataGridView1_CellContentClick(sender As System.Object, e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DataGridView1.CellContentClick

    End Sub
    ''' <summary>
    ''' Opens the sale detail panel for the double-clicked Caja row. Column 1 of DataGridView1 is
    ''' taken as the sale id, and that sale's items go into DataGridView3 and its payment into the
    ''' detail labels.
    ''' </summary>
    Private Sub DataGridView1_CellDoubleClick(sender As Object, e As DataGridViewCellEventArgs) Handles DataGridView1.CellDoubleClick
        ' A row index below zero means the header row was double-clicked, which has no sale id.
        If e.RowIndex < 0 Then Exit Sub
        GroupBox4.Location = New System.Drawing.Point(10, 12)
        GroupBox4.Visible = True
        ' LIKE with no wildcard characters matches the id text exactly.
        Llenar2("Select * from ventas where IdVenta like '" & DataGridView1.Item(1, e.RowIndex).Value.ToString & "'")
        IdVenta.Text = DataGridView1.Item(1, e.RowIndex).Value.ToString

        Dim ds As New DataSet()
        Dim da As New OleDbDataAdapter("Select * from PagoVentas where IdVenta like '" & DataGridView1.Item(1, e.RowIndex).Value.ToString & "'", Funcionesbd.Conn)
        ds.Tables.Add("Tabla")
        da.Fill(ds.Tables("Tabla"))
        ' If the sale has no payment record, the method stops here and the labels keep the values
        ' of the previously shown sale. Button6 and Button3 clear them instead.
        If ds.Tables("Tabla").Rows.Count = 0 Then Exit Sub
        Fecha.Text = Format(ds.Tables("Tabla").Rows(0).Item("Fecha").ToString, "Short Date").ToString
        Hora.Text = ds.Tables("Tabla").Rows(0).Item("Hora").ToString
        TotVta.Text = FormatNumber(ds.Tables("Tabla").Rows(0).Item("TotalVta").ToString, 2)
        Desc.Text = ds.Tables("Tabla").Rows(0).Item("TotalDescuento").ToString
        Recarg.Text = ds.Tables("Tabla").Rows(0).Item("TotalRecargo").ToString
        ImpDesc.Text = FormatNumber(ds.Tables("Tabla").Rows(0).Item("ImporteDescuento").ToString, 2)
        ImpRec.Text = FormatNumber(ds.Tables("Tabla").Rows(0).Item("ImporteRecargo").ToString, 2)
        TotFinal.Text = FormatNumber(ds.Tables("Tabla").Rows(0).Item("TotalFinal").ToString, 2)
        Efect.Text = FormatNumber(ds.Tables("Tabla").Rows(0).Item("PagoEfectivo").ToString, 2)
        ' This overwrites the shared Tarjeta balance label with this sale's card payment. Button8
        ' recomputes it when the panel is closed.
        Tarjeta.Text = FormatNumber(ds.Tables("Tabla").Rows(0).Item("PagoTarjeta").ToString, 2)
        MP.Text = FormatNumber(ds.Tables("Tabla").Rows(0).Item("PagoMercadoPago").ToString, 2)
        TipoTarj.Text = ds.Tables("Tabla").Rows(0).Item("TipoTarjeta").ToString
        TipoFact.Text = ds.Tables("Tabla").Rows(0).Item("TipoFact").ToString
        NroFact.Text = ds.Tables("Tabla").Rows(0).Item("NumeroFact").ToString
        EntidadTarj.Text = ds.Tables("Tabla").Rows(0).Item("EntidadTarjeta").ToString
        CuponTarj.Text = ds.Tables("Tabla").Rows(0).Item("CuponTarjeta").ToString
        CuotasTarj.Text = ds.Tables("Tabla").Rows(0).Item("CuotasTarjeta").ToString
        ComentarioMP.Text = ds.Tables("Tabla").Rows(0).Item("ComentariosMP").ToString
    End Sub
    ''' <summary>
    ''' Works like Llenar but binds the result to DataGridView3, the items grid of the detail panel.
    ''' </summary>
    Sub Llenar2(ByVal SQLString As String)
        Dim ds As New DataSet()
        Dim da As New OleDbDataAdapter(SQLString, Funcionesbd.Conn)
        ds.Tables.Add("Tabla")
        da.Fill(ds.Tables("Tabla"))
        DataGridView3.DataSource = ds.Tables("Tabla")
        DataGridView3.AutoResizeColumns()
    End Sub
    ''' <summary>
    ''' Closes the detail panel and runs Calcular again, putting back the Tarjeta balance that the
    ''' detail view replaced.
    ''' </summary>
    Private Sub Button8_Click(sender As System.Object, e As System.EventArgs) Handles Button8.Click
        GroupBox4.Visible = False
        Calcular()
    End Sub
    ''' <summary>
    ''' Moves the detail view to the next sale id and reloads its items and payment.
    ''' </summary>
    Private Sub Button6_Click(sender As System.Object, e As System.EventArgs) Handles Button6.Click
        ' With the string and number mixed, VB converts the text to a number, adds 1 and stores
        ' the result back as text. For example, "41" becomes "42". IdVenta.Text must therefore
        ' hold numeric text.
        IdVenta.Text = IdVenta.Text + 1
        Llenar2("Select * from ventas where IdVenta like '" & IdVenta.Text & "'")
        Dim ds As New DataSet()
        Dim da As New OleDbDataAdapter("Select * from PagoVentas where IdVenta like '" & IdVenta.Text & "'", Funcionesbd.Conn)
        ds.Tables.Add("Tabla")
        da.Fill(ds.Tables("Tabla"))
        ' Unlike the double-click path, a missing payment record here blanks every label, so data
        ' from the previous sale is never left on screen.
        If ds.Tables("Tabla").Rows.Count > 0 Then
            Fecha.Text = Format(ds.Tables("Tabla").Rows(0).Item("Fecha").ToString, "Short Date").ToString
            Hora.Text = ds.Tables("Tabla").Rows(0).Item("Hora").ToString
            TotVta.Text = FormatNumber(ds.Tables("Tabla").Rows(0).Item("TotalVta").ToString, 2)
            Desc.Text = ds.Tables("Tabla").Rows(0).Item("TotalDescuento").ToString
            Recarg.Text = ds.Tables("Tabla").Rows(0).Item("TotalRecargo").ToString
            ImpDesc.Text = FormatNumber(ds.Tables("Tabla").Rows(0).Item("ImporteDescuento").ToString, 2)
            ImpRec.Text = FormatNumber(ds.Tables("Tabla").Rows(0).Item("ImporteRecargo").ToString, 2)
            TotFinal.Text = FormatNumber(ds.Tables("Tabla").Rows(0).Item("TotalFinal").ToString, 2)
            Efect.Text = FormatNumber(ds.Tables("Tabla").Rows(0).Item("PagoEfectivo").ToString, 2)
            Tarjeta.Text = FormatNumber(ds.Tables("Tabla").Rows(0).Item("PagoTarjeta").ToString, 2)
            MP.Text = FormatNumber(ds.Tables("Tabla").Rows(0).Item("PagoMercadoPago").ToString, 2)
            TipoTarj.Text = ds.Tables("Tabla").Rows(0).Item("TipoTarjeta").ToString
            TipoFact.Text = ds.Tables("Tabla").Rows(0).Item("TipoFact").ToString
            NroFact.Text = ds.Tables("Tabla").Rows(0).Item("NumeroFact").ToString
            EntidadTarj.Text = ds.Tables("Tabla").Rows(0).Item("EntidadTarjeta").ToString
            CuponTarj.Text = ds.Tables("Tabla").Rows(0).Item("CuponTarjeta").ToString
            CuotasTarj.Text = ds.Tables("Tabla").Rows(0).Item("CuotasTarjeta").ToString
            ComentarioMP.Text = ds.Tables("Tabla").Rows(0).Item("ComentariosMP").ToString

        Else
            ' The shared Tarjeta label is blanked as well, and it stays blank until Calcular runs
            ' again.
            Me.Fecha.Text = ""
            Me.Hora.Text = ""
            Me.TotVta.Text = ""
            Me.Desc.Text = ""
            Me.Recarg.Text = ""
            Me.ImpDesc.Text = ""
            Me.ImpRec.Text = ""
            Me.TotFinal.Text = ""
            Me.Efect.Text = ""
            Me.Tarjeta.Text = ""
            Me.MP.Text = ""
            Me.TipoTarj.Text = ""
            Me.TipoFact.Text = ""
            Me.NroFact.Text = ""
            Me.EntidadTarj.Text = ""
            Me.CuponTarj.Text = ""
            Me.CuotasTarj.Text = ""
            Me.ComentarioMP.Text = ""

        End If

    End Sub
    ''' <summary>
    ''' Mirrors Button6 but steps to the previous id. The text is converted to a number, 1 is
    ''' subtracted and the result is written back, so "42" becomes "41".
    ''' </summary>
    Private Sub Button3_Click(sender As System.Object, e As System.EventArgs) Handles Button3.Click
        IdVenta.Text = IdVenta.Text - 1
        Llenar2("Select * from ventas where IdVenta like '" & IdVenta.Text & "'")
        Dim ds As New DataSet()
        Dim da As New OleDbDataAdapter("Select * from PagoVentas where IdVenta like '" & IdVenta.Text & "'", Funcionesbd.Conn)
        ds.Tables.Add("Tabla")
        da.Fill(ds.Tables("Tabla"))
        If ds.Tables("Tabla").Rows.Count > 0 Then
            Fecha.Text = Format(ds.Tables("Tabla").Rows(0).Item("Fecha").ToString, "Short Date").ToString
            Hora.Text = ds.Tables("Tabla").Rows(0).Item("Hora").ToString
            TotVta.Text = FormatNumber(ds.Tables("Tabla").Rows(0).Item("TotalVta").ToString, 2)
            Desc.Text = ds.Tables("Tabla").Rows(0).Item("TotalDescuento").ToString
            Recarg.Text = ds.Tables("Tabla").Rows(0).Item("TotalRecargo").ToString
            ImpDesc.Text = FormatNumber(ds.Tables("Tabla").Rows(0).Item("ImporteDescuento").ToString, 2)
            ImpRec.Text = FormatNumber(ds.Tables("Tabla").Rows(0).Item("ImporteRecargo").ToString, 2)
            TotFinal.Text = FormatNumber(ds.Tables("Tabla").Rows(0).Item("TotalFinal").ToString, 2)
            Efect.Text = FormatNumber(ds.Tables("Tabla").Rows(0).Item("PagoEfectivo").ToString, 2)
            Tarjeta.Text = FormatNumber(ds.Tables("Tabla").Rows(0).Item("PagoTarjeta").ToString, 2)
            MP.Text = FormatNumber(ds.Tables("Tabla").Rows(0).Item("PagoMercadoPago").ToString, 2)
            TipoTarj.Text = ds.Tables("Tabla").Rows(0).Item("TipoTarjeta").ToString
            TipoFact.Text = ds.Tables("Tabla").Rows(0).Item("TipoFact").ToString
            NroFact.Text = ds.Tables("Tabla").Rows(0).Item("NumeroFact").ToString
            EntidadTarj.Text = ds.Tables("Tabla").Rows(0).Item("EntidadTarjeta").ToString
            CuponTarj.Text = ds.Tables("Tabla").Rows(0).Item("CuponTarjeta").ToString
            CuotasTarj.Text = ds.Tables("Tabla").Rows(0).Item("CuotasTarjeta").ToString
            ComentarioMP.Text = ds.Tables("Tabla").Rows(0).Item("ComentariosMP").ToString

        Else
            Me.Fecha.Text = ""
            Me.Hora.Text = ""
            Me.TotVta.Text = ""
            Me.Desc.Text = ""
            Me.Recarg.Text = ""
            Me.ImpDesc.Text = ""
            Me.ImpRec.Text = ""
            Me.TotFinal.Text = ""
            Me.Efect.Text = ""
            Me.Tarjeta.Text = ""
            Me.MP.Text = ""
            Me.TipoTarj.Text = ""
            Me.TipoFact.Text = ""
            Me.NroFact.Text = ""
            Me.EntidadTarj.Text = ""
            Me.CuponTarj.Text = ""
            Me.CuotasTarj.Text = ""
            Me.ComentarioMP.Text = ""

        End If
    End Sub
    ''' <summary>
    ''' Opens the manual movement panel in income mode. LblTipo's text is what Button11 later reads
    ''' to decide which column gets the amount. TipoCaja starts as Efectivo.
    ''' </summary>
    Private Sub Button5_Click(sender As System.Object, e As System.EventArgs) Handles Button5.Click
        GroupBox2.Location = New System.Drawing.Point(15, 127)
        GroupBox2.Visible = True
        LblTipo.Text = "INGRESO"
        TipoCaja.Text = "Efectivo"
        TxtDescrip.Select()
        TxtDescrip.Text = ""
        TxtImporte.Text = ""
    End Sub
    ''' <summary>
    ''' Same as Button5, but in expense mode through the "EGRESO" text.
    ''' </summary>
    Private Sub Button2_Click(sender As System.Object, e As System.EventArgs) Handles Button2.Click
        GroupBox2.Location = New System.Drawing.Point(15, 127)
        GroupBox2.Visible = True
        LblTipo.Text = "EGRESO"
        TipoCaja.Text = "Efectivo"
        TxtDescrip.Select()
        TxtDescrip.Text = ""
        TxtImporte.Text = ""
    End Sub
    ''' <summary>
    ''' Saves a manual cash movement as a Caja row with IdVenta '0' and Cierre 'SI'. The amount goes
    ''' into Ingreso or Egreso depending on LblTipo, with '0' in the other column.
    ''' </summary>
    Private Sub Button11_Click(sender As System.Object, e As System.EventArgs) Handles Button11.Click
        ' AndAlso short-circuits, so the numeric comparison against 0 runs only after IsNumeric
        ' has accepted the text. Without that guard, the comparison would fail to convert
        ' non-numeric input.
        If TxtDescrip.Text <> "" AndAlso IsNumeric(TxtImporte.Text) AndAlso TxtImporte.Text > 0 Then
            If LblTipo.Text = "INGRESO" Then
                ' The statement is built in Funcionesbd.SQL before Conectarse is called. Single
                ' quotes in the description are doubled so they stay inside the SQL string
                ' literal.
                Funcionesbd.SQL = "Insert into Caja (IdVenta, Fecha, Hora, Descripcion, TipoCaja, Ingreso, Egreso, Cierre, Usuario) "
                ' The date and time are written as text in the current culture's format, and the
                ' user comes from MDIParent1.Usuario.
                Funcionesbd.SQL = Funcionesbd.SQL + "values ('0','" & Date.Now.Date & "','" & TimeString & "','" & TxtDescrip.Text.Replace("'", "''") & "','" & TipoCaja.Text & "','" & TxtImporte.Text & "','0','SI','" & MDIParent1.Usuario.Text & "')"
            Else
                Funcionesbd.SQL = "Insert into Caja (IdVenta, Fecha, Hora, Descripcion, TipoCaja, Ingreso, Egreso, Cierre, Usuario) "
                Funcionesbd.SQL = Funcionesbd.SQL + "values ('0','" & Date.Now.Date & "','" & TimeString & "','" & TxtDescrip.Text.Replace("'", "''") & "','" & TipoCaja.Text & "','0','" & TxtImporte.Text & "','SI','" & MDIParent1.Usuario.Text & "')"
            End If
            ' The success message is shown once Conectarse returns, and the panel is hidden.
            Funcionesbd.Conectarse()
            MsgBox("Se Guardó Correctamente")
            GroupBox2.Visible = False
        Else
            MsgBox("No puede dejar campos en blanco o el importe debe ser mayor a 0", , "Atención")
        End If
    End Sub
    ''' <summary>
    ''' Hides the entry panel without saving anything.
    ''' </summary>
    Private Sub Button10_Click(sender As System.Object, e As System.EventArgs) Handles Button10.Click
        GroupBox2.Visible = False
    End Sub

    ''' <summary>
    ''' Exports the rows currently shown in DataGridView1 to an .xlsx file chosen by the user, on a
    ''' worksheet named "Datos". Any exception, including a cancelled file write, is reported in a
    ''' message box.
    ''' </summary>
    Private Sub Button7_Click(sender As Object, e As EventArgs) Handles Button7.Click
        Try
            ' Crear el cuadro de diálogo para guardar el archivo
            Dim saveFileDialog As New SaveFileDialog()
            saveFileDialog.Filter = "Excel Workbook (*.xlsx)|*.xlsx"
            saveFileDialog.Title = "Guardar archivo Excel"

            If saveFileDialog.ShowDialog() = DialogResult.OK Then
                Dim dt As New DataTable()

                ' Crear columnas del DataTable según las del DataGridView
                For Each column As DataGridViewColumn In DataGridView1.Columns
                    ' The DataTable columns take the grid's header texts and have the default
                    ' String type, so every value is exported as text. Two columns with the same
                    ' header would throw when added, and the Catch reports it.
                    dt.Columns.Add(column.HeaderText)
                Next

                ' Añadir filas al DataTable
                For Each row As DataGridViewRow In DataGridView1.Rows
                    ' The grid's placeholder row for new entries holds no data, so it is left out.
                    If Not row.IsNewRow Then
                        Dim dataRow As DataRow = dt.NewRow()
                        For i As Integer = 0 To DataGridView1.Columns.Count - 1
                            ' Cells whose value is Nothing become empty strings, and all other
                            ' values are converted with ToString.
                            dataRow(i) = If(row.Cells(i).Value IsNot Nothing, row.Cells(i).Value.ToString(), "")
                        Next
                        dt.Rows.Add(dataRow)
                    End If
                Next

                ' Crear el archivo Excel
                Using workbook As New XLWorkbook()
                    ' ClosedXML turns the DataTable into a worksheet, using the headers as its
                    ' first row, and the Using block disposes of the workbook after saving.
                    workbook.Worksheets.Add(dt, "Datos")
                    workbook.SaveAs(saveFileDialog.FileName)
                End Using

                MessageBox.Show("Archivo exportado correctamente en: " & saveFileDialog.FileName)
            End If
        Catch ex As Exception
            MessageBox.Show("Error al exportar: " & ex.Message)
        End Try
    End Sub
End Class
