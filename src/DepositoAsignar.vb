''' <summary>
''' Windows form that moves products from the deposit table (ProductosDeposito) into local stock
''' (Productos). Scanning a code in TextBox1, or double-clicking a row in the search panel
''' (GroupBox1/DataGridView2), calls Ingresar. Ingresar checks deposit stock and adds or merges a
''' line in DataGridView1. Cell clicks on DataGridView1 edit, flag or remove lines, and Calcular
''' refreshes the totals after each change. Button7 then, for each grid line, lowers or deletes the
''' deposit row, raises local stock, and logs an INGRESO movement by putting a statement in SQL
''' before each Conectarse call.
''' </summary>
Public Class DepositoAsignar
    Private Sub TextBox1_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TextBox1.KeyPress
        ' Only Enter triggers a lookup. The box is cleared afterwards, ready for the next scan
        ' whatever the result.
        If e.KeyChar = Chr(Keys.Enter) Then
            Ingresar(TextBox1.Text, True)
            TextBox1.Text = ""
        End If
    End Sub

    ''' <summary>
    ''' Tip True matches Cod against the barcode or the product id (typed or scanned input). Tip
    ''' False matches the id only, as used by the search grid. Grid columns: 0 id, 1 description, 2
    ''' quantity, 3 unit price, 5 flag, 6 remove-button text.
    ''' </summary>
    Sub Ingresar(Cod As String, Tip As Boolean)
        Dim Tabla As New DataSet
        Dim Adaptador As OleDb.OleDbDataAdapter
        Dim CantidadIngresada As String
        If Tip = True Then
            Adaptador = New OleDb.OleDbDataAdapter("Select * from ProductosDeposito where codigobarras = ? or IdProducto = ?", Conn)
            Adaptador.SelectCommand.Parameters.AddWithValue("@Cod1", Cod)
            Adaptador.SelectCommand.Parameters.AddWithValue("@Cod2", Cod)
            Tabla.Tables.Add("Tabla")
            Adaptador.Fill(Tabla.Tables("Tabla"))
        Else
            Adaptador = New OleDb.OleDbDataAdapter("Select * from ProductosDeposito where idproducto = ?", Conn)
            Adaptador.SelectCommand.Parameters.AddWithValue("@Cod", Cod)
            Tabla.Tables.Add("Tabla")
            Adaptador.Fill(Tabla.Tables("Tabla"))
        End If
        ' Exactly one match is required. Zero rows, or several rows sharing a barcode/id, both
        ' fall to the not-found message.
        If Tabla.Tables("Tabla").Rows.Count = 1 Then
            Dim ExisteItem As Boolean = False
            ' Default quantity is 1. Asking for a quantity only happens when CheckBox1 is ticked.
            CantidadIngresada = 1
            If CheckBox1.Checked = True Then
                CantidadIngresada = InputBox("Ingrese la cantidad", "Cantidad")
                ' Non-numeric input and values below 1 both fall back to 1, so the quantity is
                ' always at least 1.
                If IsNumeric(CantidadIngresada) = True Then
                    If CDbl(CantidadIngresada) < 1 Then
                        CantidadIngresada = 1
                    End If
                Else
                    CantidadIngresada = 1
                End If
            End If
            ' If the product is already in the grid, its quantity is increased instead of adding a
            ' duplicate line.
            If DataGridView1.Rows.Count > 0 Then
                For J As Integer = 0 To DataGridView1.Rows.Count - 1
                    If DataGridView1.Item(0, J).Value.ToString = Tabla.Tables("Tabla").Rows(0).Item("IdProducto").ToString Then
                        ' Stock is checked against the combined amount. For example, 2 already
                        ' listed plus 3 entered is 5; with CantStock 4 the entry is rejected and
                        ' the grid is left unchanged.
                        If Tabla.Tables("Tabla").Rows(0).Item("CantStock").ToString < Val(DataGridView1.Item(2, J).Value) + CDbl(CantidadIngresada) Then
                            MsgBox("El producto seleccionado no tiene stock suficiento para dar salida")
                            Calcular()
                            TextBox1.Select()
                            Exit Sub
                        Else
                            ' Val yields a Double, so the String quantity is added numerically: 2
                            ' + "3" gives 5.
                            DataGridView1.Item(2, J).Value = Val(DataGridView1.Item(2, J).Value) + CantidadIngresada
                            ExisteItem = True
                        End If
                    End If
                Next
            End If
            If ExisteItem = False Then
                ' For a new line, only the entered quantity is compared with the deposit stock.
                If Tabla.Tables("Tabla").Rows(0).Item("CantStock").ToString < CDbl(CantidadIngresada) Then
                    MsgBox("El producto seleccionado no tiene stock para dar salida")
                    Calcular()
                    TextBox1.Select()
                    Exit Sub
                End If
                ' The new row is always the last one, so Rows.Count - 1 addresses it. Column 5
                ' starts False so Calcular counts its total.
                DataGridView1.Rows.Add()
                DataGridView1.Item(0, DataGridView1.Rows.Count - 1).Value = Tabla.Tables("Tabla").Rows(0).Item("IdProducto").ToString
                DataGridView1.Item(1, DataGridView1.Rows.Count - 1).Value = Tabla.Tables("Tabla").Rows(0).Item("Descripcion").ToString
                DataGridView1.Item(2, DataGridView1.Rows.Count - 1).Value = CantidadIngresada
                DataGridView1.Item(5, DataGridView1.Rows.Count - 1).Value = False
                DataGridView1.Item(6, DataGridView1.Rows.Count - 1).Value = "Cancelar Item"
            End If
            DataGridView1.AutoResizeColumns()
            ' Scrolls so the newest or updated line region is visible at the bottom.
            DataGridView1.FirstDisplayedScrollingRowIndex = DataGridView1.Rows.Count - 1
            Calcular()
            TextBox1.Select()
        Else
            MsgBox("No se ecuentra el código ingresado en Depósito", MsgBoxStyle.OkOnly, "Error")
        End If
    End Sub
    ''' <summary>
    ''' Recomputes column 4 (price × quantity) for every row, then sums totals and quantities into
    ''' the two text boxes. Example: price 2.5 and quantity 4 give 10, but 0 when column 5 is True.
    ''' </summary>
    Sub Calcular()
        Dim Total As Double = 0
        Dim Cantidad As Integer = 0
        If DataGridView1.Rows.Count > 0 Then
            For I As Integer = 0 To DataGridView1.Rows.Count - 1
                DataGridView1.Item(4, I).Value = CDbl(DataGridView1.Item(3, I).Value) * CDbl(DataGridView1.Item(2, I).Value)
                If DataGridView1.Item(5, I).Value = True Then
                    DataGridView1.Item(4, I).Value = 0
                End If
                Total = Total + CDbl(DataGridView1.Item(4, I).Value)
                ' Cantidad sums quantities whether or not the row is flagged, so flagged rows
                ' still count in TxtCantidad.
                Cantidad = Cantidad + Val(DataGridView1.Item(2, I).Value)
            Next
        End If

        TxtTotal.Text = FormatNumber(Total, 2)
        TxtCantidad.Text = Cantidad

    End Sub
    ''' <summary>
    ''' Replaces DataGridView2's source with a fresh table for each query, so the search panel
    ''' always shows only the latest result.
    ''' </summary>
    Sub Llenar(SQLString As String)
        Dim Tabla As New DataSet
        Dim Adaptador As OleDb.OleDbDataAdapter
        Adaptador = New OleDb.OleDbDataAdapter(SQLString, Conn)
        Tabla.Tables.Add("Tabla")
        Adaptador.Fill(Tabla.Tables("Tabla"))
        DataGridView2.DataSource = Tabla.Tables("Tabla")
    End Sub

    Private Sub DataGridView1_CellClick(sender As Object, e As DataGridViewCellEventArgs) Handles DataGridView1.CellClick
        ' RowIndex is -1 for header clicks, which are ignored except for the final recalculation.
        If e.RowIndex > -1 Then
            If e.ColumnIndex = 6 Then
                ' Column 6 holds the "Cancelar Item" text, so clicking it deletes that line.
                DataGridView1.Rows.Remove(DataGridView1.Rows(e.RowIndex))
            Else
                If e.ColumnIndex = 2 Then

                    Dim Cant As String
                    ' Clicking the quantity column replaces, rather than adds to, the amount.
                    ' Values below 1 or non-numeric input leave it unchanged.
                    Cant = InputBox("Ingrese la cantidad", "Cantidad")
                    If IsNumeric(Cant) = True Then
                        If CDbl(Cant) < 1 Then
                            Exit Sub
                        End If
                        Dim Tabla As New DataSet
                        Dim Adaptador As OleDb.OleDbDataAdapter
                        Adaptador = New OleDb.OleDbDataAdapter("Select * from productosDeposito where idproducto = ?", Conn)
                        Adaptador.SelectCommand.Parameters.AddWithValue("@Id", DataGridView1.Item(0, e.RowIndex).Value)
                        Tabla.Tables.Add("Tabla")
                        Adaptador.Fill(Tabla.Tables("Tabla"))
                        ' Re-reads the deposit stock for this line's id. Example: CantStock 6 and
                        ' a new quantity of 8 are refused.
                        If Val(Tabla.Tables("Tabla").Rows(0).Item("CantStock").ToString) < Cant Then
                            MsgBox("El producto seleccionado no tiene stock suficiento para dar salida")
                            Calcular()
                            TextBox1.Select()
                            Exit Sub
                        Else
                            DataGridView1.Item(e.ColumnIndex, e.RowIndex).Value = Cant
                        End If
                    End If
                Else
                    If e.ColumnIndex = 5 Then
                        ' Column 5 toggles on each click. Calcular then zeroes or restores that
                        ' line's total.
                        If DataGridView1.Item(e.ColumnIndex, e.RowIndex).Value = True Then
                            DataGridView1.Item(e.ColumnIndex, e.RowIndex).Value = False
                        Else
                            DataGridView1.Item(e.ColumnIndex, e.RowIndex).Value = True
                        End If
                    End If
                End If
            End If
        End If
        ' Totals are recalculated after any click, and focus returns to the scan box for the next
        ' code.
        Calcular()
        TextBox1.Select()
    End Sub
    Private Sub TextBox3_TextChanged(sender As Object, e As EventArgs) Handles TextBox3.TextChanged
        ' Filters by description substring on every keystroke. Single quotes are doubled so they
        ' stay inside the SQL literal.
        Llenar("Select IdProducto, CodigoBarras, Descripcion, CantStock from productosDeposito where descripcion like '%" & Replace(TextBox3.Text, "'", "''") & "%'")
        DataGridView2.AutoResizeColumns()
    End Sub
    Private Sub Button6_Click(sender As Object, e As EventArgs) Handles Button6.Click
        GroupBox1.Visible = False
    End Sub

    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        GroupBox1.Visible = True
        ' Shows the search panel at a fixed position with the full deposit list before any
        ' filtering.
        GroupBox1.Location = New Point(11, 12)
        Llenar("Select IdProducto, CodigoBarras, Descripcion, CantStock from productosDeposito")
        DataGridView2.AutoResizeColumns()
        ' Column 2 is the description, which stretches to fill the remaining width.
        DataGridView2.Columns(2).AutoSizeMode = DataGridViewAutoSizeColumnMode.Fill
        TextBox3.Select()
    End Sub

    Private Sub DataGridView2_CellDoubleClick(sender As Object, e As DataGridViewCellEventArgs) Handles DataGridView2.CellDoubleClick
        If e.RowIndex < 0 Then Exit Sub
        ' Passes the id with Tip False so only the id column is matched, then hides and resets the
        ' search panel.
        Ingresar(DataGridView2.Item(0, e.RowIndex).Value.ToString, False)
        GroupBox1.Visible = False
        TextBox3.Text = ""
    End Sub

    Private Sub Button4_Click(sender As Object, e As EventArgs) Handles Button4.Click
        Dim Pregunta As String
        ' MsgBox returns a MsgBoxResult. It is stored as a String here and compared to vbYes
        ' through conversion.
        Pregunta = MsgBox("Esta seguro que quiere cancelar?", MsgBoxStyle.YesNo, "Cancelar Asignación")
        If Pregunta = vbYes Then
            Me.Close()
        End If
    End Sub

    Private Sub Button7_Click(sender As Object, e As EventArgs) Handles Button7.Click
        Dim Stock As Integer
        Dim Ing As Integer = 0
        If DataGridView1.Rows.Count > 0 Then
            For J As Integer = 0 To DataGridView1.Rows.Count - 1
                Stock = 0
                Dim Tabla As New DataSet
                Dim Adaptador As OleDb.OleDbDataAdapter
                'Obtenemos el Stock del depósito
                Adaptador = New OleDb.OleDbDataAdapter("Select * from ProductosDeposito where idproducto = ?", Conn)
                Adaptador.SelectCommand.Parameters.AddWithValue("@Id", DataGridView1.Item(0, J).Value.ToString)
                Tabla.Tables.Add("Tabla")
                Adaptador.Fill(Tabla.Tables("Tabla"))
                ' Remaining deposit stock is current CantStock minus the grid quantity. For
                ' example, 10 - 4 = 6 updates the row, while 10 - 10 = 0 deletes it.
                Stock = Val(Tabla.Tables("Tabla").Rows(0).Item("CantStock").ToString) - DataGridView1.Item(2, J).Value.ToString
                If Stock > 0 Then
                    SQL = "UPDATE ProductosDeposito SET "
                    SQL = SQL & "CantStock = '" & Stock & "' "
                    SQL = SQL & "WHERE IdProducto ='" & Replace(DataGridView1.Item(0, J).Value.ToString, "'", "''") & "'"
                    Conectarse()
                Else
                    'sacamos el producto del deposito
                    SQL = "DELETE from ProductosDeposito "
                    ' A product whose deposit stock would reach zero or less is removed from
                    ' ProductosDeposito entirely.
                    SQL = SQL & "WHERE IdProducto ='" & Replace(DataGridView1.Item(0, J).Value.ToString, "'", "''") & "'"
                    Conectarse()
                End If

                Dim Tabla2 As New DataSet
                Dim Adaptador2 As OleDb.OleDbDataAdapter
                'Obtenemos el Stock del local
                Adaptador2 = New OleDb.OleDbDataAdapter("Select * from Productos where idproducto = ?", Conn)
                Adaptador2.SelectCommand.Parameters.AddWithValue("@Id", DataGridView1.Item(0, J).Value.ToString)
                Tabla2.Tables.Add("Tabla")
                Adaptador2.Fill(Tabla2.Tables("Tabla"))
                ' Local stock rises by the moved quantity. For example, 3 + 4 = 7 is written back
                ' to Productos.
                Stock = Val(Tabla2.Tables("Tabla").Rows(0).Item("CantStock").ToString) + DataGridView1.Item(2, J).Value.ToString
                SQL = "UPDATE Productos SET "
                SQL = SQL & "CantStock = '" & Stock & "' "
                SQL = SQL & "WHERE IdProducto ='" & Replace(DataGridView1.Item(0, J).Value.ToString, "'", "''") & "'"
                Conectarse()
                'Agregamos la cantidad al total
                Ing = Ing + (Val(DataGridView1.Item(2, J).Value.ToString))
                'En la tabla de movimientos, ponemos un registro de ingreso
                SQL = "Insert into MovimientosStock (Fecha, TipoMovimiento, IdProducto, Descripcion, Cantidad, ImporteUnitario, ImporteTotal, Bonificado, Factura, Usuario) "
                ' Records one INGRESO movement per grid line with zero amounts. The user is taken
                ' from MDIParent1.Usuario, with quotes doubled in the text values.
                SQL += "values ('" & Date.Today.Date & "','INGRESO','" & Replace(DataGridView1.Item(0, J).Value.ToString, "'", "''") & "','" & Replace(DataGridView1.Item(1, J).Value.ToString, "'", "''") & "','" & DataGridView1.Item(2, J).Value & "','0','0','NO','" & Replace(Tabla.Tables("Tabla").Rows(0).Item("Factura").ToString, "'", "''") & "','" & Replace(MDIParent1.Usuario.Text, "'", "''") & "')"
                Conectarse()
            Next
        End If
        ' Ing is the sum of the moved quantities, not the number of distinct lines. The form
        ' closes after reporting it.
        MsgBox("Se asignaron correctamente " & Ing & " productos de depósito a Stock")
        Me.Close()
    End Sub

    Private Sub DepositoAsignar_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' The form always opens with ComboBox1 showing ASIGNAR.
        ComboBox1.Text = "ASIGNAR"
    End Sub
End Class
