Imports MySql.Data.MySqlConnection
Imports MySql.Data.MySqlClient
Imports System.Data
Module Conexion
    Public ConexionMySQL As MySqlConnection
    ' The MySQL server, user and password come from the connection string "MySql" in the program's .config file.
    Public ConexionCadena As String = Configuration.ConfigurationManager.ConnectionStrings("MySql").ConnectionString
    Public Comando As MySqlCommand
    Public adaptador As MySqlDataAdapter
    Public da As MySqlDataAdapter
    Public ds As DataSet
    ''' <summary>
    ''' Each call builds a new connection and replaces ConexionMySQL. An exception from Open is
    ''' passed on to the caller.
    ''' </summary>
    Public Sub AbrirConexion()
        ConexionMySQL = New MySqlConnection(ConexionCadena)
        ConexionMySQL.Open()

    End Sub

End Module
