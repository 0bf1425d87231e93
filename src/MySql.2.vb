' Moves product, stock and sales data between an OleDb database reached through Conn and a MySQL
' database reached through ConexionCadena or ConexionMySQL. Each button handler runs one job. Some
' upload local product rows to MySQL tables. One pulls MySQL productos into the local Productos
' table. Others apply staged rows from ZActProductos and Zstock and delete each staged row once it
' is applied. One builds CompAfip rows from fiscal sales. The OleDb handlers share the SQL, cmd
' and Conn fields: each sets SQL, points cmd at Conn, opens, executes and closes, so one job must
' finish before the next starts.
Imports System.Data.OleDb
Imports MySql.Data.MySqlClient
Public Class MySql

    ''' <summary>
    ''' Opens a new MySQL connection from ConexionCadena for this one statement. Using disposes it
    ''' even when ExecuteNonQuery throws, and the exception still reaches the caller.
    ''' </summary>
    Public Sub SaveData(ByVal Cadena As String)
        Using con As New MySqlConnection(ConexionCadena)
            Dim cmd As New MySqlCommand(Cadena, con)
            cmd.Connection.Open()
            cmd.ExecuteNonQuery()
        End Using
    End Sub

    Public Sub SaveData(ByVal Cadena As String, ByVal Parametros As List(Of MySqlParameter))
        Using con As New MySqlConnection(ConexionCadena)
            Dim cmd As New MySqlCommand(Cadena, con)
            cmd.Parameters.AddRange(Parametros.ToArray())
            cmd.Connection.Open()
            cmd.ExecuteNonQuery()
        End Using
    End Sub

    Private Sub AgregarParametros(ByVal Parametros As List(Of MySqlParameter), ByVal Fila As DataRow, ByVal Indice As Integer, ByVal ParamArray Columnas() As String)
        For Each Columna As String In Columnas
            ' The value is always bound as a string, whatever the column type. A name not found in
            ' Fila's table makes the DataRow indexer throw.
            Parametros.Add(New MySqlParameter("@" & Columna & Indice, Fila(Columna).ToString))
        Next
    End Sub

    ''' <summary>
    ''' Copies every Actproductos row into the MySQL productosmulti table using multi-row INSERT
    ''' statements of at most 50 rows each, so far fewer round trips are needed than one statement
    ''' per row.
    ''' </summary>
    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        Try
            Dim dsCliente As New DataSet
            Dim da As New OleDbDataAdapter("Select * from Actproductos", Conn)
            ' Paso counts the rows in the batch being built. When it is 0, the next row opens a
            ' new INSERT statement.
            Dim Paso As Integer = 0
            Dim Parametros As New List(Of MySqlParameter)
            dsCliente.Tables.Add("Tabla")
            da.Fill(dsCliente.Tables("Tabla"))
            If dsCliente.Tables("Tabla").Rows.Count > 0 Then
                For i = 0 To dsCliente.Tables("Tabla").Rows.Count - 1
                    If Paso = 0 Then
                        SQL = "Insert into productosmulti (codigo,codigobarras,descripcion,preciopublico,precioprofesional,proveedor) "
                        ' The suffix is the global row index i, not the position in the batch, so
                        ' parameter names stay unique across the up to 300 parameters of one
                        ' batch.
                        SQL = SQL & "values (@Codigo" & i & ",@CodigoBarras" & i & ",@Descripcion" & i & ",@PrecioPublico" & i & ",@PrecioProfesional" & i & ",@Proveedor" & i & ")"
                        ' A fresh list per batch keeps the parameters of the batch just sent from
                        ' being bound to the new statement.
                        Parametros = New List(Of MySqlParameter)
                        AgregarParametros(Parametros, dsCliente.Tables("Tabla").Rows(i), i, "Codigo", "CodigoBarras", "Descripcion", "PrecioPublico", "PrecioProfesional", "Proveedor")
                        Paso += 1
                        ' Covers a batch whose first row is also the last row. With 51 rows, i=50
                        ' opens a new batch and the Else branch never runs for it, so the batch
                        ' must be sent here.
                        If i = (dsCliente.Tables("Tabla").Rows.Count - 1) Then
                            SaveData(SQL, Parametros)
                        End If
                    Else
                        SQL = SQL & ", (@Codigo" & i & ",@CodigoBarras" & i & ",@Descripcion" & i & ",@PrecioPublico" & i & ",@PrecioProfesional" & i & ",@Proveedor" & i & ")"
                        AgregarParametros(Parametros, dsCliente.Tables("Tabla").Rows(i), i, "Codigo", "CodigoBarras", "Descripcion", "PrecioPublico", "PrecioProfesional", "Proveedor")
                        Paso += 1
                        ' With 120 rows, Paso reaches 50 at i=49 and at i=99, and the last batch
                        ' is sent at i=119 with 20 rows, giving three statements in all.
                        If Paso = 50 Or i = (dsCliente.Tables("Tabla").Rows.Count - 1) Then
                            SaveData(SQL, Parametros)
                            Paso = 0
                        End If
                    End If
                Next
            End If
        Catch ex As Exception
            ' Err is filled from the caught exception. Batches already sent stay in MySQL, and the
            ' remaining rows are skipped.
            MessageBox.Show(Err.Description, "Error",
            MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    Private Sub Button2_Click(sender As Object, e As EventArgs) Handles Button2.Click
    End Sub

    ''' <summary>
    ''' For each row of MySQL productos, looks up its Codigo in the local Productos table. It
    ''' updates the matching local product or inserts a new one, and it stores PrecioRalvaTix
    ''' alongside the other prices.
    ''' </summary>
    Private Sub Button3_Click(sender As Object, e As EventArgs) Handles Button3.Click
        Try
            AbrirConexion()
            Dim PrecioRalvaTix As Double
            Comando = New MySqlCommand("Select * from productos", ConexionMySQL)
            adaptador = New MySqlDataAdapter(Comando)
            Dim dsCliente As New DataSet
            Dim dsCliente2 As DataSet
            dsCliente.Tables.Add("Tabla")
            adaptador.Fill(dsCliente.Tables("Tabla"))
            If dsCliente.Tables("Tabla").Rows.Count > 0 Then
                For i = 0 To dsCliente.Tables("Tabla").Rows.Count - 1
                    dsCliente2 = New DataSet
                    ' The OleDb provider binds "?" parameters by position. The name passed to
                    ' AddWithValue is ignored, and the code is matched with LIKE, not =.
                    Dim da2 As New OleDbDataAdapter("Select * from productos where idproducto like ?", Conn)
                    da2.SelectCommand.Parameters.AddWithValue("?", dsCliente.Tables("Tabla").Rows(i)("Codigo").ToString)
                    dsCliente2.Tables.Add("Tabla")
                    da2.Fill(dsCliente2.Tables("Tabla"))
                    ' PrecioRalvaTix is 75% of PrecioProfesional, rounded to two decimals.
                    ' Example: 133.33 gives 99.9975, stored as 100.00.
                    PrecioRalvaTix = dsCliente.Tables("Tabla").Rows(i)("PrecioProfesional").ToString * 0.75
                    PrecioRalvaTix = FormatNumber(PrecioRalvaTix, 2)
                    ' A non-empty lookup means the product already exists locally, so it is
                    ' updated in place. Otherwise it is inserted.
                    If dsCliente2.Tables("Tabla").Rows.Count > 0 Then
                        SQL = "UPDATE Productos SET "
                        SQL = SQL & "Descripcion = ?, "
                        SQL = SQL & "Codigobarras = ?, "
                        SQL = SQL & "PrecioPublico = ?, "
                        SQL = SQL & "PrecioProfesional = ?, "
                        SQL = SQL & "PrecioRalvaTix = ? "
                        ' The values below must be added in this order: the four columns, then
                        ' PrecioRalvaTix, and codigo last for the WHERE clause. Swapping any two
                        ' would write values into the wrong columns.
                        SQL = SQL & "WHERE IdProducto = ?"
                        Conn.Open()
                        cmd.CommandType = CommandType.Text
                        cmd.Connection = Conn
                        cmd.CommandText = SQL
                        ' cmd is shared with other handlers, so leftover parameters would shift
                        ' the positional binding. Clearing before and after each use prevents
                        ' that.
                        cmd.Parameters.Clear()
                        cmd.Parameters.AddWithValue("?", dsCliente.Tables("Tabla").Rows(i)("Descripcion").ToString)
                        cmd.Parameters.AddWithValue("?", dsCliente.Tables("Tabla").Rows(i)("codigobarras").ToString)
                        cmd.Parameters.AddWithValue("?", dsCliente.Tables("Tabla").Rows(i)("PrecioPublico").ToString)
                        cmd.Parameters.AddWithValue("?", dsCliente.Tables("Tabla").Rows(i)("PrecioProfesional").ToString)
                        cmd.Parameters.AddWithValue("?", CStr(PrecioRalvaTix))
                        cmd.Parameters.AddWithValue("?", dsCliente.Tables("Tabla").Rows(i)("codigo").ToString)
                        cmd.ExecuteNonQuery()
                        cmd.Parameters.Clear()
                        Conn.Close()
                    Else
                        ' In the INSERT, codigo comes first because IdProducto is the first column
                        ' listed. New products start with CantStock '0' and ControlaStock 'SI'.
                        SQL = "Insert into Productos (IdProducto, CodigoBarras, Descripcion, PrecioPublico, PrecioProfesional, PrecioRalvaTix, CantStock, ControlaStock) "
                        SQL = SQL & "values (?,?,?,?,?,?,'0','SI')"
                        'por defecto al subirlos que controle stock
                        Conn.Open()
                        cmd.CommandType = CommandType.Text
                        cmd.Connection = Conn
                        cmd.CommandText = SQL
                        cmd.Parameters.Clear()
                        cmd.Parameters.AddWithValue("?", dsCliente.Tables("Tabla").Rows(i)("codigo").ToString)
                        cmd.Parameters.AddWithValue("?", dsCliente.Tables("Tabla").Rows(i)("codigobarras").ToString)
                        cmd.Parameters.AddWithValue("?", dsCliente.Tables("Tabla").Rows(i)("Descripcion").ToString)
                        cmd.Parameters.AddWithValue("?", dsCliente.Tables("Tabla").Rows(i)("PrecioPublico").ToString)
                        cmd.Parameters.AddWithValue("?", dsCliente.Tables("Tabla").Rows(i)("PrecioProfesional").ToString)
                        cmd.Parameters.AddWithValue("?", CStr(PrecioRalvaTix))
                        cmd.ExecuteNonQuery()
                        cmd.Parameters.Clear()
                        Conn.Close()
                    End If
                Next
                ' The message appears only when MySQL returned rows and every row went through
                ' without an exception.
                MsgBox("Se actualizó correctamente", MsgBoxStyle.OkOnly, "Actualización")
            End If
            ConexionMySQL.Close()
        Catch ex As Exception
            MessageBox.Show(Err.Description, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            ' Closing an already closed connection has no effect. This matters only when an
            ' exception left Conn open between Open and Close.
            Conn.Close()
            If ConexionMySQL IsNot Nothing Then ConexionMySQL.Close()
        End Try
    End Sub

    ''' <summary>
    ''' Deletes every row of the MySQL productos table with no filter. Button3 reads from that same
    ''' table.
    ''' </summary>
    Private Sub Button4_Click(sender As Object, e As EventArgs) Handles Button4.Click
        Using con As New MySqlConnection(ConexionCadena)
            Dim cmd As New MySqlCommand("Delete from productos", con)
            cmd.Connection.Open()
            cmd.ExecuteNonQuery()
        End Using
    End Sub

    ''' <summary>
    ''' Applies staged prices: for each ZActProductos row whose codigo exists in ActProductos, it
    ''' copies Precio into PrecioPublico and then removes the staged row. Codes not found stay in
    ''' ZActProductos for a later run.
    ''' </summary>
    Private Sub Button5_Click(sender As Object, e As EventArgs) Handles Button5.Click
        Dim dsCliente As New DataSet
        Dim dsCliente2 As DataSet
        Dim da As New OleDbDataAdapter("Select * from ZActProductos", Conn)
        dsCliente.Tables.Add("Tabla")
        da.Fill(dsCliente.Tables("Tabla"))
        For i = 0 To dsCliente.Tables("Tabla").Rows.Count - 1
            dsCliente2 = New DataSet
            Dim da2 As New OleDbDataAdapter("Select * from ActProductos where codigo = ?", Conn)
            da2.SelectCommand.Parameters.AddWithValue("?", dsCliente.Tables("Tabla").Rows(i)("codigo").ToString)
            dsCliente2.Tables.Add("Tabla")
            da2.Fill(dsCliente2.Tables("Tabla"))
            If dsCliente2.Tables("Tabla").Rows.Count > 0 Then
                SQL = "UPDATE ActProductos SET "
                SQL = SQL & "PrecioPublico = ? "
                SQL = SQL & "WHERE codigo = ?"
                ' Finally closes Conn if the update throws. With no Catch, the exception still
                ' ends the loop, and that row's staged entry is not deleted.
                Try
                    Conn.Open()
                    cmd.CommandType = CommandType.Text
                    cmd.Connection = Conn
                    cmd.CommandText = SQL
                    cmd.Parameters.Clear()
                    cmd.Parameters.AddWithValue("?", dsCliente.Tables("Tabla").Rows(i)("Precio").ToString)
                    cmd.Parameters.AddWithValue("?", dsCliente.Tables("Tabla").Rows(i)("codigo").ToString)
                    cmd.ExecuteNonQuery()
                    cmd.Parameters.Clear()
                Finally
                    Conn.Close()
                End Try

                ' The staged row is deleted only after its update succeeds, so a failure leaves it
                ' in place to be retried.
                SQL = "delete from ZActProductos "
                SQL = SQL & "where codigo = ?"
                Conn.Open()
                cmd.CommandType = CommandType.Text
                cmd.Connection = Conn
                cmd.CommandText = SQL
                cmd.Parameters.Clear()
                cmd.Parameters.AddWithValue("?", dsCliente.Tables("Tabla").Rows(i)("codigo").ToString)
                cmd.ExecuteNonQuery()
                cmd.Parameters.Clear()
                Conn.Close()
            End If
        Next
    End Sub

    Private Sub MySql_Load(sender As Object, e As EventArgs) Handles MyBase.Load

    End Sub

    ''' <summary>
    ''' For each Zstock row whose codigo exists in Productos, it sets CantStock to the staged
    ''' cantidad and then deletes the staged row. Unmatched rows remain in Zstock.
    ''' </summary>
    Private Sub Button6_Click(sender As Object, e As EventArgs) Handles Button6.Click
        Dim dsCliente As New DataSet
        Dim dsCliente2 As DataSet
        Dim da As New OleDbDataAdapter("Select * from Zstock", Conn)
        dsCliente.Tables.Add("Tabla")
        da.Fill(dsCliente.Tables("Tabla"))
        For i = 0 To dsCliente.Tables("Tabla").Rows.Count - 1
            dsCliente2 = New DataSet
            Dim da2 As New OleDbDataAdapter("Select * from Productos where IdProducto = ?", Conn)
            da2.SelectCommand.Parameters.AddWithValue("?", dsCliente.Tables("Tabla").Rows(i)("codigo").ToString)
            dsCliente2.Tables.Add("Tabla")
            da2.Fill(dsCliente2.Tables("Tabla"))
            If dsCliente2.Tables("Tabla").Rows.Count > 0 Then
                SQL = "UPDATE productos SET "
                SQL = SQL & "CantStock = ? "
                SQL = SQL & "WHERE IdProducto = ?"
                Conn.Open()
                cmd.CommandType = CommandType.Text
                cmd.Connection = Conn
                cmd.CommandText = SQL
                cmd.Parameters.Clear()
                cmd.Parameters.AddWithValue("?", dsCliente.Tables("Tabla").Rows(i)("cantidad").ToString)
                cmd.Parameters.AddWithValue("?", dsCliente.Tables("Tabla").Rows(i)("codigo").ToString)
                cmd.ExecuteNonQuery()
                cmd.Parameters.Clear()
                Conn.Close()

                ' All Zstock rows with this codigo are removed, so duplicates staged for one code
                ' are cleared in the first pass. Later iterations for that code still run the
                ' update from their own in-memory row.
                SQL = "Delete * from zstock where codigo = ?"
                Conn.Open()
                cmd.CommandType = CommandType.Text
                cmd.Connection = Conn
                cmd.CommandText = SQL
                cmd.Parameters.Clear()
                cmd.Parameters.AddWithValue("?", dsCliente.Tables("Tabla").Rows(i)("codigo").ToString)
                cmd.ExecuteNonQuery()
                cmd.Parameters.Clear()
                Conn.Close()

            End If
        Next
        MsgBox("Se actualizó correctamente")
    End Sub

    ''' <summary>
    ''' Builds a CompAfip row for each fiscal sale in PagoVentas, in idventa order, splitting
    ''' TotalFinal into net and tax at a 21% rate.
    ''' </summary>
    Private Sub Button7_Click(sender As Object, e As EventArgs) Handles Button7.Click
        Dim dsCliente As New DataSet
        Dim da As New OleDbDataAdapter("Select * from PagoVentas where TipoFact = 'Fiscal' order by idventa", Conn)
        dsCliente.Tables.Add("Tabla")
        da.Fill(dsCliente.Tables("Tabla"))

        ' PuntoVta comes from the first Parametros row. If Parametros is empty, Rows(0) throws as
        ' soon as there is at least one sale.
        Dim dsParam As New DataSet 'para traer el punto de venta
        Dim daP As New OleDbDataAdapter("Select * from Parametros", Conn)
        dsParam.Tables.Add("Tabla")
        daP.Fill(dsParam.Tables("Tabla"))

        Dim Neto As String
        Dim Iva As String

        For i = 0 To dsCliente.Tables("Tabla").Rows.Count - 1

            ' Neto is TotalFinal / 1.21 rounded to 2 decimals, and Iva is the remainder. With
            ' TotalFinal 100, Neto is 82.64 and Iva is 17.36, so Neto + Iva always equals the
            ' rounded total.
            Neto = FormatNumber(dsCliente.Tables("Tabla").Rows(i)("TotalFinal").ToString / 1.21, 2)
            Iva = FormatNumber(dsCliente.Tables("Tabla").Rows(i)("TotalFinal").ToString - Neto, 2)

            SQL = "Insert into CompAfip (IdVenta, fecha, TipoComp, Neto, Iva, Total, CAE, VencCae, PuntoVta, NumeroComp, CodBarras, TipoDoc, NumDoc, ApellidoyNombre) "
            ' Values are concatenated into the SQL text as quoted literals, not bound as
            ' parameters. Fecha and the amounts appear as their ToString and FormatNumber text.
            SQL = SQL & "values ('" & dsCliente.Tables("Tabla").Rows(i)("IdVenta").ToString & "','" & dsCliente.Tables("Tabla").Rows(i)("Fecha").ToString & "','083','" &
                Neto & "','" & Iva & "','" & FormatNumber(dsCliente.Tables("Tabla").Rows(i)("TotalFinal").ToString, 2) & "','-','-','" &
                dsParam.Tables("Tabla").Rows(0)("PuntoVta").ToString & "','" & dsCliente.Tables("Tabla").Rows(i)("NumeroFact").ToString & "','-','096','1','')"
            ' No command is executed in this loop apart from the call to Conectarse after each
            ' INSERT text is placed in SQL.
            Conectarse()
        Next
    End Sub

    ''' <summary>
    ''' Uses Zstock only as a list of codes. Each code found in Productos gets PrecioPublico set to
    ''' '0', and its Zstock row is then deleted. The cantidad column is not read.
    ''' </summary>
    Private Sub Button8_Click(sender As Object, e As EventArgs) Handles Button8.Click
        Dim dsCliente As New DataSet
        Dim dsCliente2 As DataSet
        Dim da As New OleDbDataAdapter("Select * from Zstock", Conn)
        dsCliente.Tables.Add("Tabla")
        da.Fill(dsCliente.Tables("Tabla"))
        For i = 0 To dsCliente.Tables("Tabla").Rows.Count - 1
            dsCliente2 = New DataSet
            Dim da2 As New OleDbDataAdapter("Select * from Productos where IdProducto = ?", Conn)
            da2.SelectCommand.Parameters.AddWithValue("?", dsCliente.Tables("Tabla").Rows(i)("codigo").ToString)
            dsCliente2.Tables.Add("Tabla")
            da2.Fill(dsCliente2.Tables("Tabla"))
            If dsCliente2.Tables("Tabla").Rows.Count > 0 Then
                SQL = "UPDATE productos SET "
                SQL = SQL & "PrecioPublico = '0' "
                SQL = SQL & "WHERE IdProducto = ?"
                Conn.Open()
                cmd.CommandType = CommandType.Text
                cmd.Connection = Conn
                cmd.CommandText = SQL
                cmd.Parameters.Clear()
                cmd.Parameters.AddWithValue("?", dsCliente.Tables("Tabla").Rows(i)("codigo").ToString)
                cmd.ExecuteNonQuery()
                cmd.Parameters.Clear()
                Conn.Close()

                SQL = "Delete * from zstock where codigo = ?"
                Conn.Open()
                cmd.CommandType = CommandType.Text
                cmd.Connection = Conn
                cmd.CommandText = SQL
                cmd.Parameters.Clear()
                cmd.Parameters.AddWithValue("?", dsCliente.Tables("Tabla").Rows(i)("codigo").ToString)
                cmd.ExecuteNonQuery()
                cmd.Parameters.Clear()
                Conn.Close()

            End If
        Next
        MsgBox("Se actualizó correctamente")
    End Sub

    ''' <summary>
    ''' Deletes products listed in Zstock that exist in Productos and have no rows in Ventas. A
    ''' product with any recorded sale is kept.
    ''' </summary>
    Private Sub Button9_Click(sender As Object, e As EventArgs) Handles Button9.Click
        Dim dsCliente As New DataSet
        Dim dsCliente2 As DataSet
        Dim da As New OleDbDataAdapter("Select * from Zstock", Conn)
        dsCliente.Tables.Add("Tabla")
        da.Fill(dsCliente.Tables("Tabla"))
        For i = 0 To dsCliente.Tables("Tabla").Rows.Count - 1
            dsCliente2 = New DataSet
            Dim da2 As New OleDbDataAdapter("Select * from Productos where IdProducto = ?", Conn)
            da2.SelectCommand.Parameters.AddWithValue("?", dsCliente.Tables("Tabla").Rows(i)("codigo").ToString)
            dsCliente2.Tables.Add("Tabla")
            da2.Fill(dsCliente2.Tables("Tabla"))
            If dsCliente2.Tables("Tabla").Rows.Count > 0 Then
                Dim dsCliente3 As New DataSet
                Dim da3 As New OleDbDataAdapter("Select * from Ventas where IdProducto = ?", Conn)
                da3.SelectCommand.Parameters.AddWithValue("?", dsCliente.Tables("Tabla").Rows(i)("codigo").ToString)
                dsCliente3.Tables.Add("Tabla")
                da3.Fill(dsCliente3.Tables("Tabla"))
                ' Only products with no sales reach this point. Codes that have sales stay in both
                ' Productos and Zstock.
                If dsCliente3.Tables("Tabla").Rows.Count = 0 Then
                    SQL = "Delete * from Productos where IdProducto = ?"
                    Conn.Open()
                    cmd.CommandType = CommandType.Text
                    cmd.Connection = Conn
                    cmd.CommandText = SQL
                    cmd.Parameters.Clear()
                    cmd.Parameters.AddWithValue("?", dsCliente.Tables("Tabla").Rows(i)("codigo").ToString)
                    cmd.ExecuteNonQuery()
                    cmd.Parameters.Clear()
                    Conn.Close()

                    ' The product is deleted before its staged row, so an exception between the
                    ' two leaves the code in Zstock, and a rerun finds no product and skips it.
                    SQL = "Delete * from zstock where codigo = ?"
                    Conn.Open()
                    cmd.CommandType = CommandType.Text
                    cmd.Connection = Conn
                    cmd.CommandText = SQL
                    cmd.Parameters.Clear()
                    cmd.Parameters.AddWithValue("?", dsCliente.Tables("Tabla").Rows(i)("codigo").ToString)
                    cmd.ExecuteNonQuery()
                    cmd.Parameters.Clear()
                    Conn.Close()
                End If
            End If
        Next
        MsgBox("Se actualizó correctamente")
    End Sub

    ''' <summary>
    ''' Uploads Actproductos to MySQL productosmixto one row per INSERT, not in batches like
    ''' Button1, and shows a progress message along the way.
    ''' </summary>
    Private Sub Button10_Click(sender As Object, e As EventArgs)
        Try
            Dim dsCliente As New DataSet
            Dim da As New OleDbDataAdapter("Select * from Actproductos", Conn)
            dsCliente.Tables.Add("Tabla")
            da.Fill(dsCliente.Tables("Tabla"))
            If dsCliente.Tables("Tabla").Rows.Count > 0 Then
                For i = 0 To dsCliente.Tables("Tabla").Rows.Count - 1
                    ' Progress messages appear only at these five indexes, so a table with more
                    ' than 251 rows gets no message after index 250.
                    If i = 50 Or i = 100 Or i = 150 Or i = 200 Or i = 250 Then
                        MsgBox("Van " & i & " subidos")
                    End If
                    Dim Parametros As New List(Of MySqlParameter)
                    ' Index 0 is passed for every row, so the names always end in 0 and match the
                    ' fixed placeholders in the INSERT text. A new list each time keeps exactly
                    ' five parameters bound.
                    AgregarParametros(Parametros, dsCliente.Tables("Tabla").Rows(i), 0, "Codigo", "CodigoBarras", "Descripcion", "PrecioPublico", "PrecioProfesional")
                    SaveData("insert into productosmixto(codigo,codigobarras,descripcion,preciopublico,precioprofesional) values(@Codigo0,@CodigoBarras0,@Descripcion0,@PrecioPublico0,@PrecioProfesional0)", Parametros)
                Next
            End If
        Catch ex As Exception
            MessageBox.Show(Err.Description, "Error",
            MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    ''' <summary>
    ''' Renames one product code in Productos and in the three sales tables that reference it. Each
    ''' UPDATE runs and is committed on its own connection cycle.
    ''' </summary>
    Private Sub Button11_Click(sender As Object, e As EventArgs) Handles Button11.Click
        SQL = "UPDATE productos SET "
        SQL = SQL & "IdProducto = 'LIMP-0027' "
        SQL = SQL & "WHERE IdProducto = 'LIMP-0022B'"
        Conn.Open()
        cmd.CommandType = CommandType.Text
        cmd.Connection = Conn
        cmd.CommandText = SQL
        cmd.ExecuteNonQuery()
        Conn.Close()

        ' If a later UPDATE throws, the tables already updated keep the new code, and the success
        ' message is not shown.
        SQL = "UPDATE Ventas SET "
        SQL = SQL & "IdProducto = 'LIMP-0027' "
        SQL = SQL & "WHERE IdProducto = 'LIMP-0022B'"
        Conn.Open()
        cmd.CommandType = CommandType.Text
        cmd.Connection = Conn
        cmd.CommandText = SQL
        cmd.ExecuteNonQuery()
        Conn.Close()

        SQL = "UPDATE VentasEliminadas SET "
        SQL = SQL & "IdProducto = 'LIMP-0027' "
        SQL = SQL & "WHERE IdProducto = 'LIMP-0022B'"
        Conn.Open()
        cmd.CommandType = CommandType.Text
        cmd.Connection = Conn
        cmd.CommandText = SQL
        cmd.ExecuteNonQuery()
        Conn.Close()

        SQL = "UPDATE VentasPend SET "
        SQL = SQL & "IdProducto = 'LIMP-0027' "
        SQL = SQL & "WHERE IdProducto = 'LIMP-0022B'"
        Conn.Open()
        cmd.CommandType = CommandType.Text
        cmd.Connection = Conn
        cmd.CommandText = SQL
        cmd.ExecuteNonQuery()
        Conn.Close()
        ' The message is shown only after all four UPDATE statements have run, even if some of
        ' them matched no rows.
        MsgBox("Se actualizó correctamente")

    End Sub
End Class
