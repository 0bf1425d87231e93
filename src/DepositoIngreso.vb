Imports System.Data.OleDb
''' <summary>
''' The receiving grid DataGridView1 is addressed by column index throughout: 0 product id, 1
''' description, 2 quantity, 3 unit price, 4 line total, 5 free flag, 6 remove button. Reordering
''' the columns in the designer would silently shift every read and write below.
''' </summary>
Public Class DepositoIngreso


    ''' <summary>
    ''' Enter adds the scanned or typed code as a barcode-or-id lookup. The box is then cleared for
    ''' the next scan.
    ''' </summary>
    Private Sub TextBox1_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TextBox1.KeyPress
        If e.KeyChar = ChrW(Keys.Return) Then
            Ingresar(TextBox1.Text, True)

            TextBox1.Text = ""
        End If

    End Sub

    ''' <summary>
    ''' Cod is compared for equality, % and _ included. When Tip is True,
    ''' either the barcode or the id may match; when False, only the id is checked, as used by the
    ''' search panel. A line is added or updated only when exactly one product row comes back. Zero
    ''' or several matches both end in the error message.
    ''' </summary>
    Sub Ingresar(Cod As String, Tip As Boolean)

        Dim DS As New DataSet
        If Tip = True Then
            Dim oleAdapter As New OleDbDataAdapter("Select * from productos where codigobarras = ? or IdProducto = ?", Conn)
            oleAdapter.SelectCommand.Parameters.AddWithValue("?", Cod)
            oleAdapter.SelectCommand.Parameters.AddWithValue("?", Cod)
            DS.Tables.Add("Tabla")
            oleAdapter.Fill(DS.Tables("Tabla"))
        Else
            Dim oleAdapter As New OleDbDataAdapter("Select * from productos where idproducto = ?", Conn)
            oleAdapter.SelectCommand.Parameters.AddWithValue("?", Cod)
            DS.Tables.Add("Tabla")
            oleAdapter.Fill(DS.Tables("Tabla"))
        End If

        If DS.Tables("Tabla").Rows.Count = 1 Then
            Dim R As Boolean = False
            ' The quantity defaults to 1. When prompting is on, a cancelled or non-numeric entry
            ' becomes 1, and any number below 1 is raised to 1.
            Dim Cantidad As String = 1
            If CheckBox1.Checked = True Then
                Cantidad = InputBox("Ingrese la cantidad", "Cantidad")
                If IsNumeric(Cantidad) = True Then
                    If Cantidad < 1 Then
                        Cantidad = 1
                    End If
                Else
                    Cantidad = 1
                End If
            End If
            If DataGridView1.Rows.Count > 0 Then
                ' If the product is already listed, its quantity is increased instead of adding a
                ' second line. For example, a row holding 3 plus an entered "2" becomes 5, because
                ' the string is converted for numeric addition.
                For i As Integer = 0 To DataGridView1.Rows.Count - 1 Step 1
                    If DataGridView1.Item(0, i).Value.ToString() = DS.Tables("Tabla").Rows(0).Item("IdProducto").ToString() Then
                        DataGridView1.Item(2, i).Value = Val(DataGridView1.Item(2, i).Value) + Cantidad
                        R = True
                    End If
                Next
            End If
            If R = False Then
                DataGridView1.Rows.Add()
                DataGridView1.Item(0, DataGridView1.Rows.Count - 1).Value = DS.Tables("Tabla").Rows(0).Item("IdProducto").ToString()
                DataGridView1.Item(1, DataGridView1.Rows.Count - 1).Value = DS.Tables("Tabla").Rows(0).Item("Descripcion").ToString()
                DataGridView1.Item(2, DataGridView1.Rows.Count - 1).Value = Cantidad
                DataGridView1.Item(3, DataGridView1.Rows.Count - 1).Value = DS.Tables("Tabla").Rows(0).Item("PrecioRalvaTix").ToString()
                ' The line total starts as the unit price, but Calcular below recomputes it from
                ' price times quantity.
                DataGridView1.Item(4, DataGridView1.Rows.Count - 1).Value = DS.Tables("Tabla").Rows(0).Item("PrecioRalvaTix").ToString()
                DataGridView1.Item(5, DataGridView1.Rows.Count - 1).Value = False
                DataGridView1.Item(6, DataGridView1.Rows.Count - 1).Value = "Cancelar Item"
            End If
            DataGridView1.AutoResizeColumns()
            ' Scrolls to the last row, which is the new line but not necessarily the row that was
            ' just incremented.
            DataGridView1.FirstDisplayedScrollingRowIndex = DataGridView1.Rows.Count - 1
            Calcular()
            TextBox1.Select()
        Else
            MsgBox("No se ecuentra el código ingresado", , "Error")
        End If

    End Sub

    ''' <summary>
    ''' Rebuilds every line total and both summaries from columns 2, 3 and 5. For example, price
    ''' 10.5 and quantity 3 gives 31.5, or 0 if the line is marked free. The quantity count still
    ''' includes free lines.
    ''' </summary>
    Sub Calcular()
        Dim Total As Double = 0
        Dim C As Integer = 0
        If DataGridView1.Rows.Count > 0 Then
            For i As Integer = 0 To DataGridView1.Rows.Count - 1 Step 1
                DataGridView1.Item(4, i).Value = CDbl(DataGridView1.Item(3, i).Value) * CDbl(DataGridView1.Item(2, i).Value)

                If DataGridView1.Item(5, i).Value = True Then
                    DataGridView1.Item(4, i).Value = 0
                End If
                Total = Total + CDbl(DataGridView1.Item(4, i).Value)
                C = C + Val(DataGridView1.Item(2, i).Value)
            Next
        End If
        TxtTotal.Text = FormatNumber(Total, 2)

        TxtCantidad.Text = C
    End Sub

    ''' <summary>
    ''' Replaces the search grid's source with a fresh table on every call, so the previous results
    ''' are discarded.
    ''' </summary>
    Sub Llenar(SQLString As String)
        Dim DS As New DataSet

        Dim oleAdapter As New OleDbDataAdapter(SQLString, Conn)
        DS.Tables.Add("Tabla")
        oleAdapter.Fill(DS.Tables("Tabla"))
        DataGridView2.DataSource = DS.Tables("Tabla")


    End Sub

    ''' <summary>
    ''' The grid is read-only, so clicks are the only way to change a line: column 6 removes it,
    ''' column 2 prompts for a new quantity, and column 5 toggles the free flag. Header clicks (row
    ''' -1) are ignored.
    ''' </summary>
    Private Sub DataGridView1_CellClick(sender As Object, e As DataGridViewCellEventArgs) Handles DataGridView1.CellClick
        If e.RowIndex > -1 Then
            If e.ColumnIndex = 6 Then
                DataGridView1.Rows.Remove(DataGridView1.Rows(e.RowIndex))
            ElseIf e.ColumnIndex = 2 Then
                Dim Cantidad As String = InputBox("Ingrese la cantidad", "Cantidad")
                If IsNumeric(Cantidad) = True Then
                    ' A number below 1 leaves the quantity unchanged and skips the recalculation.
                    ' Non-numeric input also leaves it unchanged, but still recalculates.
                    If Cantidad < 1 Then
                        Exit Sub
                    End If
                    DataGridView1.Item(e.ColumnIndex, e.RowIndex).Value = Cantidad
                End If
            ElseIf e.ColumnIndex = 5 Then
                If DataGridView1.Item(e.ColumnIndex, e.RowIndex).Value = True Then
                    DataGridView1.Item(e.ColumnIndex, e.RowIndex).Value = False
                Else
                    DataGridView1.Item(e.ColumnIndex, e.RowIndex).Value = True
                End If
            End If
            Calcular()
            TextBox1.Select()
        End If
    End Sub

    Private Sub TextBox3_TextChanged(sender As Object, e As EventArgs) Handles TextBox3.TextChanged
        ' The query runs again on every keystroke. Quotes are doubled so the typed text stays
        ' inside the string literal.
        Llenar("Select IdProducto, CodigoBarras, Descripcion, Precioralvatix from productos where descripcion like '%" & Replace(TextBox3.Text, "'", "''") & "%'")
        DataGridView2.AutoResizeColumns()
    End Sub

    Private Sub Button6_Click(sender As Object, e As EventArgs) Handles Button6.Click
        GroupBox1.Visible = False
    End Sub

    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        GroupBox1.Visible = True
        ' The panel is moved from its designer position to the top left, where it covers the
        ' receiving grid.
        GroupBox1.Location = New Point(11, 12)
        Llenar("Select IdProducto, CodigoBarras, Descripcion, Precioralvatix from productos")
        DataGridView2.AutoResizeColumns()
        ' Index 2 is Descripcion, following the column order of the query text.
        DataGridView2.Columns(2).AutoSizeMode = DataGridViewAutoSizeColumnMode.Fill
        TextBox3.Select()
    End Sub

    Private Sub DataGridView2_CellDoubleClick(sender As Object, e As DataGridViewCellEventArgs) Handles DataGridView2.CellDoubleClick
        If e.RowIndex < 0 Then
            Exit Sub
        End If

        ' Column 0 of the search grid is IdProducto, so the lookup is by id only.
        Ingresar(DataGridView2.Item(0, e.RowIndex).Value.ToString(), False)
        GroupBox1.Visible = False
        ' Clearing the text raises TextChanged, which refills the list with all products.
        TextBox3.Text = ""
    End Sub

    Private Sub Button4_Click(sender As Object, e As EventArgs) Handles Button4.Click
        Dim R As String = MsgBox("Esta seguro que quiere cancelar?", MsgBoxStyle.YesNo, "Cancelar Venta")
        If R = vbYes Then
            Me.Close()

        End If

    End Sub

    ''' <summary>
    ''' An invoice number is required. Each grid line either adds its quantity to the existing
    ''' ProductosDeposito row or inserts a new row, copying the barcode and description from
    ''' Productos.
    ''' </summary>
    Private Sub Button7_Click(sender As Object, e As EventArgs) Handles Button7.Click
        Dim C As Integer = 0

        If TxtFact.Text <> "" Then
            If DataGridView1.Rows.Count > 0 Then
                For i As Integer = 0 To DataGridView1.Rows.Count - 1 Step 1
                    Dim NuevoStock As Integer = 0
                    Dim DS As New DataSet
                    Dim oleAdapter As New OleDbDataAdapter("Select * from Productos where idproducto = ?", Conn)
                    oleAdapter.SelectCommand.Parameters.AddWithValue("?", DataGridView1.Item(0, i).Value.ToString())
                    DS.Tables.Add("Tabla")
                    oleAdapter.Fill(DS.Tables("Tabla"))
                    Dim DSA As New DataSet
                    Dim Adap As New OleDbDataAdapter("Select * from ProductosDeposito where idproducto = ?", Conn)
                    Adap.SelectCommand.Parameters.AddWithValue("?", DataGridView1.Item(0, i).Value.ToString())
                    DSA.Tables.Add("Tabla")
                    Adap.Fill(DSA.Tables("Tabla"))
                    If DSA.Tables("Tabla").Rows.Count > 0 Then
                        ' The stored stock plus the grid quantity: for example, 12 plus "5" gives
                        ' 17, which is stored in the Integer.
                        NuevoStock = Val(DSA.Tables("Tabla").Rows(0).Item("CantStock").ToString()) + DataGridView1.Item(2, i).Value.ToString()

                        SQL = "UPDATE ProductosDeposito SET "
                        SQL = SQL & "CantStock = '" & NuevoStock & "', "
                        SQL = SQL & "Factura = '" & Replace(TxtFact.Text, "'", "''") & "' "
                        SQL = SQL & "WHERE IdProducto ='" & Replace(DataGridView1.Item(0, i).Value.ToString(), "'", "''") & "'"
                        ' Conectarse is called only after SQL holds the complete statement for
                        ' this line.
                        Conectarse()

                    Else
                        SQL = "Insert into ProductosDeposito (IdProducto, CodigoBarras, Descripcion, CantStock, Factura) "
                        SQL = SQL & "values ('" & Replace(DS.Tables("Tabla").Rows(0).Item("IdProducto").ToString(), "'", "''") & "'," & "'" & Replace(DS.Tables("Tabla").Rows(0).Item("CodigoBarras").ToString(), "'", "''") & "'," & "'" & Replace(DS.Tables("Tabla").Rows(0).Item("Descripcion").ToString(), "'", "''") & "'," & "" & CInt(DataGridView1.Item(2, i).Value) & ",'" & Replace(TxtFact.Text, "'", "''") & "')"
                        Conectarse()
                    End If
                    ' C adds up units, not lines, so the message reports the total quantity
                    ' received.
                    C = C + Val(DataGridView1.Item(2, i).Value.ToString())
                Next
            End If
            MsgBox("Se Actualizaron correctamente " & C & " Productos")
            ' The form closes even when the grid was empty, in which case the message reports 0.
            Me.Close()
        Else
            MsgBox("Factura no puede estar vacío")
        End If

    End Sub

    Private Sub ModStock_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' Selects the only item the combo box holds.
        ComboBox1.Text = "INGRESO"

    End Sub
End Class
