' Pushes local product stock to an online server in batches, reading products from a local OleDb
' database and the endpoint from the Parametros table. Load stores the Web value, and the button
' handler uses it to decide whether to sync and where to send. A MySQL write helper is also
' provided.
Imports MySql.Data.MySqlClient
Imports System.Data
Public Class StockOnline
    Private Web As String
    ''' <summary>
    ''' Runs Cadena as a non-query on a new MySQL connection. If that throws, it runs the same
    ''' command once more on a fresh connection, and an exception from that second run propagates to
    ''' the caller.
    ''' </summary>
    Sub SaveData(ByVal Cadena As String)
        Try
            Using Conn As New MySqlConnection(Conexion.ConexionCadena)
                Dim Cmd As New MySqlCommand(Cadena, Conn)
                Cmd.Connection.Open()
                Cmd.ExecuteNonQuery()
            End Using

        Catch ex As Exception
            Using Conn As New MySqlConnection(Conexion.ConexionCadena)
                Dim Cmd As New MySqlCommand(Cadena, Conn)
                Cmd.Connection.Open()
                Cmd.ExecuteNonQuery()
            End Using
        End Try
    End Sub

    ''' <summary>
    ''' Requires Parametros to hold at least one row, because Rows(0) throws on an empty table. Only
    ''' the first row's Web column is kept.
    ''' </summary>
    Private Sub StockOnline_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Dim Dts As New DataSet
        Dim DtsB As New OleDb.OleDbDataAdapter("Select * from Parametros", Conn)
        Dts.Tables.Add("Tabla")
        DtsB.Fill(Dts.Tables("Tabla"))
        Web = Dts.Tables("Tabla").Rows(0)("Web").ToString
    End Sub
    Private Async Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        ' A Web value of exactly "NO" turns the button into a no-op. Any other value, including
        ' empty, is passed to the API client as the target.
        If Web <> "NO" Then
            Try
                Dim TextoBoton As String = Me.Button1.Text
                Me.Button1.Enabled = False
                Me.Button1.Text = "Actualizando..."
                Dim Dtl As New DataSet
                ' Only stock-controlled products with a positive public price are synced.
                Dim DtlB As New OleDb.OleDbDataAdapter("Select * from Productos where ControlaStock = 'SI' and PrecioPublico > 0", Conn)
                Dtl.Tables.Add("Tabla")
                DtlB.Fill(Dtl.Tables("Tabla"))

                Conn.Close()
                Dim Sql(3) As String

                If Dtl.Tables("Tabla").Rows.Count > 0 Then
                    Me.ProgressBar1.Minimum = 0
                    Me.ProgressBar1.Maximum = Dtl.Tables("Tabla").Rows.Count
                    Dim ListaStock As New List(Of StockDto)
                    For i = 0 To Dtl.Tables("Tabla").Rows.Count - 1
                        Me.ProgressBar1.Value = i
                        ' Val reads the leading numeric part, so "12abc" gives 12 and non-numeric
                        ' text gives 0, before the value is stored as an Integer.
                        Dim StockActual As Integer = Val(Dtl.Tables("Tabla").Rows(i)("CantStock").ToString)
                        Dim fecha As String = Date.Now.Date

                        ' When the box is checked, the first matching ProductosDeposito row's
                        ' CantStock is added. For example, 10 local plus 4 in the depot gives 14.
                        If Me.CheckBox1.Checked = True Then
                            Dim DtsPS As New DataSet
                            Dim DtaPS As New OleDb.OleDbDataAdapter("Select * from ProductosDeposito where IdProducto = ?", Conn)
                            DtaPS.SelectCommand.Parameters.AddWithValue("?", Dtl.Tables("Tabla").Rows(i)("IdProducto").ToString)
                            DtsPS.Tables.Add("Tabla")
                            DtaPS.Fill(DtsPS.Tables("Tabla"))
                            Conn.Close()

                            If DtsPS.Tables("Tabla").Rows.Count > 0 Then
                                StockActual += CInt(Val(DtsPS.Tables("Tabla").Rows(0)("CantStock").ToString))
                            End If

                        End If

                        Dim dto = New StockDto With {
                             .IdProducto = Dtl.Tables("Tabla").Rows(i)("IdProducto").ToString,
                             .CodigoBarras = Dtl.Tables("Tabla").Rows(i)("CodigoBarras").ToString,
                             .Descripcion = Dtl.Tables("Tabla").Rows(i)("Descripcion").ToString,
                             .PrecioPublico = Dtl.Tables("Tabla").Rows(i)("PrecioPublico").ToString,
                             .PrecioProfesional = Dtl.Tables("Tabla").Rows(i)("PrecioProfesional").ToString,
                             .PrecioSkinHouse = Dtl.Tables("Tabla").Rows(i)("PrecioSkinHouse").ToString,
                             .CantStock = StockActual,
                             .FechaActualizacion = fecha
                             }
                        ListaStock.Add(dto)

                        ' Sends a batch every 50 products and clears the list only on success.
                        ' With 120 products, two batches of 50 go out here and the remaining 20 go
                        ' out after the loop.
                        If ListaStock.Count >= 50 Then
                            Dim resultadostock = Await DratezoApiClient.EnviarStockAsync(Web, ListaStock, False)
                            If resultadostock.Exitoso = True Then
                                ListaStock.Clear()
                            Else
                                ' A failed batch stops the run and restores the button. Earlier
                                ' batches have already been sent and stay on the server.
                                MsgBox("Error al actualizar el stock en el servidor online",
                MsgBoxStyle.Information, "Error")
                                Me.Button1.Text = TextoBoton
                                Me.Button1.Enabled = True
                                Exit Sub
                            End If
                        End If
                    Next
                    ' Flushes the final partial batch. It is skipped when the count was an exact
                    ' multiple of 50.
                    If ListaStock.Count > 0 Then
                        Dim resultadostock = Await DratezoApiClient.EnviarStockAsync(Web, ListaStock, False)
                        If resultadostock.Exitoso = False Then
                            MsgBox("Error al actualizar el stock en el servidor online",
                MsgBoxStyle.Information, "Error")
                            Me.Button1.Text = TextoBoton
                            Me.Button1.Enabled = True
                            Exit Sub
                        End If
                    End If

                    MsgBox("Se realizó la actualización de stock correctamente",
                                          MsgBoxStyle.Information, "Stock Online")
                    Me.Close()
                End If
            Catch ex As Exception
                MsgBox("Error en servidor online no se puede ejecutar en este momento",
                                   MsgBoxStyle.Information, "Error")
                Me.Close()
            End Try
        End If
    End Sub
End Class
