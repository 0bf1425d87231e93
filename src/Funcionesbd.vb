Imports System.Data.OleDb
Module Funcionesbd
    Public Conn As New System.Data.OleDb.OleDbConnection("Provider=Microsoft.ACE.OLEDB.12.0;Data Source=Datos.accdb;Jet OLEDB:Database Password=YOUR_DB_PASSWORD")
    Public cmd As New OleDbCommand
    Public dr As OleDbDataReader
    Public SQL, Cli, Vencimiento As String
    Public l As LoginClass
    Public Tok, Sig As String
    ''' <summary>
    ''' Runs whatever statement is in SQL as a non-query, using the shared cmd and any parameters
    ''' the caller already placed on it. The connection is closed afterwards even if execution
    ''' throws.
    ''' </summary>
    Sub Conectarse()
        Conn.Open()
        Try
            cmd.CommandType = CommandType.Text
            cmd.Connection = Conn
            cmd.CommandText = SQL
            cmd.ExecuteNonQuery()
        Finally
            Conn.Close()
        End Try
    End Sub
End Module
