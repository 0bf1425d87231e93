' Stand-in for the Access/ACE OleDb provider's SQL dialect, replaced by SQLite: translates the
' program's Access statements, converts the values they carry, reads results back with Access's
' types, and loads an Excel workbook (ExcelDataReader) into an in-memory SQLite database.
Option Strict On
Imports System.Collections.Generic
Imports System.Globalization
Imports System.IO
Imports System.Linq
Imports System.Text.RegularExpressions
Imports ExcelDataReader
Imports Mono.Data.Sqlite

Namespace Global.System.Data.OleDb

    ''' <summary>
    ''' Dates are stored as ISO text ("yyyy-MM-dd", with " HH:mm:ss" when there is a time) in columns
    ''' declared DATETIME, money as REAL, whole numbers as INTEGER. Each value of a statement (a
    ''' ? or @name parameter, a 'text' or #MM/dd/yyyy# literal) becomes a SQLite parameter, converted
    ''' by the kind of the column it is assigned to, inserted into or compared with: es-ES date text
    ''' (dd/MM/yyyy [H:mm:ss]) and DateTime to ISO text, es-ES number text ("1.234,56") to a number.
    ''' </summary>
    Friend Module AccessSql
        Private ReadOnly Es As CultureInfo = CultureInfo.GetCultureInfo("es-ES")
        ' 'text', #date#, [name], "name", words (with dots, or @name), two-char operators, any other char
        Private ReadOnly Tokens As New Regex("'(?:[^']|'')*'|#[^#]*#|\[[^\]]*\]|""[^""]*""|@?[\w.]+|<=|>=|<>|!=|\S")
        Private ReadOnly Operators As String() = {"=", "<", ">", "<=", ">=", "<>", "!=", "+", "-", "*", "/", "like"}

        ''' <summary>D date, N number, I whole number, T text, ? unknown, from a declared column type.</summary>
        Friend Function KindOf(declared As String) As Char
            Dim t = If(declared, "").ToUpperInvariant()
            If t.Contains("DATE") OrElse t.Contains("TIME") Then Return "D"c
            If t.Contains("INT") Then Return "I"c
            If {"REAL", "DOUB", "FLOA", "NUM", "DEC", "CURR", "MONEY"}.Any(Function(x) t.Contains(x)) Then Return "N"c
            If t.Contains("CHAR") OrElse t.Contains("TEXT") OrElse t.Contains("CLOB") Then Return "T"c
            Return "?"c
        End Function

        Private Function Unquote(name As String) As String
            Return If(name.Length > 1 AndAlso (name(0) = "["c OrElse name(0) = """"c), name.Substring(1, name.Length - 2), name)
        End Function

        ''' <summary>Column name -> kind for a table or view (empty when there is none).</summary>
        Private Function ColumnKinds(conn As OleDbConnection, table As String) As Dictionary(Of String, Char)
            Dim kinds As Dictionary(Of String, Char) = Nothing
            If conn.Kinds.TryGetValue(table, kinds) Then Return kinds
            kinds = New Dictionary(Of String, Char)(StringComparer.OrdinalIgnoreCase)
            Using c = conn.Db.CreateCommand()
                c.CommandText = "PRAGMA table_info(""" & table.Replace("""", """""") & """)"
                Using r = c.ExecuteReader()
                    While r.Read()
                        kinds(r.GetString(1)) = KindOf(If(r.IsDBNull(2), "", r.GetString(2)))
                    End While
                End Using
            End Using
            If kinds.Count > 0 Then conn.Kinds(table) = kinds
            Return kinds
        End Function

        Friend Function Translate(sql As String, values As OleDbParameterCollection, conn As OleDbConnection) As SqliteCommand
            Dim t = Tokens.Matches(If(sql, "")).Cast(Of Match)().Select(Function(m) m.Value).ToList()
            If t.Count = 0 Then Throw New InvalidOperationException("Command text was not set for the command object.")
            Dim lower = t.Select(Function(x) x.ToLowerInvariant()).ToList()
            Dim cmd = conn.Db.CreateCommand()
            If t.Count > 1 AndAlso lower(0) = "delete" AndAlso t(1) = "*" Then t.RemoveAt(1) : lower.RemoveAt(1) ' DELETE * FROM
            Dim at = lower.FindIndex(Function(x) x = "from" OrElse x = "into" OrElse x = "update")
            Dim cols = If(at >= 0 AndAlso at + 1 < t.Count, ColumnKinds(conn, Unquote(t(at + 1))), New Dictionary(Of String, Char))
            Dim kindOfCol = Function(name As String) As Char
                                Dim k As Char
                                name = Unquote(name)
                                If cols.TryGetValue(name, k) OrElse cols.TryGetValue(name.Substring(name.LastIndexOf("."c) + 1), k) Then Return k
                                Return "?"c
                            End Function
            ' INSERT INTO t (c1, c2, ...) VALUES (v1, v2, ...): the n-th value goes to the n-th column.
            Dim insertCols As New List(Of String)
            Dim valuesAt = If(lower(0) = "insert", lower.IndexOf("values"), -1)
            For j = at + 2 To valuesAt - 1
                If t(j) <> "(" AndAlso t(j) <> ")" AndAlso t(j) <> "," Then insertCols.Add(t(j))
            Next
            Dim p = 0, depth = 0, slot = 0
            For i = 0 To t.Count - 1
                Dim tok = t(i), kind = "?"c
                If valuesAt >= 0 AndAlso i > valuesAt Then
                    If tok = "(" Then depth += 1
                    If tok = ")" Then depth -= 1
                    If tok = "," AndAlso depth = 1 Then slot += 1
                    If slot < insertCols.Count Then kind = kindOfCol(insertCols(slot))
                ElseIf i >= 1 AndAlso lower(i - 1) = "like" Then
                    kind = "L"c
                ElseIf i >= 2 AndAlso Operators.Contains(lower(i - 1)) Then
                    kind = kindOfCol(t(i - 2))
                End If
                Dim value As Object
                Select Case tok(0)
                    Case "'"c
                        value = tok.Substring(1, tok.Length - 2).Replace("''", "'")
                    Case "#"c
                        value = Date.Parse(tok.Trim("#"c), CultureInfo.InvariantCulture)
                    Case "?"c, "@"c
                        If p >= values.Count Then Throw New InvalidOperationException("No value given for one or more required parameters.")
                        value = values.Items(p).Value
                        p += 1
                    Case Else
                        ' A qualified column of a view, e.g. CVentas's "Ventas.Fecha", is quoted whole.
                        If Char.IsLetter(tok(0)) AndAlso tok.Contains(".") AndAlso cols.ContainsKey(tok) Then t(i) = """" & cols.Keys.First(Function(x) x.Equals(tok, StringComparison.OrdinalIgnoreCase)) & """"
                        Continue For
                End Select
                t(i) = "@p" & cmd.Parameters.Count
                cmd.Parameters.Add(New SqliteParameter(t(i), ToDb(value, kind)))
            Next
            cmd.CommandText = String.Join(" ", t)
            Return cmd
        End Function

        Private Function IsoDate(d As Date) As String
            Return d.ToString(If(d.TimeOfDay = TimeSpan.Zero, "yyyy-MM-dd", "yyyy-MM-dd HH:mm:ss"), CultureInfo.InvariantCulture)
        End Function

        ''' <summary>es-ES number text ("1.234,56", "1500,5", "5"; "1.5" as written) to Double; blank to Null; else as it is.</summary>
        Private Function ParseNumber(s As String) As Object
            s = s.Trim()
            If s = "" Then Return DBNull.Value
            Dim culture = If(s.Contains(",") OrElse Regex.IsMatch(s, "^-?\d{1,3}(\.\d{3})+$"), Es, CultureInfo.InvariantCulture)
            Dim d As Double
            If Double.TryParse(s, NumberStyles.Number, culture, d) Then Return d
            Return s
        End Function

        Private Function ToDb(v As Object, kind As Char) As Object
            If v Is Nothing OrElse TypeOf v Is DBNull Then Return DBNull.Value
            Dim s = TryCast(v, String)
            Select Case kind
                Case "D"c
                    If s IsNot Nothing Then
                        If s.Trim() = "" Then Return DBNull.Value
                        Dim d As Date
                        If Not Date.TryParse(s, Es, DateTimeStyles.None, d) Then Throw New InvalidCastException("Data type mismatch in criteria expression.")
                        Return IsoDate(d)
                    End If
                Case "N"c, "I"c
                    If s IsNot Nothing Then Return ParseNumber(s)
                Case "T"c, "L"c
                    If s Is Nothing Then Return Convert.ToString(v, CultureInfo.CurrentCulture)
            End Select
            If TypeOf v Is Date Then Return IsoDate(CDate(v))
            If TypeOf v Is Decimal Then Return CDbl(v)
            Return v
        End Function

        ''' <summary>Adds the reader's rows to the table: DATETIME columns as Date, REAL as Double,
        ''' INTEGER as Long, text as String.</summary>
        Friend Function Load(r As SqliteDataReader, table As DataTable) As Integer
            Dim n = r.FieldCount
            Dim kinds(n - 1) As Char, cols(n - 1) As DataColumn
            For i = 0 To n - 1
                kinds(i) = KindOf(r.GetDataTypeName(i))
                Dim colType = If(kinds(i) = "D"c, GetType(Date), If(kinds(i) = "N"c, GetType(Double), If(kinds(i) = "I"c, GetType(Long), If(kinds(i) = "T"c, GetType(String), GetType(Object)))))
                cols(i) = If(table.Columns(r.GetName(i)), table.Columns.Add(r.GetName(i), colType))
            Next
            Dim count = 0
            table.BeginLoadData()
            While r.Read()
                Dim row = table.NewRow()
                For i = 0 To n - 1
                    row(cols(i)) = ReadValue(r, i, kinds(i))
                Next
                table.Rows.Add(row)
                count += 1
            End While
            table.EndLoadData()
            Return count
        End Function

        Private Function ReadValue(r As SqliteDataReader, i As Integer, kind As Char) As Object
            If r.IsDBNull(i) Then Return DBNull.Value
            Try
                Select Case kind
                    Case "D"c
                        Dim d As Date
                        Return If(Date.TryParse(r.GetString(i), Es, DateTimeStyles.None, d), CObj(d), DBNull.Value)
                    Case "N"c : Return r.GetDouble(i)
                    Case "I"c : Return r.GetInt64(i)
                End Select
                Return r.GetValue(i)
            Catch ex As InvalidCastException
                ' Text left in a number column: read it as es-ES number text, or as Null.
                Dim v = ParseNumber(r.GetString(i))
                If Not TypeOf v Is Double Then Return DBNull.Value
                Return If(kind = "I"c, CObj(CLng(v)), v)
            End Try
        End Function

        ''' <summary>Each sheet becomes a table named like Jet names it ("Sheet$"), its first row giving
        ''' the column names (Jet's HDR=Yes), its cells stored as the text they show in the current
        ''' culture (what IMEX=1 values give with ToString).</summary>
        Friend Sub LoadWorkbook(file As String, db As SqliteConnection)
            Using s = IO.File.Open(file, FileMode.Open, FileAccess.Read, FileShare.ReadWrite), x = ExcelReaderFactory.CreateReader(s)
                Do
                    Dim insert As SqliteCommand = Nothing
                    While x.Read()
                        Dim cells = Enumerable.Range(0, x.FieldCount).Select(Function(i) x.GetValue(i)).ToArray()
                        If cells.Length = 0 Then Continue While
                        If insert Is Nothing Then
                            Dim names = cells.Select(Function(c, i) If(c Is Nothing OrElse c.ToString().Trim() = "", "F" & (i + 1), c.ToString().Trim())).ToList()
                            names = names.Select(Function(c, i) If(names.FindIndex(Function(o) o.Equals(c, StringComparison.OrdinalIgnoreCase)) < i, "F" & (i + 1), c)).ToList()
                            Dim table = """" & (x.Name & "$").Replace("""", """""") & """"
                            Using c = db.CreateCommand()
                                c.CommandText = "CREATE TABLE " & table & " (" & String.Join(", ", names.Select(Function(c2) """" & c2.Replace("""", """""") & """ TEXT")) & ")"
                                c.ExecuteNonQuery()
                            End Using
                            insert = db.CreateCommand()
                            insert.CommandText = "INSERT INTO " & table & " VALUES (" & String.Join(", ", names.Select(Function(c2, i) "@c" & i)) & ")"
                        ElseIf cells.Any(Function(c) c IsNot Nothing AndAlso c.ToString() <> "") Then
                            insert.Parameters.Clear()
                            For i = 0 To cells.Length - 1
                                insert.Parameters.Add(New SqliteParameter("@c" & i, If(cells(i) Is Nothing, CObj(DBNull.Value), Convert.ToString(cells(i), CultureInfo.CurrentCulture))))
                            Next
                            insert.ExecuteNonQuery()
                        End If
                    End While
                    If insert IsNot Nothing Then insert.Dispose()
                Loop While x.NextResult()
            End Using
        End Sub
    End Module

End Namespace
