Imports System.Data.OleDb
Imports ClosedXML.Excel
''' <summary>
''' Shows one table in a read-only grid, chosen by the hidden VerSQL text, which must be set before
''' the form loads. For ProductosDeposito, loading lists every row and sums CantStock, with the date
''' range and search disabled. Otherwise Buscar lists the rows whose Fecha falls in the picked
''' range, and for MovimientosStock it also sums Cantidad split by TipoMovimiento. Every query goes
''' through the shared Conn, and the totals re-run the query instead of reading the grid. Export
''' copies whatever the grid currently shows into a new Excel workbook.
''' </summary>
Public Class VerListado
    Private Sub VerListado_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' Only this exact value fills the grid on load; any other value leaves it empty until
        ' Buscar is pressed.
        If VerSQL.Text = "ProductosDeposito" Then
            DateTimePicker1.Enabled = False
            DateTimePicker2.Enabled = False
            Button1.Enabled = False
            Llenar("Select * from ProductosDeposito")
            ' ProductosDeposito must have at least three columns, or this throws after the grid is
            ' filled.
            DataGridView1.Columns(2).AutoSizeMode = DataGridViewAutoSizeColumnMode.Fill
            Dim Ds As New DataSet
            Dim DebitoAdapter As New OleDbDataAdapter("Select * from ProductosDeposito", Conn)
            Ds.Tables.Add("Tabla")
            DebitoAdapter.Fill(Ds.Tables("Tabla"))
            Conn.Close()
            Dim Cont As Integer = 0
            If Ds.Tables("Tabla").Rows.Count > 0 Then
                For Z = 0 To Ds.Tables("Tabla").Rows.Count - 1
                    ' Val gives 0 for blank or non-numeric text, so the values 5, 3 and blank
                    ' total 8; each Double sum is rounded back into the Integer.
                    Cont += Val(Ds.Tables("Tabla").Rows(Z).Item("CantStock").ToString)

                Next
            End If
            Cantidad.Text = "Productos en Depósito: " & CStr(Cont)
        End If
    End Sub

    Sub Llenar(SQLString As String)
        Dim Ds As New DataSet
        Dim DebitoAdapter As New OleDbDataAdapter(SQLString, Conn)
        Ds.Tables.Add("Tabla")
        DebitoAdapter.Fill(Ds.Tables("Tabla"))
        ' The DataTable already holds every row, so closing Conn here does not affect the grid
        ' that binds to it.
        Conn.Close()
        DataGridView1.DataSource = Ds.Tables("Tabla")
        DataGridView1.AutoResizeColumns()
    End Sub

    Private Sub Button8_Click(sender As Object, e As EventArgs) Handles Button8.Click

        Try
            Using SFD As New SaveFileDialog With {
                                   .Filter = "Excel Workbook (*.xlsx)|*.xlsx",
                                   .Title = "Guardar archivo Excel"
                }

                If SFD.ShowDialog() = DialogResult.OK Then
                    ' Crear tabla temporal para pasar los datos
                    Dim tabla As New DataTable()

                    ' Agregar columnas al DataTable
                    For Each col As DataGridViewColumn In DataGridView1.Columns
                        ' Columns are named by header text, so two identical headers raise a
                        ' duplicate-name error, which the Catch reports.
                        tabla.Columns.Add(col.HeaderText)
                    Next

                    ' Agregar filas al DataTable
                    For Each row As DataGridViewRow In DataGridView1.Rows
                        If Not row.IsNewRow Then
                            Dim dr As DataRow = tabla.NewRow()
                            For i As Integer = 0 To DataGridView1.Columns.Count - 1
                                ' Values are copied by column index, not display order, and all become
                                ' text, so Excel receives strings; Nothing becomes empty.
                                dr(i) = If(row.Cells(i).Value IsNot Nothing, row.Cells(i).Value.ToString(), "")
                            Next
                            tabla.Rows.Add(dr)
                        End If
                    Next

                    ' Crear archivo Excel con ClosedXML
                    Using wb As New XLWorkbook()
                        wb.Worksheets.Add(tabla, "Datos")
                        wb.SaveAs(SFD.FileName)
                    End Using

                    MessageBox.Show("Archivo exportado correctamente en: " & SFD.FileName)
                End If
            End Using

        Catch ex As Exception
            MessageBox.Show("Error al exportar: " & ex.Message)
        End Try

    End Sub

    Private Sub Button6_Click(sender As Object, e As EventArgs) Handles Button6.Click
        Close()
    End Sub

    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        ' The table name comes straight from VerSQL, and the dates become #month/day/year#
        ' literals; the escaped slashes keep a slash separator whatever the regional settings.
        Llenar("Select * from " & VerSQL.Text & " where Fecha >= #" & Format(DateTimePicker1.Value, "MM\/dd\/yyyy") & "# and Fecha <= #" & Format(DateTimePicker2.Value, "MM\/dd\/yyyy") & "#")
        If VerSQL.Text = "MovimientosStock" Then
            Dim Ds As New DataSet
            Dim DebitoAdapter As New OleDbDataAdapter("Select * from " & VerSQL.Text & " where Fecha >= #" & Format(DateTimePicker1.Value, "MM\/dd\/yyyy") & "# and Fecha <= #" & Format(DateTimePicker2.Value, "MM\/dd\/yyyy") & "#", Conn)
            Ds.Tables.Add("Tabla")
            DebitoAdapter.Fill(Ds.Tables("Tabla"))
            Conn.Close()
            Dim ContIngreso As Integer = 0
            Dim ContDoldestada As Integer = 0
            If Ds.Tables("Tabla").Rows.Count > 0 Then
                For Z = 0 To Ds.Tables("Tabla").Rows.Count - 1
                    ' Any other TipoMovimiento, including blank, is counted as Egresos.
                    If Ds.Tables("Tabla").Rows(Z).Item("TipoMovimiento").ToString = "INGRESO" Then ' CUANDO CARGO UNA DEVOLUCION
                        ' The text is converted implicitly to Integer, so a non-numeric Cantidad
                        ' throws here.
                        ContIngreso += Ds.Tables("Tabla").Rows(Z).Item("Cantidad").ToString
                    Else
                        ContDoldestada += Ds.Tables("Tabla").Rows(Z).Item("Cantidad").ToString
                    End If
                Next
            End If
            Cantidad.Text = "Ingresos: " & CStr(ContIngreso) & " Egresos: " & CStr(ContDoldestada)
        End If
    End Sub

    Private Sub VerSQL_TextChanged(sender As Object, e As EventArgs) Handles VerSQL.TextChanged

    End Sub
End Class
