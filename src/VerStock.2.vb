' Shows a stock report that rebuilds each stock-controlled product's quantity as of the date in
' DateTimePicker2, and can export the grid to Excel. Button1 loads products into DataGridView1,
' reverses every sale and stock movement dated after that date on column 6, and then totals
' quantity and value. Button8 reads back whatever the grid holds, so it exports the report only
' after Button1 has run. The queries share the SQL string and the Conn connection.
Imports System.Data.OleDb

Public Class VerStock
    Private Sub Button6_Click(sender As Object, e As EventArgs) Handles Button6.Click
        Me.Close()
    End Sub


    ''' <summary>
    ''' Copies the visible grid into a DataTable and writes it with ClosedXML. Any exception, from
    ''' building the table or from saving, lands in the catch and is shown as a message.
    ''' </summary>
    Private Sub Button8_Click(sender As Object, e As EventArgs) Handles Button8.Click
        Try
            Dim saveFileDialog As New SaveFileDialog()
            saveFileDialog.Filter = "Excel Workbook (*.xlsx)|*.xlsx"
            saveFileDialog.Title = "Guardar archivo Excel"

            If saveFileDialog.ShowDialog() = DialogResult.OK Then

                Dim dt As New DataTable()

                ' Crear columnas con los encabezados del DataGridView
                For Each column As DataGridViewColumn In DataGridView1.Columns
                    ' Header text becomes the column name, and a DataTable rejects two identical
                    ' names, which would throw into the catch below.
                    dt.Columns.Add(column.HeaderText)
                Next

                ' Llenar filas
                For Each row As DataGridViewRow In DataGridView1.Rows
                    ' The blank new-row placeholder is skipped so it does not become an empty
                    ' Excel row.
                    If Not row.IsNewRow Then
                        Dim dr As DataRow = dt.NewRow()
                        For i As Integer = 0 To DataGridView1.Columns.Count - 1
                            ' Every value is stored as text, so numbers reach the sheet as
                            ' strings, and empty cells become empty strings instead of failing on
                            ' ToString.
                            dr(i) = If(row.Cells(i).Value IsNot Nothing, row.Cells(i).Value.ToString(), "")
                        Next
                        dt.Rows.Add(dr)
                    End If
                Next

                ' Guardar en Excel
                Using wb As New ClosedXML.Excel.XLWorkbook()
                    wb.Worksheets.Add(dt, "Datos")
                    wb.SaveAs(saveFileDialog.FileName)
                End Using

                MessageBox.Show("Archivo exportado correctamente en: " & saveFileDialog.FileName)
            End If

        Catch ex As Exception
            MessageBox.Show("Error al exportar: " & ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Column 6 starts from the current CantStock and is moved back in time by undoing each later
    ''' sale and movement, giving the stock on the chosen date.
    ''' </summary>
    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        ' With the filter checked, products with a zero public price are left out.
        If cbFiltrar.Checked Then
            SQL = "Select * from Productos where controlastock='SI' and PrecioPublico <> 0"
        Else
            SQL = "Select * from Productos where controlastock='SI'"
        End If
        Dim DS As New DataSet
        Dim ADP As New OleDbDataAdapter(SQL, Conn)

        DS.Tables.Add("Tabla")
        ADP.Fill(DS.Tables("Tabla"))
        Conn.Close()
        If DS.Tables("Tabla").Rows.Count > 0 Then
            ' Later code reads columns by index: 0 holds the id, 4 holds PrecioProfesional and 6
            ' holds the quantity, so this order must stay.
            DataGridView1.Columns.Add("IdProducto", "IdProducto")
            DataGridView1.Columns.Add("CodBarras", "CodBarras")
            DataGridView1.Columns.Add("Descripcion", "Descripcion")
            DataGridView1.Columns.Add("PrecioPublico", "PrecioPublico")
            DataGridView1.Columns.Add("PrecioProfesional", "PrecioProfesional")
            DataGridView1.Columns.Add("PrecioRalvaTix", "PrecioRalvaTix")
            DataGridView1.Columns.Add("Cantidad", "Cantidad")
            For a = 0 To DS.Tables("Tabla").Rows.Count - 1
                DataGridView1.Rows.Add()
                ' Each row is appended first and then filled through the last row index. The
                ' database fields CodigoBarras and CantStock feed the grid columns CodBarras and
                ' Cantidad.
                DataGridView1.Item(0, DataGridView1.Rows.Count - 1).Value = DS.Tables("Tabla").Rows(a).Item("IdProducto").ToString
                DataGridView1.Item(1, DataGridView1.Rows.Count - 1).Value = DS.Tables("Tabla").Rows(a).Item("CodigoBarras").ToString
                DataGridView1.Item(2, DataGridView1.Rows.Count - 1).Value = DS.Tables("Tabla").Rows(a).Item("Descripcion").ToString
                DataGridView1.Item(3, DataGridView1.Rows.Count - 1).Value = DS.Tables("Tabla").Rows(a).Item("PrecioPublico").ToString
                DataGridView1.Item(4, DataGridView1.Rows.Count - 1).Value = DS.Tables("Tabla").Rows(a).Item("PrecioProfesional").ToString
                DataGridView1.Item(5, DataGridView1.Rows.Count - 1).Value = DS.Tables("Tabla").Rows(a).Item("PrecioRalvaTix").ToString
                DataGridView1.Item(6, DataGridView1.Rows.Count - 1).Value = DS.Tables("Tabla").Rows(a).Item("CantStock").ToString
            Next
        End If
        ' The date is formatted month first with escaped slashes, so the literal keeps
        ' month/day/year order and a slash separator whatever the machine's culture.
        SQL = "Select * from ventas where Fecha > #" + Format(DateTimePicker2.Value, "MM\/dd\/yyyy") + "#"
        Dim DS2 As New DataSet
        Dim ADP2 As New OleDbDataAdapter(SQL,
                                             Conn)
        DS2.Tables.Add("Tabla")
        ADP2.Fill(DS2.Tables("Tabla"))
        Conn.Close()
        If DS2.Tables("Tabla").Rows.Count > 0 Then
            For a = 0 To DS2.Tables("Tabla").Rows.Count - 1
                For b = 0 To DataGridView1.Rows.Count - 1
                    ' Each sale is checked against each grid row by id text, and a match adds the
                    ' sold quantity back because those units were still in stock on the chosen
                    ' date. For example, stock 10 with a later sale of 3 shows 13. Sales of
                    ' products missing from the grid are ignored.
                    If DS2.Tables("Tabla").Rows(a).Item("IdProducto").ToString = DataGridView1.Item(0, b).Value Then
                        DataGridView1.Item(6, b).Value = Val(DataGridView1.Item(6, b).Value) + CDbl(DS2.Tables("Tabla").Rows(a).Item("Cantidad").ToString)
                    End If
                Next
            Next
        End If
        SQL = "Select * from MovimientosStock where Fecha > #" + Format(DateTimePicker2.Value, "MM\/dd\/yyyy") + "#"
        Dim DS3 As New DataSet
        Dim ADP3 As New OleDbDataAdapter(SQL,
                                             Conn)
        DS3.Tables.Add("Tabla")
        ADP3.Fill(DS3.Tables("Tabla"))
        Conn.Close()
        If DS3.Tables("Tabla").Rows.Count > 0 Then
            For a = 0 To DS3.Tables("Tabla").Rows.Count - 1
                For b = 0 To DataGridView1.Rows.Count - 1
                    If DS3.Tables("Tabla").Rows(a).Item("IdProducto").ToString = DataGridView1.Item(0, b).Value Then
                        ' A later INGRESO had not yet arrived on the chosen date, so it is
                        ' subtracted, and any other movement type is added back. For example, 13
                        ' with a later INGRESO of 5 shows 8.
                        If DS3.Tables("Tabla").Rows(a).Item("TipoMovimiento").ToString = "INGRESO" Then
                            DataGridView1.Item(6, b).Value = Val(DataGridView1.Item(6, b).Value) - Val(DS3.Tables("Tabla").Rows(a).Item("Cantidad").ToString)
                        Else
                            DataGridView1.Item(6, b).Value = Val(DataGridView1.Item(6, b).Value) + Val(DS3.Tables("Tabla").Rows(a).Item("Cantidad").ToString)
                        End If
                    End If
                Next
            Next
        End If
        ' Disabling the button stops a second run, which would add the seven columns again and
        ' reapply every adjustment.
        Button1.Enabled = False
        ' cantidadTotal is an Integer, so the result of each addition is stored as a whole number.
        Dim cantidadTotal As Integer
        Dim precio As Double
        For a = 0 To DataGridView1.Rows.Count - 1
            cantidadTotal += DataGridView1.Item(6, a).Value
            ' Stock is valued at the professional price in column 4. For example, 8 units at 250
            ' add 2000 to precio.
            precio += DataGridView1.Item(6, a).Value * DataGridView1.Item(4, a).Value
        Next
        DateTimePicker2.Select()
        Cantidad.Text = cantidadTotal
        PrecioProf.Text = "$ " & precio
    End Sub
End Class
