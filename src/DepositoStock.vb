Imports System.Data.OleDb
''' <summary>
''' Form that fills the grid with stock-controlled products that have a public price when it opens,
''' and can export the grid to an xlsx file.
''' </summary>
Public Class DepositoStock

    ''' <summary>
    ''' Copies the grid into a DataTable and writes it as a single worksheet named "Datos". Any
    ''' exception from the dialog, the copy or the save is shown in a message box and not rethrown.
    ''' </summary>
    Private Sub Button8_Click(sender As Object, e As EventArgs) Handles Button8.Click
        Try
            ' === INICIO NUEVO: Exportar DataGridView a Excel con SaveFileDialog ===
            Dim sfd As New SaveFileDialog()
            sfd.Filter = "Excel Workbook (*.xlsx)|*.xlsx"
            sfd.Title = "Guardar archivo Excel"

            If sfd.ShowDialog() = DialogResult.OK Then
                Dim dt As New DataTable()

                ' Crear columnas
                For Each col As DataGridViewColumn In DataGridView1.Columns
                    ' Columns are visited in index order, so a user dragging grid columns into a
                    ' new order does not change the exported layout. Each header text becomes an
                    ' Excel column header.
                    dt.Columns.Add(col.HeaderText)
                Next

                ' Agregar filas
                For Each dr As DataGridViewRow In DataGridView1.Rows
                    ' AllowUserToAddRows is off, so this only skips the placeholder row if that
                    ' setting is ever turned on.
                    If Not dr.IsNewRow Then
                        Dim row As DataRow = dt.NewRow()
                        For i As Integer = 0 To DataGridView1.Columns.Count - 1
                            ' Every cell is exported as text and an empty cell becomes "", so
                            ' quantities and prices reach Excel as strings.
                            row(i) = If(dr.Cells(i).Value IsNot Nothing, dr.Cells(i).Value.ToString(), "")
                        Next
                        dt.Rows.Add(row)
                    End If
                Next

                ' Guardar archivo Excel
                Using wb As New ClosedXML.Excel.XLWorkbook()
                    wb.Worksheets.Add(dt, "Datos")
                    wb.SaveAs(sfd.FileName)
                End Using

                MessageBox.Show("Archivo exportado correctamente en: " & sfd.FileName)
            End If

            ' === FIN NUEVO ===

        Catch ex As Exception
            MessageBox.Show("Error al exportar: " & ex.Message)
        End Try
    End Sub

    Private Sub Button6_Click(sender As Object, e As EventArgs) Handles Button6.Click

        Me.Close()

    End Sub

    Private Sub DepositoStock_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' This filter decides which products appear. Products without stock control, or with a
        ' price of zero or less, never reach the grid.
        Llenar("Select * from Productos where ControlaStock = 'SI' and PrecioPublico > 0")
    End Sub

    ''' <summary>
    ''' Runs the product query, then looks up each product's warehouse row. It adds one grid row per
    ''' product and keeps a running grand total for Cantidad.
    ''' </summary>
    Private Sub Llenar(SQL As String)
        Dim ds As New DataSet
        Dim da As New OleDbDataAdapter(SQL, Conn)
        ds.Tables.Add("Tabla")
        da.Fill(ds.Tables("Tabla"))
        ' Conn is closed after each fill, so the next adapter always starts from a closed
        ' connection.
        Conn.Close()


        If ds.Tables("Tabla").Rows.Count > 0 Then
            Dim sum As Integer = 0
            For i As Integer = 0 To ds.Tables("Tabla").Rows.Count - 1
                Dim Uno, Dos, Tres As Integer
                Uno = Val(ds.Tables("Tabla").Rows(i)("CantStock").ToString)
                Dim ds2 As New DataSet
                ' Runs one query per product, and only the first matching row is used.
                Dim da2 As New OleDbDataAdapter("Select * from ProductosDeposito where IdProducto = ?", Conn)
                da2.SelectCommand.Parameters.AddWithValue("?", ds.Tables("Tabla").Rows(i)("IdProducto").ToString)
                ds2.Tables.Add("Tabla")
                da2.Fill(ds2.Tables("Tabla"))
                Conn.Close()
                ' Example: CantStock 12 in Productos and 5 in ProductosDeposito give Dos 5 and
                ' Tres 17. With no warehouse row, Dos is 0 and Tres is 12. Either way, Tres is
                ' added to sum.
                If ds2.Tables("Tabla").Rows.Count > 0 Then
                    Dos = Val(ds2.Tables("Tabla").Rows(0)("CantStock").ToString)
                    Tres = Uno + Dos
                Else
                    Dos = 0
                    Tres = Uno
                End If
                sum += Tres

                ' Rows.Count - 1 addresses the row just added. Indices 0 to 8 follow the
                ' designer's column order.
                DataGridView1.Rows.Add()
                DataGridView1(0, DataGridView1.Rows.Count - 1).Value = ds.Tables("Tabla").Rows(i)("IdProducto").ToString

                DataGridView1(1, DataGridView1.Rows.Count - 1).Value = ds.Tables("Tabla").Rows(i)("CodigoBarras").ToString

                DataGridView1(2, DataGridView1.Rows.Count - 1).Value = ds.Tables("Tabla").Rows(i)("Descripcion").ToString

                DataGridView1(3, DataGridView1.Rows.Count - 1).Value = Uno

                DataGridView1(4, DataGridView1.Rows.Count - 1).Value = Dos

                DataGridView1(5, DataGridView1.Rows.Count - 1).Value = Tres

                DataGridView1(6, DataGridView1.Rows.Count - 1).Value = ds.Tables("Tabla").Rows(i)("PrecioPublico").ToString
                DataGridView1(7, DataGridView1.Rows.Count - 1).Value = ds.Tables("Tabla").Rows(i)("PrecioProfesional").ToString
                DataGridView1(8, DataGridView1.Rows.Count - 1).Value = ds.Tables("Tabla").Rows(i)("PrecioRalvaTix").ToString
            Next
            ' Set only when at least one product was loaded, so with no rows the box stays empty.
            Cantidad.Text = sum
            DataGridView1.AutoResizeColumns()
        End If


    End Sub
End Class
