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


    Private Sub Button10_Click(sender As System.Object, e As System.EventArgs) Handles Button10.Click
        If CDate(Fecha.Text) = DateTime.Today Or MDIParent1.NivelAcceso.Text = "1" Then
            TipoTarjeta.SelectedIndex = 0
            CuponNumero.Text = ""
            Cuotas.Text = "1"
            Dim MiAdaptador As OleDbDataAdapter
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
            Entidad.SelectedIndex = 0
            GroupBox7.Visible = True
            TipoTarjeta.Text = "CREDITO"
            Entidad.Text = "VISA"
            TxtTarj.Text = "0"
            TxtEfect.Text = "0"
            TImporte.Text = "0"
            MImporte.Text = "0"
            DataGridView3.Rows.Clear()
            CuponNumero.Text = ""
            Cuotas.Text = "1"
            Button3.Enabled = False
            Button5.Enabled = False
            Button2.Enabled = False
            Button10.Enabled = False
            Button4.Enabled = False

            Call Resto()
        Else
            MsgBox("Solo se puede modificar los pagos del dia")
        End If
    End Sub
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
        For i = 0 To DataGridView3.Rows.Count - 1
            Tarjeta = Tarjeta + CDbl(DataGridView3.Item(1, i).Value)
        Next
        TImporte.Text = FormatNumber(Tarjeta, 2)
        TxtResto.Text = TotFinal.Text - TxtEfect.Text - Tarjeta - MImporte.Text
    End Sub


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


    Private Sub Button9_Click(sender As Object, e As EventArgs) Handles Button9.Click
        If TxtResto.Text = "0" Then
            Dim Datos_Tarj(7) As String
            If TImporte.Text > 0 Then
                Datos_Tarj(0) = ""
                Datos_Tarj(1) = ""
                Datos_Tarj(2) = ""
                Datos_Tarj(3) = ""
                Datos_Tarj(7) = ""
                For i = 0 To DataGridView3.Rows.Count - 1
                    If Datos_Tarj(0) = "" Then
                        Datos_Tarj(0) = DataGridView3.Item(0, i).Value
                        Datos_Tarj(1) = DataGridView3.Item(4, i).Value
                        Datos_Tarj(2) = DataGridView3.Item(5, i).Value
                        Datos_Tarj(4) = DataGridView3.Item(1, i).Value
                        If DataGridView3.Item(3, i).Value <> "" Then
                            Datos_Tarj(3) = DataGridView3.Item(3, i).Value
                        Else
                            Datos_Tarj(3) = "-"
                        End If
                    Else
                        Datos_Tarj(0) = Datos_Tarj(0) + "/" & DataGridView3.Item(0, i).Value
                        Datos_Tarj(1) = Datos_Tarj(1) + "/" & DataGridView3.Item(4, i).Value
                        Datos_Tarj(2) = Datos_Tarj(2) + "/" & DataGridView3.Item(5, i).Value
                        Datos_Tarj(4) = Datos_Tarj(4) + "/" & DataGridView3.Item(1, i).Value
                        If DataGridView3.Item(3, i).Value <> "" Then
                            Datos_Tarj(3) = Datos_Tarj(3) + "/" & DataGridView3.Item(3, i).Value
                        Else
                            Datos_Tarj(3) = Datos_Tarj(3) + "/-"
                        End If
                    End If
                Next
            Else
                Datos_Tarj(0) = "NO"
                Datos_Tarj(1) = "-"
                Datos_Tarj(2) = "-"
                Datos_Tarj(3) = "-"
                Datos_Tarj(4) = "-"
            End If
            If Web <> "NO" Then
                Dim VectorWeb(3) As String
                Try
                    VectorWeb(1) = TxtEfect.Text
                    VectorWeb(1) = VectorWeb(1).Replace(".", "")
                    VectorWeb(1) = VectorWeb(1).Replace(",", ".")
                    VectorWeb(2) = MImporte.Text
                    VectorWeb(2) = VectorWeb(2).Replace(".", "")
                    VectorWeb(2) = VectorWeb(2).Replace(",", ".")
                    VectorWeb(3) = TImporte.Text
                    VectorWeb(3) = VectorWeb(3).Replace(".", "")
                    VectorWeb(3) = VectorWeb(3).Replace(",", ".")

                    SQL = "UPDATE PagoVentas" + Web + " SET "
                    SQL = SQL + "PagoEfectivo = @PagoEfectivo, "
                    SQL = SQL + "PagoMercadoPago = @PagoMercadoPago, "
                    SQL = SQL + "PagoTarjeta = @PagoTarjeta, "
                    If TImporte.Text > 0 Then
                        SQL = SQL + "TipoTarjeta = @TipoTarjeta, "
                        SQL = SQL + "EntidadTarjeta = @EntidadTarjeta, "
                        SQL = SQL + "CuponTarjeta = @CuponTarjeta, "
                        SQL = SQL + "CuotasTarjeta = @CuotasTarjeta, "
                    Else
                        SQL = SQL + "TipoTarjeta = 'NO', "
                        SQL = SQL + "EntidadTarjeta = '-', "
                        SQL = SQL + "CuponTarjeta = '-', "
                        SQL = SQL + "CuotasTarjeta = '-', "
                    End If
                    SQL = SQL + "ComentariosMP = @ComentariosMP "
                    SQL = SQL + "WHERE IdVenta = @IdVenta"

                    Using MiConexion As New MySqlConnection(ConexionCadena)
                        Dim cmd As New MySqlCommand(SQL, MiConexion)
                        cmd.Parameters.AddWithValue("@PagoEfectivo", VectorWeb(1))
                        cmd.Parameters.AddWithValue("@PagoMercadoPago", VectorWeb(2))
                        cmd.Parameters.AddWithValue("@PagoTarjeta", VectorWeb(3))
                        cmd.Parameters.AddWithValue("@TipoTarjeta", Datos_Tarj(0))
                        cmd.Parameters.AddWithValue("@EntidadTarjeta", Datos_Tarj(1))
                        cmd.Parameters.AddWithValue("@CuponTarjeta", Datos_Tarj(2))
                        cmd.Parameters.AddWithValue("@CuotasTarjeta", Datos_Tarj(3))
                        cmd.Parameters.AddWithValue("@ComentariosMP", Datos_Tarj(4))
                        cmd.Parameters.AddWithValue("@IdVenta", IdVenta.Text)
                        cmd.Connection.Open()
                        cmd.ExecuteNonQuery()
                    End Using
                Catch ex As Exception
                    MsgBox("Error en servidor online no se puede cambiar en este momento")
                    Exit Sub
                End Try
            End If

            SQL = "UPDATE PagoVentas SET "
            SQL = SQL + "PagoEfectivo = ?, "
            SQL = SQL + "PagoMercadoPago = ?, "
            SQL = SQL + "PagoTarjeta = ?, "
            If TImporte.Text > 0 Then
                SQL = SQL + "TipoTarjeta = ?, "
                SQL = SQL + "EntidadTarjeta = ?, "
                SQL = SQL + "CuponTarjeta = ?, "
                SQL = SQL + "CuotasTarjeta = ?, "
                SQL = SQL + "ComentariosMP = ? "
                SQL = SQL + "WHERE IdVenta = " + IdVenta.Text
                EjecutarLocal(TxtEfect.Text, MImporte.Text, TImporte.Text, Datos_Tarj(0), Datos_Tarj(1), Datos_Tarj(2), Datos_Tarj(3), Datos_Tarj(4))
            Else
                SQL = SQL + "TipoTarjeta = 'NO', "
                SQL = SQL + "EntidadTarjeta = '-', "
                SQL = SQL + "CuponTarjeta = '-', "
                SQL = SQL + "CuotasTarjeta = '-', "
                SQL = SQL + "ComentariosMP = ? "
                SQL = SQL + "WHERE IdVenta = " + IdVenta.Text
                EjecutarLocal(TxtEfect.Text, MImporte.Text, TImporte.Text, Datos_Tarj(4))
            End If
            SQL = "DELETE FROM Caja WHERE Idventa = " + IdVenta.Text
            Call Conectarse()
            If TxtEfect.Text > 0 Then
                SQL = "Insert into Caja (IdVenta, Fecha, Hora, Descripcion, TipoCaja, Ingreso, Egreso, Cierre, Usuario) "
                SQL = SQL + "values (?,'" + Date.Now.Date + "','" + TimeString + "','Venta de Productos o Servicios','Efectivo',?,'0','NO',?)"
                EjecutarLocal(IdVenta.Text, TxtEfect.Text, MDIParent1.Usuario.Text)
            End If
            If TImporte.Text > 0 Then
                SQL = "Insert into Caja (IdVenta, Fecha, Hora, Descripcion, TipoCaja, Ingreso, Egreso, Cierre, Usuario) "
                SQL = SQL + "values (?,'" + Date.Now.Date + "','" + TimeString + "','Venta de Productos o Servicios','Tarjeta',?,'0','NO',?)"
                EjecutarLocal(IdVenta.Text, TImporte.Text, MDIParent1.Usuario.Text)
            End If
            If MImporte.Text > 0 Then
                SQL = "Insert into Caja (IdVenta, Fecha, Hora, Descripcion, TipoCaja, Ingreso, Egreso, Cierre, Usuario) "
                SQL = SQL + "values (?,'" + Date.Now.Date + "','" + TimeString + "','Venta de Productos o Servicios','MercadoPago',?,'0','NO',?)"
                EjecutarLocal(IdVenta.Text, MImporte.Text, MDIParent1.Usuario.Text)
            End If
            MsgBox("Se modificó correctamente")
            GroupBox7.Visible = False
            Button3.Enabled = True
            Button5.Enabled = True
            Button2.Enabled = True
            Button10.Enabled = True
            Button4.Enabled = True
        Else
            MsgBox("El resto tiene q ser 0")
        End If

    End Sub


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
                DataGridView3.Rows.Add()
                DataGridView3.Item(0, DataGridView3.Rows.Count - 1).Value = TipoTarjeta.Text
                DataGridView3.Item(1, DataGridView3.Rows.Count - 1).Value = FormatNumber(TxtTarj.Text, 2)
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


    Private Sub Button12_Click(sender As System.Object, e As System.EventArgs) Handles Button12.Click
        Dim NewAdaptador As OleDbDataAdapter
        Dim iterador, iter As Integer
        Dim Existe As String
        SQL = "Select * from CVentas where "
        If CheckBox1.Checked = True Then
            SQL = SQL + "ventas.Fecha >= #" + Format(DateTimePicker1.Value, "MM\/dd\/yyyy") + "# and ventas.Fecha <= #" + Format(DateTimePicker2.Value, "MM\/dd\/yyyy") + "# and "
        End If
        If CheckBox2.Checked = True Then
            SQL = SQL + Campo1.Text + " like ? "
        End If
        If CheckBox3.Checked = True Then
            SQL = SQL + "and " + Campo2.Text + " like ? "
        End If
        SQL = SQL + " Order by IdVenta"

        Dim DS4 As New DataSet
        NewAdaptador = New OleDbDataAdapter(SQL, Conn)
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
                TotUnid = TotUnid + DS4.Tables("Tabla").Rows(iterador).Item("Cantidad").ToString
            Next
            DataGridView1.Rows.Add()
            DataGridView1.Item(0, DataGridView1.Rows.Count - 1).Value = ""
            DataGridView1.Item(1, DataGridView1.Rows.Count - 1).Value = "Total"
            DataGridView1.Item(2, DataGridView1.Rows.Count - 1).Value = TotUnid
        End If
        DataGridView1.AutoResizeColumn(1)
        TxtCant.Text = "0"
        TxtCantProd.Text = TotUnid
        TxtImpVend.Text = "$ 0"
        TxtPromVen.Text = "$ 0"
    End Sub

    Private Sub Button13_Click(sender As Object, e As EventArgs) Handles Button13.Click
        Dim Op As String
        Clientes.ShowDialog()
        If Cli <> "" Then
            Op = MsgBox("Esta seguro que quiere cambiar el cliente al " + Cli, vbYesNoCancel, "Cambio Cliente")
            If Op = vbYes Then
                SQL = "UPDATE Ventas SET "
                SQL = SQL + "Cliente = ? "
                SQL = SQL + "WHERE IdVenta = " + IdVenta.Text
                EjecutarLocal(Cli)
                Cliente.Text = Cli
                MsgBox("Cliente modificado")
            End If
        End If
    End Sub

    Private Sub EjecutarLocal(ByVal ParamArray Valores() As Object)
        Using Cmd As New OleDbCommand(SQL, Conn)
            For Each Valor As Object In Valores
                Cmd.Parameters.AddWithValue("?", Valor)
            Next
            Try
                If Conn.State <> ConnectionState.Open Then Conn.Open()
                Cmd.ExecuteNonQuery()
            Finally
                Conn.Close()
            End Try
        End Using
    End Sub
End Class
