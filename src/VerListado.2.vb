' Lists the rows of the table named in VerSQL.Text in a grid, shows a total under it and can save
' the grid to an Excel workbook. For ProductosDeposito, loading fills the grid at once, turns off
' the date filter and sums the stock. For other tables, Button1 fills the grid by date range, and
' for MovimientosStock it also sums entries and exits. Each query opens its own adapter on the
' shared Conn and closes it right after filling.
Option Explicit On
Imports System.Data
Imports System.Data.OleDb
Imports System.Security.Cryptography
Imports ClosedXML.Excel

Public Class VerListado
    ''' <summary>
    ''' Only the ProductosDeposito case does any work here; any other table leaves the grid empty
    ''' until Button1 is pressed.
    ''' </summary>
    Private Sub VerListado_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        If VerSQL.Text = "ProductosDeposito" Then
            DateTimePicker1.Enabled = False
            DateTimePicker2.Enabled = False
            Button1.Enabled = False
            Llenar("Select * from ProductosDeposito")
            ' The column is picked by position, so the table needs at least three columns.
            DataGridView1.Columns(2).AutoSizeMode = DataGridViewAutoSizeColumnMode.Fill
            Dim DS As New DataSet
            ' The table is read a second time just to total CantStock, rather than reading the
            ' bound grid.
            Dim DA As New OleDbDataAdapter("Select * from ProductosDeposito", Conn)
            Dim TotalCantidad As Integer
            DS.Tables.Add("Tabla")
            DA.Fill(DS.Tables("Tabla"))
            Conn.Close()
            If DS.Tables("Tabla").Rows.Count > 0 Then
                For i = 0 To DS.Tables("Tabla").Rows.Count - 1 Step 1
                    ' Val turns empty or non-numeric text into 0, so such rows add nothing; for
                    ' example "12" adds 12 and "abc" adds 0.
                    TotalCantidad = TotalCantidad + Val(DS.Tables("Tabla").Rows(i)("CantStock").ToString)
                Next
            End If
            Cantidad.Text = "Productos en Depósito: " & TotalCantidad
        End If
    End Sub
    ''' <summary>
    ''' Each call fills a new DataTable and binds it, replacing whatever the grid showed before.
    ''' </summary>
    Sub Llenar(SQLString As String)
        Dim ds As New DataSet
        Dim da As New OleDbDataAdapter(SQLString, Conn)
        ds.Tables.Add("Tabla")
        da.Fill(ds.Tables("Tabla"))
        Conn.Close()
        DataGridView1.DataSource = ds.Tables("Tabla")
        DataGridView1.AutoResizeColumns()
    End Sub


    Private Sub Button8_Click(sender As Object, e As EventArgs) Handles Button8.Click
        Try
            Using sfd As New SaveFileDialog With {
            .Filter = "Excel Workbook (*.xlsx)|*.xlsx",
            .Title = "Guardar archivo Excel"
        }
                If sfd.ShowDialog() = DialogResult.OK Then
                    Dim dt As New DataTable()

                    For Each col As DataGridViewColumn In DataGridView1.Columns
                        ' Header texts become the column names, so two equal headers raise an
                        ' exception, which the Catch reports.
                        dt.Columns.Add(col.HeaderText)
                    Next

                    For Each row As DataGridViewRow In DataGridView1.Rows
                        ' Skips the blank row the grid keeps for adding new entries.
                        If Not row.IsNewRow Then
                            Dim dr As DataRow = dt.NewRow()
                            For i As Integer = 0 To DataGridView1.Columns.Count - 1
                                ' Every cell is written as text, and Nothing becomes an empty
                                ' string.
                                dr(i) = If(row.Cells(i).Value IsNot Nothing, row.Cells(i).Value.ToString(), "")
                            Next
                            dt.Rows.Add(dr)
                        End If
                    Next

                    Using wb As New XLWorkbook()
                        wb.Worksheets.Add(dt, "Datos")
                        wb.SaveAs(sfd.FileName)
                    End Using

                    MessageBox.Show("Archivo exportado correctamente en: " & sfd.FileName)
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
        ' Both ends of the range are inclusive. The escaped slashes keep a literal "/" whatever
        ' the culture, giving month/day/year between # signs.
        Llenar("Select * from " + VerSQL.Text + " where Fecha >= #" + Format(DateTimePicker1.Value, "MM\/dd\/yyyy") + "# and Fecha <= #" + Format(DateTimePicker2.Value, "MM\/dd\/yyyy") + "#")
        If VerSQL.Text = "MovimientosStock" Then

            Dim DS As New DataSet
            Dim DA As New OleDbDataAdapter("Select * from " + VerSQL.Text + " where Fecha >= #" + Format(DateTimePicker1.Value, "MM\/dd\/yyyy") + "# and Fecha <= #" + Format(DateTimePicker2.Value, "MM\/dd\/yyyy") + "#", Conn)
            Dim TotalIngreso As Integer
            Dim TotalEgreso As Integer
            DS.Tables.Add("Tabla")
            DA.Fill(DS.Tables("Tabla"))
            Conn.Close()
            If DS.Tables("Tabla").Rows.Count > 0 Then
                For i = 0 To DS.Tables("Tabla").Rows.Count - 1 Step 1
                    ' Any type other than exactly "INGRESO" counts as an exit. CDbl raises an
                    ' error on non-numeric text. The Double sum is rounded when stored in the
                    ' Integer, so 3 plus 2.5 stores 6.
                    If DS.Tables("Tabla").Rows(i)("TipoMovimiento").ToString = "INGRESO" Then
                        TotalIngreso = TotalIngreso + CDbl(DS.Tables("Tabla").Rows(i)("Cantidad").ToString)
                    Else
                        TotalEgreso = TotalEgreso + CDbl(DS.Tables("Tabla").Rows(i)("Cantidad").ToString)
                    End If
                Next
            End If
            Cantidad.Text = "Ingresos: " & TotalIngreso & " Egresos: " & TotalEgreso
        End If
    End Sub

    Private Sub VerSQL_TextChanged(sender As Object, e As EventArgs) Handles VerSQL.TextChanged

    End Sub
End Class
