' Moves product, price, stock and sales data between a local OLE DB database reached through
' Funcionesbd.Conn and a MySQL server reached through ConexionCadena or ConexionMySQL, with one
' button handler per job. Writes to MySQL go through SaveData. Marcadores turns field values into
' numbered @p placeholders and appends the values to a list, and the two-argument SaveData binds
' that list in the same order. Local writes share Funcionesbd.SQL and Funcionesbd.cmd: Parametros
' loads positional ? parameters into that command, then most handlers open Funcionesbd.Conn, run
' the text and close the connection again. Several handlers read a staging table (ZActProductos,
' Zstock), apply each row to the matching product, and delete the staging row only when that match
' exists.
Imports MySql.Data.MySqlClient
Public Class MySql

    ''' <summary>
    ''' Runs a complete SQL text on MySQL with no parameters. The connection is opened just before
    ''' execution and disposed by the Using block, so it is closed even when the command throws.
    ''' </summary>
    Sub SaveData(ByVal Cadena As String)
        Using Conn As New MySqlConnection(ConexionCadena)
            Dim cmd As New MySqlCommand(Cadena, Conn)
            cmd.Connection.Open()
            cmd.ExecuteNonQuery()
        End Using
    End Sub

    Private Sub SaveData(ByVal Cadena As String, ByVal Valores As List(Of String))
        Using Conn As New MySqlConnection(ConexionCadena)
            Dim cmd As New MySqlCommand(Cadena, Conn)
            For v As Integer = 0 To Valores.Count - 1
                cmd.Parameters.AddWithValue("@p" & v, Valores(v))
            Next
            cmd.Connection.Open()
            cmd.ExecuteNonQuery()
        End Using
    End Sub

    Private Function Marcadores(ByVal Valores As List(Of String), ByVal ParamArray Campos() As String) As String
        Dim nombres As New List(Of String)
        For Each campo As String In Campos
            nombres.Add("@p" & Valores.Count)
            Valores.Add(campo)
        Next
        Return "(" & String.Join(",", nombres) & ")"
    End Function

    ''' <summary>
    ''' Replaces the parameters of the shared Funcionesbd.cmd. OLE DB matches "?" markers by
    ''' position, not by name, so the arguments must follow the order of the markers in
    ''' Funcionesbd.SQL. Because it clears the collection first, it must be called after any earlier
    ''' use of cmd and before the new statement runs.
    ''' </summary>
    Private Sub Parametros(ByVal ParamArray Valores() As String)
        Funcionesbd.cmd.Parameters.Clear()
        For Each valor As String In Valores
            Funcionesbd.cmd.Parameters.Add(New OleDb.OleDbParameter("?", valor))
        Next
    End Sub

    ''' <summary>
    ''' Copies every local Actproductos row into the MySQL productosmulti table in INSERTs of up to
    ''' 50 rows, with a value group of six fields per row.
    ''' </summary>
    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        Try
            'Se crea el objeto DataSet 
            Dim dataSet1 As New DataSet()
            Dim da As New OleDb.OleDbDataAdapter("Select * from Actproductos", Funcionesbd.Conn)
            dataSet1.Tables.Add("Tabla")
            Dim pos As Integer = 0
            Dim valores As New List(Of String)

            ' Se recorre el DataAdapter para leer los datos 
            da.Fill(dataSet1.Tables("Tabla"))
            ' An empty Actproductos table skips the loop, so no statement is sent.
            If dataSet1.Tables("Tabla").Rows.Count > 0 Then
                For i As Integer = 0 To dataSet1.Tables("Tabla").Rows.Count - 1
                    ' pos counts the rows in the statement being built. pos = 0 marks the start of
                    ' a new INSERT, so the placeholder list is emptied here to restart numbering
                    ' at @p0.
                    If pos = 0 Then
                        valores.Clear()
                        Funcionesbd.SQL = "Insert into productosmulti (codigo,codigobarras,descripcion,preciopublico,precioprofesional,proveedor) "
                        Funcionesbd.SQL += "values " & Marcadores(valores, dataSet1.Tables("Tabla").Rows(i).Item("Codigo").ToString, dataSet1.Tables("Tabla").Rows(i).Item("CodigoBarras").ToString, dataSet1.Tables("Tabla").Rows(i).Item("Descripcion").ToString, dataSet1.Tables("Tabla").Rows(i).Item("PrecioPublico").ToString, dataSet1.Tables("Tabla").Rows(i).Item("PrecioProfesional").ToString, dataSet1.Tables("Tabla").Rows(i).Item("Proveedor").ToString)
                        pos += 1
                        ' A row that starts a batch can also be the last row, and then it must be
                        ' sent here. The batch-size check further down is only reached for the
                        ' second and later rows of a batch.
                        If i = dataSet1.Tables("Tabla").Rows.Count - 1 Then
                            SaveData(Funcionesbd.SQL, valores)
                        End If
                    Else
                        Funcionesbd.SQL += ", " & Marcadores(valores, dataSet1.Tables("Tabla").Rows(i).Item("Codigo").ToString, dataSet1.Tables("Tabla").Rows(i).Item("CodigoBarras").ToString, dataSet1.Tables("Tabla").Rows(i).Item("Descripcion").ToString, dataSet1.Tables("Tabla").Rows(i).Item("PrecioPublico").ToString, dataSet1.Tables("Tabla").Rows(i).Item("PrecioProfesional").ToString, dataSet1.Tables("Tabla").Rows(i).Item("Proveedor").ToString)

                        pos += 1
                        ' Flushes after the 50th row of a batch or at the last row. Example: 120
                        ' rows give statements of 50, 50 and 20 rows. With 51 rows, the 51st opens
                        ' a new batch at pos 0 and is sent by the earlier last-row check.
                        If pos = 50 Or i = dataSet1.Tables("Tabla").Rows.Count - 1 Then
                            SaveData(Funcionesbd.SQL, valores)
                            pos = 0
                        End If
                    End If


                Next
            End If
        Catch ex As Exception
            ' Err.Description shows the message of the caught exception. Batches sent before the
            ' failure remain in productosmulti.
            MessageBox.Show(Err.Description, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

    End Sub

    Private Sub Button2_Click(sender As Object, e As EventArgs) Handles Button2.Click

    End Sub

    ''' <summary>
    ''' Mirrors MySQL productos into the local Productos table. Each MySQL row updates the local
    ''' product whose IdProducto equals its Codigo, or is inserted when no such product exists.
    ''' PrecioSkinHouse is derived from PrecioProfesional.
    ''' </summary>
    Private Sub Button3_Click(sender As Object, e As EventArgs) Handles Button3.Click
        Try
            Dim preciousd As Double
            AbrirConexion()
            Comando = New MySqlCommand("Select * from productos", ConexionMySQL)
            adaptador = New MySqlDataAdapter(Comando)
            'Se crea el objeto DataSet 
            Dim dataSet1 As New DataSet()
            dataSet1.Tables.Add("Tabla")


            ' Se recorre el DataAdapter para leer los datos 
            adaptador.Fill(dataSet1.Tables("Tabla"))
            If dataSet1.Tables("Tabla").Rows.Count > 0 Then
                For i As Integer = 0 To dataSet1.Tables("Tabla").Rows.Count - 1
                    Dim dataSet2 As New DataSet()
                    ' A new adapter and DataSet are made for each row to look up the local
                    ' product. The result only decides between UPDATE and INSERT.
                    Dim da2 As New OleDb.OleDbDataAdapter("Select * from productos where idproducto = ?", Funcionesbd.Conn)
                    da2.SelectCommand.Parameters.AddWithValue("?", dataSet1.Tables("Tabla").Rows(i).Item("Codigo").ToString)
                    dataSet2.Tables.Add("Tabla")
                    da2.Fill(dataSet2.Tables("Tabla"))
                    ' Example: PrecioProfesional 80 gives 60. FormatNumber rounds to two decimals,
                    ' so 13.333 becomes 13.33, and the resulting string is converted back to
                    ' Double. CDbl throws on a blank or non-numeric price, which ends the whole
                    ' loop in the Catch.
                    preciousd = CDbl(dataSet1.Tables("Tabla").Rows(i).Item("PrecioProfesional").ToString) * 0.75
                    preciousd = FormatNumber(preciousd, 2)
                    If dataSet2.Tables("Tabla").Rows.Count > 0 Then
                        Funcionesbd.SQL = "UPDATE Productos SET "
                        Funcionesbd.SQL += "Descripcion = ?, "
                        Funcionesbd.SQL += "Codigobarras = ?, "
                        Funcionesbd.SQL += "PrecioPublico = ?, "
                        Funcionesbd.SQL += "PrecioProfesional = ?, "
                        Funcionesbd.SQL += "PrecioSkinHouse = ? "
                        Funcionesbd.SQL += "WHERE IdProducto = ?"
                        ' The argument order follows the six ? markers: the five SET values first,
                        ' then the code for the WHERE.
                        Parametros(dataSet1.Tables("Tabla").Rows(i).Item("Descripcion").ToString, dataSet1.Tables("Tabla").Rows(i).Item("codigobarras").ToString, dataSet1.Tables("Tabla").Rows(i).Item("PrecioPublico").ToString, dataSet1.Tables("Tabla").Rows(i).Item("PrecioProfesional").ToString, CStr(preciousd), dataSet1.Tables("Tabla").Rows(i).Item("codigo").ToString)


                        ' The connection is opened and closed around each statement. The next
                        ' row's lookup adapter then finds it closed, and Fill opens and closes it
                        ' on its own.
                        Funcionesbd.Conn.Open()
                        With Funcionesbd.cmd
                            .CommandType = CommandType.Text
                            .Connection = Funcionesbd.Conn
                            .CommandText = Funcionesbd.SQL
                            .ExecuteNonQuery()
                            ' Clearing here keeps these values from being bound to the next
                            ' statement that uses the shared command.
                            .Parameters.Clear()
                        End With
                        Funcionesbd.Conn.Close()
                    Else
                        ' New rows start with CantStock '0' and ControlaStock 'SI'. These are
                        ' literals in the text, not parameters.
                        Funcionesbd.SQL = "Insert into Productos (IdProducto, CodigoBarras, Descripcion, PrecioPublico, PrecioProfesional, PrecioSkinHouse, CantStock, ControlaStock) "
                        Funcionesbd.SQL += "values (?,?,?,?,?,?,'0','SI')"
                        ' The order matches the column list, with IdProducto first. In the UPDATE
                        ' above, the code comes last instead.
                        Parametros(dataSet1.Tables("Tabla").Rows(i).Item("codigo").ToString, dataSet1.Tables("Tabla").Rows(i).Item("codigobarras").ToString, dataSet1.Tables("Tabla").Rows(i).Item("Descripcion").ToString, dataSet1.Tables("Tabla").Rows(i).Item("PrecioPublico").ToString, dataSet1.Tables("Tabla").Rows(i).Item("PrecioProfesional").ToString, CStr(preciousd))

                        Funcionesbd.Conn.Open()
                        With Funcionesbd.cmd
                            .CommandType = CommandType.Text
                            .Connection = Funcionesbd.Conn
                            .CommandText = Funcionesbd.SQL
                            .ExecuteNonQuery()
                            .Parameters.Clear()
                        End With
                        Funcionesbd.Conn.Close()
                    End If
                Next
                ' The message appears only when MySQL returned rows. An empty productos table ends
                ' without any message.
                MsgBox("Se actualizó correctamente", , "Actualización")
            End If
            ConexionMySQL.Close()
        Catch ex As Exception
            ' Rows handled before a failure stay changed. Both connections are closed before the
            ' error is shown, and Close on an already closed connection does nothing.
            Funcionesbd.Conn.Close()
            If ConexionMySQL IsNot Nothing Then ConexionMySQL.Close()
            MessageBox.Show(Err.Description, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    ''' <summary>
    ''' Removes every row of the MySQL productos table. The Using block closes the connection even
    ''' when the delete throws.
    ''' </summary>
    Private Sub Button4_Click(sender As Object, e As EventArgs) Handles Button4.Click
        Using Conn As New MySqlConnection(ConexionCadena)
            Dim cmd As New MySqlCommand("Delete from productos", Conn)
            cmd.Connection.Open()
            cmd.ExecuteNonQuery()
        End Using
    End Sub

    ''' <summary>
    ''' Applies pending prices from ZActProductos to ActProductos. A pending row is deleted only
    ''' after its update has run. Codes that are absent from ActProductos stay in ZActProductos for
    ''' a later run. An exception stops the loop, and the rows handled before it remain updated
    ''' and removed.
    ''' </summary>
    Private Sub Button5_Click(sender As Object, e As EventArgs) Handles Button5.Click
        Try
            'Se crea el objeto DataSet 
            Dim dataSet1 As New DataSet()
            ' ZActProductos is read into memory once, so deletions made inside the loop do not
            ' change the rows being iterated.
            Dim da As New OleDb.OleDbDataAdapter("Select * from ZActProductos", Funcionesbd.Conn)
            dataSet1.Tables.Add("Tabla")

            ' Se recorre el DataAdapter para leer los datos 
            da.Fill(dataSet1.Tables("Tabla"))

            For i As Integer = 0 To dataSet1.Tables("Tabla").Rows.Count - 1
                'Se crea el objeto DataSet 
                Dim dataSet2 As New DataSet()
                ' Only the existence of the code in ActProductos is checked; none of the fetched
                ' values are read.
                Dim da2 As New OleDb.OleDbDataAdapter("Select * from ActProductos where codigo = ?", Funcionesbd.Conn)
                da2.SelectCommand.Parameters.AddWithValue("?", dataSet1.Tables("Tabla").Rows(i).Item("codigo").ToString)
                dataSet2.Tables.Add("Tabla")
                da2.Fill(dataSet2.Tables("Tabla"))
                If dataSet2.Tables("Tabla").Rows.Count > 0 Then
                    Funcionesbd.SQL = "UPDATE ActProductos SET "
                    Funcionesbd.SQL += "PrecioPublico = ? "
                    Funcionesbd.SQL += "WHERE codigo = ?"
                    ' Precio from the pending row is written to PrecioPublico. The code comes
                    ' second to match the WHERE marker.
                    Parametros(dataSet1.Tables("Tabla").Rows(i).Item("Precio").ToString, dataSet1.Tables("Tabla").Rows(i).Item("codigo").ToString)

                    Funcionesbd.Conn.Open()
                    With Funcionesbd.cmd
                        .CommandType = CommandType.Text
                        .Connection = Funcionesbd.Conn
                        .CommandText = Funcionesbd.SQL
                        .ExecuteNonQuery()
                        .Parameters.Clear()
                    End With
                    Funcionesbd.Conn.Close()

                    ' The removal is a separate statement that runs after the update, with no
                    ' transaction joining the two.
                    Funcionesbd.SQL = "delete from ZActProductos "
                    Funcionesbd.SQL += "where codigo = ?"
                    Parametros(dataSet1.Tables("Tabla").Rows(i).Item("codigo").ToString)

                    Funcionesbd.Conn.Open()
                    With Funcionesbd.cmd
                        .CommandType = CommandType.Text
                        .Connection = Funcionesbd.Conn
                        .CommandText = Funcionesbd.SQL
                        .ExecuteNonQuery()
                        .Parameters.Clear()
                    End With
                    Funcionesbd.Conn.Close()
                End If

            Next
        Finally
            ' There is no Catch block, so an exception propagates to the caller after this Close.
            Funcionesbd.Conn.Close()
        End Try

    End Sub

    Private Sub MySql_Load(sender As Object, e As EventArgs) Handles MyBase.Load

    End Sub

    ''' <summary>
    ''' Applies the quantities in Zstock to CantStock of the local product whose IdProducto equals
    ''' codigo, then deletes that Zstock entry. Codes with no matching product stay in Zstock.
    ''' </summary>
    Private Sub Button6_Click(sender As Object, e As EventArgs) Handles Button6.Click
        Try
            'Se crea el objeto DataSet 
            Dim dataSet1 As New DataSet()
            Dim da As New OleDb.OleDbDataAdapter("Select * from Zstock", Funcionesbd.Conn)
            dataSet1.Tables.Add("Tabla")

            ' Se recorre el DataAdapter para leer los datos 
            da.Fill(dataSet1.Tables("Tabla"))

            For i As Integer = 0 To dataSet1.Tables("Tabla").Rows.Count - 1
                'Se crea el objeto DataSet 
                Dim dataSet2 As New DataSet()
                Dim da2 As New OleDb.OleDbDataAdapter("Select * from Productos where IdProducto = ?", Funcionesbd.Conn)
                da2.SelectCommand.Parameters.AddWithValue("?", dataSet1.Tables("Tabla").Rows(i).Item("codigo").ToString)
                dataSet2.Tables.Add("Tabla")
                da2.Fill(dataSet2.Tables("Tabla"))
                If dataSet2.Tables("Tabla").Rows.Count > 0 Then
                    Funcionesbd.SQL = "UPDATE productos SET "
                    Funcionesbd.SQL += "CantStock = ? "
                    Funcionesbd.SQL += "WHERE IdProducto = ?"
                    ' cantidad fills the CantStock marker and codigo fills the WHERE marker.
                    Parametros(dataSet1.Tables("Tabla").Rows(i).Item("cantidad").ToString, dataSet1.Tables("Tabla").Rows(i).Item("codigo").ToString)

                    Funcionesbd.Conn.Open()
                    With Funcionesbd.cmd
                        .CommandType = CommandType.Text
                        .Connection = Funcionesbd.Conn
                        .CommandText = Funcionesbd.SQL
                        .ExecuteNonQuery()
                        .Parameters.Clear()
                    End With
                    Funcionesbd.Conn.Close()

                    ' Deletes every Zstock row with this codigo. Duplicates still in the in-memory
                    ' table run the update again, so the stock ends at the last duplicate's
                    ' quantity.
                    Funcionesbd.SQL = "Delete * from zstock where codigo = ?"
                    Parametros(dataSet1.Tables("Tabla").Rows(i).Item("codigo").ToString)

                    Funcionesbd.Conn.Open()
                    With Funcionesbd.cmd
                        .CommandType = CommandType.Text
                        .Connection = Funcionesbd.Conn
                        .CommandText = Funcionesbd.SQL
                        .ExecuteNonQuery()
                        .Parameters.Clear()
                    End With
                    Funcionesbd.Conn.Close()
                End If
            Next
            ' Shown only when the loop completes. The Finally block closes the connection in every
            ' case, and an exception still propagates.
            MsgBox("Se actualizó correctamente")
        Finally
            Funcionesbd.Conn.Close()
        End Try
    End Sub

    ''' <summary>
    ''' Copies each fiscal sale from PagoVentas, in idventa order, into CompAfip, splitting net and
    ''' tax out of TotalFinal.
    ''' </summary>
    Private Sub Button7_Click(sender As Object, e As EventArgs) Handles Button7.Click
        'Se crea el objeto DataSet 
        Dim dataSet1 As New DataSet()
        Dim da As New OleDb.OleDbDataAdapter("Select * from PagoVentas where TipoFact = 'Fiscal' order by idventa", Funcionesbd.Conn)
        dataSet1.Tables.Add("Tabla")

        ' Se recorre el DataAdapter para leer los datos 
        da.Fill(dataSet1.Tables("Tabla"))

        'Se crea el objeto DataSet 
        Dim dataSet2 As New DataSet()
        ' Only the first Parametros row is read, for PuntoVta, so an empty table makes Rows(0)
        ' throw on the first sale. This handler has no Try block.
        Dim da2 As New OleDb.OleDbDataAdapter("Select * from Parametros", Funcionesbd.Conn)
        dataSet2.Tables.Add("Tabla")

        ' Se recorre el DataAdapter para leer los datos 
        da2.Fill(dataSet2.Tables("Tabla"))
        Dim neto, iva As String
        For i As Integer = 0 To dataSet1.Tables("Tabla").Rows.Count - 1
            ' TotalFinal is treated as a gross amount at a 21% rate: 121 gives neto 100.00 and iva
            ' 21.00. iva is taken as the difference, so neto plus iva equals the rounded total.
            ' Example: 10 gives neto 8.26 and iva 1.74.
            neto = FormatNumber(CDbl(dataSet1.Tables("Tabla").Rows(i).Item("TotalFinal").ToString) / 1.21, 2)
            iva = FormatNumber(CDbl(dataSet1.Tables("Tabla").Rows(i).Item("TotalFinal").ToString) - CDbl(neto), 2)
            Funcionesbd.SQL = "Insert into CompAfip (IdVenta, fecha, TipoComp, Neto, Iva, Total, CAE, VencCae, PuntoVta, NumeroComp, CodBarras, TipoDoc, NumDoc, ApellidoyNombre) "
            ' The values are concatenated into the text as quoted literals. Dashes fill CAE,
            ' VencCae and CodBarras, and the type and document fields are fixed literals.
            Funcionesbd.SQL += "values ('" & dataSet1.Tables("Tabla").Rows(i).Item("IdVenta").ToString & "','" & dataSet1.Tables("Tabla").Rows(i).Item("Fecha").ToString & "','083','" & neto & "','" & iva & "','" & FormatNumber(dataSet1.Tables("Tabla").Rows(i).Item("TotalFinal").ToString, 2) & "','-','-','" & dataSet2.Tables("Tabla").Rows(0).Item("PuntoVta").ToString & "','" & dataSet1.Tables("Tabla").Rows(i).Item("NumeroFact").ToString & "','-','096','1','')"
            ' Conectarse is called once per sale, after Funcionesbd.SQL holds that sale's INSERT.
            ' No parameters are set on the shared command here.
            Conectarse()
        Next
    End Sub

    ''' <summary>
    ''' For each Zstock code that exists in Productos, sets PrecioPublico to '0' and removes the
    ''' Zstock entry. The cantidad column is not used.
    ''' </summary>
    Private Sub Button8_Click(sender As Object, e As EventArgs) Handles Button8.Click
        Try
            'Se crea el objeto DataSet 
            Dim dataSet1 As New DataSet()
            Dim da As New OleDb.OleDbDataAdapter("Select * from Zstock", Funcionesbd.Conn)
            dataSet1.Tables.Add("Tabla")

            ' Se recorre el DataAdapter para leer los datos 
            da.Fill(dataSet1.Tables("Tabla"))

            For i As Integer = 0 To dataSet1.Tables("Tabla").Rows.Count - 1
                'Se crea el objeto DataSet 
                Dim dataSet2 As New DataSet()
                Dim da2 As New OleDb.OleDbDataAdapter("Select * from Productos where IdProducto = ?", Funcionesbd.Conn)
                da2.SelectCommand.Parameters.AddWithValue("?", dataSet1.Tables("Tabla").Rows(i).Item("codigo").ToString)
                dataSet2.Tables.Add("Tabla")
                da2.Fill(dataSet2.Tables("Tabla"))
                If dataSet2.Tables("Tabla").Rows.Count > 0 Then
                    Funcionesbd.SQL = "UPDATE productos SET "
                    Funcionesbd.SQL += "PrecioPublico = '0' "
                    Funcionesbd.SQL += "WHERE IdProducto = ?"
                    ' Only one argument is passed, for the WHERE marker, because the new price is
                    ' a literal in the text.
                    Parametros(dataSet1.Tables("Tabla").Rows(i).Item("codigo").ToString)

                    Funcionesbd.Conn.Open()
                    With Funcionesbd.cmd
                        .CommandType = CommandType.Text
                        .Connection = Funcionesbd.Conn
                        .CommandText = Funcionesbd.SQL
                        .ExecuteNonQuery()
                        .Parameters.Clear()
                    End With
                    Funcionesbd.Conn.Close()

                    Funcionesbd.SQL = "Delete * from zstock where codigo = ?"
                    Parametros(dataSet1.Tables("Tabla").Rows(i).Item("codigo").ToString)

                    Funcionesbd.Conn.Open()
                    With Funcionesbd.cmd
                        .CommandType = CommandType.Text
                        .Connection = Funcionesbd.Conn
                        .CommandText = Funcionesbd.SQL
                        .ExecuteNonQuery()
                        .Parameters.Clear()
                    End With
                    Funcionesbd.Conn.Close()
                End If
            Next
            MsgBox("Se actualizó correctamente")
        Finally
            Funcionesbd.Conn.Close()
        End Try
    End Sub

    ''' <summary>
    ''' Deletes a product listed in Zstock only when it exists and no Ventas row refers to it. A
    ''' product that has sales keeps both its Productos row and its Zstock entry.
    ''' </summary>
    Private Sub Button9_Click(sender As Object, e As EventArgs) Handles Button9.Click
        Try
            'Se crea el objeto DataSet 
            Dim dataSet1 As New DataSet()
            Dim da As New OleDb.OleDbDataAdapter("Select * from Zstock", Funcionesbd.Conn)
            dataSet1.Tables.Add("Tabla")

            ' Se recorre el DataAdapter para leer los datos 
            da.Fill(dataSet1.Tables("Tabla"))

            For i As Integer = 0 To dataSet1.Tables("Tabla").Rows.Count - 1
                'Se crea el objeto DataSet 
                Dim dataSet2 As New DataSet()
                Dim da2 As New OleDb.OleDbDataAdapter("Select * from Productos where IdProducto = ?", Funcionesbd.Conn)
                da2.SelectCommand.Parameters.AddWithValue("?", dataSet1.Tables("Tabla").Rows(i).Item("codigo").ToString)
                dataSet2.Tables.Add("Tabla")
                da2.Fill(dataSet2.Tables("Tabla"))
                If dataSet2.Tables("Tabla").Rows.Count > 0 Then
                    Dim dataSet3 As New DataSet()
                    Dim da3 As New OleDb.OleDbDataAdapter("Select * from Ventas where IdProducto = ?", Funcionesbd.Conn)
                    da3.SelectCommand.Parameters.AddWithValue("?", dataSet1.Tables("Tabla").Rows(i).Item("codigo").ToString)
                    dataSet3.Tables.Add("Tabla")
                    da3.Fill(dataSet3.Tables("Tabla"))
                    ' The Zstock entry is removed only together with the product, so codes that
                    ' were kept are checked again on a later run.
                    If dataSet3.Tables("Tabla").Rows.Count = 0 Then
                        Funcionesbd.SQL = "Delete * from Productos where IdProducto = ?"
                        Parametros(dataSet1.Tables("Tabla").Rows(i).Item("codigo").ToString)

                        Funcionesbd.Conn.Open()
                        With Funcionesbd.cmd
                            .CommandType = CommandType.Text
                            .Connection = Funcionesbd.Conn
                            .CommandText = Funcionesbd.SQL
                            .ExecuteNonQuery()
                            .Parameters.Clear()
                        End With
                        Funcionesbd.Conn.Close()

                        Funcionesbd.SQL = "Delete * from zstock where codigo = ?"
                        Parametros(dataSet1.Tables("Tabla").Rows(i).Item("codigo").ToString)

                        Funcionesbd.Conn.Open()
                        With Funcionesbd.cmd
                            .CommandType = CommandType.Text
                            .Connection = Funcionesbd.Conn
                            .CommandText = Funcionesbd.SQL
                            .ExecuteNonQuery()
                            .Parameters.Clear()
                        End With
                        Funcionesbd.Conn.Close()
                    End If
                End If
            Next
            MsgBox("Se actualizó correctamente")
        Finally
            Funcionesbd.Conn.Close()
        End Try
    End Sub

    ''' <summary>
    ''' Sends Actproductos to MySQL productosmixto with one INSERT per row and five fields each,
    ''' without batching.
    ''' </summary>
    Private Sub Button10_Click(sender As Object, e As EventArgs)
        Try
            'Se crea el objeto DataSet 
            Dim dataSet1 As New DataSet()
            Dim da As New OleDb.OleDbDataAdapter("Select * from Actproductos", Funcionesbd.Conn)
            dataSet1.Tables.Add("Tabla")


            ' Se recorre el DataAdapter para leer los datos 
            da.Fill(dataSet1.Tables("Tabla"))
            If dataSet1.Tables("Tabla").Rows.Count > 0 Then
                For i As Integer = 0 To dataSet1.Tables("Tabla").Rows.Count - 1

                    ' Progress is shown only at these five counts; after 250 rows no further
                    ' messages appear.
                    If i = 50 Or i = 100 Or i = 150 Or i = 200 Or i = 250 Then
                        MsgBox("Van " & i & " subidos")
                    End If
                    ' A fresh list for each row keeps the placeholders at @p0 to @p4 in every
                    ' statement.
                    Dim valores As New List(Of String)
                    SaveData("insert into productosmixto(codigo,codigobarras,descripcion,preciopublico,precioprofesional) values" & Marcadores(valores, dataSet1.Tables("Tabla").Rows(i).Item("Codigo").ToString, dataSet1.Tables("Tabla").Rows(i).Item("CodigoBarras").ToString, dataSet1.Tables("Tabla").Rows(i).Item("Descripcion").ToString, dataSet1.Tables("Tabla").Rows(i).Item("PrecioPublico").ToString, dataSet1.Tables("Tabla").Rows(i).Item("PrecioProfesional").ToString), valores)

                Next
            End If
        Catch ex As Exception
            MessageBox.Show(Err.Description, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub
    ''' <summary>
    ''' Renames one fixed product id in Productos and in three sales tables. The statements run one
    ''' at a time with no transaction, so a failure partway leaves the earlier tables already using
    ''' the new id.
    ''' </summary>
    Private Sub Button11_Click(sender As Object, e As EventArgs) Handles Button11.Click
        Funcionesbd.SQL = "UPDATE productos SET "
        Funcionesbd.SQL += "IdProducto = 'LIMP-0027' "
        Funcionesbd.SQL += "WHERE IdProducto = 'LIMP-0022B'"

        Funcionesbd.Conn.Open()
        With Funcionesbd.cmd
            .CommandType = CommandType.Text
            .Connection = Funcionesbd.Conn
            .CommandText = Funcionesbd.SQL
            .ExecuteNonQuery()
        End With
        Funcionesbd.Conn.Close()

        ' The same rename is applied to the related tables so that their rows keep pointing at the
        ' renamed product.
        Funcionesbd.SQL = "UPDATE Ventas SET "
        Funcionesbd.SQL += "IdProducto = 'LIMP-0027' "
        Funcionesbd.SQL += "WHERE IdProducto = 'LIMP-0022B'"

        Funcionesbd.Conn.Open()
        With Funcionesbd.cmd
            .CommandType = CommandType.Text
            .Connection = Funcionesbd.Conn
            .CommandText = Funcionesbd.SQL
            .ExecuteNonQuery()
        End With
        Funcionesbd.Conn.Close()


        Funcionesbd.SQL = "UPDATE VentasEliminadas SET "
        Funcionesbd.SQL += "IdProducto = 'LIMP-0027' "
        Funcionesbd.SQL += "WHERE IdProducto = 'LIMP-0022B'"

        Funcionesbd.Conn.Open()
        With Funcionesbd.cmd
            .CommandType = CommandType.Text
            .Connection = Funcionesbd.Conn
            .CommandText = Funcionesbd.SQL
            .ExecuteNonQuery()
        End With
        Funcionesbd.Conn.Close()

        Funcionesbd.SQL = "UPDATE VentasPend SET "
        Funcionesbd.SQL += "IdProducto = 'LIMP-0027' "
        Funcionesbd.SQL += "WHERE IdProducto = 'LIMP-0022B'"

        Funcionesbd.Conn.Open()
        With Funcionesbd.cmd
            .CommandType = CommandType.Text
            .Connection = Funcionesbd.Conn
            .CommandText = Funcionesbd.SQL
            .ExecuteNonQuery()
        End With
        Funcionesbd.Conn.Close()
        MsgBox("Se actualizó correctamente")
    End Sub


End Class
