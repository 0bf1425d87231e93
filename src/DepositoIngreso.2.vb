''' <summary>
''' Builds a list of products received into the warehouse and saves it to ProductosDeposito under an
''' invoice number. Products enter the list in two ways: a code typed or scanned into TextBox1
''' followed by Enter, or a double-click on a row of the searchable picker (GroupBox1 with
''' DataGridView2). Both paths go through Ingresar, which looks the product up and either adds a row
''' or raises the quantity of an existing row. DataGridView1 is the shared state, with columns 0–6
''' holding id, description, quantity, unit price, line total, a cancel flag and a remove button.
''' Calcular refreshes the totals after every change, and Button7 writes each row to stock and
''' closes the form.
''' </summary>
Public Class DepositoIngreso

    Private Sub TextBox1_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TextBox1.KeyPress
        ' Only Enter starts a lookup, and the box is cleared afterwards so the next scan starts
        ' empty.
        If e.KeyChar = ChrW(Keys.Return) Then
            Ingresar(TextBox1.Text, True)
            TextBox1.Text = ""
        End If
    End Sub

    ''' <summary>
    ''' When Tip is True, Cod is matched against both barcode and product id, which suits typed or
    ''' scanned input. When Tip is False, only the id is matched, which is how the picker uses it.
    ''' Because Cod carries no wildcards, LIKE acts as an equality test here.
    ''' </summary>
    Sub Ingresar(Cod As String, Tip As Boolean)
        Dim ds2 As New DataSet
        If Tip = True Then
            Dim da1 As New OleDb.OleDbDataAdapter(
                "Select * from productos where codigobarras like ? or IdProducto like ?",
                Conn)
            da1.SelectCommand.Parameters.AddWithValue("?", Cod)
            ' OleDb parameters are positional, so the same value is added once for each question
            ' mark in the query.
            da1.SelectCommand.Parameters.AddWithValue("?", Cod)
            ds2.Tables.Add("Tabla")
            da1.Fill(ds2.Tables("Tabla"))
        Else
            Dim da1 As New OleDb.OleDbDataAdapter(
                "Select * from productos where idproducto like ?",
                Conn)
            da1.SelectCommand.Parameters.AddWithValue("?", Cod)
            ds2.Tables.Add("Tabla")
            da1.Fill(ds2.Tables("Tabla"))
        End If
        ' Only a single match is accepted; zero rows and several rows both lead to the error
        ' message.
        If ds2.Tables("Tabla").Rows.Count = 1 Then
            Dim boo As Boolean = False
            ' The quantity defaults to 1 unless CheckBox1 asks for it. Input that is not numeric,
            ' or is below 1, also falls back to 1: "abc" and "0" give 1, while "3" stays 3.
            Dim can As String = 1
            If CheckBox1.Checked = True Then
                can = InputBox("Ingrese la cantidad", "Cantidad")
                If IsNumeric(can) Then
                    If can < 1 Then
                        can = 1
                    End If
                Else
                    can = 1
                End If
            End If
            If DataGridView1.Rows.Count > 0 Then
                ' If the product is already listed, its quantity grows instead (2 plus 3 gives 5),
                ' and boo stops a second row being added.
                For y = 0 To DataGridView1.Rows.Count - 1
                    If DataGridView1.Item(0, y).Value.ToString = ds2.Tables(
                            "Tabla").Rows(0).Item("IdProducto").ToString Then
                        DataGridView1.Item(2, y).Value =
                            Val(DataGridView1.Item(2, y).Value) + can
                        boo = True
                    End If
                Next
            End If
            If boo = False Then
                DataGridView1.Rows.Add()
                DataGridView1.Item(0, DataGridView1.Rows.Count - 1).Value =
                    ds2.Tables("Tabla").Rows(0).Item("IdProducto").ToString
                DataGridView1.Item(1, DataGridView1.Rows.Count - 1).Value =
                    ds2.Tables("Tabla").Rows(0).Item("Descripcion").ToString
                DataGridView1.Item(2, DataGridView1.Rows.Count - 1).Value = can
                DataGridView1.Item(3, DataGridView1.Rows.Count - 1).Value =
                    ds2.Tables("Tabla").Rows(0).Item("PrecioRalvaTix").ToString
                ' Column 4 starts out equal to the unit price, but Calcular overwrites it with
                ' price times quantity straight away.
                DataGridView1.Item(4, DataGridView1.Rows.Count - 1).Value =
                    ds2.Tables("Tabla").Rows(0).Item("PrecioRalvaTix").ToString
                ' A row starts with its cancel flag off, so it counts toward the total.
                DataGridView1.Item(5, DataGridView1.Rows.Count - 1).Value = False
                DataGridView1.Item(6, DataGridView1.Rows.Count - 1).Value = "Cancelar Item"
            End If
            DataGridView1.AutoResizeColumns()
            ' Scrolls so that the row just added or changed area at the end stays in view.
            DataGridView1.FirstDisplayedScrollingRowIndex = DataGridView1.Rows.Count - 1
            Calcular()
            TextBox1.Select()
        Else
            MsgBox("No se ecuentra el código ingresado", , "Error")
        End If
    End Sub

    ''' <summary>
    ''' Each line total is price times quantity, or 0 when the row's column-5 flag is set. Cancelled
    ''' rows still add to the quantity count. For example, a row at price 10 × 2 and a flagged row
    ''' at 5 × 1 give a total of 20.00 and a quantity of 3.
    ''' </summary>
    Sub Calcular()
        Dim Tot As Double = 0
        Dim can As Integer = 0
        If DataGridView1.Rows.Count > 0 Then
            For y = 0 To DataGridView1.Rows.Count - 1
                DataGridView1.Item(4, y).Value = CDbl(DataGridView1.Item(3, y).Value) *
                    CDbl(DataGridView1.Item(2, y).Value)
                If DataGridView1.Item(5, y).Value = True Then
                    DataGridView1.Item(4, y).Value = 0
                End If
                Tot = Tot + CDbl(DataGridView1.Item(4, y).Value)
                can = can + Val(DataGridView1.Item(2, y).Value)
            Next
        End If
        TxtTotal.Text = FormatNumber(Tot, 2)
        TxtCantidad.Text = can
    End Sub

    ''' <summary>
    ''' Each call replaces DataGridView2's data source with a freshly filled table.
    ''' </summary>
    Sub Llenar(SQLString As String)
        Dim ds As New DataSet
        Dim da As New OleDb.OleDbDataAdapter(SQLString, Conn)
        ds.Tables.Add("Tabla")
        da.Fill(ds.Tables("Tabla"))
        DataGridView2.DataSource = ds.Tables("Tabla")
    End Sub

    Private Sub DataGridView1_CellClick(sender As Object, e As DataGridViewCellEventArgs) _
        Handles DataGridView1.CellClick
        ' Header clicks have a RowIndex of -1 and change nothing, but the totals are still
        ' recalculated.
        If e.RowIndex > -1 Then
            If e.ColumnIndex = 6 Then
                DataGridView1.Rows.Remove(DataGridView1.Rows(e.RowIndex))
            ElseIf e.ColumnIndex = 2 Then
                ' The new quantity is kept only if it is numeric and at least 1; otherwise the old
                ' value stays.
                Dim ca As String = InputBox("Ingrese la cantidad", "Cantidad")
                If IsNumeric(ca) Then
                    If ca < 1 Then
                        Exit Sub
                    End If
                    DataGridView1.Item(e.ColumnIndex, e.RowIndex).Value = ca
                End If
            ElseIf e.ColumnIndex = 5 Then
                ' Clicking column 5 flips the cancel flag, and Calcular then zeroes or restores
                ' that line's total.
                If DataGridView1.Item(e.ColumnIndex, e.RowIndex).Value = True Then
                    DataGridView1.Item(e.ColumnIndex, e.RowIndex).Value = False
                Else
                    DataGridView1.Item(e.ColumnIndex, e.RowIndex).Value = True
                End If
            End If
        End If
        Calcular()
        TextBox1.Select()
    End Sub


    Private Sub TextBox3_TextChanged(sender As Object, e As EventArgs) Handles TextBox3.TextChanged
        ' Single quotes are doubled so that descriptions containing apostrophes can be searched.
        ' The query runs again on every keystroke.
        Llenar(
            "Select IdProducto, CodigoBarras, Descripcion, Precioralvatix from productos where descripcion like '%" &
            Replace(TextBox3.Text, "'", "''") & "%'")
        DataGridView2.AutoResizeColumns()
    End Sub

    Private Sub Button6_Click(sender As Object, e As EventArgs) Handles Button6.Click
        GroupBox1.Visible = False
    End Sub

    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        GroupBox1.Visible = True
        GroupBox1.Location = New Point(11, 12)
        ' Opening the picker lists every product before any filter is typed.
        Llenar("Select IdProducto, CodigoBarras, Descripcion, Precioralvatix from productos")
        DataGridView2.AutoResizeColumns()
        DataGridView2.Columns(2).AutoSizeMode = DataGridViewAutoSizeColumnMode.Fill
        TextBox3.Select()

    End Sub

    Private Sub DataGridView2_CellDoubleClick(sender As Object, e As DataGridViewCellEventArgs) _
        Handles DataGridView2.CellDoubleClick
        If e.RowIndex < 0 Then
            Exit Sub
        End If
        ' Column 0 of the picker holds IdProducto, so the lookup matches on the id alone.
        Ingresar(DataGridView2.Item(0, e.RowIndex).Value.ToString, False)
        GroupBox1.Visible = False
        TextBox3.Text = ""
    End Sub


    Private Sub Button4_Click(sender As Object, e As EventArgs) Handles Button4.Click
        Dim A As String = MsgBox("Esta seguro que quiere cancelar?", vbYesNo, "Cancelar Venta")
        ' The form closes, discarding the list, only if the user confirms with Yes.
        If A = vbYes Then
            Me.Close()
        End If
    End Sub

    ''' <summary>
    ''' The invoice field must be filled in. For each row, the product is read from productos and
    ''' any existing deposit row from ProductosDeposito. If a deposit row exists, the row's quantity
    ''' is added to its CantStock and the invoice is set; otherwise a new row is inserted, copying
    ''' the barcode and description from productos.
    ''' </summary>
    Private Sub Button7_Click(sender As Object, e As EventArgs) Handles Button7.Click
        Dim ct As Integer = 0
        If Not TxtFact.Text = "" Then
            If DataGridView1.Rows.Count > 0 Then
                For y = 0 To DataGridView1.Rows.Count - 1
                    Dim can As Integer = 0
                    Dim ds As New DataSet
                    Dim da As New OleDb.OleDbDataAdapter(
                        "Select * from Productos where idproducto like ?",
                        Conn)
                    da.SelectCommand.Parameters.AddWithValue("?", DataGridView1.Item(0, y).Value.ToString)
                    ds.Tables.Add("Tabla")
                    da.Fill(ds.Tables("Tabla"))
                    Dim ds2 As New DataSet
                    Dim da2 As New OleDb.OleDbDataAdapter(
                        "Select * from ProductosDeposito where idproducto like ?", Conn)
                    da2.SelectCommand.Parameters.AddWithValue("?", DataGridView1.Item(0, y).Value.ToString)
                    ds2.Tables.Add("Tabla")
                    da2.Fill(ds2.Tables("Tabla"))
                    If ds2.Tables("Tabla").Rows.Count > 0 Then
                        ' Existing stock 4 plus a grid quantity of "3" is converted numerically to
                        ' 7, which replaces the stored amount.
                        can = Val(ds2.Tables("Tabla").Rows(0).Item("CantStock").ToString) + DataGridView1.Item(2, y).Value.ToString
                        SQL = "UPDATE ProductosDeposito SET "
                        SQL = SQL & "CantStock = '" & can & "', "
                        SQL = SQL & "Factura = '" & Replace(TxtFact.Text, "'", "''") & "' "
                        SQL = SQL & "WHERE IdProducto ='" & Replace(DataGridView1.Item(0, y).Value.ToString, "'", "''") & "'"
                        ' Conectarse is called right after each statement is built into SQL, so
                        ' every row is handled in its own call.
                        Conectarse()
                    Else
                        SQL = "Insert into ProductosDeposito (IdProducto, CodigoBarras, Descripcion, CantStock, Factura) "
                        SQL = SQL & "values ('" & Replace(ds.Tables("Tabla").Rows(0).Item("IdProducto").ToString, "'", "''") & "','" & Replace(ds.Tables("Tabla").Rows(0).Item("CodigoBarras").ToString, "'", "''") & "','" & Replace(ds.Tables("Tabla").Rows(0).Item("Descripcion").ToString, "'", "''") & "'," & CInt(DataGridView1.Item(2, y).Value.ToString) & ",'" & Replace(TxtFact.Text, "'", "''") & "')"
                        Conectarse()
                    End If
                    ' ct adds up units rather than rows, so the final message reports the total
                    ' quantity.
                    ct = ct + Val(DataGridView1.Item(2, y).Value.ToString)
                Next
            End If
            MsgBox("Se Actualizaron correctamente " & ct & " Productos")
            Me.Close()
        Else
            MsgBox("Factura no puede estar vacío")
        End If

    End Sub

    Private Sub ModStock_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' The combo box starts with the text "INGRESO" when the form loads.
        ComboBox1.Text = "INGRESO"
    End Sub

End Class
