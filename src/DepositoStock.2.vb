' On load, reads every product that controls stock and has a public price above zero, looks up
' each one's warehouse quantity, and adds it to the shop quantity. Each product becomes a grid
' row, and the grand total of all those sums goes into the Cantidad label. The export button
' copies whatever the grid holds into a DataTable, using header texts as column names and cell
' values as text, and ClosedXML saves it as an .xlsx file. Both queries share Funcionesbd.Conn and
' close it after each fill.
Imports System.Data.OleDb
Imports ClosedXML.Excel
Public Class DepositoStock
    Private Sub Button8_Click(sender As Object, e As EventArgs) Handles Button8.Click
        Try
            Dim saveFileDialog As New SaveFileDialog() With {
                .Filter = "Excel Workbook (*.xlsx)|*.xlsx",
                .Title = "Guardar archivo Excel"
            }

            ' If the dialog is cancelled, nothing is built or saved.
            If saveFileDialog.ShowDialog() = DialogResult.OK Then
                Dim dt As New DataTable()

                ' Definir las columnas en el DataTable basado en los encabezados del DataGridView
                For Each col As DataGridViewColumn In DataGridView1.Columns
                    ' DataTable column names must be unique, so two grid columns with the same
                    ' header text make Add throw, and the Catch block reports it.
                    dt.Columns.Add(col.HeaderText)
                Next

                ' Llenar el DataTable con las filas del DataGridView
                For Each row As DataGridViewRow In DataGridView1.Rows
                    ' Skips the grid's blank entry row.
                    If Not row.IsNewRow Then
                        Dim dataRow = dt.NewRow()
                        For i As Integer = 0 To DataGridView1.Columns.Count - 1
                            ' Every cell is stored as a string, so the stock and price columns
                            ' reach Excel as text, and empty cells become "".
                            dataRow(i) = If(row.Cells(i).Value IsNot Nothing, row.Cells(i).Value.ToString(), "")
                        Next
                        dt.Rows.Add(dataRow)
                    End If
                Next

                ' Crear un libro de Excel y agregar la hoja con los datos
                Using workbook As New XLWorkbook()
                    ' Writes the DataTable as a sheet named "Datos", with the column names as its
                    ' header row.
                    workbook.Worksheets.Add(dt, "Datos")
                    workbook.SaveAs(saveFileDialog.FileName)
                End Using

                MessageBox.Show("Archivo exportado correctamente en: " & saveFileDialog.FileName)
            End If

        Catch ex As Exception
            ' Any failure, such as a duplicate header or a file that can't be written, lands here
            ' instead of closing the form.
            MessageBox.Show("Error al exportar: " & ex.Message)
        End Try
    End Sub

    Private Sub Button6_Click(sender As Object, e As EventArgs) Handles Button6.Click
        Me.Close()
    End Sub

    Private Sub DepositoStock_Load(sender As Object, e As EventArgs) Handles Me.Load

        ' Products that don't control stock or have no positive public price are never listed.
        Llenar("Select * from Productos where ControlaStock = 'SI' and PrecioPublico > 0")

    End Sub
    Private Sub Llenar(ByVal SQL As String)

        ' Starts at 0 and accumulates each product's combined stock. Llenar never clears the grid,
        ' so a second call would append rows.
        Dim CantidadStockTotal As Integer

        Dim Ds As New System.Data.DataSet
        Dim Da As New OleDb.OleDbDataAdapter(SQL, Funcionesbd.Conn)
        Ds.Tables.Add("Tabla")
        Da.Fill(Ds.Tables("Tabla"))
        ' Fill restores the connection's prior state, and this Close makes sure it ends closed
        ' before the next query.
        Funcionesbd.Conn.Close()
        If Ds.Tables("Tabla").Rows.Count > 0 Then


            Dim vi As Integer
            For vi = 0 To Ds.Tables("Tabla").Rows.Count - 1
                Dim CantStock As Integer

                ' Val gives 0 for an empty or non-numeric value, so a null shop stock counts as
                ' 0, as the warehouse value below does.
                CantStock = CInt(Val(Ds.Tables("Tabla").Rows(vi)("CantStock").ToString))

                Dim CantStockDeposito, CantStockTotal As Integer

                Dim Dp As New Data.DataSet
                ' OleDb binds "?" by position, so the parameter name given below is not used for
                ' matching.
                Dim Ap As New OleDb.OleDbDataAdapter("Select * from ProductosDeposito where IdProducto = ?", Funcionesbd.Conn)
                Ap.SelectCommand.Parameters.AddWithValue("@IdProducto", Ds.Tables("Tabla").Rows(vi)("IdProducto").ToString)
                Dp.Tables.Add("Tabla")
                Ap.Fill(Dp.Tables("Tabla"))
                Funcionesbd.Conn.Close()
                If Dp.Tables("Tabla").Rows.Count > 0 Then
                    ' Only the first warehouse row counts. For example, shop 5 plus warehouse "3"
                    ' gives a total of 8.
                    CantStockDeposito = Val(Dp.Tables("Tabla").Rows(0)("CantStock").ToString)
                    CantStockTotal = CantStock + CantStockDeposito
                Else
                    ' A product with no warehouse record shows 0 there, and its total equals the
                    ' shop stock.
                    CantStockDeposito = 0
                    CantStockTotal = CantStock
                End If

                CantidadStockTotal = CantidadStockTotal + CantStockTotal

                DataGridView1.Rows.Add()
                ' Cells are filled by index, so the grid must have at least nine columns in this
                ' order.
                Me.DataGridView1.Item(0, DataGridView1.Rows.Count - 1).Value = Ds.Tables("Tabla").Rows(vi)("IdProducto").ToString
                Me.DataGridView1.Item(1, DataGridView1.Rows.Count - 1).Value = Ds.Tables("Tabla").Rows(vi)("CodigoBarras").ToString
                Me.DataGridView1.Item(2, DataGridView1.Rows.Count - 1).Value = Ds.Tables("Tabla").Rows(vi)("Descripcion").ToString
                Me.DataGridView1.Item(3, DataGridView1.Rows.Count - 1).Value = CantStock
                Me.DataGridView1.Item(4, DataGridView1.Rows.Count - 1).Value = CantStockDeposito
                Me.DataGridView1.Item(5, DataGridView1.Rows.Count - 1).Value = CantStockTotal
                Me.DataGridView1.Item(6, DataGridView1.Rows.Count - 1).Value = Ds.Tables("Tabla").Rows(vi)("PrecioPublico").ToString
                Me.DataGridView1.Item(7, DataGridView1.Rows.Count - 1).Value = Ds.Tables("Tabla").Rows(vi)("PrecioProfesional").ToString
                Me.DataGridView1.Item(8, DataGridView1.Rows.Count - 1).Value = Ds.Tables("Tabla").Rows(vi)("PrecioRalvaTix").ToString
            Next
            ' The Integer is converted to text implicitly. With totals of 8 and 2, the label shows
            ' 10.
            Cantidad.Text = CantidadStockTotal
            DataGridView1.AutoResizeColumns()
        End If

    End Sub

End Class
