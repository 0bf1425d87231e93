Imports System.Data.OleDb
Imports ClosedXML.Excel

''' <summary>
''' Form that rebuilds each stock-controlled product's quantity as of the picked date, shows it in
''' the grid, and totals it.
''' </summary>
Public Class VerStock
    Private Sub Button6_Click(sender As Object, e As EventArgs) Handles Button6.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Copies the grid as shown into a DataTable and saves it as one worksheet named Datos; any
    ''' error, including a failed save, ends in a message box instead of propagating.
    ''' </summary>
    Private Sub Button8_Click(sender As Object, e As EventArgs) Handles Button8.Click
        Try
            Dim sfd As New SaveFileDialog With {
            .Filter = "Excel Workbook (*.xlsx)|*.xlsx",
            .Title = "Guardar archivo Excel"
        }

            If sfd.ShowDialog() = DialogResult.OK Then
                Dim tabla As New DataTable()
                For Each column As DataGridViewColumn In DataGridView1.Columns
                    tabla.Columns.Add(column.HeaderText)
                Next

                For Each dr As DataGridViewRow In DataGridView1.Rows
                    If Not dr.IsNewRow Then
                        Dim drv As DataRow = tabla.NewRow()
                        For index As Integer = 0 To DataGridView1.Columns.Count - 1
                            ' Every cell goes out as text and empty cells as an empty string, so
                            ' numbers reach Excel as text.
                            drv(index) = If(dr.Cells(index).Value IsNot Nothing, dr.Cells(index).Value.ToString(), "")
                        Next
                        tabla.Rows.Add(drv)
                    End If
                Next

                Using wb As New XLWorkbook()
                    wb.Worksheets.Add(tabla, "Datos")
                    wb.SaveAs(sfd.FileName)
                End Using

                MessageBox.Show("Archivo exportado correctamente en: " & sfd.FileName)
            End If
        Catch ex As Exception
            MessageBox.Show("Error al exportar: " & ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Runs three queries in order through the shared SQL variable and Conn connection: load
    ''' current stock, add back later sales, then undo later stock movements; the grid rows must
    ''' exist before the two reversal passes look them up.
    ''' </summary>
    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        ' When checked, products with a public price of zero are left out of the grid and so also
        ' out of the totals.
        If cbFiltrar.Checked Then
            SQL = "Select * from Productos where controlastock='SI' and PrecioPublico <> 0"
        Else
            SQL = "Select * from Productos where controlastock='SI'"
        End If
        Dim Ds4 = New DataSet
        Dim da4 = New OleDbDataAdapter(SQL, Conn)
        Ds4.Tables.Add("Tabla")
        da4.Fill(Ds4.Tables("Tabla"))
        Conn.Close()
        ' With no products the columns are never created; the later loops then run over zero rows
        ' and the totals stay at zero.
        If Ds4.Tables("Tabla").Rows.Count > 0 Then
            DataGridView1.Columns.Add("IdProducto", "IdProducto")
            DataGridView1.Columns.Add("CodBarras", "CodBarras")
            DataGridView1.Columns.Add("Descripcion", "Descripcion")
            DataGridView1.Columns.Add("PrecioPublico", "PrecioPublico")
            DataGridView1.Columns.Add("PrecioProfesional", "PrecioProfesional")
            DataGridView1.Columns.Add("PrecioRalvaTix", "PrecioRalvaTix")
            DataGridView1.Columns.Add("Cantidad", "Cantidad")

            For fila As Integer = 0 To Ds4.Tables("Tabla").Rows.Count - 1
                DataGridView1.Rows.Add()
                ' Column 0 holds the product id as text for both reversal passes to match; column
                ' 6 (quantity) and column 4 (professional price) feed the totals.
                DataGridView1.Item(0, DataGridView1.Rows.Count - 1).Value = Ds4.Tables("Tabla").Rows(fila).Item("IdProducto").ToString
                DataGridView1.Item(1, DataGridView1.Rows.Count - 1).Value = Ds4.Tables("Tabla").Rows(fila).Item("CodigoBarras").ToString
                DataGridView1.Item(2, DataGridView1.Rows.Count - 1).Value = Ds4.Tables("Tabla").Rows(fila).Item("Descripcion").ToString
                DataGridView1.Item(3, DataGridView1.Rows.Count - 1).Value = Ds4.Tables("Tabla").Rows(fila).Item("PrecioPublico").ToString
                DataGridView1.Item(4, DataGridView1.Rows.Count - 1).Value = Ds4.Tables("Tabla").Rows(fila).Item("PrecioProfesional").ToString
                DataGridView1.Item(5, DataGridView1.Rows.Count - 1).Value = Ds4.Tables("Tabla").Rows(fila).Item("PrecioRalvaTix").ToString
                DataGridView1.Item(6, DataGridView1.Rows.Count - 1).Value = Ds4.Tables("Tabla").Rows(fila).Item("CantStock").ToString

            Next
        End If

        ' The escaped slashes keep the date literal in month/day/year form whatever the regional
        ' separator; only rows with Fecha greater than the picked value are reversed.
        SQL = "Select * from ventas where Fecha > #" & Format(DateTimePicker2.Value, "MM\/dd\/yyyy") & "#"
        Dim Ds = New DataSet
        Dim da = New OleDbDataAdapter(SQL, Conn)
        Ds.Tables.Add("Tabla")
        da.Fill(Ds.Tables("Tabla"))
        Conn.Close()
        If Ds.Tables("Tabla").Rows.Count > 0 Then
            For filas As Integer = 0 To Ds.Tables("Tabla").Rows.Count - 1
                ' Sales of products not in the grid, because they are not stock-controlled or were
                ' filtered out, match no row and are ignored.
                For filass As Integer = 0 To DataGridView1.Rows.Count - 1
                    If Ds.Tables("Tabla").Rows(filas).Item("IdProducto").ToString = DataGridView1.Item(0, filass).Value Then
                        ' A later sale is added back: with 10 in stock and a sale of 3 after the
                        ' date, the row shows 13.
                        DataGridView1.Item(6, filass).Value = Val(DataGridView1.Item(6, filass).Value) + CDbl(Ds.Tables("Tabla").Rows(filas).Item("Cantidad").ToString)
                    End If
                Next
            Next
        End If
        SQL = "Select * from MovimientosStock where Fecha > #" & Format(DateTimePicker2.Value, "MM\/dd\/yyyy") & "#"
        Dim Ds1 = New DataSet
        Dim da1 = New OleDbDataAdapter(SQL, Conn)
        Ds1.Tables.Add("Tabla")
        da1.Fill(Ds1.Tables("Tabla"))
        Conn.Close()
        If Ds1.Tables("Tabla").Rows.Count > 0 Then
            For filas As Integer = 0 To Ds1.Tables("Tabla").Rows.Count - 1
                For filass As Integer = 0 To DataGridView1.Rows.Count - 1
                    If Ds1.Tables("Tabla").Rows(filas).Item("IdProducto").ToString = DataGridView1.Item(0, filass).Value Then
                        ' An INGRESO raised stock after the date, so it is subtracted; any other
                        ' type is treated as an outflow and added back, e.g. 13 with a later
                        ' INGRESO of 5 becomes 8.
                        If Ds1.Tables("Tabla").Rows(filas).Item("TipoMovimiento").ToString = "INGRESO" Then
                            DataGridView1.Item(6, filass).Value = Val(DataGridView1.Item(6, filass).Value) - Val(Ds1.Tables("Tabla").Rows(filas).Item("Cantidad").ToString)
                        Else
                            DataGridView1.Item(6, filass).Value = Val(DataGridView1.Item(6, filass).Value) + Val(Ds1.Tables("Tabla").Rows(filas).Item("Cantidad").ToString)

                        End If

                    End If
                Next
            Next
        End If
        ' Each run adds the seven columns and all rows again, so the button is disabled after the
        ' first run to keep the grid from being filled twice.
        Button1.Enabled = False
        Dim cant As Integer = 0
        Dim prec As Double = 0
        ' A row with 4 units at a professional price of 250 adds 4 to the count and 1000 to the
        ' value.
        For x As Integer = 0 To DataGridView1.Rows.Count - 1
            cant += NumeroCelda(DataGridView1.Item(6, x).Value)
            prec += NumeroCelda(DataGridView1.Item(6, x).Value) * NumeroCelda(DataGridView1.Item(4, x).Value)

        Next
        DateTimePicker2.Select()
        Cantidad.Text = cant
        PrecioProf.Text = "$ " & prec
    End Sub

    ' An empty cell counts as zero; any other value is converted with the current culture.
    Private Function NumeroCelda(valor As Object) As Double
        If valor Is Nothing OrElse valor.ToString() = "" Then Return 0
        Return CDbl(valor)
    End Function
End Class
