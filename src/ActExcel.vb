Imports System.Windows.Forms
Imports System.Data
Imports System.Data.OleDb

Public Class ActExcel

    Private Sub ActExcel_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

    End Sub
    ''' <summary>
    ''' Reads a whole worksheet of an .xls workbook into a new DataSet and binds the given grid to
    ''' its first table. A missing file or any exception is reported in a message box, and the grid
    ''' keeps whatever it showed before.
    ''' </summary>
    Private Sub loadRange(ByVal sFileName As String, ByVal sSheetName As String, ByVal sRange As String, ByVal dv As DataGridView)

        Dim CadenaConeccion As String
        Dim consulta As String
        Dim dts As DataSet
        Dim oleDbDataAdapter As OleDbDataAdapter

        Try


            ' The file is checked first, so a wrong path gives a readable message instead of a
            ' provider error.
            If (System.IO.File.Exists(sFileName) = False) Then

                MsgBox("No se ha encontrado el archivo: " & sFileName, MsgBoxStyle.Exclamation)

            Else
                ' The Jet 4.0 OLE DB provider opens the workbook as a database, and Excel 8.0
                ' selects the .xls format. IMEX=1 makes columns with mixed data types come back as
                ' text, which is how the update routine reads every cell.
                CadenaConeccion = "provider=Microsoft.Jet.OLEDB.4.0; data source=" _
                                    & sFileName & "; Extended Properties='Excel 8.0;IMEX=1';"


                Dim conn As OleDbConnection = New OleDbConnection(CadenaConeccion)
                ' In the Jet Excel syntax, a sheet name followed by "$" names the whole worksheet.
                ' For example, a sheet called Hoja1 gives "select * from [Hoja1$]", and the first
                ' row becomes the column headers.
                consulta = "select * from [" & sSheetName & "$]"
                oleDbDataAdapter = New OleDbDataAdapter(consulta, conn)
                dts = New DataSet
                ' Fill opens the connection if it is closed and fills a single table named
                ' "Table".
                oleDbDataAdapter.Fill(dts)
                conn.Close()
                ' Both DataSource and DataMember are set because binding the grid to the DataSet
                ' alone would not pick a table to show.
                With dv
                    .DataSource = dts
                    .DataMember = dts.Tables(0).TableName
                End With
            End If

        Catch ex As Exception

            MsgBox(ex.Message, MsgBoxStyle.Critical)

        End Try

    End Sub

    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        'Crear un objeto OpenFileDialog
        Dim ofdABRIR As OpenFileDialog

        'Instanciar el objeto
        ofdABRIR = New OpenFileDialog
        'Asignar el filtro y los tipos de archivo
        ofdABRIR.InitialDirectory = My.Computer.FileSystem.SpecialDirectories.MyDocuments
        ' The .xls entry comes first, so it is the default filter, matching the Excel 8.0 format
        ' the provider expects.
        ofdABRIR.Filter = "Archivos de Excel (*.xls)|*.xls|Todos los archivos (*.*)|*.*"

        'Si presiono el boton Aceptar mostrar el archivo
        If ofdABRIR.ShowDialog(Me) = DialogResult.OK Then
            Dim sRuta As String
            sRuta = ofdABRIR.FileName

            ' The sheet name is whatever the user typed in TextBox1 when the file is chosen.
            loadRange(sRuta, TextBox1.Text, "Rango", DataGridView1)

        End If

    End Sub

    ''' <summary>
    ''' Each grid row with a product id in column 5 is written to Productos: it is updated if that
    ''' id already exists and inserted otherwise. The form closes after success and after any error.
    ''' </summary>
    Private Sub Button3_Click(sender As Object, e As EventArgs) Handles Button3.Click
        'Actualizar los precios de toda la BD
        Try
            Button3.Enabled = False
            Button3.Text = "Actualizando..."

            ProgressBar1.Minimum = 0
            ' The bar's maximum is the row count, but the loop only reaches count minus one, so
            ' the bar never quite fills before the form closes.
            ProgressBar1.Maximum = DataGridView1.Rows.Count

            Dim fila As Integer

            For fila = 0 To DataGridView1.Rows.Count - 1

                ProgressBar1.Value = fila

                ' Rows with an empty id column are skipped and do not stop the loop.
                If DataGridView1.Item(5, fila).Value.ToString <> "" And DataGridView1.Item(5, fila).Value.ToString <> Nothing Then

                    Dim dts_BD_Productos As New DataSet
                    ' This lookup only decides between UPDATE and INSERT. Fill opens and closes
                    ' the shared Conn itself while it is closed.
                    Dim oleDbDataAdapter_Productos As New OleDb.OleDbDataAdapter("Select * from productos where idproducto = ?", Conn)
                    oleDbDataAdapter_Productos.SelectCommand.Parameters.AddWithValue("?", DataGridView1.Item(5, fila).Value.ToString)

                    dts_BD_Productos.Tables.Add("Tabla")
                    oleDbDataAdapter_Productos.Fill(dts_BD_Productos.Tables("Tabla"))

                    If dts_BD_Productos.Tables("Tabla").Rows.Count > 0 Then
                        ' OLE DB parameters are positional, so the Add calls below must follow the
                        ' order of the "?" markers. Columns 0, 4, 1, 2, 3 and 6 fill the SET list
                        ' and column 5 fills the WHERE.
                        SQL = "UPDATE Productos SET "
                        SQL = SQL & "Descripcion = ?, "
                        SQL = SQL & "Codigobarras = ?, "
                        SQL = SQL & "PrecioPublico = ?, "
                        SQL = SQL & "PrecioProfesional = ?, "
                        SQL = SQL & "PrecioSkinHouse = ?, "
                        SQL = SQL & "Proveedor = ? "
                        SQL = SQL & "WHERE IdProducto = ?"
                        ' Conn is opened only for this command and closed right after, so it is
                        ' closed again for the next row's lookup.
                        Conn.Open()
                        cmd.CommandType = CommandType.Text
                        cmd.Connection = Conn
                        cmd.CommandText = SQL
                        cmd.Parameters.Clear()
                        cmd.Parameters.Add(New OleDbParameter("?", DataGridView1.Item(0, fila).Value.ToString))
                        cmd.Parameters.Add(New OleDbParameter("?", DataGridView1.Item(4, fila).Value.ToString))
                        cmd.Parameters.Add(New OleDbParameter("?", DataGridView1.Item(1, fila).Value.ToString))
                        cmd.Parameters.Add(New OleDbParameter("?", DataGridView1.Item(2, fila).Value.ToString))
                        cmd.Parameters.Add(New OleDbParameter("?", DataGridView1.Item(3, fila).Value.ToString))
                        cmd.Parameters.Add(New OleDbParameter("?", DataGridView1.Item(6, fila).Value.ToString))
                        cmd.Parameters.Add(New OleDbParameter("?", DataGridView1.Item(5, fila).Value.ToString))
                        cmd.ExecuteNonQuery()
                        cmd.Parameters.Clear()
                        Conn.Close()
                    Else
                        ' A new product starts with stock '0' and ControlaStock 'SI'. Its values
                        ' come from columns 5, 4, 0, 1, 2, 3 and 6, in the order of the column
                        ' list.
                        SQL = "Insert into Productos (IdProducto, CodigoBarras, Descripcion, PrecioPublico, PrecioProfesional, PrecioSkinHouse, CantStock, ControlaStock, Proveedor) "
                        SQL = SQL & "values (?,?,?,?,?,?,'0','SI',?)"
                        Conn.Open()
                        cmd.CommandType = CommandType.Text
                        cmd.Connection = Conn
                        cmd.CommandText = SQL
                        cmd.Parameters.Clear()
                        cmd.Parameters.Add(New OleDbParameter("?", DataGridView1.Item(5, fila).Value.ToString))
                        cmd.Parameters.Add(New OleDbParameter("?", DataGridView1.Item(4, fila).Value.ToString))
                        cmd.Parameters.Add(New OleDbParameter("?", DataGridView1.Item(0, fila).Value.ToString))
                        cmd.Parameters.Add(New OleDbParameter("?", DataGridView1.Item(1, fila).Value.ToString))
                        cmd.Parameters.Add(New OleDbParameter("?", DataGridView1.Item(2, fila).Value.ToString))
                        cmd.Parameters.Add(New OleDbParameter("?", DataGridView1.Item(3, fila).Value.ToString))
                        cmd.Parameters.Add(New OleDbParameter("?", DataGridView1.Item(6, fila).Value.ToString))
                        cmd.ExecuteNonQuery()
                        cmd.Parameters.Clear()
                        Conn.Close()
                    End If
                End If
            Next

            MsgBox("Se actualizó correctamente", vbOKOnly, "Actualización")
            Me.Close()

        Catch ex As Exception
            ' Rows written before the failure stay in the database, because each statement runs on
            ' its own.
            MessageBox.Show(Err.Description, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Conn.Close()
            Me.Close()
        End Try
    End Sub

End Class
