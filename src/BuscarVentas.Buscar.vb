' Searches the sales view by a date range and up to two column filters, shows the matching rows in
' DataGridView1 and totals them. On load the form copies the first row of Parametros into shared
' settings and restricts access level 3. Button1 builds the SQL from the ticked check boxes,
' passes it to Llenar, then walks the grid to sum quantities, per-sale amounts and the average per
' sale.
Imports System.Data.OleDb
Imports FiscalNET
Imports FiscalNET.lib

Partial Public Class BuscarVentas
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' For access level 3, ticking the box leaves the pickers as they were, while unticking always
    ''' disables them.
    ''' </summary>
    Private Sub CheckBox1_CheckedChanged(sender As Object, e As EventArgs) Handles CheckBox1.CheckedChanged
        If CheckBox1.Checked = True Then
            If MDIParent1.NivelAcceso.Text = 3 Then
                Exit Sub
            End If
            DateTimePicker1.Enabled = True
            DateTimePicker2.Enabled = True
        Else
            DateTimePicker1.Enabled = False
            DateTimePicker2.Enabled = False
        End If
    End Sub

    Private Sub BuscarVentas_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Dim Reader As DataSet
        Dim Comando As OleDbDataAdapter
        ' Both bounds are inclusive, so an unchanged date search covers only today.
        DateTimePicker1.Value = Date.Today
        DateTimePicker2.Value = Date.Today
        ' These are column names that Button1 pastes unquoted into the WHERE clause.
        Campo1.Text = "Usuario"
        Campo2.Text = "IdProducto"
        Reader = New DataSet
        Comando = New OleDbDataAdapter("Select * from Parametros", Conn)
        Reader.Tables.Add("Tabla")
        ' Only row 0 of Parametros is read, so an empty table makes the Rows(0) lookups below
        ' throw.
        Comando.Fill(Reader.Tables("Tabla"))
        Web = Reader.Tables("Tabla").Rows(0)("Web").ToString
        Impresora = Reader.Tables("Tabla").Rows(0)("Impresora").ToString
        IP = Reader.Tables("Tabla").Rows(0)("IP").ToString
        Puerto = Reader.Tables("Tabla").Rows(0)("Puerto").ToString
        Velocidad = Reader.Tables("Tabla").Rows(0)("Velocidad").ToString
        F.PuntoVentas = (Reader.Tables("Tabla").Rows(0)("PuntoVta").ToString)
        DatosFiscales(1) = Reader.Tables("Tabla").Rows(0)("Cuit").ToString
        DatosFiscales(2) = Reader.Tables("Tabla").Rows(0)("Skinhouse").ToString
        DatosFiscales(3) = Reader.Tables("Tabla").Rows(0)("Nombre").ToString
        DatosFiscales(4) = Reader.Tables("Tabla").Rows(0)("Dir1").ToString
        DatosFiscales(5) = Reader.Tables("Tabla").Rows(0)("Dir2").ToString
        DatosFiscales(6) = Reader.Tables("Tabla").Rows(0)("IIBB").ToString
        DatosFiscales(7) = Reader.Tables("Tabla").Rows(0)("InicioAct").ToString
        DatosFiscales(8) = Reader.Tables("Tabla").Rows(0)("Puerto").ToString
        DatosFiscales(9) = Reader.Tables("Tabla").Rows(0)("QR").ToString
        Licencia = Reader.Tables("Tabla").Rows(0)("Licencia").ToString
        LeyIB = Reader.Tables("Tabla").Rows(0)("CollectorId").ToString
        Leyenda = Reader.Tables("Tabla").Rows(0)("AccessToken").ToString
        Ley147 = Reader.Tables("Tabla").Rows(0)("StoreId").ToString
        ' For access level 3, both column filters start unticked, and the second filter and
        ' Button12 are disabled.
        If MDIParent1.NivelAcceso.Text = 3 Then
            CheckBox2.Checked = False
            CheckBox3.Checked = False
            CheckBox3.Enabled = False
            Button12.Enabled = False
        End If
    End Sub

    ''' <summary>
    ''' Binds a new table to DataGridView1, replacing the previous binding; Llenar2 does the same
    ''' for DataGridView2.
    ''' </summary>
    Public Sub Llenar(ByVal SQLString As String)
        Dim Reader As DataSet
        Dim Comando As OleDbDataAdapter
        Reader = New DataSet
        Comando = New OleDbDataAdapter(SQLString, Conn)
        Reader.Tables.Add("Tabla")
        Comando.Fill(Reader.Tables("Tabla"))
        DataGridView1.DataSource = Reader.Tables("Tabla")
        DataGridView1.AutoResizeColumns()
    End Sub

    Public Sub Llenar2(ByVal SQLString As String)
        Dim Reader As DataSet
        Dim Comando As OleDbDataAdapter
        Reader = New DataSet
        Comando = New OleDbDataAdapter(SQLString, Conn)
        Reader.Tables.Add("Tabla")
        Comando.Fill(Reader.Tables("Tabla"))
        DataGridView2.DataSource = Reader.Tables("Tabla")
        DataGridView2.AutoResizeColumns()
    End Sub

    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        Dim Ventas, Pos As Integer
        Dim Ventas2 As String
        Dim Dinero, PrecioU, TV As Double
        Dim Valores(3) As Double

        ' With no filter ticked the WHERE clause would be empty, so the search is skipped.
        If CheckBox1.Checked = False And CheckBox2.Checked = False And CheckBox3.Checked = False Then
            Exit Sub
        End If

        SQL = "Select * from CVentas where "

        If CheckBox1.Checked = True Then
            ' Dates become Access #MM/dd/yyyy# literals, and the escaped slashes stay slashes
            ' whatever the culture's date separator.
            SQL = SQL & "ventas.Fecha >= #" & Format(DateTimePicker1.Value, "MM\/dd\/yyyy") & "# and ventas.Fecha <= #" & Format(DateTimePicker2.Value, "MM\/dd\/yyyy") & "#"
        End If

        If CheckBox2.Checked = True Then
            If CheckBox1.Checked = True Then
                SQL = SQL & " and "
            End If
            ' Only the value is quoted, with single quotes doubled; no wildcards are added, so
            ' LIKE matches the whole value unless the user types them.
            SQL = SQL & Campo1.Text & " like '" & Replace(Dato1.Text, "'", "''") & "' "
        End If

        If CheckBox3.Checked = True Then
            If CheckBox1.Checked = True Or CheckBox2.Checked = True Then
                SQL = SQL & " and "
            End If
            SQL = SQL & Campo2.Text & " like '" & Replace(Dato2.Text, "'", "''") & "' "
        End If

        SQL = SQL & " Order by IdVenta"

        ' Clearing the binding and columns first lets the new table supply its own column set.
        DataGridView1.DataSource = Nothing
        DataGridView1.Rows.Clear()
        DataGridView1.Columns.Clear()

        Llenar(SQL)
        TxtCant.Text = DataGridView1.Rows.Count

        Ventas = 0
        Ventas2 = "NO"

        If DataGridView1.Rows.Count > 0 Then
            For i = 0 To DataGridView1.Rows.Count - 1
                ' Column 6 is summed into Ventas and is also the multiplier for the adjusted price
                ' below.
                Ventas = Ventas + Val(DataGridView1.Item(6, i).Value.ToString)
                PrecioU = Val(DataGridView1.Item(10, i).Value.ToString)

                ' The column 10 price is adjusted in order: percent off (12), percent added (13),
                ' amount off (14), amount added (15). For example, 100 with 10 and 5 percent gives
                ' 90, then 94.5, and amounts 2 and 0 give 92.5.
                If DataGridView1.Item(12, i).Value.ToString <> "0" Then
                    PrecioU = PrecioU - ((PrecioU * (DataGridView1.Item(12, i).Value.ToString)) / 100)
                End If

                If DataGridView1.Item(13, i).Value.ToString <> "0" Then
                    PrecioU = PrecioU + ((PrecioU * (DataGridView1.Item(13, i).Value.ToString)) / 100)
                End If

                If DataGridView1.Item(14, i).Value.ToString <> "0" Then
                    PrecioU = PrecioU - DataGridView1.Item(14, i).Value.ToString
                End If

                If DataGridView1.Item(15, i).Value.ToString <> "0" Then
                    PrecioU = PrecioU + DataGridView1.Item(15, i).Value.ToString
                End If

                TV = TV + PrecioU * Val(DataGridView1.Item(6, i).Value.ToString)

                ' Dinero gets (adjusted price minus column 24) times column 6, so 92.5 minus 60
                ' with a multiplier of 2 adds 65.
                PrecioU = PrecioU - DataGridView1.Item(24, i).Value.ToString
                PrecioU = PrecioU * DataGridView1.Item(6, i).Value.ToString
                Dinero = Dinero + PrecioU

                ' Rows are ordered by IdVenta, and a change in column 0 marks a new sale. Columns
                ' 17, 19 and 18 are therefore added once per sale, and Pos counts sales. Because
                ' Ventas2 starts at "NO", the first row counts as a new sale.
                If Ventas2 <> DataGridView1.Item(0, i).Value.ToString Then
                    Pos = Pos + 1
                    Valores(1) = Valores(1) + DataGridView1.Item(17, i).Value.ToString
                    Valores(2) = Valores(2) + DataGridView1.Item(19, i).Value.ToString
                    Valores(3) = Valores(3) + DataGridView1.Item(18, i).Value.ToString
                End If
                Ventas2 = DataGridView1.Item(0, i).Value.ToString
            Next
        End If

        ' This total feeds both the amount sold and the average per sale.
        Valores(0) = Valores(1) + Valores(2) + Valores(3)

        TxtCantProd.Text = Ventas
        TxtImpVend.Text = "$" & FormatNumber(Valores(0), 2)
        ' The total is divided by Pos, the number of sales found.
        TxtPromVen.Text = "$" & FormatNumber(If(Pos > 0, Valores(0) / Pos, 0), 2)

    End Sub

    ''' <summary>
    ''' Campo2 and Dato2 can be edited only while their filter is ticked.
    ''' </summary>
    Private Sub CheckBox3_CheckedChanged(sender As Object, e As EventArgs) Handles CheckBox3.CheckedChanged
        If CheckBox3.Checked = True Then
            Campo2.Enabled = True
            Dato2.Enabled = True
        Else
            Campo2.Enabled = False
            Dato2.Enabled = False
        End If
    End Sub

    Private Sub Button6_Click(sender As Object, e As EventArgs) Handles Button6.Click
        Me.Close()
    End Sub

End Class
