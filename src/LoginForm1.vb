Imports System.Data.OleDb
Imports System.IO

Public Partial Class LoginForm1

    ''' <summary>
    ''' Value of the Web column from the first Parametros row, read during Load; it is passed to
    ''' MDIParent1 and, unless empty or "NO", used when the login is recorded through the API
    ''' client.
    ''' </summary>
    Private Web As String

    Private Sub Cancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cancel.Click
        Me.Close()
    End Sub

    Private Async Sub OK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OK.Click
        Dim dataAdapter As New OleDbDataAdapter("Select * from Usuarios where Usuario = ?", Conn)
        dataAdapter.SelectCommand.Parameters.AddWithValue("@Usuario", UsernameTextBox.Text)
        Dim dataSet As New DataSet()
        dataSet.Tables.Add("Tabla")
        dataAdapter.Fill(dataSet.Tables("Tabla"))
        ' A missing user and a wrong password show the same message, so the two cases look alike
        ' to the person logging in.
        If dataSet.Tables("Tabla").Rows.Count > 0 Then
            If PasswordTextBox.Text = dataSet.Tables("Tabla").Rows(0).Item("Contraseña").ToString Then
                ' The values shown on MDIParent1 all come from row 0, and the license text is
                ' copied from Label1, which Load filled.
                MDIParent1.Show()
                MDIParent1.Usuario.Text = dataSet.Tables("Tabla").Rows(0).Item("Usuario").ToString
                MDIParent1.NivelAcceso.Text = dataSet.Tables("Tabla").Rows(0).Item("Perfil").ToString
                MDIParent1.Licencia.Text = Label1.Text
                MDIParent1.Web = Web
                ' With Web equal to "" or "NO" no login event is sent; any other value causes an
                ' "INGRESO" event to be recorded with that user and profile.
                If Web <> "" And Web <> "NO" Then
                    Await DratezoApiClient.RegistrarControlUsuarioAsync(Web, dataSet.Tables("Tabla").Rows(0).Item("Usuario").ToString, dataSet.Tables("Tabla").Rows(0).Item("Perfil").ToString, "INGRESO")
                End If

                ' The form closes only after the awaited call has finished.
                Me.Close()
            Else
                MsgBox("Error en la contraseña o usuario")
            End If
        Else
            MsgBox("Error en la contraseña o usuario")
        End If

    End Sub

    Private Async Sub LoginForm1_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' config.txt beside the executable holds the database file name, with whitespace trimmed;
        ' without it, the relative name Datos.accdb is used.
        Dim archivoConfig As String = IO.Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "config.txt")
        Dim nombreBD As String = ""
        If IO.File.Exists(archivoConfig) Then
            nombreBD = IO.File.ReadAllText(archivoConfig).Trim()
        Else
            nombreBD = "Datos.accdb"
        End If
        ' The shared Conn must be assigned here, because OK_Click queries through it.
        Conn = New System.Data.OleDb.OleDbConnection(String.Format("Provider=Microsoft.ACE.OLEDB.12.0;Data Source={0};Jet OLEDB:Database Password=<DB_PASSWORD>", nombreBD))

        Dim cultureInfo As New System.Globalization.CultureInfo("es-ES")


        '' ' se le establece as las fechas el Calendar a dd/MM/yyyy 
        cultureInfo.DateTimeFormat.ShortDatePattern = "dd/MM/yyyy"


        '' '' se aplica la configuración cultural que deseamos
        System.Threading.Thread.CurrentThread.CurrentCulture = cultureInfo

        ' Login only proceeds past this check if this file exists; the first Parametros row then
        ' supplies the license text, the Web value and the Activo flag.
        If File.Exists("C:\gs32.dll") Then
            Dim dataAdapter As New OleDbDataAdapter("Select licencia, activo, Web from Parametros", Conn)
            Dim dataSet As New DataSet()
            dataSet.Tables.Add("Tabla")
            dataAdapter.Fill(dataSet.Tables("Tabla"))
            If dataSet.Tables("Tabla").Rows.Count > 0 Then
                Label1.Text = dataSet.Tables("Tabla").Rows(0).Item("Licencia").ToString
                Web = dataSet.Tables("Tabla").Rows(0).Item("Web").ToString
                If dataSet.Tables("Tabla").Rows(0).Item("Activo").ToString = "NO" Then
                    MsgBox("Error de licencia consulte al administrador")
                    Me.Close()
                End If
            End If
        Else
            MsgBox("Error de licencia consulte al administrador")
            Me.Close()
        End If

        '---- Autenticar con la API ----
        Await DratezoApiClient.IniciarSesionAsync("Sistema", "<API_PASSWORD>")

        '---- Verificar licencia automáticamente ----
        Dim resL = Await DratezoApiClient.VerificarLicenciaAsync(Label1.Text)
        ' If the API call fails, only a warning with its message is shown and the form stays open.
        If Not resL.Exitoso Then
            MessageBox.Show($"Advertencia: {resL.Mensaje}", "Sin Conexión",
                MessageBoxButtons.OK, MessageBoxIcon.Warning)
        Else
            ' Builds an UPDATE in the shared SQL variable that sets Activo to 'NO' on every
            ' Parametros row, then calls Conectarse before closing.
            If Not resL.Existe Or Not resL.EstaActiva Then
                MsgBox("Error de licencia. Consultar Administrador")
                SQL = "UPDATE Parametros SET "
                SQL += "Activo = 'NO'"
                Call Conectarse()
                Me.Close()
            End If
        End If

    End Sub
End Class
