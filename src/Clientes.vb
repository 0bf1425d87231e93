Imports System.Data.OleDb

''' <summary>
''' The customers list. Choosing one (double click or Aceptar) sets Funcionesbd.Cli and closes the
''' form, so BuscarVentas, which opens it with ShowDialog, reads Cli afterwards; closing without a
''' choice leaves Cli empty. Nuevo opens ClienteIng, which sets Cli and closes this form itself.
''' </summary>
Public Class Clientes

    Private Sub Clientes_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Funcionesbd.Cli = ""
        Llenar("Select CodCliente,DescCliente,Documento from Clientes")
    End Sub

    Sub Llenar(ByVal SQLString As String)
        Dim DS As New DataSet
        Dim oleDS As New OleDbDataAdapter(SQLString, Funcionesbd.Conn)
        DS.Tables.Add("Tabla")
        oleDS.Fill(DS.Tables("Tabla"))
        DataGridView1.DataSource = DS.Tables("Tabla")
        DataGridView1.AutoResizeColumns()
        DataGridView1.Columns(1).AutoSizeMode = DataGridViewAutoSizeColumnMode.Fill
        Funcionesbd.Conn.Close()
    End Sub

    Private Sub TextBox1_TextChanged(sender As Object, e As EventArgs) Handles TextBox1.TextChanged
        Dim Filtro As String = Replace(TextBox1.Text, "'", "''")
        Llenar("Select CodCliente,DescCliente,Documento from Clientes where desccliente like '%" & Filtro & "%' or documento like '%" & Filtro & "%'")
    End Sub

    ''' <summary>
    ''' Column 0 of the grid is CodCliente.
    ''' </summary>
    Private Function ClienteElegido() As String
        If DataGridView1.CurrentRow Is Nothing Then Return ""
        Return DataGridView1.Item(0, DataGridView1.CurrentRow.Index).Value.ToString
    End Function

    Private Sub Elegir()
        Funcionesbd.Cli = ClienteElegido()
        If Funcionesbd.Cli <> "" Then Me.Close()
    End Sub

    Private Sub DataGridView1_CellDoubleClick(sender As Object, e As DataGridViewCellEventArgs) Handles DataGridView1.CellDoubleClick
        If e.RowIndex >= 0 Then Elegir()
    End Sub

    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        Elegir()
    End Sub

    Private Sub Button2_Click(sender As Object, e As EventArgs) Handles Button2.Click
        ClienteIng.ShowDialog()
    End Sub

    Private Sub Button3_Click(sender As Object, e As EventArgs) Handles Button3.Click
        If ClienteElegido() = "" Then Exit Sub
        Funcionesbd.Cli = ClienteElegido()
        ClienteVer.ShowDialog()
        Funcionesbd.Cli = ""
        TextBox1_TextChanged(sender, e)
    End Sub

    Private Sub Button4_Click(sender As Object, e As EventArgs) Handles Button4.Click
        Me.Close()
    End Sub
End Class
