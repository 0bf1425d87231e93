' Refreshes the local product table from a remote catalogue, storing for each product a price
' reduced by a percentage that is stored locally. On load the form reads that percentage from
' Parametros into Porcen, which the button handler then applies to every downloaded product. Each
' product is looked up by code through the shared Conn and then either updated or inserted with
' the shared cmd and SQL. SaveData runs a statement against a separate MySQL connection and is not
' called by the other methods here.
Imports MySql.Data.MySqlClient
Public Class ActProd

    ''' <summary>
    ''' Percentage that is taken off PrecioProfesional to produce PrecioRalvaTix. It is set once
    ''' when the form loads.
    ''' </summary>
    Dim Porcen As Integer
    Dim Licencia As String
    Private Sub ActProd_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Dim ds As New DataSet
        Dim da2 As New OleDb.OleDbDataAdapter("Select porcentaje, Licencia from Parametros", Conn)
        ds.Tables.Add("Tabla")
        da2.Fill(ds.Tables("Tabla"))

        ' Only the first Parametros row is read. An empty table fails at Rows(0), and a
        ' non-numeric percentage makes CInt throw.
        Porcen = CInt(ds.Tables("Tabla").Rows(0).Item("Porcentaje").ToString)
        Licencia = ds.Tables("Tabla").Rows(0).Item("Licencia").ToString

    End Sub
    ''' <summary>
    ''' Runs the given text exactly as it is, as a non-query, on a new MySQL connection that the
    ''' Using block closes, even when the statement fails.
    ''' </summary>
    Public Sub SaveData(ByVal Cadena As String)
        Using cn As New MySqlConnection(Conexion.ConexionCadena)
            Dim command As MySqlCommand
            command = New MySqlCommand(Cadena, cn)
            command.Connection.Open()
            command.ExecuteNonQuery()
        End Using
    End Sub



    Private Async Sub Button3_Click(sender As Object, e As EventArgs) Handles Button3.Click
        Try
            ' Disabling the button while the download is awaited stops a second click from
            ' starting an overlapping run.
            Button3.Enabled = False
            Button3.Text = "Actualizando..."

            Dim productosMulti As New List(Of ProductoCatalogoDto)()
            productosMulti = Await DratezoApiClient.DescargarProductosMultiAsync("")

            ' When the download returns no products, the loop is skipped and the success message
            ' is still shown.
            If productosMulti.Count > 0 Then
                ProgressBar1.Minimum = 0
                ProgressBar1.Maximum = productosMulti.Count
                For y As Integer = 0 To productosMulti.Count - 1
                    ProgressBar1.Value = y
                    ' For example, with PrecioProfesional 200 and Porcen 15, the discount is 30
                    ' and the stored price is 170. FormatNumber rounds the result to two decimals
                    ' before it is turned back into a Double.
                    Dim precioCalculado As Double = CDbl(productosMulti(y).PrecioProfesional) * Porcen / 100
                    precioCalculado = CDbl(productosMulti(y).PrecioProfesional) - precioCalculado
                    precioCalculado = CDbl(FormatNumber(precioCalculado, 2))
                    Dim Ds As New DataSet
                    Dim Da As New OleDb.OleDbDataAdapter("Select * from productos where idproducto = ?", Conn)
                    Da.SelectCommand.Parameters.AddWithValue("?", CStr(productosMulti(y).Codigo))
                    Ds.Tables.Add("Tabla")
                    Da.Fill(Ds.Tables("Tabla"))

                    ' An existing row is updated only when its PrecioPublico text is not "0". Rows
                    ' whose price is "0" keep their local values.
                    If Ds.Tables("Tabla").Rows.Count > 0 Then
                        If Ds.Tables("Tabla").Rows(0).Item("PrecioPublico").ToString <> "0" Then
                            SQL = "UPDATE Productos SET "
                            SQL &= "Descripcion = ?, "
                            SQL &= "Codigobarras = ?, "
                            SQL &= "PrecioPublico = ?, "
                            SQL &= "PrecioProfesional = ?, "
                            SQL &= "PrecioRalvaTix = ?, "
                            SQL &= "Proveedor = ? "
                            SQL &= "WHERE IdProducto = ?"
                            Conn.Open()
                            cmd.CommandType = CommandType.Text
                            cmd.Connection = Conn
                            cmd.CommandText = SQL
                            ' OleDb matches "?" placeholders by position, so the parameters must
                            ' be added in the same order as the columns in the SET list, with the
                            ' code last.
                            cmd.Parameters.Clear()
                            cmd.Parameters.AddWithValue("?", CStr(productosMulti(y).Descripcion))
                            cmd.Parameters.AddWithValue("?", CStr(productosMulti(y).CodigoBarras))
                            cmd.Parameters.AddWithValue("?", CStr(productosMulti(y).PrecioPublico))
                            cmd.Parameters.AddWithValue("?", CStr(productosMulti(y).PrecioProfesional))
                            cmd.Parameters.AddWithValue("?", CStr(precioCalculado))
                            cmd.Parameters.AddWithValue("?", CStr(productosMulti(y).Proveedor))
                            cmd.Parameters.AddWithValue("?", CStr(productosMulti(y).Codigo))
                            cmd.ExecuteNonQuery()
                            cmd.Parameters.Clear()
                            Conn.Close()
                        End If
                    Else
                        ' New products start with a stock of '0' and ControlaStock set to 'SI'.
                        ' Their parameter order follows this column list, which differs from the
                        ' order used in the UPDATE.
                        SQL = "Insert into Productos (IdProducto, CodigoBarras, Descripcion, PrecioPublico, PrecioProfesional, PrecioRalvaTix, CantStock, ControlaStock, Proveedor) "
                        SQL &= "values (?,?,?,?,?,?,'0','SI',?)"
                        Conn.Open()
                        cmd.CommandType = CommandType.Text
                        cmd.Connection = Conn
                        cmd.CommandText = SQL
                        cmd.Parameters.Clear()
                        cmd.Parameters.AddWithValue("?", CStr(productosMulti(y).Codigo))
                        cmd.Parameters.AddWithValue("?", CStr(productosMulti(y).CodigoBarras))
                        cmd.Parameters.AddWithValue("?", CStr(productosMulti(y).Descripcion))
                        cmd.Parameters.AddWithValue("?", CStr(productosMulti(y).PrecioPublico))
                        cmd.Parameters.AddWithValue("?", CStr(productosMulti(y).PrecioProfesional))
                        cmd.Parameters.AddWithValue("?", CStr(precioCalculado))
                        cmd.Parameters.AddWithValue("?", CStr(productosMulti(y).Proveedor))
                        cmd.ExecuteNonQuery()
                        cmd.Parameters.Clear()
                        Conn.Close()
                    End If
                Next
            End If

            MsgBox("Se actualizó correctamente", MsgBoxStyle.OkOnly, "Actualización")
            Call Me.Close()
        Catch ex As Exception
            Conn.Close()
            MessageBox.Show(Err.Description, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Call Me.Close()
        End Try
    End Sub
End Class
