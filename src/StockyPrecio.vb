''' <summary>
''' Looks up a product's stock, prices and last sale date. On load and whenever the filter box
''' changes, Llenar runs a query against productos and binds the result to the first grid. A barcode
''' followed by Enter, or a double-click on a grid row, gives a product id to Ingresar. Ingresar
''' rebuilds the second grid as label and value rows, then puts focus back on the barcode box for
''' the next entry.
''' </summary>
Public Class StockyPrecio
    Private Sub StockyPrecios_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' A LIKE '%' pattern matches every non-null id, so the grid starts with the whole product
        ' list.
        Llenar("Select IdProducto,Descripcion from productos where idproducto like '%'")
    End Sub
    ''' <summary>
    ''' Each call fills a new DataSet, so the grid shows only the latest query. SQLString runs
    ''' exactly as given, so callers must escape any text they splice into it.
    ''' </summary>
    Sub Llenar(SQLString As String)
        Dim ds As New DataSet
        Dim da As New OleDb.OleDbDataAdapter(SQLString, Funcionesbd.Conn)
        ds.Tables.Add("Tabla")
        da.Fill(ds.Tables("Tabla"))
        DataGridView1.DataSource = ds.Tables("Tabla")
        DataGridView1.AutoResizeColumns()
    End Sub
    Private Sub TextBox2_TextChanged(sender As Object, e As EventArgs) Handles TextBox2.TextChanged
        ' Doubling quotes keeps an apostrophe from ending the SQL literal, so O'Neil becomes
        ' O''Neil; the text may match anywhere in the id or the description.
        Dim Filtro As String = Replace(TextBox2.Text, "'", "''")
        Llenar("Select IdProducto,Descripcion from productos where idproducto like '%" & Filtro & "%' or descripcion like '%" & Filtro & "%'")
    End Sub
    Private Sub TextBox1_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TextBox1.KeyPress
        If e.KeyChar = ChrW(Keys.Enter) Then
            Dim ds2 As New DataSet
            Dim da As New OleDb.OleDbDataAdapter("Select Idproducto from productos where codigobarras = ?", Funcionesbd.Conn)
            ' The scanned text is compared for equality, % and _ included.
            da.SelectCommand.Parameters.AddWithValue("?", TextBox1.Text)
            ds2.Tables.Add("Tabla")
            da.Fill(ds2.Tables("Tabla"))
            ' If more than one product shares a barcode, only the first row returned is shown.
            If ds2.Tables("Tabla").Rows.Count > 0 Then
                Ingresar(ds2.Tables("Tabla").Rows(0)("IdProducto").ToString)
            Else
                MsgBox("No se encuentra el Código de Barras ingresado", vbOKOnly, "Error")
                ' Clearing the detail grid on a miss keeps the previous product from looking like
                ' this scan's result.
                DataGridView2.Rows.Clear()
                TextBox1.Select()
            End If
            ' The box is emptied on both branches so the next code starts fresh.
            TextBox1.Text = ""
        End If
    End Sub
    ''' <summary>
    ''' Dat must be an existing idproducto, because Rows(0) is read without a count check.
    ''' </summary>
    Sub Ingresar(ByVal Dat As String)
        Dim ds2 As New DataSet
        Dim da As New OleDb.OleDbDataAdapter("Select * from productos where idproducto = ?", Funcionesbd.Conn)
        da.SelectCommand.Parameters.AddWithValue("?", Dat)
        ds2.Tables.Add("Tabla")
        da.Fill(ds2.Tables("Tabla"))
        ' Each Rows.Add appends one row, and Rows.Count - 1 addresses it; column 0 holds the label
        ' and column 1 the value.
        DataGridView2.Rows.Clear()
        DataGridView2.Rows.Add()
        DataGridView2.Item(0, DataGridView2.Rows.Count - 1).Value = "IdProducto"
        DataGridView2.Item(1, DataGridView2.Rows.Count - 1).Value = ds2.Tables("Tabla").Rows(0)("IdProducto").ToString
        DataGridView2.Rows.Add()
        DataGridView2.Item(0, DataGridView2.Rows.Count - 1).Value = "Descripción"
        DataGridView2.Item(1, DataGridView2.Rows.Count - 1).Value = ds2.Tables("Tabla").Rows(0)("Descripcion").ToString
        DataGridView2.Rows.Add()
        DataGridView2.Item(0, DataGridView2.Rows.Count - 1).Value = "Cantidad en Stock"
        DataGridView2.Item(1, DataGridView2.Rows.Count - 1).Value = ds2.Tables("Tabla").Rows(0)("CantStock").ToString
        DataGridView2.Rows.Add()
        DataGridView2.Item(0, DataGridView2.Rows.Count - 1).Value = "Precio Público"
        ' FormatNumber with 2 gives two decimals, so 1234.5 shows as "$ 1,234.50" under a US-style
        ' locale.
        DataGridView2.Item(1, DataGridView2.Rows.Count - 1).Value = "$ " & FormatNumber(ds2.Tables("Tabla").Rows(0)("PrecioPublico").ToString, 2)
        DataGridView2.Rows.Add()
        DataGridView2.Item(0, DataGridView2.Rows.Count - 1).Value = "Precio Profesional"
        DataGridView2.Item(1, DataGridView2.Rows.Count - 1).Value = "$ " & FormatNumber(ds2.Tables("Tabla").Rows(0)("PrecioProfesional").ToString, 2)
        Dim ds3 As New DataSet
        ' Sales are sorted by idventa, and the last row is treated as the most recent sale.
        Dim da2 As New OleDb.OleDbDataAdapter("Select idventa,fecha from ventas where idproducto = ? order by idventa", Funcionesbd.Conn)
        da2.SelectCommand.Parameters.AddWithValue("?", Dat)
        ds3.Tables.Add("Tabla")
        da2.Fill(ds3.Tables("Tabla"))
        If ds3.Tables("Tabla").Rows.Count > 0 Then
            DataGridView2.Rows.Add()
            DataGridView2.Item(0, DataGridView2.Rows.Count - 1).Value = "Último Vendido"
            DataGridView2.Item(1, DataGridView2.Rows.Count - 1).Value = FormatDateTime(CDate(ds3.Tables("Tabla").Rows(ds3.Tables("Tabla").Rows.Count - 1)("Fecha").ToString), DateFormat.ShortDate)
        Else
            DataGridView2.Rows.Add()
            DataGridView2.Item(0, DataGridView2.Rows.Count - 1).Value = "Último Vendido"
            DataGridView2.Item(1, DataGridView2.Rows.Count - 1).Value = "Sin registro"

        End If
        DataGridView2.AutoResizeColumns()
        TextBox1.Select()
    End Sub
    Private Sub DataGridView1_CellDoubleClick(sender As Object, e As DataGridViewCellEventArgs) Handles DataGridView1.CellDoubleClick
        ' A header click gives RowIndex -1 and is ignored; column 0 is IdProducto, as selected in
        ' Llenar.
        If e.RowIndex < 0 Then Exit Sub
        Ingresar(DataGridView1.Item(0, e.RowIndex).Value.ToString)
    End Sub

    Private Sub Button2_Click(sender As Object, e As EventArgs) Handles Button2.Click
        Close()
    End Sub

    Private Sub DataGridView1_CellContentClick(sender As Object, e As DataGridViewCellEventArgs) Handles DataGridView1.CellContentClick

    End Sub
End Class
