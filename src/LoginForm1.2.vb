Imports System.IO
Imports System.Data.OleDb
Imports MySql.Data.MySqlClient
Imports MySql.Data.Types
Imports System.Math

Partial Class LoginForm1
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Looks up the typed user name through a positional OleDb parameter, compares the password box
    ''' with the Contraseña column of the first matching row, and on a match shows MDIParent1,
    ''' copies user, profile and license into it, then closes this form.
    ''' </summary>
    Private Sub OK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OK.Click
        Dim Aux As OleDbDataAdapter
        Dim MiDataSet As DataSet
        Aux = New OleDb.OleDbDataAdapter("Select * from Usuarios where Usuario = ?", Conn)
        Aux.SelectCommand.Parameters.AddWithValue("?", UsernameTextBox.Text)
        MiDataSet = New DataSet
        MiDataSet.Tables.Add("Tabla")
        'Hace la consulta
        Aux.Fill(MiDataSet.Tables("Tabla"))
        ' Determinar si el usuario existe
        If MiDataSet.Tables("Tabla").Rows.Count > 0 Then
            ' Only row 0 is checked, so if user names repeat, whichever row the provider returns
            ' first decides; the test is exact, case-sensitive string equality.
            If PasswordTextBox.Text = MiDataSet.Tables("Tabla").Rows(0).Item("Contraseña").ToString Then
                MDIParent1.Show()
                MDIParent1.Usuario.Text = MiDataSet.Tables("Tabla").Rows(0).Item("Usuario").ToString
                MDIParent1.NivelAcceso.Text = MiDataSet.Tables("Tabla").Rows(0).Item("Perfil").ToString
                ' Label1 is filled by LoginForm1_Load, so the license shown here is the one read
                ' from Parametros at startup.
                MDIParent1.Licencia.Text = Label1.Text
                Me.Close()
            Else
                MsgBox("Error en la contraseña o usuario")
            End If
        Else
            ' Both failure branches show the same message, so an unknown user and a wrong password
            ' look alike.
            MsgBox("Error en la contraseña o usuario")

        End If
    End Sub

    Private Sub Cancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cancel.Click

        Close()
    End Sub

    ''' <summary>
    ''' Licensing runs in two stages: the local Parametros row, gated by the presence of that file,
    ''' then a remote MySQL licencias row looked up by the same license name.
    ''' </summary>
    Private Sub LoginForm1_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        If File.Exists("C:\gs32.dll") Then
            Dim Aux As OleDbDataAdapter
            Dim DataSetParametros As DataSet
            Aux = New OleDb.OleDbDataAdapter("Select licencia, activo from Parametros", Conn)
            DataSetParametros = New DataSet
            DataSetParametros.Tables.Add("Tabla")
            'Hace la consulta
            Aux.Fill(DataSetParametros.Tables("Tabla"))
            ' Determinar si el parametro existe
            If DataSetParametros.Tables("Tabla").Rows.Count > 0 Then
                ' This value becomes the @nombre parameter of the MySQL lookup below.
                Label1.Text = DataSetParametros.Tables("Tabla").Rows(0).Item("Licencia").ToString
                If DataSetParametros.Tables("Tabla").Rows(0).Item("Activo").ToString = "NO" Then
                    MsgBox("Error de licencia consulte al administrador")
                    Me.Close()
                End If
            End If
        Else
            MsgBox("Error de licencia consulte al administrador")
            Me.Close()

        End If

        'validar si deja utilizar el sistema
        On Error GoTo Salir:

        ' Because of the On Error above, any failure opening the connection or filling the table
        ' jumps to Salir and ends the handler silently.
        AbrirConexion()
        Dim MiDataSet As DataSet
        Comando = New MySqlCommand("Select * from licencias where nombre = @nombre", ConexionMySQL)
        Comando.Parameters.AddWithValue("@nombre", Label1.Text)
        adaptador = New MySqlDataAdapter(Comando)
        MiDataSet = New DataSet
        MiDataSet.Tables.Add("Tabla")
        adaptador.Fill(MiDataSet.Tables("Tabla"))

        If MiDataSet.Tables("Tabla").Rows.Count > 0 Then
            If MiDataSet.Tables("Tabla").Rows(0).Item("Activo").ToString = "NO" Then
                MsgBox("Error de licencia. Consultar Administrador")
                'Activo
                SQL = "UPDATE Parametros SET "
                ' The SQL text sets Activo to 'NO' in every Parametros row, a value the local
                ' check above rejects.
                SQL = SQL & "Activo" & " = " & "'NO'"
                Conectarse()
                Close()
            End If
        Else
            ' A license name missing from licencias is handled like an inactive one.
            MsgBox("Error de licencia. Consultar Administrador")
            Me.Close()
        End If
Salir:
    End Sub

End Class
