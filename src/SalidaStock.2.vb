' Builds a stock-outflow list in DataGridView1 and, on confirmation, subtracts each listed
' quantity from the Productos table and logs one MovimientosStock record per row. Products reach
' the list either by typing or scanning a code into TextBox1 or by double-clicking a row of the
' DataGridView2 search panel. Both paths go through Ingresar, which looks the product up, checks
' stock, and then either merges into an existing row or appends a new one. Grid columns are fixed
' by position: 0 id, 1 description, 2 quantity, 3 unit price, 4 line total, 5 bonified flag, 6
' cancel button. Each change to the list ends in Calcular, which recomputes line totals and the
' footer totals.
Imports System.Data.OleDb

Public Class SalidaStock

    Private Sub TextBox1_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TextBox1.KeyPress
        ' Enter submits the code, and Tip True lets it match either a barcode or a product id.
        If e.KeyChar = ChrW(13) Then
            Ingresar(TextBox1.Text, True)
            ' Cleared so the next code starts from an empty box.
            TextBox1.Text = ""
        End If
    End Sub
    ''' <summary>
    ''' Looks up Cod (barcode or id when Tip is True, id only when False) and goes on only if
    ''' exactly one product row comes back. Zero or several matches show the not-found message and
    ''' leave the grid untouched.
    ''' </summary>
    Public Sub Ingresar(Cod As String, Tip As Boolean)
        Dim DS As New DataSet
        Dim Cantidad As String
        If Tip Then
            Dim Adaptadorprod As New OleDbDataAdapter("Select * from productos where codigobarras like ? or IdProducto like ?", Conn)
            Adaptadorprod.SelectCommand.Parameters.AddWithValue("@Cod1", Cod)
            Adaptadorprod.SelectCommand.Parameters.AddWithValue("@Cod2", Cod)
            DS.Tables.Add("Tabla")
            Adaptadorprod.Fill(DS.Tables("Tabla"))
        Else
            Dim Adaptadorprod As New OleDbDataAdapter("Select * from productos where idproducto like ?", Conn)
            Adaptadorprod.SelectCommand.Parameters.AddWithValue("@Cod", Cod)
            DS.Tables.Add("Tabla")
            Adaptadorprod.Fill(DS.Tables("Tabla"))
        End If


        If DS.Tables("Tabla").Rows.Count = 1 Then
            Dim Existe As Boolean = False
            ' Quantity defaults to 1. With CheckBox1 ticked the user is asked, and a non-numeric
            ' or below-1 answer falls back to 1.
            Cantidad = 1
            If CheckBox1.Checked Then
                Cantidad = InputBox("Ingrese la cantidad", "Cantidad")
                If IsNumeric(Cantidad) Then
                    If Cantidad < 1 Then
                        Cantidad = 1
                    End If
                Else
                    Cantidad = 1
                End If
            End If
            ' If the product is already listed, the new quantity is added to that row instead of
            ' creating a duplicate, and the combined amount must not exceed CantStock. Example:
            ' stock 5 with 3 already in the row; adding 2 gives 5 and is accepted, while adding 3
            ' gives 6 and is refused with the row unchanged.
            If DataGridView1.Rows.Count > 0 Then
                Dim i As Integer = 0
                For i = 0 To DataGridView1.Rows.Count - 1
                    If DataGridView1.Item(0, i).Value.ToString = DS.Tables("Tabla").Rows(0)("IdProducto").ToString Then
                        If DS.Tables("Tabla").Rows(0)("CantStock").ToString < Val(DataGridView1.Item(2, i).Value) + CDbl(Cantidad) Then
                            MsgBox("El producto seleccionado no tiene stock suficiento para dar salida")
                            Calcular()
                            TextBox1.Select()
                            Exit Sub
                        Else
                            DataGridView1.Item(2, i).Value = Val(DataGridView1.Item(2, i).Value) + Cantidad
                            Existe = True
                        End If
                    End If
                Next
            End If

            ' New-row path: the requested quantity alone is checked against CantStock before the
            ' row is appended.
            If Existe = False Then
                If DS.Tables("Tabla").Rows(0)("CantStock").ToString < Int(Cantidad) Then
                    MsgBox("El producto seleccionado no tiene stock para dar salida")
                    Calcular()
                    TextBox1.Select()
                    Exit Sub
                Else
                    DataGridView1.Rows.Add()
                    DataGridView1.Item(0, DataGridView1.Rows.Count - 1).Value = DS.Tables("Tabla").Rows(0)("IdProducto").ToString
                    DataGridView1.Item(1, DataGridView1.Rows.Count - 1).Value = DS.Tables("Tabla").Rows(0)("Descripcion").ToString
                    DataGridView1.Item(2, DataGridView1.Rows.Count - 1).Value = Cantidad
                    ' Unit price and line total both start at the product price, and Calcular then
                    ' overwrites column 4 with price times quantity.
                    DataGridView1.Item(3, DataGridView1.Rows.Count - 1).Value = DS.Tables("Tabla").Rows(0)("PrecioRalvaTix").ToString
                    DataGridView1.Item(4, DataGridView1.Rows.Count - 1).Value = DS.Tables("Tabla").Rows(0)("PrecioRalvaTix").ToString
                    ' Column 5 starts unbonified, and column 6 holds the button text that
                    ' CellClick treats as remove.
                    DataGridView1.Item(5, DataGridView1.Rows.Count - 1).Value = False
                    DataGridView1.Item(6, DataGridView1.Rows.Count - 1).Value = "Cancelar Item"
                End If
            End If

            DataGridView1.AutoResizeColumns()
            ' Scrolls to the bottom so the last row is visible.
            DataGridView1.FirstDisplayedScrollingRowIndex = DataGridView1.Rows.Count - 1
            Calcular()
            TextBox1.Select()
        Else
            MsgBox("No se ecuentra el código ingresado", vbOKOnly, "Error")
            Exit Sub
        End If
    End Sub
    ''' <summary>
    ''' Sets each row's column 4 to price times quantity, forcing it to 0 when column 5 is checked.
    ''' It then writes the sum of line totals to TxtTotal and the summed quantities to TxtCantidad.
    ''' Example: rows 3 x 100 and 2 x 50 bonified give a total of 300.00 and a quantity of 5.
    ''' </summary>
    Public Sub Calcular()
        Dim ImpTot As Double = 0
        Dim Cantidad As Integer = 0
        If DataGridView1.Rows.Count > 0 Then
            Dim i As Integer = 0
            For i = 0 To DataGridView1.Rows.Count - 1
                DataGridView1.Item(4, i).Value = CDbl(DataGridView1.Item(3, i).Value) * CDbl(DataGridView1.Item(2, i).Value)
                If DataGridView1.Item(5, i).Value = True Then

                    DataGridView1.Item(4, i).Value = 0
                End If
                ImpTot += CDbl(DataGridView1.Item(4, i).Value)
                ' Bonified rows still count toward the quantity total even though their amount is
                ' 0.
                Cantidad = Cantidad + Val(DataGridView1.Item(2, i).Value)
            Next
        End If
        TxtTotal.Text = FormatNumber(ImpTot, 2)
        TxtCantidad.Text = Cantidad
    End Sub
    ''' <summary>
    ''' Runs the given query into a new table and binds it to DataGridView2, replacing whatever was
    ''' shown before.
    ''' </summary>
    Public Sub Llenar(SQLString As String)
        Dim DS As New DataSet
        Dim Adaptador As New OleDbDataAdapter(SQLString, Conn)
        DS.Tables.Add("Tabla")
        Adaptador.Fill(DS.Tables("Tabla"))
        DataGridView2.DataSource = DS.Tables("Tabla")
    End Sub

    Private Sub DataGridView1_CellClick(sender As Object, e As DataGridViewCellEventArgs) Handles DataGridView1.CellClick
        ' Header clicks have RowIndex -1 and change nothing, but every click still ends in
        ' Calcular.
        If e.RowIndex > -1 Then
            If e.ColumnIndex = 6 Then
                ' Column 6 is the cancel-item button.
                DataGridView1.Rows.Remove(DataGridView1.Rows(e.RowIndex))
            ElseIf e.ColumnIndex = 2 Then
                ' Editing the quantity replaces the row's value instead of adding to it, so stock
                ' is rechecked against the new amount alone. Answers below 1 leave the row as it
                ' was, and non-numeric answers are ignored.
                Dim CantIngresada As String = InputBox("Ingrese la cantidad", "Cantidad")
                If IsNumeric(CantIngresada) Then
                    If CantIngresada < 1 Then
                        Exit Sub
                    End If
                    'vuelvo a controlar el sstock
                    Dim DS As New DataSet
                    Dim Adaptadorprod As New OleDbDataAdapter("Select * from productos where idproducto like ?", Conn)
                    Adaptadorprod.SelectCommand.Parameters.AddWithValue("@Cod", Convert.ToString(DataGridView1.Item(0, e.RowIndex).Value))
                    DS.Tables.Add("Tabla")
                    Adaptadorprod.Fill(DS.Tables("Tabla"))

                    If Val(DS.Tables("Tabla").Rows(0)("CantStock").ToString) < CantIngresada Then
                        MsgBox("El producto seleccionado no tiene stock suficiento para dar salida")
                        Calcular()
                        TextBox1.Select()
                        Exit Sub
                    Else
                        DataGridView1.Item(e.ColumnIndex, e.RowIndex).Value = CantIngresada
                    End If
                End If
            ElseIf e.ColumnIndex = 5 Then
                ' Column 5 toggles the bonified flag, which Calcular turns into a zero line total.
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
        ' Filters the search panel by description on every keystroke, with single quotes doubled
        ' so they stay inside the SQL literal.
        Llenar("Select IdProducto, CodigoBarras, Descripcion, Precioralvatix from productos where descripcion like '%" & Replace(TextBox3.Text, "'", "''") & "%'")
        DataGridView2.AutoResizeColumns()
    End Sub

    Private Sub Button6_Click(sender As Object, e As EventArgs) Handles Button6.Click
        GroupBox1.Visible = False
    End Sub

    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        ' Shows the search panel over the form, loads every product, and lets the description
        ' column take the spare width.
        GroupBox1.Visible = True
        GroupBox1.Location = New Point(11, 12)
        Llenar("Select IdProducto, CodigoBarras, Descripcion, Precioralvatix from productos")
        DataGridView2.AutoResizeColumns()
        DataGridView2.Columns(2).AutoSizeMode = DataGridViewAutoSizeColumnMode.Fill
        TextBox3.Select()
    End Sub

    Private Sub DataGridView2_CellDoubleClick(sender As Object, e As DataGridViewCellEventArgs) Handles DataGridView2.CellDoubleClick
        If e.RowIndex < 0 Then Exit Sub
        ' Column 0 of the search grid is IdProducto, so the lookup matches by id only.
        Ingresar(DataGridView2.Item(0, e.RowIndex).Value.ToString, False)
        GroupBox1.Visible = False
        TextBox3.Text = ""
    End Sub

    Private Sub Button4_Click(sender As Object, e As EventArgs) Handles Button4.Click
        Dim Continua As String
        ' A Yes closes the form and drops the list; nothing has been written to the database yet.
        Continua = MsgBox("Esta seguro que quiere cancelar?", vbYesNo, "Cancelar Venta")
        If Continua = vbYes Then
            Me.Close()
        Else
            Exit Sub
        End If
    End Sub

    ''' <summary>
    ''' Confirms the outflow only when TxtFact is filled in. It writes in two passes: first every
    ''' stock update, then every movement record.
    ''' </summary>
    Private Sub Button7_Click(sender As Object, e As EventArgs) Handles Button7.Click
        Dim contador As Integer = 0
        If TxtFact.Text <> "" Then
            If DataGridView1.Rows.Count > 0 Then
                Dim i As Integer = 0
                For i = 0 To DataGridView1.Rows.Count - 1
                    Dim CntStock As Integer = 0
                    Dim DSProd As New DataSet
                    Dim Adaptadorprod As New OleDbDataAdapter("Select * from Productos where idproducto like ?", Conn)
                    Adaptadorprod.SelectCommand.Parameters.AddWithValue("@Cod", DataGridView1.Item(0, i).Value.ToString)
                    DSProd.Tables.Add("Tabla")
                    Adaptadorprod.Fill(DSProd.Tables("Tabla"))
                    ' Stock is re-read at confirm time and reduced by the row quantity, clamped at
                    ' 0. Example: stock 4 with quantity 6 gives -2, which is stored as 0.
                    CntStock = Val(DSProd.Tables("Tabla").Rows(0)("CantStock").ToString) - DataGridView1.Item(2, i).Value.ToString
                    If CntStock < 0 Then CntStock = 0

                    ' Each statement is built in SQL just before Conectarse is called, once per
                    ' row.
                    SQL = "UPDATE Productos SET "
                    SQL = SQL & "CantStock = '" & CntStock & "' "
                    SQL = SQL & "WHERE IdProducto ='" & Replace(DataGridView1.Item(0, i).Value.ToString, "'", "''") & "'"
                    Conectarse()
                    ' contador sums quantities, not rows, so the final message reports units
                    ' moved.
                    contador += Val(DataGridView1.Item(2, i).Value.ToString)
                Next
                For i = 0 To DataGridView1.Rows.Count - 1
                    Dim Bonificado As String
                    ' The bonified flag is stored as the text SI or NO.
                    If DataGridView1.Item(5, i).Value = True Then
                        Bonificado = "SI"
                    Else
                        Bonificado = "NO"
                    End If
                    SQL = "Insert into MovimientosStock (Fecha, TipoMovimiento, IdProducto, Descripcion, Cantidad, ImporteUnitario, ImporteTotal, Bonificado, Factura, Usuario) "
                    ' Each record takes today's date and the movement type from ComboBox1. It also
                    ' takes the row's id, description, quantity, unit price and line total, the
                    ' TxtFact text, and the user shown in MDIParent1.
                    SQL = SQL + ("values ('" & Date.Today.Date & "','" & Replace(ComboBox1.Text, "'", "''") & "','" & Replace(DataGridView1.Item(0, i).Value.ToString, "'", "''") & "','" & Replace(DataGridView1.Item(1, i).Value.ToString, "'", "''") & "','" & Replace(Convert.ToString(DataGridView1.Item(2, i).Value), "'", "''") & "','" & Replace(Convert.ToString(DataGridView1.Item(3, i).Value), "'", "''") & "','" & Replace(Convert.ToString(DataGridView1.Item(4, i).Value), "'", "''") & "','" & Bonificado & "','" & Replace(TxtFact.Text, "'", "''") & "','" & Replace(MDIParent1.Usuario.Text, "'", "''") & "')")
                    Conectarse()
                Next
            End If
            MsgBox("Se Actualizaron correctamente " & contador & " Productos")
            Me.Close()
        Else
            MsgBox("El Motivo no puede estar vacío")
        End If
    End Sub

    Private Sub ModStock_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' Default movement type, written into each MovimientosStock record on confirmation.
        ComboBox1.Text = "EGRESO"
    End Sub
End Class
