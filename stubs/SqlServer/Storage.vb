' Part of the SQL Server stand-in (a replacement for Microsoft SQL Server used for running and
' testing the site). This file keeps the catalogs, one SQLite file each (Microsoft.Data.Sqlite):
' it creates them from the schema and sample scripts, remembers the SQL Server type of every
' column, runs a connection's statements and turns SQLite values into the SQL Server column
' types of the results. Dates are parsed here in the forms the site sends them.
Imports System.Collections.Concurrent
Imports System.Collections.Generic
Imports System.Data
Imports System.Globalization
Imports System.IO
Imports Microsoft.Data.Sqlite

Public Module Catalogs
    Private ReadOnly files As New Dictionary(Of String, String)(StringComparer.OrdinalIgnoreCase)
    Private ReadOnly names As New Dictionary(Of String, String)(StringComparer.OrdinalIgnoreCase)
    ' catalog -> table -> column -> SQL Server type as declared, e.g. "decimal(10,2)"
    Private ReadOnly types As New Dictionary(Of String, Dictionary(Of String, Dictionary(Of String, String)))(StringComparer.OrdinalIgnoreCase)
    ' column name -> "S" (character in every table that has it), "N" (numeric) or ""
    Private ReadOnly kinds As New Dictionary(Of String, String)(StringComparer.OrdinalIgnoreCase)

    Public Function IsCatalog(name As String) As Boolean
        Return files.ContainsKey(name)
    End Function

    Public Function CanonicalName(name As String) As String
        Return names(name)
    End Function

    Public Function ColumnKind(column As String) As String
        Dim k As String = Nothing
        Return If(kinds.TryGetValue(column, k), k, "")
    End Function

    Public Function ColumnType(catalog As String, table As String, column As String) As String
        Dim t As Dictionary(Of String, Dictionary(Of String, String)) = Nothing
        Dim c As Dictionary(Of String, String) = Nothing
        Dim s As String = Nothing
        If types.TryGetValue(catalog, t) AndAlso t.TryGetValue(table, c) AndAlso c.TryGetValue(column, s) Then Return s
        Return Nothing
    End Function

    Public Sub AddColumn(catalog As String, table As String, column As String, sqlType As String)
        If Not types(catalog).ContainsKey(table) Then
            types(catalog)(table) = New Dictionary(Of String, String)(StringComparer.OrdinalIgnoreCase)
        End If
        types(catalog)(table)(column) = sqlType
        Dim group As String = TypeGroup(sqlType.Split("("c)(0))
        Dim kind As String = If(group = "S", "S", If(group = "I" OrElse group = "F" OrElse group = "N", "N", ""))
        Dim old As String = Nothing
        If kinds.TryGetValue(column, old) AndAlso old <> kind Then kind = ""
        kinds(column) = kind
    End Sub

    ' S character, D date, B binary, I integer, F floating, N decimal or bit; "" unknown.
    Public Function TypeGroup(typeName As String) As String
        Select Case typeName.ToLowerInvariant()
            ' uniqueidentifier and xml are grouped with the character types, so results carry them
            ' as nvarchar instead of SQL Server's own uniqueidentifier and xml types.
            Case "char", "varchar", "nchar", "nvarchar", "text", "ntext", "sysname", "uniqueidentifier", "xml" : Return "S"
            Case "datetime", "smalldatetime", "date", "datetime2", "time", "datetimeoffset" : Return "D"
            Case "binary", "varbinary", "image" : Return "B"
            Case "int", "smallint", "tinyint", "bigint" : Return "I"
            Case "float", "real" : Return "F"
            Case "decimal", "numeric", "money", "smallmoney", "bit" : Return "N"
        End Select
        Return ""
    End Function

    Public Function OpenFile(path As String) As SqliteConnection
        Dim conn As New SqliteConnection("Data Source=" & path & ";Pooling=False")
        conn.Open()
        ' SQLTEXT compares ordinally while ignoring case and trailing spaces, so punctuation and
        ' accented letters can sort differently than under SQL Server's collations.
        conn.CreateCollation("SQLTEXT", Function(a As String, b As String) String.Compare(a.TrimEnd(" "c), b.TrimEnd(" "c), StringComparison.OrdinalIgnoreCase))
        conn.CreateCollation("SQLDATE", Function(a As String, b As String) Dates.Compare(a, b))
        conn.CreateFunction("SQLDATE_OK", Function(v As Object) Not TypeOf v Is String OrElse Dates.TryParse(CStr(v), Nothing), True)
        Return conn
    End Function

    ' Creates <folder>/<name>.db from the scripts, in order.
    Public Sub Create(name As String, folder As String, scripts As IEnumerable(Of String))
        Dim path As String = IO.Path.Combine(folder, name & ".db")
        files(name) = path
        names(name) = name
        types(name) = New Dictionary(Of String, Dictionary(Of String, String))(StringComparer.OrdinalIgnoreCase)
        Using conn As SqliteConnection = OpenFile(path)
            Using cmd As SqliteCommand = conn.CreateCommand()
                cmd.CommandText = "PRAGMA journal_mode=WAL"
                cmd.ExecuteNonQuery()
                For Each script As String In scripts
                    For Each part As List(Of Token) In TSql.SplitStatements(TSql.Tokenize(File.ReadAllText(script)))
                        Dim first As Token = part.Find(Function(t) t.Kind <> TokenKind.Space)
                        ' Script statements that begin with USE, SET or PRINT are skipped instead
                        ' of run, so a script cannot switch catalog or change session options here
                        ' as it can on SQL Server.
                        If {"USE", "SET", "PRINT"}.Any(Function(w) TSql.IsWord(first, w)) Then Continue For
                        Dim create As Boolean = TSql.IsWord(first, "CREATE") AndAlso part.Exists(Function(t) TSql.IsWord(t, "TABLE"))
                        Dim sql As String = Nothing
                        Try
                            sql = If(create, TSql.RewriteCreateTable(part, name), TSql.TranslateStatement(part, name, Function(p) "").Sql)
                            cmd.CommandText = sql
                            cmd.ExecuteNonQuery()
                        Catch ex As Exception
                            Throw New Exception(script & ": " & ex.Message & vbLf & "  in: " & If(sql, String.Concat(part.Select(Function(t) t.Text))).Trim())
                        End Try
                    Next
                Next
            End Using
        End Using
    End Sub

    Public Function FileOf(name As String) As String
        Return files(name)
    End Function

    Public Function All() As IEnumerable(Of String)
        Return names.Values
    End Function
End Module

Public Module Dates
    Public ReadOnly Zero As New DateTime(1900, 1, 1)
    Private ReadOnly Formats As String() = {
        "yyyy-MM-dd HH:mm:ss.FFFFFFF", "yyyy-MM-dd HH:mm:ss", "yyyy-MM-dd HH:mm", "yyyy-MM-dd",
        "yyyy-MM-ddTHH:mm:ss.FFFFFFF", "yyyy/M/d H:mm:ss", "yyyy/M/d H:mm", "yyyy/M/d", "yyyyMMdd", "yyyyMMdd H:mm:ss",
        "M/d/yyyy", "M/d/yyyy h:mm:ss tt", "M/d/yyyy h:mm tt", "M/d/yyyy H:mm:ss", "M/d/yyyy H:mm", "M/d/yyyy h:mm:ss.FFF tt",
        "h:mm tt", "h:mm:ss tt", "h:mmtt", "h tt", "H:mm", "H:mm:ss", "MMM d yyyy h:mmtt", "MMM d yyyy"}
    Private ReadOnly cache As New ConcurrentDictionary(Of String, Object)

    ' Reads a date as SQL Server reads a string into datetime: a time alone is that time on
    ' 1/1/1900, and an empty string is 1/1/1900.
    Public Function TryParse(s As String, ByRef d As DateTime) As Boolean
        Dim found As Object = Nothing
        If cache.TryGetValue(s, found) Then
            If found Is Nothing Then Return False
            d = CType(found, DateTime)
            Return True
        End If
        Dim ok As Boolean = True
        Dim t As String = s.Trim()
        Dim style As DateTimeStyles = DateTimeStyles.AllowWhiteSpaces Or DateTimeStyles.NoCurrentDateDefault
        If t = "" Then
            d = Zero
        ElseIf DateTime.TryParseExact(t, Formats, CultureInfo.InvariantCulture, style, d) OrElse DateTime.TryParse(t, CultureInfo.InvariantCulture, style, d) Then
            ' No range is checked, so years before 1753, which SQL Server's datetime refuses, are
            ' accepted, and an explicit date of 1/1/0001 turns into 1/1/1900 instead of raising an
            ' error.
            If d.Date = DateTime.MinValue.Date Then d = Zero.Add(d.TimeOfDay)
        Else
            ok = False
        End If
        If cache.Count > 20000 Then cache.Clear()
        cache(s) = If(ok, CObj(d), Nothing)
        Return ok
    End Function

    ' The SQLDATE collation: dates in order of time; text that is no date after all dates.
    Public Function Compare(a As String, b As String) As Integer
        Dim da, db As DateTime
        Dim pa As Boolean = TryParse(a, da)
        Dim pb As Boolean = TryParse(b, db)
        If pa AndAlso pb Then Return da.CompareTo(db)
        If pa Then Return -1
        If pb Then Return 1
        Return String.Compare(a, b, StringComparison.OrdinalIgnoreCase)
    End Function

    Public Function ToText(d As DateTime) As String
        ' Milliseconds are kept exactly, while SQL Server's datetime rounds them to increments of
        ' .000, .003 or .007 seconds.
        Return d.ToString(If(d.Millisecond = 0, "yyyy-MM-dd HH:mm:ss", "yyyy-MM-dd HH:mm:ss.fff"), CultureInfo.InvariantCulture)
    End Function
End Module

Public Enum ColKind
    NVarChar
    Int
    Dec
    Float
    DateTime
    Bit
    Binary
End Enum

' A result column with its SQL Server type; Convert gives a SQLite value the .NET type the TDS
' encoder writes for that type.
Public Class Column
    Public Name As String
    Public Kind As ColKind
    Public Size As Integer = 8          ' bytes of an Int
    Public Precision As Byte = 18
    Public Scale As Byte = 0
    Public IsLong As Boolean            ' nvarchar(max) / varbinary(max)

    Public Shared Function FromSqlType(sqlType As String) As Column
        If sqlType Is Nothing Then Return Nothing
        Dim baseName As String = sqlType.Split("("c)(0)
        Dim args As String() = If(sqlType.Contains("("), sqlType.Substring(sqlType.IndexOf("("c) + 1).TrimEnd(")"c).Split(","c), New String() {})
        Dim c As New Column
        Select Case baseName
            Case "text", "ntext", "xml" : c.Kind = ColKind.NVarChar : c.IsLong = True
            Case "int" : c.Kind = ColKind.Int : c.Size = 4
            Case "smallint" : c.Kind = ColKind.Int : c.Size = 2
            Case "tinyint" : c.Kind = ColKind.Int : c.Size = 1
            Case "bigint" : c.Kind = ColKind.Int : c.Size = 8
            Case "money" : c.Kind = ColKind.Dec : c.Precision = 19 : c.Scale = 4
            Case "smallmoney" : c.Kind = ColKind.Dec : c.Precision = 10 : c.Scale = 4
            Case "decimal", "numeric"
                c.Kind = ColKind.Dec
                If args.Length > 0 Then c.Precision = CByte(args(0))
                If args.Length > 1 Then c.Scale = CByte(args(1))
            Case "bit" : c.Kind = ColKind.Bit
            Case Else
                Select Case TypeGroup(baseName)
                    Case "S" : c.Kind = ColKind.NVarChar
                    Case "D" : c.Kind = ColKind.DateTime
                    Case "B" : c.Kind = ColKind.Binary
                    Case "F" : c.Kind = ColKind.Float
                    Case Else : Return Nothing
                End Select
        End Select
        If args.Length > 0 AndAlso args(0) = "max" Then c.IsLong = True
        Return c
    End Function

    ' The type of an expression column, from the values SQLite gave.
    Public Shared Function Infer(rows As List(Of Object()), i As Integer) As Column
        Dim hasLong, hasDouble, hasText, hasBlob As Boolean
        For Each row As Object() In rows
            Dim v As Object = row(i)
            If TypeOf v Is Long Then hasLong = True
            If TypeOf v Is Double Then hasDouble = True
            If TypeOf v Is String Then hasText = True
            If TypeOf v Is Byte() Then hasBlob = True
        Next
        Dim c As New Column
        If hasText OrElse (hasBlob AndAlso (hasLong OrElse hasDouble)) Then
            c.Kind = ColKind.NVarChar
        ElseIf hasBlob Then
            c.Kind = ColKind.Binary
        ElseIf hasDouble Then
            c.Kind = ColKind.Float
        ElseIf hasLong Then
            ' Expression columns are typed from their values, so an integer expression such as
            ' COUNT(*) comes back 8 bytes wide where SQL Server types it int, and a column that is
            ' null in every row becomes nvarchar.
            c.Kind = ColKind.Int : c.Size = 8
        Else
            c.Kind = ColKind.NVarChar
        End If
        Return c
    End Function

    Public Function Convert(v As Object) As Object
        If v Is Nothing OrElse TypeOf v Is DBNull Then Return DBNull.Value
        Dim inv As CultureInfo = CultureInfo.InvariantCulture
        Dim s As String = TryCast(v, String)
        Select Case Kind
            Case ColKind.NVarChar
                If TypeOf v Is Double Then Return CDbl(v).ToString("R", inv)
                If TypeOf v Is Byte() Then Return Text.Encoding.UTF8.GetString(CType(v, Byte()))
                Return System.Convert.ToString(v, inv)
            Case ColKind.Int
                Dim n As Long
                If TypeOf v Is Long Then
                    n = CLng(v)
                ElseIf TypeOf v Is Double Then
                    n = CLng(Math.Truncate(CDbl(v)))
                ElseIf s IsNot Nothing AndAlso s.Trim() = "" Then
                    n = 0
                ElseIf s IsNot Nothing AndAlso Long.TryParse(s.Trim(), NumberStyles.Integer, inv, n) Then
                Else
                    Throw New SqlError(245, "Conversion failed when converting the varchar value '" & System.Convert.ToString(v, inv) & "' to data type int.")
                End If
                ' Both error messages in this branch name int whatever Size is, where SQL Server
                ' names the target type, such as tinyint or bigint.
                Dim limit As Long = If(Size = 8, Long.MaxValue, (1L << (Size * 8 - 1)) - 1)
                If n > limit OrElse n < -limit - 1 OrElse (Size = 1 AndAlso n < 0) Then Throw New SqlError(8115, "Arithmetic overflow error converting expression to data type int.")
                Return n
            Case ColKind.Dec
                Dim d As Decimal
                If TypeOf v Is Long Then
                    d = CDec(CLng(v))
                ElseIf TypeOf v Is Double Then
                    d = CDec(CDbl(v))
                ElseIf s IsNot Nothing AndAlso s.Trim() = "" Then
                    d = 0D
                ElseIf s Is Nothing OrElse Not Decimal.TryParse(s.Trim(), NumberStyles.Float, inv, d) Then
                    Throw New SqlError(8114, "Error converting data type varchar to numeric.")
                End If
                ' Only Scale is applied and Precision is never checked, so a value with too many
                ' digits is returned where SQL Server raises arithmetic overflow error 8115.
                Return Math.Round(d, Scale, MidpointRounding.AwayFromZero)
            Case ColKind.Float
                Dim f As Double
                If TypeOf v Is Long OrElse TypeOf v Is Double Then Return CDbl(v)
                If s IsNot Nothing AndAlso s.Trim() = "" Then Return 0.0
                If s Is Nothing OrElse Not Double.TryParse(s.Trim(), NumberStyles.Float, inv, f) Then Throw New SqlError(8114, "Error converting data type varchar to float.")
                Return f
            Case ColKind.DateTime
                If TypeOf v Is Long OrElse TypeOf v Is Double Then Return Zero.AddDays(CDbl(v))
                Dim d As DateTime
                If s Is Nothing OrElse Not TryParse(s, d) Then Throw New SqlError(241, "Conversion failed when converting date and/or time from character string.")
                Return d
            Case ColKind.Bit
                If TypeOf v Is Long OrElse TypeOf v Is Double Then Return CDbl(v) <> 0
                Dim t As String = If(s, "").Trim()
                Dim f As Double
                If t.Equals("true", StringComparison.OrdinalIgnoreCase) Then Return True
                If t.Equals("false", StringComparison.OrdinalIgnoreCase) OrElse t = "" Then Return False
                If Double.TryParse(t, NumberStyles.Float, inv, f) Then Return f <> 0
                Throw New SqlError(245, "Conversion failed when converting the varchar value '" & t & "' to data type bit.")
            Case Else
                If TypeOf v Is Byte() Then Return v
                Return Text.Encoding.UTF8.GetBytes(System.Convert.ToString(v, inv))
        End Select
    End Function
End Class

' What one statement gave: a result set (Columns and Rows), or a row count, or an error.
Public Class Result
    Public Columns As List(Of Column)
    Public Rows As List(Of Object())
    Public Count As Long
    Public Verb As String
    Public Err As SqlError
End Class

' A client connection's database: its catalog's SQLite file with the other catalogs attached
' under their names.
Public Class Database
    Implements IDisposable

    Public ReadOnly Catalog As String
    Private ReadOnly conn As SqliteConnection

    Public Sub New(catalog As String)
        Me.Catalog = Catalogs.CanonicalName(catalog)
        conn = Catalogs.OpenFile(Catalogs.FileOf(catalog))
        For Each other As String In Catalogs.All()
            If other = Me.Catalog Then Continue For
            Using cmd As SqliteCommand = conn.CreateCommand()
                cmd.CommandText = "ATTACH DATABASE $file AS [" & other & "]"
                cmd.Parameters.AddWithValue("$file", Catalogs.FileOf(other))
                cmd.ExecuteNonQuery()
            End Using
        Next
    End Sub

    ' Runs a batch; the results end at the first statement that fails.
    Public Function Run(sql As String, params As Dictionary(Of String, Object)) As List(Of Result)
        Dim results As New List(Of Result)
        ' The catch lies outside the loop, so a failing statement ends the whole batch after the
        ' results before it. By default, SQL Server ends only that statement for errors such as a
        ' duplicate key and runs the rest.
        Try
            For Each st As Statement In TSql.Translate(sql, Catalog, Function(n) ParamKind(params, n))
                Dim r As Result = Execute(st, params)
                results.Add(r)
            Next
        Catch ex As SqlError
            results.Add(New Result With {.Err = ex})
        Catch ex As SqliteException
            results.Add(New Result With {.Err = FromSqlite(ex)})
        Catch ex As Exception
            results.Add(New Result With {.Err = New SqlError(50000, ex.Message)})
        End Try
        Return results
    End Function

    Private Function Execute(st As Statement, params As Dictionary(Of String, Object)) As Result
        Dim res As New Result With {.Verb = st.Verb}
        Using cmd As SqliteCommand = conn.CreateCommand()
            cmd.CommandText = st.Sql
            For Each p As String In st.Params
                Dim v As Object = Nothing
                If params Is Nothing OrElse Not params.TryGetValue(p.Substring(1), v) Then
                    Throw New SqlError(137, "Must declare the scalar variable """ & p & """.")
                End If
                cmd.Parameters.AddWithValue(p, ToSqlite(v))
            Next
            Using r As SqliteDataReader = cmd.ExecuteReader()
                If r.FieldCount = 0 Then
                    res.Count = r.RecordsAffected
                    Return res
                End If
                Dim schema As DataTable = r.GetSchemaTable()
                res.Columns = New List(Of Column)
                For i As Integer = 0 To r.FieldCount - 1
                    Dim row As DataRow = schema.Rows(i)
                    Dim table As String = System.Convert.ToString(row("BaseTableName"))
                    Dim c As Column = Nothing
                    If table <> "" Then
                        Dim cat As String = System.Convert.ToString(row("BaseCatalogName"))
                        If cat = "" OrElse cat.Equals("main", StringComparison.OrdinalIgnoreCase) Then cat = Catalog
                        c = Column.FromSqlType(Catalogs.ColumnType(cat, table, System.Convert.ToString(row("BaseColumnName"))))
                    End If
                    res.Columns.Add(c)
                Next
                res.Rows = New List(Of Object())
                While r.Read()
                    Dim values(r.FieldCount - 1) As Object
                    r.GetValues(values)
                    res.Rows.Add(values)
                End While
                For i As Integer = 0 To res.Columns.Count - 1
                    If res.Columns(i) Is Nothing Then res.Columns(i) = Column.Infer(res.Rows, i)
                    Dim c As Column = res.Columns(i)
                    c.Name = r.GetName(i)
                    For Each row As Object() In res.Rows
                        row(i) = c.Convert(row(i))
                        If c.Kind = ColKind.NVarChar AndAlso TypeOf row(i) Is String AndAlso CStr(row(i)).Length > 4000 Then c.IsLong = True
                        If c.Kind = ColKind.Binary AndAlso TypeOf row(i) Is Byte() AndAlso CType(row(i), Byte()).Length > 8000 Then c.IsLong = True
                    Next
                Next
                res.Count = res.Rows.Count
            End Using
        End Using
        Return res
    End Function

    ' What a parameter holds, for '+': "S" string, "N" number, "" other or unknown.
    Private Shared Function ParamKind(params As Dictionary(Of String, Object), name As String) As String
        Dim v As Object = Nothing
        If params Is Nothing OrElse Not params.TryGetValue(name, v) OrElse v Is Nothing OrElse TypeOf v Is DBNull Then Return ""
        If TypeOf v Is String Then Return "S"
        If TypeOf v Is DateTime OrElse TypeOf v Is Byte() Then Return ""
        Return "N"
    End Function

    Private Shared Function ToSqlite(v As Object) As Object
        If v Is Nothing OrElse TypeOf v Is DBNull Then Return DBNull.Value
        If TypeOf v Is Boolean Then Return If(CBool(v), 1L, 0L)
        If TypeOf v Is Decimal Then Return CDec(v).ToString(CultureInfo.InvariantCulture)
        If TypeOf v Is DateTime Then Return Dates.ToText(CDate(v))
        If TypeOf v Is Single Then Return CDbl(CSng(v))
        If TypeOf v Is Byte OrElse TypeOf v Is Short OrElse TypeOf v Is Integer Then Return CLng(v)
        Return v
    End Function

    Private Shared Function FromSqlite(ex As SqliteException) As SqlError
        Dim msg As String = ex.Message
        Dim a As Integer = msg.IndexOf("'"c)
        Dim b As Integer = msg.LastIndexOf("'"c)
        If a >= 0 AndAlso b > a Then msg = msg.Substring(a + 1, b - a - 1)
        Dim name As String = msg.Substring(msg.IndexOf(":"c) + 1).Trim()
        If msg.StartsWith("no such table") Then Return New SqlError(208, "Invalid object name '" & name & "'.")
        If msg.StartsWith("no such column") Then Return New SqlError(207, "Invalid column name '" & name & "'.")
        If msg.Contains("syntax error") Then Return New SqlError(102, "Incorrect syntax (SQLite: " & msg & ").")
        If msg.Contains("SQLDATE_OK") Then Return New SqlError(241, "Conversion failed when converting date and/or time from character string.")
        ' This text differs from SQL Server's message for error 2627, which names the constraint
        ' and the table rather than the columns that SQLite reports.
        If msg.StartsWith("UNIQUE constraint failed") Then Return New SqlError(2627, "Violation of PRIMARY KEY or UNIQUE constraint: cannot insert duplicate key (" & name & ").")
        Return New SqlError(50000, "SQLite: " & msg)
    End Function

    Public Sub Dispose() Implements IDisposable.Dispose
        conn.Dispose()
    End Sub
End Class
