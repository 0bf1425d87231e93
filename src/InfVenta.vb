' Sales report form: it reads sale lines from the CVentas query for a date range and a
' stock-control filter, lists them in DataGridView1 with running totals, and shows those totals in
' summary rows and text boxes. Button1 fills the grid. Button8 exports whatever the grid currently
' holds to an Excel workbook with ClosedXML. Button14 reruns the same query and passes a reshaped
' table to a Crystal report shown on the Reporte form. Both query handlers depend on rows arriving
' ordered by idventa, because sale-level amounts are taken only from the first line of each sale.
Imports System.Data.OleDb
Imports ClosedXML.Excel
Imports CrystalDecisions.CrystalReports.Engine
Public Class InfVenta
    ''' <summary>
    ''' Builds the grid in one pass. Per-line columns come from every query row, and sale-level
    ''' columns come only from the first row of each sale. Totals accumulate along the way, then the
    ''' summary rows and text boxes are written.
    ''' </summary>
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        Dim Cod, cv As String
        Dim jj, IV As Integer
        Dim pp, t, tot As Double
        Dim t_total(3) As Double
        Dim dto As Double = 0
        Dim rcg As Double = 0
        If ComboBox1.Text = "TODOS" Then
            Cod = "%"
        ElseIf ComboBox1.Text = "SI" Then
            Cod = "SI"
        Else
            Cod = "NO"
        End If

        Dim Ds As New DataSet
        ' Dates go in as #MM/dd/yyyy# literals; the escaped slashes keep a literal slash whatever
        ' the culture's date separator is. Both bounds are inclusive.
        Dim Da As New OleDbDataAdapter("Select * from CVentas where " & "ventas.Fecha >= #" & Format(DateTimePicker1.Value, "MM\/dd\/yyyy") & "# " & "and ventas.Fecha <= #" & Format(DateTimePicker2.Value, "MM\/dd\/yyyy") & "# and " & "controlastock like '" & Cod & "' order by idventa", Funcionesbd.Conn)
        Ds.Tables.Add("Tabla")
        Da.Fill(Ds.Tables("Tabla"))
        jj = 0
        ' cv holds the IdVenta of the previous row; starting it at "NO" makes the first row open a
        ' new sale.
        cv = "NO"
        ' Clearing first means an empty result leaves an empty grid, while the text boxes after
        ' the If are reset to zero.
        DataGridView1.Rows.Clear()
        If Ds.Tables("Tabla").Rows.Count > 0 Then
            For i = 0 To Ds.Tables("Tabla").Rows.Count - 1
                DataGridView1.Rows.Add()
                DataGridView1.Item(0, DataGridView1.Rows.Count - 1).Value = Ds.Tables("Tabla").Rows(i).Item("IdVenta").ToString
                DataGridView1.Item(1, DataGridView1.Rows.Count - 1).Value =
                    Format(Ds.Tables("Tabla").Rows(i).Item("Ventas.Fecha").ToString, "Short Date").ToString
                DataGridView1.Item(2, DataGridView1.Rows.Count - 1).Value =
                    Ds.Tables("Tabla").Rows(i).Item("Hora").ToString
                DataGridView1.Item(3, DataGridView1.Rows.Count - 1).Value =
                    Ds.Tables("Tabla").Rows(i).Item("IdProducto").ToString
                DataGridView1.Item(4, DataGridView1.Rows.Count - 1).Value =
                    Ds.Tables("Tabla").Rows(i).Item("Descripcion").ToString
                DataGridView1.Item(5, DataGridView1.Rows.Count - 1).Value =
                    Ds.Tables("Tabla").Rows(i).Item("Cantidad").ToString
                DataGridView1.Item(6, DataGridView1.Rows.Count - 1).Value =
                    Ds.Tables("Tabla").Rows(i).Item("Precio").ToString
                DataGridView1.Item(7, DataGridView1.Rows.Count - 1).Value =
                    Ds.Tables("Tabla").Rows(i).Item("Descuento").ToString
                DataGridView1.Item(8, DataGridView1.Rows.Count - 1).Value =
                    Ds.Tables("Tabla").Rows(i).Item("Recargo").ToString
                DataGridView1.Item(9, DataGridView1.Rows.Count - 1).Value =
                    Ds.Tables("Tabla").Rows(i).Item("PrecioVta").ToString

                ' Field values are read as strings and multiplied through implicit conversion,
                ' which parses them with the current culture. Example: PrecioVta 100, Cantidad 2,
                ' TotalDescuento 10 and TotalRecargo 5 give 200, then 180, then 189, which is
                ' shown in column 10.
                t = Ds.Tables("Tabla").Rows(i).Item("PrecioVta").ToString * Ds.Tables("Tabla").Rows(i).Item("Cantidad").ToString
                If Ds.Tables("Tabla").Rows(i).Item("TotalDescuento").ToString <> "0" Then
                    t = t - (t * Ds.Tables("Tabla").Rows(i).Item("TotalDescuento").ToString / 100)
                End If
                If Ds.Tables("Tabla").Rows(i).Item("TotalRecargo").ToString <> "0" Then
                    t = t + (t * Ds.Tables("Tabla").Rows(i).Item("TotalRecargo").ToString / 100)
                End If
                ' Estimated profit subtracts PrecioRalvatix once per line, as stored, without
                ' multiplying it by Cantidad.
                pp += t - Ds.Tables("Tabla").Rows(i).Item("PrecioRalvatix").ToString
                DataGridView1.Item(10, DataGridView1.Rows.Count - 1).Value = FormatNumber(t, 2)

                DataGridView1.Item(11, DataGridView1.Rows.Count - 1).Value =
                    Ds.Tables("Tabla").Rows(i).Item("TipoVenta").ToString
                DataGridView1.Item(12, DataGridView1.Rows.Count - 1).Value =
                    Ds.Tables("Tabla").Rows(i).Item("ControlaStock").ToString
                DataGridView1.Item(13, DataGridView1.Rows.Count - 1).Value =
                    Ds.Tables("Tabla").Rows(i).Item("PrecioRalvatix").ToString
                DataGridView1.Item(14, DataGridView1.Rows.Count - 1).Value =
                    Ds.Tables("Tabla").Rows(i).Item("Usuario").ToString
                DataGridView1.Item(15, DataGridView1.Rows.Count - 1).Value =
                    Ds.Tables("Tabla").Rows(i).Item("Cliente").ToString
                ' Because rows are ordered by idventa, all lines of a sale are adjacent, so this
                ' test is true only on each sale's first line. That line shows and sums the sale's
                ' totals and payments, and later lines of the same sale get "-".
                If cv <> Ds.Tables("Tabla").Rows(i).Item("IdVenta").ToString Then
                    DataGridView1.Item(16, DataGridView1.Rows.Count - 1).Value =
                        Ds.Tables("Tabla").Rows(i).Item("TotalVta").ToString
                    DataGridView1.Item(17, DataGridView1.Rows.Count - 1).Value =
                        Ds.Tables("Tabla").Rows(i).Item("TotalDescuento").ToString
                    DataGridView1.Item(18, DataGridView1.Rows.Count - 1).Value =
                        Ds.Tables("Tabla").Rows(i).Item("TotalRecargo").ToString
                    DataGridView1.Item(19, DataGridView1.Rows.Count - 1).Value =
                        Ds.Tables("Tabla").Rows(i).Item("ImporteDescuento").ToString
                    DataGridView1.Item(20, DataGridView1.Rows.Count - 1).Value =
                        Ds.Tables("Tabla").Rows(i).Item("ImporteRecargo").ToString
                    DataGridView1.Item(21, DataGridView1.Rows.Count - 1).Value =
                        Ds.Tables("Tabla").Rows(i).Item("TotalFinal").ToString
                    DataGridView1.Item(22, DataGridView1.Rows.Count - 1).Value =
                        Ds.Tables("Tabla").Rows(i).Item("PagoEfectivo").ToString
                    DataGridView1.Item(23, DataGridView1.Rows.Count - 1).Value =
                        Ds.Tables("Tabla").Rows(i).Item("PagoMercadoPago").ToString
                    DataGridView1.Item(24, DataGridView1.Rows.Count - 1).Value =
                        Ds.Tables("Tabla").Rows(i).Item("PagoTarjeta").ToString
                    DataGridView1.Item(25, DataGridView1.Rows.Count - 1).Value =
                        Ds.Tables("Tabla").Rows(i).Item("TipoFact").ToString
                    DataGridView1.Item(26, DataGridView1.Rows.Count - 1).Value =
                        Ds.Tables("Tabla").Rows(i).Item("NumeroFact").ToString
                    DataGridView1.Item(27, DataGridView1.Rows.Count - 1).Value =
                        Ds.Tables("Tabla").Rows(i).Item("EntidadTarjeta").ToString
                    ' tot, IV and the payment buckets count each sale once; t_total(1) is cash,
                    ' (2) card and (3) MercadoPago, matching the summary rows below.
                    tot += Ds.Tables("Tabla").Rows(i).Item("TotalFinal").ToString
                    IV = IV + 1
                    t_total(1) = t_total(1) + Ds.Tables("Tabla").Rows(i).Item("PagoEfectivo").ToString
                    t_total(2) = t_total(2) + Ds.Tables("Tabla").Rows(i).Item("PagoTarjeta").ToString
                    t_total(3) = t_total(3) + Ds.Tables("Tabla").Rows(i).Item("PagoMercadoPago").ToString
                Else
                    DataGridView1.Item(16, DataGridView1.Rows.Count - 1).Value =
                        "-"
                    DataGridView1.Item(17, DataGridView1.Rows.Count - 1).Value =
                        "-"
                    DataGridView1.Item(18, DataGridView1.Rows.Count - 1).Value =
                        "-"
                    DataGridView1.Item(19, DataGridView1.Rows.Count - 1).Value =
                        "-"
                    DataGridView1.Item(20, DataGridView1.Rows.Count - 1).Value =
                        "-"
                    DataGridView1.Item(21, DataGridView1.Rows.Count - 1).Value =
                        "-"
                    DataGridView1.Item(22, DataGridView1.Rows.Count - 1).Value =
                        "-"
                    DataGridView1.Item(23, DataGridView1.Rows.Count - 1).Value =
                        "-"
                    DataGridView1.Item(24, DataGridView1.Rows.Count - 1).Value =
                        "-"
                    DataGridView1.Item(25, DataGridView1.Rows.Count - 1).Value =
                        "-"
                    DataGridView1.Item(26, DataGridView1.Rows.Count - 1).Value =
                        "-"
                    DataGridView1.Item(27, DataGridView1.Rows.Count - 1).Value =
                        "-"
                End If

                DataGridView1.Item(28, DataGridView1.Rows.Count - 1).Value =
                    Ds.Tables("Tabla").Rows(i).Item("Proveedor").ToString

                ' Updated after the comparison, so the next row is compared with this one.
                cv = Ds.Tables("Tabla").Rows(i).Item("IdVenta").ToString

                ' jj counts units across all lines; Val reads a leading number and yields 0 for
                ' text that does not start with one.
                jj = jj + Val(Ds.Tables("Tabla").Rows(i).Item("Cantidad").ToString)

                ' The unit discount is a percent of Precio multiplied by Cantidad.
                ' Example: Precio 50 × 2 with Descuento 10 adds 10 to dto.
                If Ds.Tables("Tabla").Rows(i).Item("Descuento").ToString <> "0" Then
                    ' t is reused as scratch here; the line total was already written to column
                    ' 10, so overwriting it does not change the grid.
                    t = Ds.Tables("Tabla").Rows(i).Item("Precio").ToString * Ds.Tables("Tabla").Rows(i).Item("Cantidad").ToString
                    t = (t * Ds.Tables("Tabla").Rows(i).Item("Descuento").ToString) / 100
                    dto = dto + t
                End If

                ' The unit surcharge is computed like the unit discount: Precio 50 × 2 with
                ' Recargo 4 adds 4 to rcg.
                If Ds.Tables("Tabla").Rows(i).Item("Recargo").ToString <> "0" Then
                    t = Ds.Tables("Tabla").Rows(i).Item("Precio").ToString * Ds.Tables("Tabla").Rows(i).Item("Cantidad").ToString
                    t = (t * Ds.Tables("Tabla").Rows(i).Item("Recargo").ToString) / 100
                    rcg = rcg + t
                End If

                ' The sale-level percent is also added per line, on PrecioVta × Cantidad. Example:
                ' PrecioVta 80 × 1 with TotalDescuento 5 adds 4 to dto.
                If Ds.Tables("Tabla").Rows(i).Item("TotalDescuento").ToString <> "0" Then
                    t = Ds.Tables("Tabla").Rows(i).Item("PrecioVta").ToString * Ds.Tables("Tabla").Rows(i).Item("Cantidad").ToString
                    t = (t * Ds.Tables("Tabla").Rows(i).Item("TotalDescuento").ToString) / 100
                    dto = dto + t
                End If

                ' The sale-level surcharge is taken on PrecioVta × Cantidad and summed per line,
                ' like TotalDescuento above.
                If Ds.Tables("Tabla").Rows(i).Item("TotalRecargo").ToString <> "0" Then
                    t = Ds.Tables("Tabla").Rows(i).Item("PrecioVta").ToString * Ds.Tables("Tabla").Rows(i).Item("Cantidad").ToString
                    t = (t * Ds.Tables("Tabla").Rows(i).Item("TotalRecargo").ToString) / 100
                    rcg = rcg + t
                End If
            Next i
            ' A blank spacer row separates the sale lines from the summary rows, which put the
            ' label in column 4 and the value in column 5.
            DataGridView1.Rows.Add()
            DataGridView1.Item(4, DataGridView1.Rows.Count - 1).Value = ""
            DataGridView1.Item(5, DataGridView1.Rows.Count - 1).Value = ""
            DataGridView1.Rows.Add()
            DataGridView1.Item(4, DataGridView1.Rows.Count - 1).Value = "Total Ventas"
            DataGridView1.Item(5, DataGridView1.Rows.Count - 1).Value = FormatNumber(tot, 2)
            DataGridView1.Rows.Add()
            DataGridView1.Item(4, DataGridView1.Rows.Count - 1).Value = "Cantidad Productos"
            DataGridView1.Item(5, DataGridView1.Rows.Count - 1).Value = jj
            DataGridView1.Rows.Add()
            DataGridView1.Item(4, DataGridView1.Rows.Count - 1).Value = "Cantidad de Ventas"
            DataGridView1.Item(5, DataGridView1.Rows.Count - 1).Value = IV
            ' Units per sale; the text box is used as a holding place here and is recomputed and
            ' reformatted after the block.
            TxtPromVtas.Text = jj / IV
            DataGridView1.Rows.Add()
            DataGridView1.Item(4, DataGridView1.Rows.Count - 1).Value = "Promedio de Ventas"
            DataGridView1.Item(5, DataGridView1.Rows.Count - 1).Value =
                FormatNumber(TxtPromVtas.Text, 2)
            ' Average amount per unit sold is tot over jj. Example: tot 1000 over 40 units gives
            ' 25.
            TxtPromImp.Text = tot / jj
            DataGridView1.Rows.Add()
            DataGridView1.Item(4, DataGridView1.Rows.Count - 1).Value = "Promedio de importe"
            DataGridView1.Item(5, DataGridView1.Rows.Count - 1).Value = FormatNumber(TxtPromImp.Text, 2)
            DataGridView1.Rows.Add()
            DataGridView1.Item(4, DataGridView1.Rows.Count - 1).Value = "Ganancia estimada"
            ' The grid shows pp as accumulated, whereas TxtGan below shows it divided by 1.21.
            DataGridView1.Item(5, DataGridView1.Rows.Count - 1).Value = FormatNumber(pp, 2)
            DataGridView1.Rows.Add()
            DataGridView1.Item(4, DataGridView1.Rows.Count - 1).Value = "Total Efectivo"
            DataGridView1.Item(5, DataGridView1.Rows.Count - 1).Value = FormatNumber(t_total(1), 2)
            DataGridView1.Rows.Add()
            DataGridView1.Item(4, DataGridView1.Rows.Count - 1).Value = "Total Tarjetas - Transf."
            DataGridView1.Item(5, DataGridView1.Rows.Count - 1).Value = FormatNumber(t_total(2), 2)
            DataGridView1.Rows.Add()
            DataGridView1.Item(4, DataGridView1.Rows.Count - 1).Value = "Total MercadoPago"
            DataGridView1.Item(5, DataGridView1.Rows.Count - 1).Value = FormatNumber(t_total(3), 2)
            DataGridView1.Rows.Add()
            DataGridView1.Item(4, DataGridView1.Rows.Count - 1).Value = "Descuento Total"
            DataGridView1.Item(5, DataGridView1.Rows.Count - 1).Value = FormatNumber(dto, 2)

            DataGridView1.Rows.Add()
            DataGridView1.Item(4, DataGridView1.Rows.Count - 1).Value = "Recargo Total"
            DataGridView1.Item(5, DataGridView1.Rows.Count - 1).Value = FormatNumber(rcg, 2)

            DataGridView1.AutoResizeColumns()


        End If
        ' Runs whether or not rows came back, so an empty result resets every text box to zero.
        Total.Text = FormatNumber(tot, 2)
        TxtCant.Text = jj
        TxtVentas.Text = IV
        ' Guards against dividing by zero when no sale was found; inside the block the same
        ' quotient was computed without this check.
        If IV > 0 Then
            TxtPromVtas.Text = jj / IV
        Else
            TxtPromVtas.Text = 0
        End If
        TxtPromVtas.Text = FormatNumber(TxtPromVtas.Text, 2)
        ' Example: a pp of 242 shows here as 200.00.
        TxtGan.Text = FormatNumber(pp / 1.21, 2)
        ' The same zero guard for the per-unit average, so no units gives 0 rather than a division
        ' by zero.
        If jj > 0 Then
            TxtPromImp.Text = tot / jj
        Else
            TxtPromImp.Text = 0
        End If
        TxtPromImp.Text = FormatNumber(TxtPromImp.Text, 2)
        TE.Text = FormatNumber(t_total(1), 2)
        TT.Text = FormatNumber(t_total(2), 2)
        TM.Text = FormatNumber(t_total(3), 2)
        TxtTotDesc.Text = FormatNumber(dto, 2)
        TxtTotRec.Text = FormatNumber(rcg, 2)
    End Sub

    ''' <summary>
    ''' Runs the given SQL string against Funcionesbd.Conn and binds the grid directly to the
    ''' resulting table, unlike Button1, which adds rows one by one.
    ''' </summary>
    Sub Llenar(ByVal SQLString As String)
        Dim Ds As New DataSet
        Dim Da As New OleDbDataAdapter(SQLString, Funcionesbd.Conn)
        Ds.Tables.Add("Tabla")
        Da.Fill(Ds.Tables("Tabla"))
        DataGridView1.DataSource = Ds.Tables("Tabla")
        DataGridView1.AutoResizeColumns()
    End Sub
    Private Sub InfVenta_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        DateTimePicker1.Value = Date.Today
        DateTimePicker2.Value = Date.Today
        ComboBox1.Text = "TODOS"
    End Sub
    Private Sub Button6_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button6.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Copies the visible grid into a DataTable and writes it as an .xlsx file. Any exception
    ''' during the export, including the file write, is reported in a message box instead of
    ''' propagating.
    ''' </summary>
    Private Sub Button8_Click(sender As Object, e As EventArgs) Handles Button8.Click
        Try
            Dim sfd As New SaveFileDialog With {
                .Filter = "Excel Workbook (*.xlsx)|*.xlsx",
                .Title = "Guardar archivo Excel"
            }

            If sfd.ShowDialog() = DialogResult.OK Then
                ' Crear un DataTable con las columnas del grid
                Dim dt As New DataTable
                ' Columns are named from the header text; DataTable rejects a duplicate column
                ' name, which would end up in the Catch below.
                For Each col As DataGridViewColumn In DataGridView1.Columns
                    dt.Columns.Add(col.HeaderText)
                Next

                ' Rellenar el DataTable con las filas del grid
                For Each row As DataGridViewRow In DataGridView1.Rows
                    ' Skips the placeholder row the grid keeps for user entry.
                    If Not row.IsNewRow Then
                        Dim dataRow As DataRow = dt.NewRow()
                        For i As Integer = 0 To DataGridView1.Columns.Count - 1
                            ' Every cell is copied as text, with empty cells as "", so the
                            ' workbook holds strings, including the formatted summary values.
                            dataRow(i) = If(row.Cells(i).Value IsNot Nothing,
                                        row.Cells(i).Value.ToString(), "")
                        Next
                        dt.Rows.Add(dataRow)
                    End If
                Next

                ' Exportar con ClosedXML
                Using wb As New XLWorkbook()
                    ' ClosedXML writes the table onto a worksheet named Datos.
                    wb.Worksheets.Add(dt, "Datos")
                    wb.SaveAs(sfd.FileName)
                End Using

                MessageBox.Show("Archivo exportado correctamente en: " & sfd.FileName)
            End If
        Catch ex As Exception
            MessageBox.Show("Error al exportar: " & ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Prints the same query through CrystalReport2. Each line gets a unit price after the
    ''' sale-level percent, a line total and a text list of payment methods. Report parameters carry
    ''' total units and total collected.
    ''' </summary>
    Private Sub Button14_Click(sender As Object, e As EventArgs) Handles Button14.Click
        Dim t As New DataTable
        Dim Cod, pago, CV As String
        Dim P_UNT, TOT As Double
        Dim total(2) As Double

        If ComboBox1.Text = "TODOS" Then
            Cod = "%"
        ElseIf ComboBox1.Text = "SI" Then
            Cod = "SI"
        Else
            Cod = "NO"
        End If

        Dim Ds As New DataSet
        ' Same query and filter as Button1, so the two handlers list the same rows.
        Dim Da As New OleDbDataAdapter("Select * from CVentas where " & "ventas.Fecha >= #" & Format(DateTimePicker1.Value, "MM\/dd\/yyyy") & "# " & "and ventas.Fecha <= #" & Format(DateTimePicker2.Value, "MM\/dd\/yyyy") & "# and " & "controlastock like '" & Cod & "' order by idventa", Funcionesbd.Conn)
        Ds.Tables.Add("Tabla")
        Da.Fill(Ds.Tables("Tabla"))
        ' Nothing is shown when no rows match.
        If Ds.Tables("Tabla").Rows.Count > 0 Then
            Dim Rpt As ReportDocument
            With t
                .Columns.Add("IdVenta")
                .Columns.Add("Fecha")
                .Columns.Add("CodigoProducto")
                .Columns.Add("Descripcion")
                .Columns.Add("Cantidad")
                .Columns.Add("PrecioUnitario")
                .Columns.Add("Total")
                .Columns.Add("Pago")
            End With
            CV = "NO"
            For i = 0 To Ds.Tables("Tabla").Rows.Count - 1
                pago = ""
                P_UNT = Ds.Tables("Tabla").Rows(i).Item("PrecioVta").ToString
                ' Unlike Button1, these tests use Val > 0, so blank or negative percentages skip
                ' the adjustment. Example: PrecioVta 80 with TotalDescuento 5 gives 76; with
                ' Cantidad 2, TOT is 152.
                If Val(Ds.Tables("Tabla").Rows(i).Item("TotalDescuento").ToString) > 0 Then
                    P_UNT = P_UNT - ((P_UNT * Val(Ds.Tables("Tabla").Rows(i).Item("TotalDescuento").ToString)) / 100)
                End If
                If Val(Ds.Tables("Tabla").Rows(i).Item("TotalRecargo").ToString) > 0 Then
                    P_UNT = P_UNT + ((P_UNT * Val(Ds.Tables("Tabla").Rows(i).Item("TotalRecargo").ToString)) / 100)
                End If
                TOT = P_UNT * Val(Ds.Tables("Tabla").Rows(i).Item("Cantidad").ToString)
                ' pago lists every method with a positive amount, so a split payment reads
                ' "Efectivo Tarjeta ".
                If Val(Ds.Tables("Tabla").Rows(i).Item("PagoEfectivo").ToString) > 0 Then
                    pago = "Efectivo "
                End If
                If Val(Ds.Tables("Tabla").Rows(i).Item("PagoTarjeta").ToString) > 0 Then
                    pago = pago & "Tarjeta "
                End If
                If Val(Ds.Tables("Tabla").Rows(i).Item("PagoMercadoPago").ToString) > 0 Then
                    pago = pago & "MP"
                End If
                total(1) = total(1) + Val(Ds.Tables("Tabla").Rows(i).Item("Cantidad").ToString)
                ' Uses the same first-line-of-sale test as Button1; total(2) adds cash, card and
                ' MercadoPago once per sale. CDbl here, unlike Val, raises an error on an empty or
                ' non-numeric value.
                If CV <> Ds.Tables("Tabla").Rows(i).Item("idventa").ToString Then
                    total(2) = total(2) + CDbl(Ds.Tables("Tabla").Rows(i).Item("PagoEfectivo").ToString) + CDbl(Ds.Tables("Tabla").Rows(i).Item("PagoTarjeta").ToString) + CDbl(Ds.Tables("Tabla").Rows(i).Item("PagoMercadoPago").ToString)
                    CV = Ds.Tables("Tabla").Rows(i).Item("idventa").ToString
                End If
                ' Values are added in the order of the eight columns declared above.
                t.Rows.Add(Ds.Tables("Tabla").Rows(i).Item("IdVenta").ToString,
                           Format(Ds.Tables("Tabla").Rows(i).Item("Ventas.Fecha").ToString, "Short Date"),
                           Ds.Tables("Tabla").Rows(i).Item("IdProducto").ToString,
                           Ds.Tables("Tabla").Rows(i).Item("Descripcion").ToString,
                           Ds.Tables("Tabla").Rows(i).Item("Cantidad").ToString,
                           FormatNumber(P_UNT, 2), FormatNumber(TOT, 2), pago)
            Next
            ' The parameter names Cantidad and Total must exist in the report; Total is passed
            ' already formatted as text.
            Rpt = New CrystalReport2
            Rpt.SetDataSource(t)
            Rpt.SetParameterValue("Cantidad", total(1))
            Rpt.SetParameterValue("Total", FormatNumber(total(2), 2))
            ' The report goes to the viewer on the default Reporte form instance, and then that
            ' form is shown.
            My.Forms.Reporte.CrystalReportViewer1.ReportSource = Rpt
            My.Forms.Reporte.Show()
        End If
    End Sub

    Private Sub Label10_Click(sender As Object, e As EventArgs) Handles Label10.Click

    End Sub

    Private Sub DataGridView1_CellContentClick(sender As Object, e As DataGridViewCellEventArgs) Handles DataGridView1.CellContentClick

    End Sub
End Class
