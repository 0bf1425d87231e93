' Entry form for a new customer. On load it fills the code from the Numeradores counter, sets
' defaults and reads the license to decide which billing types are offered. Button7 checks that
' the code is free and that code and description are filled, then sets the shared SQL to an UPDATE
' that raises the counter and then to the INSERT, calling Conectarse after each. It then sets Cli
' and closes both this form and Clientes.
Imports System.Data.OleDb
Public Class ClienteIng
    Dim Lic As String
    Private Sub Button4_Click(sender As Object, e As EventArgs) Handles Button4.Click
        Dim Cancel As String
        Cancel = MsgBox("Esta seguro que quiere cancelar?", MsgBoxStyle.YesNo, "Ingreso Cliente")
        ' Only a Yes answer closes the form; No keeps the entered data.
        If Cancel = vbYes Then
            Me.Close()
        End If
    End Sub

    Private Sub Button7_Click(sender As Object, e As EventArgs) Handles Button7.Click
        Dim DataSet As New DataSet
        Dim oAdapter As OleDbDataAdapter
        Dim ExisteCliente As Boolean = False

        ' The code is compared for equality, so only an identical code is reported as
        ' existing.
        oAdapter = New OleDbDataAdapter("Select * from clientes where codcliente = ?", Conn)
        oAdapter.SelectCommand.Parameters.AddWithValue("?", Me.CodCliente.Text)
        DataSet.Tables.Add("Tabla")
        oAdapter.Fill(DataSet.Tables("Tabla"))
        ' Any matching row marks the code as already taken.
        If DataSet.Tables("Tabla").Rows.Count > 0 Then ExisteCliente = True
        ' Only code and description are required here; the other fields are not checked.
        If Not ExisteCliente And Not Me.CodCliente.Text = "" And Not Me.Descripcion.Text = "" Then
            Dim DataSet1 = New DataSet
            Dim oAdapter1 As OleDbDataAdapter

            oAdapter1 = New OleDbDataAdapter("Select codcliente from Numeradores", Conn)
            DataSet1.Tables.Add("Tabla")
            oAdapter1.Fill(DataSet1.Tables("Tabla"))
            Conn.Close()
            SQL = "UPDATE Numeradores SET "
            ' The counter text plus 1 is added as a number, so a stored 41 gives Codcliente = 42.
            SQL = SQL & "Codcliente = " & (DataSet1.Tables("Tabla").Rows(0)("codcliente").ToString) + 1

            ' Conectarse is called while SQL still holds the UPDATE, because SQL is overwritten by
            ' the INSERT just below.
            Conectarse()

            ' An empty mail is stored as "-".
            If Me.Mail.Text = "" Then
                Me.Mail.Text = "-"
            End If

            SQL = "Insert into Clientes (CodCliente, DescCliente, Documento, DiaNacimiento, MesNacimiento, Celular, Telefono, Direccion, mail, Observaciones, Facturacion) "
            ' Single quotes in text fields are doubled so they stay inside the SQL literals; day
            ' and month go in unquoted, as numbers.
            SQL = SQL & "values ('" & Replace(CodCliente.Text, "'", "''") & "','" & Replace(Descripcion.Text, "'", "''") & "','" & Replace(Documento.Text, "'", "''") & "'," & DiaNac.Text & "," & MesNac.Text & ",'" & Replace(Celular.Text, "'", "''") & "','" & Replace(Telefono.Text, "'", "''") & "','" & Replace(Direccion.Text, "'", "''") & "','" & Replace(Mail.Text, "'", "''") & "','" & Replace(Observaciones.Text, "'", "''") & "','" & Replace(Fact.Text, "'", "''") & "')"
            Conectarse()
            ' Cli gets the new code before both forms close.
            Cli = CodCliente.Text
            MsgBox("Se Ingreso Correctamente")
            Me.Close()
            Clientes.Close()

        Else
            If ExisteCliente = True Then
                MsgBox("El código de cliente ingresado ya existe", MsgBoxStyle.OkOnly, "Error")
            Else
                ' Reached when the code is free but the code or description is empty.
                MsgBox("Se a encontrado un error, verifique codigo de cliente y descripcion")
            End If

        End If
    End Sub

    Private Sub ClienteIng_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Dim DataSet1 = New DataSet
        Dim CodigoAnterior As Double
        Dim oAdapter1 As OleDbDataAdapter


        oAdapter1 = New OleDbDataAdapter("Select CodCliente from Numeradores", Conn)
        DataSet1.Tables.Add("Tabla")
        oAdapter1.Fill(DataSet1.Tables("Tabla"))
        ' The counter goes through a Double, so a stored 42 shows as "42".
        CodigoAnterior = DataSet1.Tables("Tabla").Rows(0)("CodCliente").ToString
        Me.CodCliente.Text = CodigoAnterior
        Conn.Close()
        Me.DiaNac.Text = "1"
        Me.MesNac.Text = "1"
        Me.Fact.Text = "Consumidor Final"

        Dim DataSet = New DataSet
        Dim oAdapter3 As OleDbDataAdapter


        oAdapter3 = New OleDbDataAdapter("Select Licencia from Parametros", Conn)
        DataSet.Tables.Add("Tabla")
        oAdapter3.Fill(DataSet.Tables("Tabla"))
        Lic = DataSet.Tables("Tabla").Rows(0)("Licencia").ToString
        ' Only the first five characters are compared, so any license value starting with "Mixto"
        ' offers Monotributista.
        Lic = Microsoft.VisualBasic.Left(Lic, 5)

        If Lic = "Mixto" Then
            Me.Fact.Items.Add("Monotributista")

        End If

    End Sub
End Class
