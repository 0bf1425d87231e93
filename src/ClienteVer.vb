' Loads the client whose code is in the shared Cli value into editable fields, lists that client's
' sales in a grid and totals the sold quantities in two groups, split by the ControlaStock flag.
' Updates and deletes are written as SQL text into the shared SQL variable and then Conectarse is
' called. A group box that starts hidden builds a mail to the client, with an optional attached
' file, using values read from Parametros. Cli must be set before the form loads, because Load
' reads it immediately.
Imports System.Data.OleDb

Public Class ClienteVer

    Private Sub ClienteVer_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Dim us As Integer
        Dim pro As Integer
        Dim DS As New DataSet
        ' Single quotes in Cli are doubled so an apostrophe stays inside the string literal; with
        ' no wildcard added, LIKE compares against the code as given.
        Dim DA As New OleDbDataAdapter("Select * from Clientes where codcliente like '" & Replace(Cli, "'", "''") & "'", conn)
        DS.Tables.Add("Tabla")
        DA.Fill(DS.Tables("Tabla"))
        If DS.Tables("Tabla").Rows.Count > 0 Then
            CodCliente.Text = Cli
            Descripcion.Text = DS.Tables("Tabla").Rows(0).Item("DescCliente").ToString
            Documento.Text = DS.Tables("Tabla").Rows(0).Item("Documento").ToString
            DiaNac.Text = DS.Tables("Tabla").Rows(0).Item("DiaNacimiento").ToString
            MesNac.Text = DS.Tables("Tabla").Rows(0).Item("MesNacimiento").ToString
            Celular.Text = DS.Tables("Tabla").Rows(0).Item("Celular").ToString
            Telefono.Text = DS.Tables("Tabla").Rows(0).Item("Telefono").ToString
            Direccion.Text = DS.Tables("Tabla").Rows(0).Item("Direccion").ToString
            Mail.Text = DS.Tables("Tabla").Rows(0).Item("Mail").ToString
            Observaciones.Text = DS.Tables("Tabla").Rows(0).Item("Observaciones").ToString
            Fact.Text = DS.Tables("Tabla").Rows(0).Item("Facturacion").ToString
        Else
            MsgBox("No se encontro el cliente", MsgBoxStyle.OkOnly, "Error")
            Me.Close()
        End If

        ' The sales query filters on the same Cli value, and Llenar binds its result to
        ' DataGridView2 for the totals below.
        Llenar("Select Ventas.Fecha, IdProducto, Descripcion, Cantidad, PrecioVta, TipoVenta, ControlaStock, IdVenta From cventas where cliente like '" & Replace(Cli, "'", "''") & "'")
        ' CANTIDAD PRODUCTOS
        If DataGridView2.Rows.Count > 0 Then
            ' Scrolls the grid so the newest (last) row is visible.
            DataGridView2.FirstDisplayedScrollingRowIndex = DataGridView2.Rows.Count - 1
            ' Column 6 is ControlaStock and column 3 is Cantidad, following the SELECT order in
            ' the sales query, so reordering that query breaks these indexes. Example: rows (SI,
            ' 2) and (NO, 3) give pro = 2 and us = 3; a non-numeric quantity adds 0 through Val.
            For i As Integer = 0 To DataGridView2.Rows.Count - 1
                If Convert.ToString(DataGridView2.Item(6, i).Value) = "SI" Then
                    pro = pro + Val(Convert.ToString(DataGridView2.Item(3, i).Value))
                Else
                    us = us + Val(Convert.ToString(DataGridView2.Item(3, i).Value))
                End If
            Next
        End If
        TextBox1.Text = pro
        TextBox2.Text = us
    End Sub

    ''' <summary>
    ''' Fills a new DataSet on each call and replaces the grid's data source with it, so earlier
    ''' rows are not kept.
    ''' </summary>
    Public Sub Llenar(SQLString As String)
        Dim DB As New DataSet
        Dim dataAdap As New OleDbDataAdapter(SQLString, conn)
        DB.Tables.Add("Tabla")
        dataAdap.Fill(DB.Tables("Tabla"))
        DataGridView2.DataSource = DB.Tables("Tabla")
        DataGridView2.AutoResizeColumns()
    End Sub

    Private Sub Button7_Click(sender As Object, e As EventArgs) Handles Button7.Click

        ' Only an empty description blocks saving; all other fields may be blank.
        If Descripcion.Text <> "" Then

            SQL = "UPDATE Clientes SET "
            SQL = SQL & "DescCliente = '" & Replace(Descripcion.Text, "'", "''") & "', "
            SQL = SQL & "Documento = '" & Replace(Documento.Text, "'", "''") & "', "
            SQL = SQL & "DiaNacimiento = '" & Replace(DiaNac.Text, "'", "''") & "', "
            SQL = SQL & "MesNacimiento = '" & Replace(MesNac.Text, "'", "''") & "', "
            SQL = SQL & "Celular = '" & Replace(Celular.Text, "'", "''") & "', "
            SQL = SQL & "Telefono = '" & Replace(Telefono.Text, "'", "''") & "', "
            SQL = SQL & "Direccion = '" & Replace(Direccion.Text, "'", "''") & "', "
            SQL = SQL & "Mail = '" & Replace(Mail.Text, "'", "''") & "', "
            SQL = SQL & "Observaciones = '" & Replace(Observaciones.Text, "'", "''") & "', "
            SQL = SQL & "Facturacion = '" & Replace(Fact.Text, "'", "''") & "' "
            ' The WHERE clause uses the code shown on the form, which Load copied from Cli.
            SQL = SQL & "WHERE CodCliente ='" & Replace(CodCliente.Text, "'", "''") & "'"

            ' SQL must hold the full UPDATE text before this call, since Conectarse receives no
            ' arguments.
            Conectarse()

            MsgBox("Se actualizo correctamente", MsgBoxStyle.OkOnly, "Confirmación")
        Else
            MsgBox("No puede dejar descripción en blanco", MsgBoxStyle.OkOnly, "Error")
        End If
    End Sub

    Private Sub Button4_Click(sender As Object, e As EventArgs) Handles Button4.Click
        Me.Close()
    End Sub

    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        Dim op As String
        op = MsgBox("Realmente desea eliminar el cliente? No es recomendable si ya lo utilizo en ventas", MsgBoxStyle.YesNoCancel, "Atención")
        ' Only Yes deletes; No and Cancel leave the client and the form as they are.
        If op = vbYes Then
            SQL = "DELETE FROM Clientes WHERE CodCliente = '" & Replace(CodCliente.Text, "'", "''") & "'"
            Conectarse()
            MsgBox("El cliente fue eliminido correctamente")
            Me.Close()
        End If
    End Sub

    Private Sub Button2_Click(sender As Object, e As EventArgs) Handles Button2.Click
        GroupBox1.Visible = True
        ' Moves the mail panel to a fixed spot and fills the recipient with the client's mail.
        GroupBox1.Location = New Point(6, 9)
        Para.Text = Mail.Text
    End Sub

    Private Sub Button3_Click(sender As Object, e As EventArgs) Handles Button3.Click
        GroupBox1.Visible = False
    End Sub

    Private Sub Button5_Click(sender As Object, e As EventArgs) Handles Button5.Click
        ' Any error from the dialog is ignored, and Ruta then keeps its previous text.
        On Error Resume Next
        Dim OpenDialog As New OpenFileDialog
        OpenDialog.Filter = "All (*.*)|*.*"
        If OpenDialog.ShowDialog = DialogResult.OK Then
            Ruta.Text = OpenDialog.FileName
        End If
    End Sub

    Private Sub CheckBox1_CheckedChanged(sender As Object, e As EventArgs) Handles CheckBox1.CheckedChanged
        If CheckBox1.Checked = True Then
            ' The file picker can only be used while attaching is selected.
            Button5.Enabled = True
        Else
            Button5.Enabled = False
        End If
    End Sub

    Private Sub Button6_Click(sender As Object, e As EventArgs) Handles Button6.Click
        Dim archi As Boolean
        Dim DS As New DataSet
        ' Only the first row of Parametros is read, so the table needs at least one row.
        Dim DA As New OleDbDataAdapter("Select mailn, mailc, mailm from Parametros", conn)
        DS.Tables.Add("Tabla")
        DA.Fill(DS.Tables("Tabla"))
        If CheckBox1.Checked = True Then
            archi = True
        Else
            archi = False
        End If
        ' Passes the attach flag together with Ruta, so whatever text Ruta holds goes along with
        ' the flag even when attaching is off.
        EnviarCorreo(DS.Tables("Tabla").Rows(0).Item("mailn").ToString, DS.Tables("Tabla").Rows(0).Item("mailc").ToString, Men.Text, Asunto.Text, Para.Text, Ruta.Text, archi, DS.Tables("Tabla").Rows(0).Item("mailm").ToString)
    End Sub

    Private Sub Label15_Click(sender As Object, e As EventArgs) Handles Label15.Click

    End Sub

    Private Sub Ruta_TextChanged(sender As Object, e As EventArgs) Handles Ruta.TextChanged

    End Sub

    Private Sub Button8_Click(sender As Object, e As EventArgs) Handles Button8.Click
        ' Resets the shared Cli value to the displayed code before ClienteCursos opens modally.
        Cli = CodCliente.Text
        ClienteCursos.ShowDialog()
    End Sub
End Class
