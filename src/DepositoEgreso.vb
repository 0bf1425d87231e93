' Builds a list of deposit products to take out of stock and then applies it to the
' ProductosDeposito table. Items enter the grid DataGridView1 through Ingresar, either from a code
' typed into TextBox1 or from a double-click in the search panel (GroupBox1 with DataGridView2,
' filled by Llenar). Ingresar and the quantity editor both check the requested amount against
' CantStock before accepting it. Every change to the grid ends in Calcular, which recomputes line
' totals and the summary boxes. Button7 finally re-reads each product's stock and either lowers it
' or deletes the product row.
Imports System.Data.OleDb
Imports System.Data

Public Class DepositoEgreso

    Private Sub TextBox1_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TextBox1.KeyPress
        ' Enter (character 13) submits the typed code; the box is cleared afterwards whether or
        ' not the code was found.
        If e.KeyChar = Chr(13) Then
            Ingresar(TextBox1.Text, True)
            TextBox1.Text = ""
        End If
    End Sub

    ''' <summary>
    ''' Tip True matches Cod against either the barcode or the product id; False matches the id
    ''' only, as used by the search panel where the id is already known.
    ''' </summary>
    Public Sub Ingresar(Cod As String, Tip As Boolean)
        Dim ds As New DataSet
        Dim da As OleDbDataAdapter
        Dim Cantidad As String
        If Tip = True Then
            da = New OleDbDataAdapter("Select * from ProductosDeposito where codigobarras = ? or IdProducto = ?", Conn)
            da.SelectCommand.Parameters.AddWithValue("@codigobarras", Cod)
            da.SelectCommand.Parameters.AddWithValue("@idproducto", Cod)
            ds.Tables.Add("Tabla")
            da.Fill(ds.Tables("Tabla"))
        Else
            da = New OleDbDataAdapter("Select * from ProductosDeposito where idproducto = ?", Conn)
            da.SelectCommand.Parameters.AddWithValue("@idproducto", Cod)
            ds.Tables.Add("Tabla")
            da.Fill(ds.Tables("Tabla"))
        End If
        ' Exactly one matching row is required; none, or two rows when a code equals one product's
        ' barcode and another's id, both fall through to the not-found message.
        If ds.Tables("Tabla").Rows.Count = 1 Then
            Dim Actualizo As Boolean = False
            ' Without CheckBox1 each scan adds one unit; with it the user is asked, and blank,
            ' non-numeric or below-one answers become 1 (e.g. "0" becomes 1).
            Cantidad = 1
            If CheckBox1.Checked = True Then
                Cantidad = InputBox("Ingrese la cantidad", "Cantidad")
                If IsNumeric(Cantidad) Then
                    If Cantidad < 1 Then Cantidad = 1
                Else
                    Cantidad = 1
                End If
            End If
            ' A product already in the grid is merged into its row instead of added again, so the
            ' stock check uses the accumulated amount: stock 10, already 8, adding 3 gives 11 and
            ' is refused.
            If DataGridView1.Rows.Count > 0 Then
                For a = 0 To DataGridView1.Rows.Count - 1
                    If DataGridView1.Item(0, a).Value.ToString = ds.Tables("Tabla").Rows(0)("IdProducto").ToString Then
                        If ds.Tables("Tabla").Rows(0)("CantStock").ToString < Val(DataGridView1.Item(2, a).Value) + CDbl(Cantidad) Then
                            MsgBox("El producto seleccionado no tiene stock suficiento para dar salida")
                            Calcular()
                            TextBox1.Select()
                            Exit Sub
                        End If
                        DataGridView1.Item(2, a).Value = Val(DataGridView1.Item(2, a).Value) + Cantidad
                        Actualizo = True
                    End If
                Next
            End If
            ' Only products not yet listed reach here, so the requested quantity alone is compared
            ' with CantStock.
            If Actualizo = False Then
                If ds.Tables("Tabla").Rows(0)("CantStock").ToString < CDbl(Cantidad) Then
                    MsgBox("El producto seleccionado no tiene stock para dar salida")
                    Calcular()
                    TextBox1.Select()
                    Exit Sub
                End If
                ' Columns used by this form: 0 product id, 1 description, 2 quantity, 3 unit
                ' value, 4 line total, 5 exclusion flag, 6 remove-button text.
                DataGridView1.Rows.Add()
                DataGridView1.Item(0, DataGridView1.Rows.Count - 1).Value = ds.Tables("Tabla").Rows(0)("IdProducto").ToString
                DataGridView1.Item(1, DataGridView1.Rows.Count - 1).Value = ds.Tables("Tabla").Rows(0)("Descripcion").ToString
                DataGridView1.Item(2, DataGridView1.Rows.Count - 1).Value = Cantidad
                DataGridView1.Item(5, DataGridView1.Rows.Count - 1).Value = False
                DataGridView1.Item(6, DataGridView1.Rows.Count - 1).Value = "Cancelar Item"
            End If
            DataGridView1.AutoResizeColumns()
            ' Scrolls to the last row, where a newly added product appears.
            DataGridView1.FirstDisplayedScrollingRowIndex = DataGridView1.Rows.Count - 1
            Calcular()
            TextBox1.Select()
        Else
            MsgBox("No se ecuentra el código ingresado en Depósito", MsgBoxStyle.OkOnly, "Error")
        End If
    End Sub


    Sub Calcular()
        Dim Total As Double = 0
        Dim Unidades As Integer = 0
        If DataGridView1.Rows.Count > 0 Then
            For a = 0 To DataGridView1.Rows.Count - 1
                ' Line total is column 3 times column 2; rows flagged in column 5 get a total of 0
                ' but their units still count toward TxtCantidad.
                DataGridView1.Item(4, a).Value = CDbl(DataGridView1.Item(3, a).Value) * CDbl(DataGridView1.Item(2, a).Value)
                If DataGridView1.Item(5, a).Value = True Then
                    DataGridView1.Item(4, a).Value = 0
                End If
                Total = Total + CDbl(DataGridView1.Item(4, a).Value)
                Unidades = Unidades + Val(DataGridView1.Item(2, a).Value)
            Next

        End If
        TxtTotal.Text = FormatNumber(Total, 2)
        TxtCantidad.Text = Unidades
    End Sub

    ''' <summary>
    ''' Binds the query result to the search grid as a fresh table each call, replacing the previous
    ''' contents.
    ''' </summary>
    Public Sub Llenar(ByVal SQLString As String)
        Dim ds As New DataSet
        Dim da As New OleDbDataAdapter(SQLString, Conn)
        ds.Tables.Add("Tabla")
        da.Fill(ds.Tables("Tabla"))
        DataGridView2.DataSource = ds.Tables("Tabla")
    End Sub


    Private Sub DataGridView1_CellClick(sender As Object, e As DataGridViewCellEventArgs) Handles DataGridView1.CellClick
        ' Header clicks have RowIndex -1 and only trigger the recalculation below.
        If e.RowIndex > -1 Then
            If e.ColumnIndex = 6 Then
                DataGridView1.Rows.Remove(DataGridView1.Rows.Item(e.RowIndex))
            ElseIf e.ColumnIndex = 2 Then
                ' The entered amount replaces the row quantity rather than adding to it, so it is
                ' checked directly against the current CantStock read fresh from the table.
                Dim Cantidad As String = InputBox("Ingrese la cantidad", "Cantidad")
                If IsNumeric(Cantidad) Then
                    ' Values below 1 leave the row unchanged and return before the recalculation
                    ' at the end.
                    If Cantidad < 1 Then Exit Sub
                    Dim ds As New DataSet
                    Dim da As New OleDbDataAdapter("Select * from productosDeposito where idproducto = ?", Conn)
                    da.SelectCommand.Parameters.AddWithValue("@idproducto", Convert.ToString(DataGridView1.Item(0, e.RowIndex).Value))
                    ds.Tables.Add("Tabla")
                    da.Fill(ds.Tables("Tabla"))
                    If Val(ds.Tables("Tabla").Rows(0)("CantStock").ToString) < Cantidad Then
                        MsgBox("El producto seleccionado no tiene stock suficiento para dar salida")
                        Calcular()
                        TextBox1.Select()
                        Exit Sub
                    End If
                    DataGridView1.Item(e.ColumnIndex, e.RowIndex).Value = Cantidad
                End If
            ElseIf e.ColumnIndex = 5 Then
                ' Clicking column 5 flips the exclusion flag, which Calcular turns into a zero
                ' line total.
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
        ' Refilters on every keystroke by description substring; single quotes are doubled so the
        ' typed text stays inside the SQL literal.
        Llenar("Select IdProducto, CodigoBarras, Descripcion, CantStock from productosDeposito where descripcion like '%" & Replace(TextBox3.Text, "'", "''") & "%'")
        DataGridView2.AutoResizeColumns()
    End Sub

    Private Sub Button6_Click(sender As Object, e As EventArgs) Handles Button6.Click
        GroupBox1.Visible = False
    End Sub

    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        GroupBox1.Visible = True
        ' Places the search panel near the top-left corner of the form, over the main controls,
        ' while it is open.
        GroupBox1.Location = New Point(11, 12)
        Llenar("Select IdProducto, CodigoBarras, Descripcion, CantStock from productosDeposito")
        DataGridView2.AutoResizeColumns()
        ' The description column takes the remaining width after the other columns are sized to
        ' content.
        DataGridView2.Columns(2).AutoSizeMode = DataGridViewAutoSizeColumnMode.Fill
        TextBox3.Select()
    End Sub

    Private Sub DataGridView2_CellDoubleClick(sender As Object, e As DataGridViewCellEventArgs) Handles DataGridView2.CellDoubleClick
        If e.RowIndex < 0 Then Exit Sub
        ' Column 0 of the search grid holds IdProducto, so Ingresar is called in id-only mode.
        Ingresar(DataGridView2.Item(0, e.RowIndex).Value.ToString, False)
        GroupBox1.Visible = False
        TextBox3.Text = ""
    End Sub

    Private Sub Button4_Click(sender As Object, e As EventArgs) Handles Button4.Click
        Dim Ret As String = MsgBox("Esta seguro que quiere cancelar?", MsgBoxStyle.YesNo, "Cancelar Venta")
        If Ret = vbYes Then
            Close()
        End If
    End Sub

    Private Sub Button7_Click(sender As Object, e As EventArgs) Handles Button7.Click
        ' Each product's stock is re-read at confirmation time, so changes made since it was added
        ' are taken into account.
        Dim Ret As String = MsgBox("Desea realmente egresar de Depósito? Esta acción no se puede deshacer", MsgBoxStyle.YesNo, "Confirmación")
        If Ret = vbYes Then
            Dim Unidades As Integer = 0
            If DataGridView1.Rows.Count > 0 Then
                For a = 0 To DataGridView1.Rows.Count - 1
                    Dim Stock As Integer = 0
                    Dim ds As New DataSet
                    Dim da As New OleDbDataAdapter("Select * from ProductosDeposito where idproducto = ?", Conn)
                    da.SelectCommand.Parameters.AddWithValue("@idproducto", DataGridView1.Item(0, a).Value.ToString)
                    ds.Tables.Add("Tabla")
                    da.Fill(ds.Tables("Tabla"))
                    ' Remaining stock is current CantStock minus the grid quantity: 10 minus 4
                    ' leaves 6 and updates the row, while 10 minus 10 gives 0 and deletes the
                    ' product row.
                    Stock = Val(ds.Tables("Tabla").Rows(0)("CantStock").ToString) - DataGridView1.Item(2, a).Value.ToString
                    If Stock > 0 Then
                        ' The statement is left in SQL and then Conectarse is called, once per
                        ' grid row.
                        SQL = "UPDATE ProductosDeposito SET "
                        SQL = SQL & "CantStock = '" & Stock & "' "
                        SQL = SQL & "WHERE IdProducto ='" & Replace(DataGridView1.Item(0, a).Value.ToString, "'", "''") & "'"
                        Call Conectarse()
                    Else
                        SQL = "DELETE from ProductosDeposito "
                        SQL = SQL & "WHERE IdProducto ='" & Replace(DataGridView1.Item(0, a).Value.ToString, "'", "''") & "'"
                        Call Conectarse()
                    End If
                    ' Units are summed for the closing message regardless of the exclusion flag in
                    ' column 5.
                    Unidades = Unidades + Val(DataGridView1.Item(2, a).Value.ToString)
                Next
            End If
            MsgBox("Se egresaron correctamente " & Unidades & " Productos de depósito")
            Close()
        End If
    End Sub

    Private Sub DepositoEgreso_Load(sender As Object, e As EventArgs) Handles Me.Load
        ' Sets the movement type shown in ComboBox1 when the form opens.
        ComboBox1.Text = "EGRESO"
    End Sub
End Class
