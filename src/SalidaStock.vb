Imports System.Data.OleDb
Public Class SalidaStock

    ''' <summary>
    ''' Pressing Enter (character 13) looks up the typed text as a barcode or product id, then
    ''' clears the box for the next scan.
    ''' </summary>
    Private Sub TextBox1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox1.KeyPress
        If e.KeyChar = Chr(13) Then
            Ingresar(TextBox1.Text, True)
            TextBox1.Text = ""
        End If
    End Sub
    ''' <summary>
    ''' When Tip is True the lookup matches either the barcode or the IdProducto; when False it
    ''' matches only IdProducto, which is how rows picked in the search grid arrive. The value goes
    ''' through LIKE with single quotes doubled.
    ''' </summary>
    Sub Ingresar(ByVal Cod As String, ByVal Tip As Boolean)
        Dim dsProducto As New DataSet

        If Tip = True Then
            Dim AdapterProducto As New OleDbDataAdapter("Select * from productos where codigobarras like '" & Cod.Replace("'", "''") & "' or IdProducto like '" & Cod.Replace("'", "''") & "'", Conn)
            dsProducto.Tables.Add("Tabla")
            AdapterProducto.Fill(dsProducto.Tables("Tabla"))
        Else
            Dim AdapterProducto As New OleDbDataAdapter("Select * from productos where idproducto like '" & Cod.Replace("'", "''") & "'", Conn)
            dsProducto.Tables.Add("Tabla")
            AdapterProducto.Fill(dsProducto.Tables("Tabla"))
        End If

        ' Exactly one matching product is required; zero or several matches both fall through to
        ' the not-found message.
        If dsProducto.Tables("Tabla").Rows.Count = 1 Then

            Dim FlagExist As Boolean = False
            ' The quantity defaults to 1. When CheckBox1 is checked the user is prompted, and a
            ' non-numeric answer or one below 1 becomes 1, so "0" or "abc" both yield 1.
            Dim cant As String = 1
            If CheckBox1.Checked = True Then
                cant = InputBox("Ingrese la cantidad", "Cantidad")
                If IsNumeric(cant) Then
                    If cant < 1 Then
                        cant = 1
                    End If
                Else
                    cant = 1
                End If
            End If
            If DataGridView1.Rows.Count > 0 Then
                For I = 0 To DataGridView1.Rows.Count - 1
                    ' If the product is already listed, stock is checked against the existing
                    ' quantity plus the new one. For example, with 5 in stock, 3 already listed
                    ' and 3 more requested, 6 exceeds 5, so the row is left unchanged and the
                    ' method exits.
                    If DataGridView1.Item(0, I).Value.ToString = dsProducto.Tables("Tabla").Rows(0).Item("IdProducto").ToString Then
                        If dsProducto.Tables("Tabla").Rows(0).Item("CantStock").ToString < Val(DataGridView1.Item(2, I).Value) + CDbl(cant) Then
                            MsgBox("El producto seleccionado no tiene stock suficiento para dar salida")
                            Calcular()
                            TextBox1.Select()
                            Exit Sub
                        Else
                            DataGridView1.Item(2, I).Value = Val(DataGridView1.Item(2, I).Value) + cant
                            FlagExist = True
                        End If
                    End If
                Next
            End If
            If FlagExist = False Then
                ' For a product not yet listed, only the new quantity is compared with stock.
                If dsProducto.Tables("Tabla").Rows(0).Item("CantStock").ToString < CDbl(cant) Then
                    MsgBox("El producto seleccionado no tiene stock para dar salida")
                    Calcular()
                    TextBox1.Select()
                    Exit Sub
                Else
                    ' New row layout: id, description, quantity, unit price, a provisional total
                    ' equal to the unit price (Calcular recomputes it), the free flag set to
                    ' False, and the remove-button caption.
                    DataGridView1.Rows.Add()
                    DataGridView1.Item(0, DataGridView1.Rows.Count - 1).Value = dsProducto.Tables("Tabla").Rows(0).Item("IdProducto").ToString
                    DataGridView1.Item(1, DataGridView1.Rows.Count - 1).Value = dsProducto.Tables("Tabla").Rows(0).Item("Descripcion").ToString
                    DataGridView1.Item(2, DataGridView1.Rows.Count - 1).Value = cant
                    DataGridView1.Item(3, DataGridView1.Rows.Count - 1).Value = dsProducto.Tables("Tabla").Rows(0).Item("PrecioRalvaTix").ToString
                    DataGridView1.Item(4, DataGridView1.Rows.Count - 1).Value = dsProducto.Tables("Tabla").Rows(0).Item("PrecioRalvaTix").ToString
                    DataGridView1.Item(5, DataGridView1.Rows.Count - 1).Value = False
                    DataGridView1.Item(6, DataGridView1.Rows.Count - 1).Value = "Cancelar Item"
                End If
            End If

            DataGridView1.AutoResizeColumns()
            ' Always scrolls to the last row, even when an existing row was updated instead.
            DataGridView1.FirstDisplayedScrollingRowIndex = (DataGridView1.Rows.Count - 1)
            Calcular()
            TextBox1.Select()
        Else
            MsgBox("No se ecuentra el código ingresado", , "Error")
        End If
    End Sub
    ''' <summary>
    ''' Rebuilds every line total as unit price times quantity, forcing it to 0 when the free flag
    ''' is set. For example, 2 units at 10.50 give 21.00, or 0 if free. Free quantities still count
    ''' toward TxtCantidad.
    ''' </summary>
    Sub Calcular()
        Dim Tot As Double = 0
        Dim Cant As Integer = 0
        If DataGridView1.Rows.Count > 0 Then
            For a = 0 To DataGridView1.Rows.Count - 1
                DataGridView1.Item(4, a).Value = CDbl(DataGridView1.Item(3, a).Value) * CDbl(DataGridView1.Item(2, a).Value)
                If DataGridView1.Item(5, a).Value = True Then
                    DataGridView1.Item(4, a).Value = 0
                End If
                Tot = Tot + CDbl(DataGridView1.Item(4, a).Value)
                Cant = Cant + Val(DataGridView1.Item(2, a).Value)
            Next
        End If
        TxtTotal.Text = FormatNumber(Tot, 2)
        TxtCantidad.Text = Cant
    End Sub
    ''' <summary>
    ''' Replaces the search grid's source with a new table filled from the given query on the shared
    ''' connection.
    ''' </summary>
    Sub Llenar(ByVal SQLString As String)
        Dim Ds As New DataSet
        Dim Adapt As New OleDb.OleDbDataAdapter(SQLString, Conn)
        Ds.Tables.Add("Tabla")
        Adapt.Fill(Ds.Tables("Tabla"))
        DataGridView2.DataSource = Ds.Tables("Tabla")
    End Sub

    ''' <summary>
    ''' The grid is read-only, so edits happen here. Column 6 removes the row, column 2 prompts for
    ''' a new quantity, and column 5 toggles the free flag. Every path except an early Exit Sub
    ''' recomputes the totals.
    ''' </summary>
    Private Sub DataGridView1_CellClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DataGridView1.CellClick
        If e.RowIndex > -1 Then
            If e.ColumnIndex = 6 Then
                DataGridView1.Rows.Remove(DataGridView1.Rows(e.RowIndex))
            ElseIf e.ColumnIndex = 2 Then
                Dim cant As String
                cant = InputBox("Ingrese la cantidad", "Cantidad")
                If IsNumeric(cant) Then
                    ' A quantity below 1 leaves the row unchanged and skips Calcular; non-numeric
                    ' input also leaves it unchanged.
                    If cant < 1 Then
                        Exit Sub
                    Else
                        Dim dsProducto As New DataSet

                        Dim AdapterProducto As New OleDbDataAdapter("Select * from productos where idproducto like '" & DataGridView1.Item(0, e.RowIndex).Value & "'", Conn)
                        dsProducto.Tables.Add("Tabla")
                        AdapterProducto.Fill(dsProducto.Tables("Tabla"))
                        ' The new quantity replaces the old one rather than adding to it, so it is
                        ' compared with the full current stock.
                        If Val(dsProducto.Tables("Tabla").Rows(0).Item("CantStock").ToString) < cant Then
                            MsgBox("El producto seleccionado no tiene stock suficiento para dar salida")
                            Calcular()
                            TextBox1.Select()
                            Exit Sub
                        Else
                            DataGridView1.Item(e.ColumnIndex, e.RowIndex).Value = cant
                        End If
                    End If
                End If
            ElseIf e.ColumnIndex = 5 Then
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

    ''' <summary>
    ''' Requeries on every keystroke, matching the typed text anywhere in the description.
    ''' </summary>
    Private Sub TextBox3_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox3.TextChanged
        Llenar("Select IdProducto, CodigoBarras, Descripcion, Precioralvatix from productos where descripcion like '%" & TextBox3.Text.Replace("'", "''") & "%'")
        DataGridView2.AutoResizeColumns()
    End Sub

    Private Sub Button6_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button6.Click
        GroupBox1.Visible = False
    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        GroupBox1.Visible = True
        ' Moves the search panel over the main grid and loads all products; column 2 is
        ' Descripcion, which then fills the remaining width.
        GroupBox1.Location = New Point(11, 12)

        Llenar("Select IdProducto, CodigoBarras, Descripcion, Precioralvatix from productos")
        DataGridView2.AutoResizeColumns()
        DataGridView2.Columns(2).AutoSizeMode = DataGridViewAutoSizeColumnMode.Fill
        TextBox3.Select()
    End Sub


    ''' <summary>
    ''' Passes the IdProducto from column 0 with Tip False. Clearing TextBox3 afterwards fires
    ''' TextChanged, which reloads the unfiltered list.
    ''' </summary>
    Private Sub DataGridView2_CellDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DataGridView2.CellDoubleClick
        If e.RowIndex > -1 Then
            Ingresar(DataGridView2.Item(0, e.RowIndex).Value.ToString, False)
            GroupBox1.Visible = False
            TextBox3.Text = ""
        End If
    End Sub


    
    Private Sub Button4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button4.Click
        Dim Preg As String = MsgBox("Esta seguro que quiere cancelar?", MsgBoxStyle.YesNo, "Cancelar Venta")
        ' MsgBox returns 6 for Yes; Preg holds it as text, and the comparison converts it back to
        ' a number.
        If Preg = 6 Then
            Me.Close()
        End If
    End Sub
    ''' <summary>
    ''' Requires a non-empty reason in TxtFact. All stock updates run first, then one movement row
    ''' is inserted per grid line. Each statement is placed in the shared SQL variable before
    ''' Conectarse is called. An empty grid still reports 0 and closes the form.
    ''' </summary>
    Private Sub Button7_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button7.Click
        Dim CantProd As Integer = 0
        If Not TxtFact.Text = "" Then
            If DataGridView1.Rows.Count > 0 Then
                For a = 0 To DataGridView1.Rows.Count - 1
                    Dim Cantidad As Integer = 0
                    Dim Ds As New DataSet
                    Dim Adapt As New OleDbDataAdapter("Select * from Productos where idproducto like '" & DataGridView1.Item(0, a).Value.ToString & "'", Conn)
                    Ds.Tables.Add("Tabla")
                    Adapt.Fill(Ds.Tables("Tabla"))
                    ' Stock is reread per row, not taken from when the row was added. For example,
                    ' with 4 in stock and 6 listed, the result is -2, which is clamped to 0.
                    Cantidad = Val(Ds.Tables("Tabla").Rows(0).Item("CantStock").ToString) - DataGridView1.Item(2, a).Value.ToString
                    If Cantidad < 0 Then Cantidad = 0
                    SQL = "UPDATE Productos SET "
                    SQL = SQL + "CantStock = '" & Cantidad & "' "
                    SQL = SQL + "WHERE IdProducto ='" & DataGridView1.Item(0, a).Value.ToString & "'"
                    Conectarse()
                    ' CantProd sums units, not rows, so the final message reports total quantity.
                    CantProd = CantProd + Val(DataGridView1.Item(2, a).Value.ToString)
                Next
                For I = 0 To DataGridView1.Rows.Count - 1
                    Dim Boni As String
                    ' The free flag is stored as "SI" or "NO". The logged total is the value
                    ' Calcular last wrote, so free lines log 0.
                    If DataGridView1.Item(5, I).Value = True Then
                        Boni = "SI"
                    Else
                        Boni = "NO"
                    End If

                    SQL = "Insert into MovimientosStock (Fecha, TipoMovimiento, IdProducto, Descripcion, Cantidad, ImporteUnitario, ImporteTotal, Bonificado, Factura, Usuario) "
                    ' Records today's date, the type from ComboBox1, the reason text, and the
                    ' current user name taken from MDIParent1.Usuario.
                    SQL = SQL + "values ('" & Date.Today.Date & "','" & ComboBox1.Text & "','" & DataGridView1.Item(0, I).Value.ToString & "','" & DataGridView1.Item(1, I).Value.ToString.Replace("'", "''") & "','" & DataGridView1.Item(2, I).Value & "','" & DataGridView1.Item(3, I).Value & "','" & DataGridView1.Item(4, I).Value & "','" & Boni & "','" & TxtFact.Text.Replace("'", "''") & "','" & MDIParent1.Usuario.Text & "')"
                    Conectarse()
                Next
            End If
            MsgBox("Se Actualizaron correctamente " & CantProd & " Productos")
            Me.Close()
        Else
            MsgBox("El Motivo no puede estar vacío")
        End If
    End Sub

    Private Sub ModStock_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Preselects EGRESO, the only item in the list.
        ComboBox1.Text = "EGRESO"
    End Sub

End Class
