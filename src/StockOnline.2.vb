' Copies stock-tracked products that have a positive public price from the local OLE DB database
' into a MySQL table named "Stock" plus the Web parameter. The Load handler must run first,
' because it reads Web from Parametros, and the button handler depends on it. The button handler
' empties the remote table, reads the products, optionally adds depot stock, and sends batched
' multi-row INSERT statements through SaveData. It uses the shared Conn, ConexionCadena and SQL
' values.
Imports MySql.Data.MySqlClient
Imports System.Data.OleDb

Public Class StockOnline
    ''' <summary>
    ''' Suffix of the remote table name, read at load; the value "NO" turns the upload off.
    ''' </summary>
    Dim Web As String

    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click

        'ejecutar servidor web
        If Web <> "NO" Then


            ' Any exception shows one generic message and closes the form, and batches already
            ' sent stay in the remote table.
            Try
                ' Disabling the button keeps a second click from starting another upload while
                ' this one runs.
                Button1.Enabled = False
                Button1.Text = "Actualizando..."


                Using MyConn As New MySqlConnection(ConexionCadena)
                    ' Every remote row is deleted before the refill, so the table holds only this
                    ' run's products.
                    Dim MyComm As New MySqlCommand("Delete from Stock" & Web, MyConn)
                    MyComm.Connection.Open()
                    MyComm.ExecuteNonQuery()
                End Using

                Dim Ds As New DataSet
                Dim Da As New OleDbDataAdapter("Select * from Productos where ControlaStock = 'SI' and PrecioPublico > 0", Conn)
                Ds.Tables.Add("Tabla")
                Da.Fill(Ds.Tables("Tabla"))
                Conn.Close()
                Dim Cont As Integer


                ' Only indices 1 to 3 are used, for the public, professional and SkinHouse prices.
                Dim Precio(3) As String


                Dim fechaactualizacion As String

                If Ds.Tables("Tabla").Rows.Count > 0 Then
                    ProgressBar1.Minimum = 0
                    ProgressBar1.Maximum = Ds.Tables("Tabla").Rows.Count
                    For Item = 0 To Ds.Tables("Tabla").Rows.Count - 1
                        ProgressBar1.Value = Item
                        Precio(1) = Ds.Tables("Tabla").Rows(Item).Item("PrecioPublico").ToString
                        ' This turns comma-decimal text into dot-decimal text for MySQL, for
                        ' example "1.234,50" becomes "1234,50" and then "1234.50". The dots must
                        ' go first, or thousands separators would become decimal points.
                        Precio(1) = Precio(1).Replace(".", "")
                        Precio(1) = Precio(1).Replace(",", ".")
                        Precio(2) = Ds.Tables("Tabla").Rows(Item).Item("PrecioProfesional").ToString
                        Precio(2) = Precio(2).Replace(".", "")
                        Precio(2) = Precio(2).Replace(",", ".")
                        Precio(3) = Ds.Tables("Tabla").Rows(Item).Item("PrecioSkinHouse").ToString
                        Precio(3) = Precio(3).Replace(".", "")
                        Precio(3) = Precio(3).Replace(",", ".")

                        ' CInt throws on text that is not an integer, which ends the whole run in
                        ' the Catch.
                        Dim stockmp As Integer = CInt(Ds.Tables("Tabla").Rows(Item).Item("CantStock").ToString)
                        ' The date is stored as text in the current culture's format.
                        fechaactualizacion = Date.Now.Date
                        ' When checked, the quantity of the first matching ProductosDeposito row
                        ' is added to the product's stock.
                        If CheckBox1.Checked Then

                            Dim Ds1 As New DataSet
                            Dim Da1 As New OleDbDataAdapter("Select * from ProductosDeposito where IdProducto = ?", Conn)
                            Da1.SelectCommand.Parameters.AddWithValue("@IdProducto", Ds.Tables("Tabla").Rows(Item).Item("IdProducto").ToString)
                            Ds1.Tables.Add("Tabla")
                            Da1.Fill(Ds1.Tables("Tabla"))
                            Conn.Close()
                            If Ds1.Tables("Tabla").Rows.Count > 0 Then
                                ' Val returns 0 for text that is not numeric, so a blank depot
                                ' quantity adds nothing.
                                stockmp = stockmp + CInt(Val(Ds1.Tables("Tabla").Rows(0).Item("CantStock").ToString))
                            End If
                        End If

                        ' Cont counts the rows in the pending statement, and zero starts a new
                        ' INSERT with its column list.
                        If Cont = 0 Then
                            SQL = "Insert into Stock" & Web & " (IdProducto, CodigoBarras, Descripcion, PrecioPublico, PrecioProfesional, PrecioSkinHouse, CantStock, FechaActualizacion) "
                            SQL &= "values ('" & MySqlHelper.EscapeString(Ds.Tables("Tabla").Rows(Item).Item("IdProducto").ToString) & "','" & MySqlHelper.EscapeString(Ds.Tables("Tabla").Rows(Item).Item("CodigoBarras").ToString) & "','" & MySqlHelper.EscapeString(Ds.Tables("Tabla").Rows(Item).Item("Descripcion").ToString) & "','" & Precio(1) & "','" & Precio(2) & "','" & Precio(3) & "','" & stockmp & "','" & fechaactualizacion & "')"
                            Cont = Cont + 1
                            ' If the last product opens a batch, that one-row statement is sent at
                            ' once.
                            If Item = Ds.Tables("Tabla").Rows.Count - 1 Then
                                SaveData(SQL)
                                Cont = 0
                            End If
                        Else
                            SQL &= ", ('" & MySqlHelper.EscapeString(Ds.Tables("Tabla").Rows(Item).Item("IdProducto").ToString) & "','" & MySqlHelper.EscapeString(Ds.Tables("Tabla").Rows(Item).Item("CodigoBarras").ToString) & "','" & MySqlHelper.EscapeString(Ds.Tables("Tabla").Rows(Item).Item("Descripcion").ToString) & "','" & Precio(1) & "','" & Precio(2) & "','" & Precio(3) & "','" & stockmp & "','" & fechaactualizacion & "')"
                            Cont = Cont + 1
                            ' A batch is sent at 50 rows or at the last product, so 120 products
                            ' become statements of 50, 50 and 20 rows.
                            If Cont = 50 Or Item = Ds.Tables("Tabla").Rows.Count - 1 Then
                                SaveData(SQL)
                                Cont = 0
                            End If
                        End If

                    Next
                End If

                MsgBox("Se realizó la actualización de stock correctamente", MsgBoxStyle.Information, "Stock Online")

                Me.Close()
            Catch ex As Exception
                MsgBox("Error en servidor online no se puede ejecutar en este momento", MsgBoxStyle.Information, "Error")
                Me.Close()
            End Try

        End If

    End Sub

    ''' <summary>
    ''' Runs one statement on a new connection and, on any exception, tries once more, so a second
    ''' failure reaches the caller's Catch.
    ''' </summary>
    Public Sub SaveData(ByVal Cadena As String)
        Try
            Using MyConn As New MySqlConnection(ConexionCadena)
                Dim MyComm As New MySqlCommand(Cadena, MyConn)
                MyComm.Connection.Open()
                MyComm.ExecuteNonQuery()
            End Using


        Catch ex As Exception

            Using MyConn As New MySqlConnection(ConexionCadena)
                Dim MyComm As New MySqlCommand(Cadena, MyConn)
                MyComm.Connection.Open()
                MyComm.ExecuteNonQuery()
            End Using

        End Try


    End Sub

    Private Sub StockOnline_Load(sender As Object, e As EventArgs) Handles Me.Load
        Dim Ds As New DataSet
        Dim Da As New OleDbDataAdapter("Select * from Parametros", Conn)
        Ds.Tables.Add("Tabla")
        Da.Fill(Ds.Tables("Tabla"))

        ' The first Parametros row decides both whether the upload runs and which remote table it
        ' targets.
        Web = Ds.Tables("Tabla").Rows(0).Item("Web").ToString


    End Sub
End Class
