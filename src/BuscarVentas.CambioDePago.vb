Imports System.Data
Imports System.Data.OleDb
Imports System
Imports MySql.Data.Types
Imports MySql.Data.MySqlClient
Imports Gma.QrCodeNet.Encoding
Imports FiscalNET
Imports System.Drawing.Imaging
Imports System.Drawing.Printing
Imports HasarLibreriaFiscal3561
Imports Newtonsoft.Json

Partial Public Class BuscarVentas
    Inherits System.Windows.Forms.Form


    ''' <summary>
    ''' Opens the payment-change panel, but only when the sale's date is today or the access level
    ''' is "1". Or evaluates both sides, so CDate runs in every case and throws if Fecha holds no
    ''' date, such as before a sale has been opened.
    ''' </summary>
    Private Sub Button10_Click(sender As System.Object, e As System.EventArgs) Handles Button10.Click
        If CDate(Fecha.Text) = DateTime.Today Or MDIParent1.NivelAcceso.Text = "1" Then
            TipoTarjeta.SelectedIndex = 0
            CuponNumero.Text = ""
            Cuotas.Text = "1"
            Dim MiAdaptador As OleDbDataAdapter
            ' Only enabled cards are loaded. Their Descripcion values fill Entidad, replacing the
            ' previous list.
            Dim MiSelect As String = "Select * from TarjetasCredito where Habilitada = 'SI'"
            Dim DS As New DataSet
            MiAdaptador = New OleDbDataAdapter(MiSelect, Conn)
            DS.Tables.Add("Tabla")
            MiAdaptador.Fill(DS.Tables("Tabla"))
            Conn.Close()
            Dim Iterador As Integer
            Entidad.Items.Clear()
            For Iterador = 0 To DS.Tables("Tabla").Rows.Count - 1
                Entidad.Items.Add(DS.Tables("Tabla").Rows(Iterador).Item("Descripcion").ToString)
            Next
            ' Throws if no card is enabled, because the list is then empty.
            Entidad.SelectedIndex = 0
            GroupBox7.Visible = True
            TipoTarjeta.Text = "CREDITO"
            Entidad.Text = "VISA"
            TxtTarj.Text = "0"
            TxtEfect.Text = "0"
            TImporte.Text = "0"
            MImporte.Text = "0"
            ' Clears the card payments and the amounts, so the panel starts with nothing paid.
            DataGridView3.Rows.Clear()
            CuponNumero.Text = ""
            Cuotas.Text = "1"
            ' Disables the form's other action buttons, this one included.
            Button3.Enabled = False
            Button5.Enabled = False
            Button2.Enabled = False
            Button10.Enabled = False
            Button4.Enabled = False

            ' With every payment at zero, the balance shown equals TotFinal.
            Call Resto()
        Else
            MsgBox("Solo se puede modificar los pagos del dia")
        End If
    End Sub
    ''' <summary>
    ''' Computes the unpaid balance as total minus cash, minus the card rows, minus MImporte. For
    ''' example, 1000 minus 300 cash, minus 500 on cards, minus 0 gives 200. Setting a blank
    ''' TxtEfect or MImporte to "0" fires its TextChanged handler, which calls this method again
    ''' before the outer call continues.
    ''' </summary>
    Private Sub Resto()
        Dim Tarjeta As Double = 0
        If TxtEfect.Text = "" Then
            TxtEfect.Text = "0"
        End If
        If TotFinal.Text = "" Then
            TotFinal.Text = "0"
        End If
        If MImporte.Text = "" Then
            MImporte.Text = "0"
        End If
        ' Column 1 holds the amount text written by Button11. Its sum is also shown in TImporte.
        For i = 0 To DataGridView3.Rows.Count - 1
            Tarjeta = Tarjeta + CDbl(DataGridView3.Item(1, i).Value)
        Next
        TImporte.Text = FormatNumber(Tarjeta, 2)
        ' A cash or wallet amount that is not a number leaves no balance, so the change cannot be
        ' applied until it is corrected.
        If IsNumeric(TxtEfect.Text) And IsNumeric(MImporte.Text) Then
            TxtResto.Text = TotFinal.Text - TxtEfect.Text - Tarjeta - MImporte.Text
        Else
            TxtResto.Text = ""
        End If
    End Sub


    ''' <summary>
    ''' Only a click on column 2, the "Cancelar" cell, removes a payment. Header clicks report row
    ''' -1 and are ignored.
    ''' </summary>
    Private Sub DataGridView3_CellClick(sender As Object, e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DataGridView3.CellClick
        If e.RowIndex > -1 Then

            If e.ColumnIndex = 2 Then
                Dim Eliminar As Integer = e.RowIndex
                DataGridView3.Rows.Remove(DataGridView3.Rows.Item(Eliminar))
                Call Resto()
            End If
        End If
    End Sub


    Private Sub TxtEfect_TextChanged(sender As System.Object, e As System.EventArgs) Handles TxtEfect.TextChanged
        Call Resto()
    End Sub

    Private Sub TImporte_TextChanged(sender As Object, e As EventArgs) Handles TImporte.TextChanged

    End Sub

    Private Sub MImporte_TextChanged(sender As Object, e As EventArgs) Handles MImporte.TextChanged
        Call Resto()
    End Sub


    ''' <summary>
    ''' Adds a card payment only when the amount is numeric and greater than zero. A numeric amount
    ''' of zero or less adds nothing and does not recompute. Debit payments store "-" as the number
    ''' of installments.
    ''' </summary>
    Private Sub Button11_Click(sender As System.Object, e As System.EventArgs) Handles Button11.Click
        If IsNumeric(TxtTarj.Text) Then
            If TxtTarj.Text > 0 Then
                Dim EntidadT, Cupon, Cuota As String
                If TipoTarjeta.Text = "CREDITO" Then
                    Cupon = CuponNumero.Text
                    EntidadT = Entidad.Text
                    Cuota = Cuotas.Text
                Else
                    Cupon = CuponNumero.Text
                    EntidadT = Entidad.Text
                    Cuota = "-"

                End If
                ' The new row is taken to be the last one, which assumes the grid shows no
                ' placeholder row for new entries.
                DataGridView3.Rows.Add()
                DataGridView3.Item(0, DataGridView3.Rows.Count - 1).Value = TipoTarjeta.Text
                DataGridView3.Item(1, DataGridView3.Rows.Count - 1).Value = FormatNumber(TxtTarj.Text, 2)
                ' The text in column 2 is what DataGridView3_CellClick treats as the remove
                ' action.
                DataGridView3.Item(2, DataGridView3.Rows.Count - 1).Value = "Cancelar"
                DataGridView3.Item(3, DataGridView3.Rows.Count - 1).Value = Cuota
                DataGridView3.Item(4, DataGridView3.Rows.Count - 1).Value = EntidadT
                DataGridView3.Item(5, DataGridView3.Rows.Count - 1).Value = Cupon
                Call Resto()
            End If
        Else
            Call Resto()
        End If
    End Sub


    ''' <summary>
    ''' Lists the units sold per product, using the same filters as Button1. The typed values are
    ''' passed as ? parameters, while Campo1 and Campo2 are still inserted as column names.
    ''' </summary>
    Private Sub Button12_Click(sender As System.Object, e As System.EventArgs) Handles Button12.Click
        Dim NewAdaptador As OleDbDataAdapter
        Dim iterador, iter As Integer
        Dim Existe As String
        SQL = "Select * from CVentas where "
        If CheckBox1.Checked = True Then
            SQL = SQL + "ventas.Fecha >= #" + Format(DateTimePicker1.Value, "MM\/dd\/yyyy") + "# and ventas.Fecha <= #" + Format(DateTimePicker2.Value, "MM\/dd\/yyyy") + "#"
        End If
        If CheckBox2.Checked = True Then
            SQL = SQL + If(CheckBox1.Checked, " and ", "") + Campo1.Text + " like ? "
        End If
        If CheckBox3.Checked = True Then
            SQL = SQL + If(CheckBox1.Checked Or CheckBox2.Checked, " and ", "") + Campo2.Text + " like ? "
        End If
        SQL = SQL + " Order by IdVenta"

        Dim DS4 As New DataSet
        NewAdaptador = New OleDbDataAdapter(SQL, Conn)
        ' OLE DB binds parameters by position, so Dato1 must be added before Dato2. This matches
        ' the order of the placeholders.
        If CheckBox2.Checked = True Then
            NewAdaptador.SelectCommand.Parameters.AddWithValue("@Dato1", Dato1.Text)
        End If
        If CheckBox3.Checked = True Then
            NewAdaptador.SelectCommand.Parameters.AddWithValue("@Dato2", Dato2.Text)
        End If
        DS4.Tables.Add("Tabla")
        NewAdaptador.Fill(DS4.Tables("Tabla"))
        Conn.Close()
        DataGridView1.DataSource = Nothing
        DataGridView1.Rows.Clear()
        DataGridView1.Columns.Clear()
        Existe = "NO"
        Dim TotUnid As Integer = 0
        If DS4.Tables("Tabla").Rows.Count > 0 Then
            DataGridView1.Columns.Add("IdProducto", "IdProducto")
            DataGridView1.Columns.Add("Descripcion", "Descripcion")
            DataGridView1.Columns.Add("Cantidad", "Cantidad")
            ' Merges rows that have the same IdProducto by adding their quantities. For example,
            ' rows A 2, B 1 and A 3 become A 5 and B 1, followed by a Total row of 6.
            For iterador = 0 To DS4.Tables("Tabla").Rows.Count - 1
                Existe = "NO"
                For iter = 0 To DataGridView1.Rows.Count - 1
                    If DS4.Tables("Tabla").Rows(iterador).Item("IdProducto").ToString = DataGridView1.Item(0, iter).Value Then
                        DataGridView1.Item(2, iter).Value = Val(DataGridView1.Item(2, iter).Value) + Val((DS4.Tables("Tabla").Rows(iterador).Item("Cantidad").ToString))
                        Existe = "SI"
                    End If
                Next
                If Existe = "NO" Then
                    DataGridView1.Rows.Add()
                    DataGridView1.Item(0, DataGridView1.Rows.Count - 1).Value = DS4.Tables("Tabla").Rows(iterador).Item("IdProducto").ToString
                    DataGridView1.Item(1, DataGridView1.Rows.Count - 1).Value = DS4.Tables("Tabla").Rows(iterador).Item("Descripcion").ToString
                    DataGridView1.Item(2, DataGridView1.Rows.Count - 1).Value = DS4.Tables("Tabla").Rows(iterador).Item("Cantidad").ToString
                End If
                ' TotUnid is an Integer, so the value is rounded on each assignment. Per-product
                ' sums use Val and keep their decimals, so with fractional quantities the Total
                ' row can differ from the sum of the product rows.
                TotUnid = TotUnid + DS4.Tables("Tabla").Rows(iterador).Item("Cantidad").ToString
            Next
            DataGridView1.Rows.Add()
            DataGridView1.Item(0, DataGridView1.Rows.Count - 1).Value = ""
            DataGridView1.Item(1, DataGridView1.Rows.Count - 1).Value = "Total"
            DataGridView1.Item(2, DataGridView1.Rows.Count - 1).Value = TotUnid
        End If
        DataGridView1.AutoResizeColumn(1)
        ' This view carries no prices, so the count and money fields are set to zero.
        TxtCant.Text = "0"
        TxtCantProd.Text = TotUnid
        TxtImpVend.Text = "$ 0"
        TxtPromVen.Text = "$ 0"
    End Sub

    Private Sub Button13_Click(sender As Object, e As EventArgs) Handles Button13.Click
        Dim Op As String
        Clientes.ShowDialog()
        ' Cli is filled by the Clientes dialog. An empty value means no customer was chosen.
        If Cli <> "" Then
            Op = MsgBox("Esta seguro que quiere cambiar el cliente al " + Cli, vbYesNoCancel, "Cambio Cliente")
            ' Both No and Cancel leave the sale unchanged.
            If Op = vbYes Then
                SQL = "UPDATE Ventas SET "
                SQL = SQL + "Cliente = ? "
                ' The customer is passed as a parameter, while the IdVenta text is inserted
                ' directly into the statement.
                SQL = SQL + "WHERE IdVenta = " + IdVenta.Text
                EjecutarLocal(Cli)
                ' Reached only if the update did not throw, so the label matches the database.
                Cliente.Text = Cli
                MsgBox("Cliente modificado")
            End If
        End If
    End Sub

    ''' <summary>
    ''' Runs the statement in the shared SQL field, adding each value as a ? parameter in the order
    ''' given.
    ''' </summary>
    Private Sub EjecutarLocal(ByVal ParamArray Valores() As Object)
        Using Cmd As New OleDbCommand(SQL, Conn)
            For Each Valor As Object In Valores
                Cmd.Parameters.AddWithValue("?", Valor)
            Next
            Try
                ' Opens the connection only if it is closed, but always closes it afterwards, even
                ' when the caller had opened it. Exceptions still reach the caller once the
                ' connection is closed.
                If Conn.State <> ConnectionState.Open Then Conn.Open()
                Cmd.ExecuteNonQuery()
            Finally
                Conn.Close()
            End Try
        End Using
    End Sub
End Class
