' A form for paying off client accounts. On load, the upper grid lists clients whose balance is
' above zero, and the search box re-queries that grid. Double-clicking a client opens a panel
' showing that client's account movements. The pay button then updates the balance, logs the
' payment in ClientesCC and logs it again in Caja. Every query and write uses the shared
' Funcionesbd.Conn and closes it afterwards, so each step starts from a closed connection.
Imports System.Data.OleDb

Public Class ClientesCC

    Private Sub ClientesCC_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Funcionesbd.Cli = ""
        Llenar("Select CodCliente,DescCliente,Saldo from Clientes where Saldo > 0")
    End Sub

    Sub Llenar(ByVal SQLString As String)
        Dim DS As New DataSet
        Dim oleDS As New OleDbDataAdapter(SQLString, Funcionesbd.Conn)
        DS.Tables.Add("Tabla")
        oleDS.Fill(DS.Tables("Tabla"))
        DataGridView2.DataSource = DS.Tables("Tabla")
        DataGridView2.AutoResizeColumns()
        ' Column 1 is DescCliente in every query Llenar receives here, so the name column takes up
        ' the remaining width.
        DataGridView2.Columns(1).AutoSizeMode = DataGridViewAutoSizeColumnMode.Fill
        Funcionesbd.Conn.Close()
    End Sub



    Private Sub DataGridView2_CellDoubleClick(sender As Object, e As DataGridViewCellEventArgs) Handles DataGridView2.CellDoubleClick
        ' Double-clicking the column header raises the event with RowIndex -1, which has no data
        ' row to read.
        If e.RowIndex < 0 Then Exit Sub
        ' From here on, a statement that throws is skipped and the rest still run, so a failed
        ' cell read or query only leaves its own control unchanged.
        On Error Resume Next
        GroupBox1.Visible = True
        GroupBox1.Location = New Point(3, 2)
        ' Columns 0, 1 and 2 follow the CodCliente, DescCliente, Saldo order of Llenar's query.
        ' LblCodClie keeps the chosen code for the payment in Button2_Click.
        GroupBox1.Text = DataGridView2.Item(1, e.RowIndex).Value.ToString
        TxtSaldo.Text = DataGridView2.Item(2, e.RowIndex).Value.ToString
        TipoCaja.Text = "Efectivo"
        LblCodClie.Text = DataGridView2.Item(0, e.RowIndex).Value.ToString

        Dim DS As New DataSet
        ' OLE DB binds "?" markers by position, so the name given to AddWithValue is ignored and
        ' only the order counts.
        Dim oleDS As New OleDbDataAdapter("Select * from ClientesCC where CodCliente = ?", Funcionesbd.Conn)
        oleDS.SelectCommand.Parameters.AddWithValue("?", DataGridView2.Item(0, e.RowIndex).Value.ToString)
        DS.Tables.Add("Tabla")
        oleDS.Fill(DS.Tables("Tabla"))
        DataGridView1.DataSource = DS.Tables("Tabla")
        Funcionesbd.Conn.Close()
        DataGridView1.AutoResizeColumns()


    End Sub

    Private Sub Button4_Click(sender As Object, e As EventArgs) Handles Button4.Click
        Me.Close()
    End Sub

    Private Sub TextBox3_TextChanged(sender As Object, e As EventArgs) Handles TextBox3.TextChanged
        ' Single quotes are doubled so the text stays inside the SQL literal; for example, O'Neil
        ' becomes O''Neil. Unlike the load query, this search does not require a positive balance.
        Dim Filtro As String = Replace(TextBox3.Text, "'", "''")
        Llenar("Select CodCliente,DescCliente,Saldo from Clientes where desccliente like '%" & Filtro & "%' or documento like '%" & Filtro & "%'")
        DataGridView2.AutoResizeColumns()
    End Sub

    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        GroupBox1.Visible = False

    End Sub

    Private Sub Button2_Click(sender As Object, e As EventArgs) Handles Button2.Click
        Dim Pesos As String
        Dim SaldoActual As Double
        Dim SaldoFinal As Double
        ' Cancelling the input box returns an empty string, which IsNumeric rejects, so the error
        ' message is shown and nothing is written.
        Pesos = InputBox("Ingrese el importe Pagado por el Cliente", "Pago")
        If IsNumeric(Pesos) = True Then
            If Pesos <= 0 Then
                MsgBox("Error el importe debe ser numérico mayor que 0")
                Exit Sub
            End If
        Else
            MsgBox("Error el importe debe ser numérico mayor que 0")
            Exit Sub
        End If
        Dim Msg As String = MsgBox("Confirma el Pago de " & Pesos & "? Esta operación no se puede deshacer", MsgBoxStyle.YesNo, "Confirmación")
        ' Answering No stops here, before any database read or write.
        If Msg = vbNo Then Exit Sub

        Dim dsx As New DataSet
        Dim dax As New OleDbDataAdapter("Select Saldo from Clientes where CodCliente = ?", Funcionesbd.Conn)
        dax.SelectCommand.Parameters.AddWithValue("?", LblCodClie.Text)
        dsx.Tables.Add("Tabla")
        dax.Fill(dsx.Tables("Tabla"))
        Funcionesbd.Conn.Close()

        ' A null Saldo converts to an empty string and is treated as 0. Rows(0) assumes the code
        ' in LblCodClie still matches a client.
        If dsx.Tables("Tabla").Rows(0)("Saldo").ToString = "" Then
            SaldoActual = 0
        Else
            SaldoActual = dsx.Tables("Tabla").Rows(0)("Saldo").ToString
        End If

        ' Example: a balance of 1500 and a payment of 400 give 1100. A payment above the balance
        ' leaves a negative value.
        SaldoFinal = SaldoActual - Pesos


        ' The values are given in the same order as the "?" markers: the new balance first, then
        ' the client code.
        Ejecutar("UPDATE Clientes SET Saldo = ? WHERE CodCliente = ?", CStr(SaldoFinal), LblCodClie.Text)

        ' The movement is stored with date only, IdVenta '0' and type 'EGRESO'.
        Ejecutar("Insert into ClientesCC (CodCliente, IdVenta, Fecha, TipoMovimiento, Importe, Usuario) values (?,'0',?,'EGRESO',?,?)",
                 LblCodClie.Text, CStr(Date.Now.Date), CStr(CDbl(Pesos)), MDIParent1.Usuario.Text)

        TxtSaldo.Text = SaldoFinal
        ' After refreshing, a client whose balance reached 0 drops out of the list, while the
        ' panel and LblCodClie still show that client.
        Llenar("Select CodCliente,DescCliente,Saldo from Clientes where Saldo > 0")

        Dim DS As New DataSet
        Dim oleDS As New OleDbDataAdapter("Select * from ClientesCC where CodCliente = ?", Funcionesbd.Conn)
        oleDS.SelectCommand.Parameters.AddWithValue("?", LblCodClie.Text)
        DS.Tables.Add("Tabla")
        oleDS.Fill(DS.Tables("Tabla"))
        DataGridView1.DataSource = DS.Tables("Tabla")
        Funcionesbd.Conn.Close()
        DataGridView1.AutoResizeColumns()


        ' The payment is recorded as cash income (Ingreso) with Egreso '0' and Cierre 'NO'.
        ' TipoCaja defaults to "Efectivo" when the panel opens.
        Ejecutar("Insert into Caja (IdVenta, Fecha, Hora, Descripcion, TipoCaja, Ingreso, Egreso, Cierre, Usuario) values ('0',?,?,?,?,?,'0','NO',?)",
                 CStr(Date.Now.Date), TimeString, "Pago en CC CodCliente: " & LblCodClie.Text, TipoCaja.Text, Pesos, MDIParent1.Usuario.Text)

        MsgBox("Se Guardó Correctamente", MsgBoxStyle.Information, "Pago CC")
    End Sub

    ''' <summary>
    ''' Values are bound in the order they are passed, matching the positional "?" markers. The
    ''' connection is opened only if needed and closed in Finally even when the command fails.
    ''' </summary>
    Private Sub Ejecutar(ByVal Sentencia As String, ByVal ParamArray Valores() As Object)
        Using Cmd As New OleDbCommand(Sentencia, Funcionesbd.Conn)
            For Each Valor As Object In Valores
                Cmd.Parameters.AddWithValue("?", Valor)
            Next
            If Funcionesbd.Conn.State <> ConnectionState.Open Then Funcionesbd.Conn.Open()
            Try
                Cmd.ExecuteNonQuery()
            Finally
                Funcionesbd.Conn.Close()
            End Try
        End Using
    End Sub

    Private Sub GroupBox1_Enter(sender As Object, e As EventArgs) Handles GroupBox1.Enter

    End Sub
End Class
