' Part of the SQL Server stand-in: runs T-SQL on PostgreSQL. It bridges only what the program's T-SQL
' needs: + joining text, MONTH/YEAR/DAY, whole-number columns LIKE'd against text, case-insensitive text
' (the schema's character types become citext), date literals read month before day (DateStyle MDY),
' the schema's types, column names in the case the query or the schema wrote them, CREATE PROCEDURE
' kept and run when a client calls the procedure, and the rows of a one-table SELECT without ORDER BY in
' the order of the table's primary key.
Imports System.Collections.Concurrent
Imports System.Text.RegularExpressions
Imports Npgsql
Imports NpgsqlTypes

Public Class Column
    Public Name As String
    Public Type As Type
    Public Scale As Integer
End Class

' What one statement gives back: a result set (Columns not Nothing) or a count of changed rows.
Public Class Result
    Public Columns As List(Of Column)
    Public Rows As New List(Of Object())
    Public RowsAffected As Integer = -1
End Class

Public Class Parameter
    Public Name As String
    Public Value As Object
End Class

Public Module Database

    Public PgBase As String = "Host=127.0.0.1;Port=5433;Username=postgres"

    ' Identifier spellings of the schema, by lower-case name (PostgreSQL folds them to lower case).
    Private ReadOnly Spellings As New ConcurrentDictionary(Of String, String)
    Private spellingsLoaded As Boolean

    Private ReadOnly Bootstrap As String() = {
        "CREATE EXTENSION IF NOT EXISTS citext",
        "CREATE TABLE tds_names (lower text PRIMARY KEY, name text NOT NULL)",
        "CREATE TABLE tds_procedures (name citext PRIMARY KEY, params text NOT NULL, body text NOT NULL)",
        "CREATE FUNCTION month(timestamp) RETURNS integer LANGUAGE sql IMMUTABLE AS 'SELECT extract(month FROM $1)::integer'",
        "CREATE FUNCTION year(timestamp) RETURNS integer LANGUAGE sql IMMUTABLE AS 'SELECT extract(year FROM $1)::integer'",
        "CREATE FUNCTION day(timestamp) RETURNS integer LANGUAGE sql IMMUTABLE AS 'SELECT extract(day FROM $1)::integer'",
        "CREATE FUNCTION tds_int_like(integer, text) RETURNS boolean LANGUAGE sql IMMUTABLE AS 'SELECT $1::text LIKE $2'",
        "CREATE OPERATOR ~~ (LEFTARG = integer, RIGHTARG = text, FUNCTION = tds_int_like)",
        "CREATE OPERATOR + (LEFTARG = text, RIGHTARG = text, FUNCTION = textcat)"}

    Public Function Connect(ByVal database As String) As NpgsqlConnection
        Dim con As New NpgsqlConnection(PgBase & ";Database=" & database.ToLowerInvariant())
        con.Open()
        SyncLock Spellings
            If Not spellingsLoaded Then
                Using cmd As New NpgsqlCommand("SELECT lower, name FROM tds_names", con), reader = cmd.ExecuteReader()
                    While reader.Read()
                        Spellings(reader.GetString(0)) = reader.GetString(1)
                    End While
                End Using
                spellingsLoaded = True
            End If
        End SyncLock
        Return con
    End Function

    ' Creates the database and loads the schema file into it, unless the database exists already.
    Public Sub EnsureDatabase(ByVal database As String, ByVal schemaFile As String)
        Dim name = database.ToLowerInvariant()
        Using admin As New NpgsqlConnection(PgBase & ";Database=postgres")
            admin.Open()
            Using check As New NpgsqlCommand("SELECT 1 FROM pg_database WHERE datname = @name", admin)
                check.Parameters.AddWithValue("name", name)
                If check.ExecuteScalar() IsNot Nothing Then Return
            End Using
            Using create As New NpgsqlCommand("CREATE DATABASE """ & name & """", admin)
                create.ExecuteNonQuery()
            End Using
            Using setStyle As New NpgsqlCommand("ALTER DATABASE """ & name & """ SET datestyle = 'ISO, MDY'", admin)
                setStyle.ExecuteNonQuery()
            End Using
        End Using
        Try
            Using con As New NpgsqlConnection(PgBase & ";Database=" & name)
                con.Open()
                For Each statement In Bootstrap
                    Using cmd As New NpgsqlCommand(statement, con)
                        cmd.ExecuteNonQuery()
                    End Using
                Next
                ' Connections opened later take citext as text only when the type list is read again.
                con.ReloadTypes()
            End Using
            Using con = Connect(database)
                Dim batch As New StringBuilder
                For Each line In IO.File.ReadAllLines(schemaFile).Concat({"GO"})
                    If line.Trim().Equals("GO", StringComparison.OrdinalIgnoreCase) Then
                        If batch.ToString().Trim() <> "" Then Execute(con, batch.ToString(), New List(Of Parameter))
                        batch.Clear()
                    Else
                        batch.AppendLine(line)
                    End If
                Next
            End Using
        Catch
            ' A database that did not load whole is dropped, so that the next start loads it anew.
            NpgsqlConnection.ClearAllPools()
            Using admin As New NpgsqlConnection(PgBase & ";Database=postgres")
                admin.Open()
                Using drop As New NpgsqlCommand("DROP DATABASE """ & name & """", admin)
                    drop.ExecuteNonQuery()
                End Using
            End Using
            Throw
        End Try
        Console.WriteLine("Loaded " & schemaFile & " into " & name)
    End Sub

    ' Runs one batch (or a procedure call) and gives back one Result per statement.
    Public Function Execute(ByVal con As NpgsqlConnection, ByVal sql As String, ByVal parameters As List(Of Parameter)) As List(Of Result)
        Dim proc = Regex.Match(sql, "^\s*CREATE\s+PROC(?:EDURE)?\s+(?:\[?dbo\]?\.)?\[?(\w+)\]?(.*?)\bAS\b(.*)$", RegexOptions.IgnoreCase Or RegexOptions.Singleline)
        If proc.Success Then
            Using cmd As New NpgsqlCommand("INSERT INTO tds_procedures (name, params, body) VALUES (@n, @p, @b) ON CONFLICT (name) DO UPDATE SET params = @p, body = @b", con)
                cmd.Parameters.AddWithValue("n", proc.Groups(1).Value)
                cmd.Parameters.AddWithValue("p", proc.Groups(2).Value.Trim())
                cmd.Parameters.AddWithValue("b", proc.Groups(3).Value.Trim())
                cmd.ExecuteNonQuery()
            End Using
            Return New List(Of Result)
        End If
        If Regex.IsMatch(sql, "\bCREATE\s+TABLE\b", RegexOptions.IgnoreCase) Then
            RememberSpellings(con, sql)
            sql = Regex.Replace(sql, "\b(n?varchar|n?char)\s*\(\s*(\d+|max)\s*\)", "citext", RegexOptions.IgnoreCase)
            sql = Regex.Replace(sql, "\bdatetime\b", "timestamp(3)", RegexOptions.IgnoreCase)
        End If

        Dim results As New List(Of Result)
        Using cmd As New NpgsqlCommand(KeyOrder(con, sql), con)
            For Each p In parameters
                cmd.Parameters.Add(ToNpgsql(p))
            Next
            Using reader = cmd.ExecuteReader()
                Do
                    If reader.FieldCount > 0 Then
                        Dim result As New Result With {.Columns = New List(Of Column)}
                        Dim schema = reader.GetColumnSchema()
                        For i = 0 To reader.FieldCount - 1
                            result.Columns.Add(New Column With {
                                .Name = Spelling(reader.GetName(i), sql),
                                .Type = If(reader.GetFieldType(i) Is GetType(DateOnly), GetType(DateTime), reader.GetFieldType(i)),
                                .Scale = If(schema(i).NumericScale, 4)})
                        Next
                        While reader.Read()
                            Dim values(reader.FieldCount - 1) As Object
                            reader.GetValues(values)
                            For i = 0 To values.Length - 1
                                If TypeOf values(i) Is DateOnly Then values(i) = CType(values(i), DateOnly).ToDateTime(TimeOnly.MinValue)
                            Next
                            result.Rows.Add(values)
                        End While
                        results.Add(result)
                    End If
                Loop While reader.NextResult()
                reader.Close()
                If reader.RecordsAffected >= 0 Then results.Add(New Result With {.RowsAffected = reader.RecordsAffected})
            End Using
        End Using
        Return results
    End Function

    ' The primary key columns of each table, by lower-case table name ("" when it has none).
    Private ReadOnly PrimaryKeys As New ConcurrentDictionary(Of String, String)

    ' SQL Server gives the rows of a one-table SELECT without ORDER BY in the order of the table's
    ' clustered primary key, PostgreSQL in storage order; such a query is given the key order.
    Private Function KeyOrder(ByVal con As NpgsqlConnection, ByVal sql As String) As String
        Dim m = Regex.Match(sql, "^\s*SELECT\s+(?!DISTINCT\b)([^;]*?)\s+FROM\s+\[?(\w+)\]?(\s+WHERE\s[^;]*)?\s*;?\s*$", RegexOptions.IgnoreCase Or RegexOptions.Singleline)
        If Not m.Success OrElse Regex.IsMatch(m.Groups(1).Value & m.Groups(3).Value, "\b(SELECT|ORDER|GROUP|UNION|JOIN)\b|\b(COUNT|SUM|MAX|MIN|AVG)\s*\(", RegexOptions.IgnoreCase) Then Return sql
        Dim key = PrimaryKeys.GetOrAdd(m.Groups(2).Value.ToLowerInvariant(), Function(table)
            Using cmd As New NpgsqlCommand("SELECT a.attname FROM pg_index i JOIN pg_attribute a ON a.attrelid = i.indrelid AND a.attnum = ANY(i.indkey) " &
                                           "WHERE i.indisprimary AND i.indrelid = to_regclass(@t) ORDER BY array_position(i.indkey::int2[], a.attnum)", con)
                cmd.Parameters.AddWithValue("t", table)
                Dim columns As New List(Of String)
                Using reader = cmd.ExecuteReader()
                    While reader.Read()
                        columns.Add(reader.GetString(0))
                    End While
                End Using
                Return String.Join(", ", columns)
            End Using
        End Function)
        Return If(key = "", sql, sql.TrimEnd().TrimEnd(";"c) & " ORDER BY " & key)
    End Function

    ' A call of a procedure that a CREATE PROCEDURE batch stored: its body runs with the call's parameters.
    Public Function CallProcedure(ByVal con As NpgsqlConnection, ByVal name As String, ByVal parameters As List(Of Parameter)) As List(Of Result)
        Dim body As String
        Using cmd As New NpgsqlCommand("SELECT body FROM tds_procedures WHERE name = @n", con)
            cmd.Parameters.AddWithValue("n", Regex.Replace(name, "^(\[?dbo\]?\.)", "", RegexOptions.IgnoreCase).Trim("["c, "]"c))
            body = TryCast(cmd.ExecuteScalar(), String)
        End Using
        If body Is Nothing Then Throw New TdsError(2812, "Could not find stored procedure '" & name & "'.")
        Return Execute(con, body, parameters)
    End Function

    Private Function ToNpgsql(ByVal p As Parameter) As NpgsqlParameter
        Dim name = p.Name.TrimStart("@"c)
        Select Case True
            Case p.Value Is Nothing OrElse TypeOf p.Value Is DBNull
                Return New NpgsqlParameter(Of String) With {.ParameterName = name, .NpgsqlDbType = NpgsqlDbType.Unknown, .Value = DBNull.Value}
            Case TypeOf p.Value Is String
                ' Untyped, so that PostgreSQL reads the text as the column it meets needs, as SQL Server converts it.
                Return New NpgsqlParameter(Of String) With {.ParameterName = name, .NpgsqlDbType = NpgsqlDbType.Unknown, .TypedValue = CStr(p.Value)}
            Case TypeOf p.Value Is Boolean
                Return New NpgsqlParameter(name, NpgsqlDbType.Integer) With {.Value = If(CBool(p.Value), 1, 0)}
            Case TypeOf p.Value Is DateTime
                Return New NpgsqlParameter(name, NpgsqlDbType.Timestamp) With {.Value = p.Value}
            Case Else
                Return New NpgsqlParameter(name, p.Value)
        End Select
    End Function

    Private Sub RememberSpellings(ByVal con As NpgsqlConnection, ByVal sql As String)
        For Each m As Match In Regex.Matches(sql, "[A-Za-z_][A-Za-z0-9_]*")
            Dim lower = m.Value.ToLowerInvariant()
            If lower = m.Value OrElse Spellings.ContainsKey(lower) Then Continue For
            Spellings(lower) = m.Value
            Using cmd As New NpgsqlCommand("INSERT INTO tds_names (lower, name) VALUES (@l, @n) ON CONFLICT DO NOTHING", con)
                cmd.Parameters.AddWithValue("l", lower)
                cmd.Parameters.AddWithValue("n", m.Value)
                cmd.ExecuteNonQuery()
            End Using
        Next
    End Sub

    ' The name SQL Server would give a result column: as the query wrote it, else as the schema wrote it;
    ' a column PostgreSQL named after a function or expression has no name.
    Private Function Spelling(ByVal pgName As String, ByVal sql As String) As String
        For Each m As Match In Regex.Matches(sql, "\b" & Regex.Escape(pgName) & "\b(?!\s*\()", RegexOptions.IgnoreCase)
            Return m.Value
        Next
        Dim known As String = Nothing
        If Spellings.TryGetValue(pgName, known) Then Return known
        If pgName = "?column?" OrElse Regex.IsMatch(sql, "\b" & Regex.Escape(pgName) & "\s*\(", RegexOptions.IgnoreCase) Then Return ""
        Return pgName
    End Function

End Module
