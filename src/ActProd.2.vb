' Copies product rows from a MySQL table into the local OleDb Productos table, updating products
' that already exist and inserting new ones. When the form loads, it reads a percentage and a
' license string from Parametros. The button handler relies on both values, so the load must run
' first. For each source row, the handler computes a discounted price from PrecioProfesional and
' the percentage, then writes it along with the source fields. SaveData runs one non-query
' statement on its own MySQL connection built from ConexionCadena.
Imports System.Data.SqlClient
Imports MySql.Data.MySqlClient
Public Class ActProd
    ''' <summary>
    ''' Percentage read at load. It is stored as an Integer, so a fractional value in Parametros is
    ''' rounded on conversion.
    ''' </summary>
    Dim Porcen As Integer
    ''' <summary>
    ''' License text read at load. One particular value limits the copy to rows from a single
    ''' supplier.
    ''' </summary>
    Dim Licencia As String
    Private Sub ActProd_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load
        Dim dt As New DataSet
        Dim da As New OleDb.OleDbDataAdapter("Select porcentaje, Licencia from Parametros", Conn)
        dt.Tables.Add("Tabla")
        da.Fill(dt.Tables("Tabla"))
        ' Only the first Parametros row is used. An empty table makes Rows(0) throw.
        Porcen = dt.Tables("Tabla").Rows(0).Item("Porcentaje").ToString
        Licencia = dt.Tables("Tabla").Rows(0).Item("Licencia").ToString
    End Sub

    ''' <summary>
    ''' Executes the given SQL text as-is on a new connection. The Using block disposes that
    ''' connection even if execution throws.
    ''' </summary>
    Public Sub SaveData(ByVal Cadena As String)
        'Creamos la conexion
        Using MyConn As MySqlConnection = New MySqlConnection(ConexionCadena)
            Dim Ocmd As New MySqlCommand(sql:=Cadena, connection:=MyConn)
            'Abrimos la conexion
            Ocmd.Connection.Open()
            'Ejecutamos el query; la conexion se libera al salir del Using
            Ocmd.ExecuteNonQuery()
        End Using
    End Sub

    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button3.Click
        Try
            ' Disabling the button stops a second click from starting another run while this one
            ' is working.
            Button3.Enabled = False
            Button3.Text = "Actualizando..."

            Dim ImporteExpensas As Double
            Dim base As String
            Dim dt As New DataSet
            Dim da As New OleDb.OleDbDataAdapter("Select Licencia from Parametros", Conn)
            dt.Tables.Add("Tabla")
            da.Fill(dt.Tables("Tabla"))
            base = dt.Tables("Tabla").Rows(0).Item("Licencia").ToString
            base = Strings.Left(base, 5)
            base = "ProductosMulti"
            ' Opens the shared MySQL connection that the command below uses. It is closed at the
            ' end of the handler or in the Catch.
            AbrirConexion()

            Comando = New MySqlCommand("Select * from " & base, ConexionMySQL)
            adaptador = New MySqlDataAdapter(Comando)
            Dim ds As New DataSet
            ds.Tables.Add("Tabla")
            adaptador.Fill(ds.Tables("Tabla"))
            ' With no source rows, nothing is written, no message appears and the form stays open.
            If ds.Tables("Tabla").Rows.Count > 0 Then
                ProgressBar1.Minimum = 0
                ProgressBar1.Maximum = ds.Tables("Tabla").Rows.Count
                For i = 0 To ds.Tables("Tabla").Rows.Count - 1
                    ProgressBar1.Value = i
                    Dim Agrega As Boolean = False
                    ' Agrega decides for each row. Under the specific license, only rows whose
                    ' Proveedor matches are copied; any other license copies every row.
                    If Licencia = "Lornevik Recoleta" Then
                        If ds.Tables("Tabla").Rows(i).Item("Proveedor").ToString = "Lornevik" Then
                            Agrega = True
                        Else
                            Agrega = False
                        End If
                    Else
                        Agrega = True
                    End If
                    If Agrega Then
                        Dim dtr As New DataSet
                        ' Looks up the local product by the source Codigo. LIKE with a code that
                        ' contains no % or _ acts as an equality match.
                        Dim dar As New OleDb.OleDbDataAdapter("Select * from productos where idproducto like ?", Conn)
                        dar.SelectCommand.Parameters.AddWithValue("idproducto", ds.Tables("Tabla").Rows(i).Item("Codigo").ToString)
                        dtr.Tables.Add("Tabla")
                        dar.Fill(dtr.Tables("Tabla"))
                        ' Example: PrecioProfesional 200 and Porcen 15 give 200*15/100 = 30, then
                        ' 200-30 = 170, which is rounded to two decimals.
                        ImporteExpensas = ds.Tables("Tabla").Rows(i).Item("PrecioProfesional").ToString * Porcen / 100
                        ImporteExpensas = ds.Tables("Tabla").Rows(i).Item("PrecioProfesional").ToString - ImporteExpensas
                        ImporteExpensas = FormatNumber(ImporteExpensas, 2)
                        If dtr.Tables("Tabla").Rows.Count > 0 Then
                            ' An existing product whose PrecioPublico is "0" is left untouched.
                            ' Any other match has all listed fields overwritten from the source
                            ' row.
                            If dtr.Tables("Tabla").Rows(0).Item("PrecioPublico").ToString <> "0" Then
                                SQL = "UPDATE Productos SET "
                                SQL = SQL & "Descripcion = ?, "
                                SQL = SQL & "Codigobarras = ?, "
                                SQL = SQL & "PrecioPublico = ?, "
                                SQL = SQL & "PrecioProfesional = ?, "
                                SQL = SQL & "PrecioRalvaTix = ?, "
                                SQL = SQL & "Proveedor = ? "
                                SQL = SQL & "WHERE IdProducto = ?"
                                ' OleDb binds ? placeholders by position, so the AddWithValue
                                ' calls must follow the placeholder order; the parameter names are
                                ' ignored.
                                Conn.Open()
                                cmd.CommandType = CommandType.Text
                                cmd.Connection = Conn
                                cmd.CommandText = SQL
                                cmd.Parameters.Clear()
                                cmd.Parameters.AddWithValue("Descripcion", ds.Tables("Tabla").Rows(i).Item("Descripcion").ToString)
                                cmd.Parameters.AddWithValue("Codigobarras", ds.Tables("Tabla").Rows(i).Item("codigobarras").ToString)
                                cmd.Parameters.AddWithValue("PrecioPublico", ds.Tables("Tabla").Rows(i).Item("PrecioPublico").ToString)
                                cmd.Parameters.AddWithValue("PrecioProfesional", ds.Tables("Tabla").Rows(i).Item("PrecioProfesional").ToString)
                                cmd.Parameters.AddWithValue("PrecioRalvaTix", CStr(ImporteExpensas))
                                cmd.Parameters.AddWithValue("Proveedor", ds.Tables("Tabla").Rows(i).Item("Proveedor").ToString)
                                cmd.Parameters.AddWithValue("IdProducto", ds.Tables("Tabla").Rows(i).Item("codigo").ToString)
                                cmd.ExecuteNonQuery()
                                cmd.Parameters.Clear()
                                Conn.Close()
                            End If
                        Else
                            ' New products start with CantStock "0" and ControlaStock "SI",
                            ' written as literals in the SQL. The other seven values are bound by
                            ' position.
                            SQL = "Insert into Productos (IdProducto, CodigoBarras, Descripcion, PrecioPublico, PrecioProfesional, PrecioRalvaTix, CantStock, ControlaStock, Proveedor) "
                            SQL = SQL & "values (?,?,?,?,?,?,'" & "0" & "','" & "SI" & "',?)"
                            Conn.Open()
                            cmd.CommandType = CommandType.Text
                            cmd.Connection = Conn
                            cmd.CommandText = SQL
                            cmd.Parameters.Clear()
                            cmd.Parameters.AddWithValue("IdProducto", ds.Tables("Tabla").Rows(i).Item("codigo").ToString)
                            cmd.Parameters.AddWithValue("CodigoBarras", ds.Tables("Tabla").Rows(i).Item("codigobarras").ToString)
                            cmd.Parameters.AddWithValue("Descripcion", ds.Tables("Tabla").Rows(i).Item("Descripcion").ToString)
                            cmd.Parameters.AddWithValue("PrecioPublico", ds.Tables("Tabla").Rows(i).Item("PrecioPublico").ToString)
                            cmd.Parameters.AddWithValue("PrecioProfesional", ds.Tables("Tabla").Rows(i).Item("PrecioProfesional").ToString)
                            cmd.Parameters.AddWithValue("PrecioRalvaTix", CStr(ImporteExpensas))
                            cmd.Parameters.AddWithValue("Proveedor", ds.Tables("Tabla").Rows(i).Item("Proveedor").ToString)
                            cmd.ExecuteNonQuery()
                            cmd.Parameters.Clear()
                            Conn.Close()
                        End If
                    End If
                Next
                ' The success message and closing happen only after every row has been processed.
                MsgBox("Se actualizó correctamente", , "Actualización")
                Me.Close()
            End If
            ConexionMySQL.Close()
        Catch ex As Exception
            ' Any failure, such as a non-numeric price, stops the loop. Rows already written stay
            ' written, and both connections are closed before the form closes.
            MessageBox.Show(Err.Description, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Conn.Close()
            If ConexionMySQL IsNot Nothing Then ConexionMySQL.Close()
            Me.Close()
        End Try
    End Sub

End Class
