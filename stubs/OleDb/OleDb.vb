' Stand-in for System.Data.OleDb, the Access/ACE OleDb provider (Datos.accdb), replaced by SQLite
' through Mono.Data.Sqlite; a workbook opened as "Excel 8.0" is read with ExcelDataReader instead.
' Only the members the program calls are here; AccessSql.vb translates the Access dialect.
Option Strict On
Imports System.Collections.Generic
Imports System.IO
Imports System.Text.RegularExpressions
Imports Mono.Data.Sqlite

Namespace Global.System.Data.OleDb

    Public Enum OleDbType
        Empty = 0
        [Date] = 7
    End Enum

    ''' <summary>"Data Source=" names the database file (relative to the current directory), or the
    ''' workbook when the connection string says Excel; each Open opens SQLite anew.</summary>
    Public Class OleDbConnection
        Implements IDisposable
        Private ReadOnly Source As String
        Private ReadOnly IsExcel As Boolean
        Friend Db As SqliteConnection
        ' Column kinds per table or view, see AccessSql.KindOf.
        Friend ReadOnly Kinds As New Dictionary(Of String, Dictionary(Of String, Char))(StringComparer.OrdinalIgnoreCase)

        Public Sub New(connectionString As String)
            Source = Regex.Match(connectionString, "data source\s*=\s*([^;]*)", RegexOptions.IgnoreCase).Groups(1).Value.Trim().Trim(""""c, "'"c)
            IsExcel = Regex.IsMatch(connectionString, "extended properties\s*=\s*['""]?\s*excel", RegexOptions.IgnoreCase)
        End Sub

        Public ReadOnly Property State As ConnectionState
            Get
                Return If(Db Is Nothing, ConnectionState.Closed, ConnectionState.Open)
            End Get
        End Property

        Public Sub Open()
            If Db IsNot Nothing Then Throw New InvalidOperationException("The connection was not closed. The connection's current state is open.")
            Dim file = Path.GetFullPath(Source)
            If Not IO.File.Exists(file) Then Throw New FileNotFoundException("Could not find file '" & file & "'.", file)
            Dim cs As New SqliteConnectionStringBuilder With {.DataSource = If(IsExcel, ":memory:", file)}
            Db = New SqliteConnection(cs.ToString())
            Db.Open()
            If IsExcel Then AccessSql.LoadWorkbook(file, Db)
        End Sub

        Public Sub Close()
            If Db Is Nothing Then Return
            Db.Dispose()
            Db = Nothing
        End Sub

        Public Sub Dispose() Implements IDisposable.Dispose
            Close()
        End Sub
    End Class

    Public Class OleDbCommand
        Implements IDisposable
        Public Property CommandText As String
        Public Property CommandType As CommandType = System.Data.CommandType.Text
        Public Property Connection As OleDbConnection
        Public ReadOnly Property Parameters As New OleDbParameterCollection

        Public Sub New()
        End Sub

        Public Sub New(cmdText As String, connection As OleDbConnection)
            CommandText = cmdText
            Me.Connection = connection
        End Sub

        Public Function ExecuteNonQuery() As Integer
            Using c = Prepare("ExecuteNonQuery")
                Return c.ExecuteNonQuery()
            End Using
        End Function

        Friend Function Prepare(method As String) As SqliteCommand
            If Connection Is Nothing OrElse Connection.Db Is Nothing Then
                Throw New InvalidOperationException(method & " requires an open and available Connection. The connection's current state is closed.")
            End If
            Return AccessSql.Translate(CommandText, Parameters, Connection)
        End Function

        Public Sub Dispose() Implements IDisposable.Dispose
        End Sub
    End Class

    ''' <summary>Parameters are bound by position to the statement's ? (or @name) marks; names are ignored.</summary>
    Public Class OleDbParameterCollection
        Friend ReadOnly Items As New List(Of OleDbParameter)

        Public ReadOnly Property Count As Integer
            Get
                Return Items.Count
            End Get
        End Property

        Public Function Add(value As OleDbParameter) As OleDbParameter
            Items.Add(value)
            Return value
        End Function

        Public Function Add(parameterName As String, dbType As OleDbType) As OleDbParameter
            Return Add(New OleDbParameter(parameterName, Nothing) With {.OleDbType = dbType})
        End Function

        Public Function AddWithValue(parameterName As String, value As Object) As OleDbParameter
            Return Add(New OleDbParameter(parameterName, value))
        End Function

        Public Sub Clear()
            Items.Clear()
        End Sub
    End Class

    Public Class OleDbParameter
        Public Property ParameterName As String
        Public Property OleDbType As OleDbType
        Public Property Value As Object

        Public Sub New(name As String, value As Object)
            ParameterName = name
            Me.Value = value
        End Sub
    End Class

    Public Class OleDbDataAdapter
        Public Property SelectCommand As OleDbCommand

        Public Sub New(selectCommandText As String, selectConnection As OleDbConnection)
            SelectCommand = New OleDbCommand(selectCommandText, selectConnection)
        End Sub

        ''' <summary>Adds the rows to the table (and any missing columns); a closed connection is
        ''' opened and closed again, an open one is left open.</summary>
        Public Function Fill(dataTable As DataTable) As Integer
            Dim conn = SelectCommand.Connection
            Dim opened = conn IsNot Nothing AndAlso conn.State = ConnectionState.Closed
            If opened Then conn.Open()
            Try
                Using c = SelectCommand.Prepare("Fill"), r = c.ExecuteReader()
                    Return AccessSql.Load(r, dataTable)
                End Using
            Finally
                If opened Then conn.Close()
            End Try
        End Function

        ''' <summary>Fills the DataSet's table "Table", as OleDb does.</summary>
        Public Function Fill(dataSet As DataSet) As Integer
            Return Fill(If(dataSet.Tables("Table"), dataSet.Tables.Add("Table")))
        End Function
    End Class

    ''' <summary>Declared by the program, never used.</summary>
    Public NotInheritable Class OleDbDataReader
        Private Sub New()
        End Sub
    End Class

End Namespace
