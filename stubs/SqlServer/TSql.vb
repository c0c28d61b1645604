' Part of the SQL Server stand-in (a replacement for Microsoft SQL Server used for running and
' testing the site). This file turns the site's T-SQL into SQLite SQL with the meaning SQL Server
' gives it: three-part names, TOP n, OUTER APPLY (SELECT TOP 1 ...), ISNULL, '+' joining strings,
' N'..' and 0x.. literals; and it rewrites the schema's CREATE TABLE statements so that character
' columns compare without case and date columns compare as dates.
Imports System.Collections.Generic
Imports System.Text

Public Enum TokenKind
    Space
    Str
    Name        ' [bracketed] or "quoted" identifier
    Word        ' bare identifier or keyword
    Num
    Param       ' @name
    Op
    Open
    Close
    Comma
    Dot
    Semi
End Enum

Public Class Token
    Public Kind As TokenKind
    Public Text As String       ' as it goes into the SQLite statement
    Public Value As String      ' identifier without brackets, parameter name without @

    Public Sub New(kind As TokenKind, text As String, Optional value As String = Nothing)
        Me.Kind = kind
        Me.Text = text
        Me.Value = If(value, text)
    End Sub
End Class

' A statement ready for SQLite: its text, the parameters it names and what kind of statement it is.
Public Class Statement
    Public Sql As String
    Public Params As New List(Of String)
    Public Verb As String
End Class

' An error reported to the client as a SQL Server ERROR token.
Public Class SqlError
    Inherits Exception
    Public Number As Integer

    Public Sub New(number As Integer, message As String)
        MyBase.New(message)
        Me.Number = number
    End Sub
End Class

Public Module TSql

    ' What a '+' operand is: "S" string, "N" number, "" not known.
    Public Delegate Function ParamKindOf(name As String) As String

    Public Function Tokenize(sql As String) As List(Of Token)
        Dim list As New List(Of Token)
        Dim i As Integer = 0
        Dim n As Integer = sql.Length
        While i < n
            Dim c As Char = sql(i)
            Dim nx As Char = If(i + 1 < n, sql(i + 1), ChrW(0))
            Dim start As Integer = i
            If Char.IsWhiteSpace(c) Then
                While i < n AndAlso Char.IsWhiteSpace(sql(i)) : i += 1 : End While
                list.Add(New Token(TokenKind.Space, sql.Substring(start, i - start)))
            ElseIf c = "-"c AndAlso nx = "-"c Then
                While i < n AndAlso sql(i) <> ControlChars.Lf : i += 1 : End While
                list.Add(New Token(TokenKind.Space, " "))
            ElseIf c = "/"c AndAlso nx = "*"c Then
                Dim e As Integer = sql.IndexOf("*/", i + 2, StringComparison.Ordinal)
                i = If(e < 0, n, e + 2)
                list.Add(New Token(TokenKind.Space, " "))
            ElseIf c = "'"c OrElse ((c = "N"c OrElse c = "n"c) AndAlso nx = "'"c) Then
                If c <> "'"c Then i += 1 : start = i
                i += 1
                While i < n
                    If sql(i) = "'"c Then
                        If i + 1 < n AndAlso sql(i + 1) = "'"c Then i += 2 : Continue While
                        Exit While
                    End If
                    i += 1
                End While
                i = Math.Min(i + 1, n)
                Dim s As String = sql.Substring(start, i - start)
                list.Add(New Token(TokenKind.Str, s, s.Substring(1, Math.Max(0, s.Length - 2)).Replace("''", "'")))
            ElseIf c = "["c Then
                i += 1
                Dim sb As New StringBuilder
                While i < n
                    If sql(i) = "]"c Then
                        If i + 1 < n AndAlso sql(i + 1) = "]"c Then sb.Append("]"c) : i += 2 : Continue While
                        Exit While
                    End If
                    sb.Append(sql(i)) : i += 1
                End While
                i = Math.Min(i + 1, n)
                list.Add(New Token(TokenKind.Name, sql.Substring(start, i - start), sb.ToString()))
            ElseIf c = """"c Then
                Dim e As Integer = sql.IndexOf(""""c, i + 1)
                i = If(e < 0, n, e + 1)
                Dim s As String = sql.Substring(start, i - start)
                list.Add(New Token(TokenKind.Name, s, s.Trim(""""c)))
            ElseIf c = "@"c Then
                i += 1
                While i < n AndAlso (Char.IsLetterOrDigit(sql(i)) OrElse "_@#$".IndexOf(sql(i)) >= 0) : i += 1 : End While
                Dim s As String = sql.Substring(start, i - start)
                list.Add(New Token(TokenKind.Param, s, s.Substring(1)))
            ElseIf c = "0"c AndAlso (nx = "x"c OrElse nx = "X"c) Then
                i += 2
                While i < n AndAlso Uri.IsHexDigit(sql(i)) : i += 1 : End While
                Dim hex As String = sql.Substring(start + 2, i - start - 2)
                If hex.Length Mod 2 = 1 Then hex = "0" & hex
                list.Add(New Token(TokenKind.Num, "X'" & hex & "'"))
            ElseIf Char.IsDigit(c) OrElse (c = "."c AndAlso Char.IsDigit(nx)) Then
                While i < n AndAlso (Char.IsDigit(sql(i)) OrElse sql(i) = "."c) : i += 1 : End While
                If i < n AndAlso (sql(i) = "e"c OrElse sql(i) = "E"c) Then
                    i += 1
                    If i < n AndAlso (sql(i) = "+"c OrElse sql(i) = "-"c) Then i += 1
                    While i < n AndAlso Char.IsDigit(sql(i)) : i += 1 : End While
                End If
                list.Add(New Token(TokenKind.Num, sql.Substring(start, i - start)))
            ElseIf Char.IsLetter(c) OrElse c = "_"c OrElse c = "#"c Then
                While i < n AndAlso (Char.IsLetterOrDigit(sql(i)) OrElse "_#$".IndexOf(sql(i)) >= 0) : i += 1 : End While
                list.Add(New Token(TokenKind.Word, sql.Substring(start, i - start)))
            Else
                i += 1
                Select Case c
                    Case "("c : list.Add(New Token(TokenKind.Open, "("))
                    Case ")"c : list.Add(New Token(TokenKind.Close, ")"))
                    Case ","c : list.Add(New Token(TokenKind.Comma, ","))
                    Case "."c : list.Add(New Token(TokenKind.Dot, "."))
                    Case ";"c : list.Add(New Token(TokenKind.Semi, ";"))
                    Case Else
                        Dim two As String = c & nx
                        If two = "<>" OrElse two = "!=" OrElse two = "<=" OrElse two = ">=" OrElse two = "||" OrElse two = "!<" OrElse two = "!>" Then
                            i += 1
                            If two = "!<" Then two = ">="
                            If two = "!>" Then two = "<="
                            list.Add(New Token(TokenKind.Op, two))
                        Else
                            list.Add(New Token(TokenKind.Op, c.ToString()))
                        End If
                End Select
            End If
        End While
        Return list
    End Function

    Public Function IsWord(t As Token, word As String) As Boolean
        Return t IsNot Nothing AndAlso t.Kind = TokenKind.Word AndAlso String.Equals(t.Value, word, StringComparison.OrdinalIgnoreCase)
    End Function

    Private Function IsIdent(t As Token) As Boolean
        Return t.Kind = TokenKind.Name OrElse t.Kind = TokenKind.Word
    End Function

    ' Index of the next (step 1) or previous (step -1) token that is not white space, or -1.
    Private Function Sig(list As List(Of Token), i As Integer, stepBy As Integer) As Integer
        i += stepBy
        While i >= 0 AndAlso i < list.Count
            If list(i).Kind <> TokenKind.Space Then Return i
            i += stepBy
        End While
        Return -1
    End Function

    Private Function Joined(list As List(Of Token), Optional first As Integer = 0, Optional last As Integer = -2) As String
        If last = -2 Then last = list.Count - 1
        Dim sb As New StringBuilder
        For i As Integer = first To last
            sb.Append(list(i).Text)
        Next
        Return sb.ToString()
    End Function

    Private Function Quote(name As String) As String
        Return "[" & name.Replace("]", "]]") & "]"
    End Function

    ' Splits a batch or script into statements at ';' (and a script's GO lines).
    Public Function SplitStatements(tokens As List(Of Token)) As List(Of List(Of Token))
        Dim result As New List(Of List(Of Token))
        Dim cur As New List(Of Token)
        For Each t As Token In tokens
            If t.Kind = TokenKind.Semi OrElse (IsWord(t, "GO") AndAlso Sig(cur, cur.Count, -1) < 0) Then
                If Sig(cur, -1, 1) >= 0 Then result.Add(cur)
                cur = New List(Of Token)
            Else
                cur.Add(t)
            End If
        Next
        If Sig(cur, -1, 1) >= 0 Then result.Add(cur)
        Return result
    End Function

    ' Turns a batch of T-SQL into SQLite statements. catalog is the connection's own catalog;
    ' paramKind tells whether a parameter holds a string or a number.
    Public Function Translate(sql As String, catalog As String, paramKind As ParamKindOf) As List(Of Statement)
        Dim result As New List(Of Statement)
        For Each part As List(Of Token) In SplitStatements(Tokenize(sql))
            result.Add(TranslateStatement(part, catalog, paramKind))
        Next
        Return result
    End Function

    Public Function TranslateStatement(tokens As List(Of Token), catalog As String, paramKind As ParamKindOf) As Statement
        Dim list As List(Of Token) = RewriteNames(tokens, catalog)
        For i As Integer = 0 To list.Count - 1
            If IsWord(list(i), "ISNULL") AndAlso Sig(list, i, 1) >= 0 AndAlso list(Sig(list, i, 1)).Kind = TokenKind.Open Then
                list(i) = New Token(TokenKind.Word, "IFNULL")
            End If
        Next
        list = RewriteOuterApply(list)
        RewriteTop(list)
        RewritePlus(list, paramKind)
        Dim st As New Statement
        st.Sql = Joined(list).Trim()
        Dim f As Integer = Sig(list, -1, 1)
        st.Verb = If(f >= 0, list(f).Value.ToUpperInvariant(), "")
        For Each t As Token In list
            If t.Kind = TokenKind.Param AndAlso Not st.Params.Contains(t.Text) Then st.Params.Add(t.Text)
        Next
        Return st
    End Function

    ' [CATALOG].[owner].[TABLE], CATALOG..TABLE and [dbo].[TABLE] become the table in SQLite: the
    ' bare name in the connection's own catalog, [CATALOG].[TABLE] in an attached one.
    Private Function RewriteNames(tokens As List(Of Token), catalog As String) As List(Of Token)
        Dim list As New List(Of Token)
        Dim i As Integer = 0
        While i < tokens.Count
            Dim t As Token = tokens(i)
            If Not IsIdent(t) OrElse (list.Count > 0 AndAlso list(list.Count - 1).Kind = TokenKind.Dot) Then
                list.Add(t) : i += 1 : Continue While
            End If
            Dim parts As New List(Of String) From {t.Value}
            Dim last As Integer = i
            Dim j As Integer = i + 1
            While j < tokens.Count AndAlso tokens(j).Kind = TokenKind.Dot
                If j + 1 < tokens.Count AndAlso IsIdent(tokens(j + 1)) Then
                    parts.Add(tokens(j + 1).Value) : last = j + 1 : j += 2
                ElseIf j + 1 < tokens.Count AndAlso tokens(j + 1).Kind = TokenKind.Dot Then
                    parts.Add("") : j += 1
                Else
                    Exit While
                End If
            End While
            Dim text As String = Nothing
            If parts.Count = 4 AndAlso Catalogs.IsCatalog(parts(0)) Then
                text = SchemaPrefix(parts(0), catalog) & Quote(parts(2)) & "." & Quote(parts(3))
            ElseIf parts.Count = 3 AndAlso Catalogs.IsCatalog(parts(0)) Then
                text = SchemaPrefix(parts(0), catalog) & Quote(parts(2))
            ElseIf parts.Count = 3 AndAlso String.Equals(parts(0), "dbo", StringComparison.OrdinalIgnoreCase) Then
                text = Quote(parts(1)) & "." & Quote(parts(2))
            ElseIf parts.Count = 3 Then
                Throw New SqlError(208, "Invalid object name '" & String.Join(".", parts) & "'.")
            ElseIf parts.Count = 2 AndAlso String.Equals(parts(0), "dbo", StringComparison.OrdinalIgnoreCase) Then
                text = Quote(parts(1))
            End If
            If text Is Nothing Then
                list.Add(t) : i += 1
            Else
                list.Add(New Token(TokenKind.Name, text, parts(parts.Count - 1)))
                i = last + 1
            End If
        End While
        Return list
    End Function

    Private Function SchemaPrefix(name As String, catalog As String) As String
        If String.Equals(name, catalog, StringComparison.OrdinalIgnoreCase) Then Return ""
        Return Quote(Catalogs.CanonicalName(name)) & "."
    End Function

    ' OUTER APPLY (SELECT TOP 1 cols FROM T [x] WHERE cond [ORDER BY o]) [AS] A becomes
    '   LEFT JOIN (SELECT rowid AS [__rowid], cols FROM T [x]) AS A
    '   ON A.[__rowid] = (SELECT rowid FROM T [x] WHERE cond [ORDER BY o] LIMIT 1):
    ' the one row SQL Server would apply, joined as A with only the columns the APPLY selects.
    Private Function RewriteOuterApply(list As List(Of Token)) As List(Of Token)
        Dim i As Integer = 0
        While i < list.Count
            Dim a As Integer = Sig(list, i, 1)
            Dim p As Integer = If(a >= 0, Sig(list, a, 1), -1)
            If Not (IsWord(list(i), "OUTER") AndAlso a >= 0 AndAlso IsWord(list(a), "APPLY") AndAlso p >= 0 AndAlso list(p).Kind = TokenKind.Open) Then
                i += 1 : Continue While
            End If
            Dim q As Integer = Matching(list, p)
            Dim al As Integer = Sig(list, q, 1)
            If al >= 0 AndAlso IsWord(list(al), "AS") Then al = Sig(list, al, 1)
            If q < 0 OrElse al < 0 OrElse Not IsIdent(list(al)) Then Throw New SqlError(102, "Incorrect syntax near 'APPLY'.")
            ' Parts of the inner SELECT at its own depth.
            Dim fromAt As Integer = -1, whereAt As Integer = -1, orderAt As Integer = -1
            Dim depth As Integer = 0
            For k As Integer = p + 1 To q - 1
                If list(k).Kind = TokenKind.Open Then depth += 1
                If list(k).Kind = TokenKind.Close Then depth -= 1
                If depth = 0 Then
                    If fromAt < 0 AndAlso IsWord(list(k), "FROM") Then fromAt = k
                    If whereAt < 0 AndAlso IsWord(list(k), "WHERE") Then whereAt = k
                    If orderAt < 0 AndAlso IsWord(list(k), "ORDER") Then orderAt = k
                End If
            Next
            If fromAt < 0 Then Throw New SqlError(102, "Incorrect syntax near 'APPLY'.")
            Dim refEnd As Integer = If(whereAt >= 0, whereAt, If(orderAt >= 0, orderAt, q)) - 1
            Dim tableAt As Integer = Sig(list, fromAt, 1)
            For k As Integer = tableAt To refEnd
                If list(k).Kind = TokenKind.Comma OrElse IsWord(list(k), "JOIN") Then
                    Throw New SqlError(50000, "The SQL Server stand-in takes OUTER APPLY over one table only.")
                End If
            Next
            ' The select list, after SELECT [TOP n].
            Dim colsAt As Integer = Sig(list, p, 1)
            If colsAt < 0 OrElse Not IsWord(list(colsAt), "SELECT") Then Throw New SqlError(102, "Incorrect syntax near 'APPLY'.")
            colsAt = Sig(list, colsAt, 1)
            If IsWord(list(colsAt), "TOP") Then
                colsAt = Sig(list, colsAt, 1)
                If list(colsAt).Kind = TokenKind.Open Then colsAt = Matching(list, colsAt)
                colsAt = Sig(list, colsAt, 1)
            End If
            ' The inner tokens are kept as they are (already rewritten) and spliced back in.
            Dim head As List(Of Token) = Tokenize("LEFT JOIN (SELECT rowid AS [__rowid], ")
            head.AddRange(list.GetRange(colsAt, refEnd - colsAt + 1))
            head.AddRange(Tokenize(") AS "))
            head.Add(list(al))
            head.AddRange(Tokenize(" ON "))
            head.Add(list(al))
            head.AddRange(Tokenize(".[__rowid] = (SELECT rowid "))
            head.AddRange(list.GetRange(fromAt, q - fromAt))
            head.AddRange(Tokenize(" LIMIT 1)"))
            list.RemoveRange(i, al - i + 1)
            list.InsertRange(i, head)
            i += head.Count
        End While
        Return list
    End Function

    Private Function Matching(list As List(Of Token), open As Integer) As Integer
        Dim depth As Integer = 0
        For k As Integer = open To list.Count - 1
            If list(k).Kind = TokenKind.Open Then depth += 1
            If list(k).Kind = TokenKind.Close Then
                depth -= 1
                If depth = 0 Then Return k
            End If
        Next
        Return -1
    End Function

    ' SELECT [DISTINCT] TOP n ... becomes SELECT [DISTINCT] ... LIMIT n, the LIMIT placed where
    ' that SELECT ends (end of statement or its closing parenthesis).
    Private Sub RewriteTop(list As List(Of Token))
        For s As Integer = list.Count - 1 To 0 Step -1
            If Not IsWord(list(s), "SELECT") Then Continue For
            Dim j As Integer = Sig(list, s, 1)
            If j >= 0 AndAlso (IsWord(list(j), "DISTINCT") OrElse IsWord(list(j), "ALL")) Then j = Sig(list, j, 1)
            If j < 0 OrElse Not IsWord(list(j), "TOP") Then Continue For
            Dim k As Integer = Sig(list, j, 1)
            If k < 0 Then Continue For
            Dim count As String
            Dim lastTop As Integer
            If list(k).Kind = TokenKind.Open Then
                lastTop = Matching(list, k)
                count = Joined(list, k, lastTop)
            Else
                lastTop = k
                count = list(k).Text
            End If
            Dim depth As Integer = 0
            Dim e As Integer = lastTop + 1
            While e < list.Count
                Dim t As Token = list(e)
                If t.Kind = TokenKind.Open Then depth += 1
                If t.Kind = TokenKind.Close Then
                    If depth = 0 Then Exit While
                    depth -= 1
                End If
                If depth = 0 AndAlso (IsWord(t, "UNION") OrElse IsWord(t, "EXCEPT") OrElse IsWord(t, "INTERSECT")) Then Exit While
                e += 1
            End While
            list.Insert(e, New Token(TokenKind.Word, " LIMIT " & count & " "))
            For r As Integer = lastTop To j Step -1
                list(r) = New Token(TokenKind.Space, " ")
            Next
        Next
    End Sub

    ' '+' joins strings in SQL Server when both sides are strings; SQLite's '+' is always numeric.
    ' A '+' becomes '||' when one side is known to be a string (a literal, a string parameter, a
    ' character column, or an earlier '+' that joined strings) and the other is not a number.
    Private Sub RewritePlus(list As List(Of Token), paramKind As ParamKindOf)
        Dim lastJoin As Integer = -1
        For i As Integer = 0 To list.Count - 1
            If Not (list(i).Kind = TokenKind.Op AndAlso list(i).Text = "+") Then Continue For
            Dim l As Integer = Sig(list, i, -1)
            Dim r As Integer = Sig(list, i, 1)
            If l < 0 OrElse r < 0 Then Continue For
            Dim lt As Token = list(l)
            If lt.Kind = TokenKind.Op OrElse lt.Kind = TokenKind.Open OrElse lt.Kind = TokenKind.Comma Then Continue For ' unary
            Dim leftKind As String = OperandKind(lt, paramKind)
            ' The left operand of a chained '+' is the result of the '+' before it.
            Dim st As Integer = l
            While Sig(list, st, -1) > 0 AndAlso list(Sig(list, st, -1)).Kind = TokenKind.Dot
                st = Sig(list, Sig(list, st, -1), -1)
            End While
            If lastJoin >= 0 AndAlso Sig(list, st, -1) = lastJoin Then leftKind = "S"
            ' The right operand may be a dotted name: its last part names the column.
            Dim rr As Integer = r
            While Sig(list, rr, 1) >= 0 AndAlso list(Sig(list, rr, 1)).Kind = TokenKind.Dot AndAlso Sig(list, Sig(list, rr, 1), 1) >= 0
                rr = Sig(list, Sig(list, rr, 1), 1)
            End While
            Dim rightKind As String = OperandKind(list(rr), paramKind)
            If (leftKind = "S" OrElse rightKind = "S") AndAlso leftKind <> "N" AndAlso rightKind <> "N" Then
                list(i) = New Token(TokenKind.Op, "||")
                lastJoin = i
            End If
        Next
    End Sub

    Private Function OperandKind(t As Token, paramKind As ParamKindOf) As String
        Select Case t.Kind
            Case TokenKind.Str : Return "S"
            Case TokenKind.Num : Return "N"
            Case TokenKind.Param : Return paramKind(t.Value)
            Case TokenKind.Name, TokenKind.Word : Return Catalogs.ColumnKind(t.Value)
        End Select
        Return ""
    End Function

    ' ---- Schema scripts ----

    ' Rewrites a CREATE TABLE with SQL Server types into SQLite: character columns get the
    ' case-insensitive collation SQLTEXT, date columns the date-aware SQLDATE and a check that
    ' what is stored reads as a date (SQL Server refuses other text), and the SQL Server type of
    ' every column is remembered for the column types of results.
    Public Function RewriteCreateTable(tokens As List(Of Token), catalog As String) As String
        Dim list As List(Of Token) = RewriteNames(tokens, catalog)
        Dim p As Integer = list.FindIndex(Function(t) t.Kind = TokenKind.Open)
        Dim q As Integer = If(p >= 0, Matching(list, p), -1)
        If q < 0 Then Throw New SqlError(102, "Incorrect syntax in CREATE TABLE.")
        Dim nameAt As Integer = Sig(list, p, -1)
        Dim table As String = list(nameAt).Value
        Dim defs As New List(Of List(Of Token))
        Dim cur As New List(Of Token)
        Dim depth As Integer = 0
        For k As Integer = p + 1 To q - 1
            If list(k).Kind = TokenKind.Open Then depth += 1
            If list(k).Kind = TokenKind.Close Then depth -= 1
            If depth = 0 AndAlso list(k).Kind = TokenKind.Comma Then
                defs.Add(cur) : cur = New List(Of Token)
            Else
                cur.Add(list(k))
            End If
        Next
        defs.Add(cur)
        Dim outDefs As New List(Of String)
        For Each d As List(Of Token) In defs
            d.RemoveAll(Function(t) IsWord(t, "CLUSTERED") OrElse IsWord(t, "NONCLUSTERED"))
            Dim f As Integer = Sig(d, -1, 1)
            If f < 0 Then Continue For
            If {"CONSTRAINT", "PRIMARY", "UNIQUE", "FOREIGN", "CHECK"}.Any(Function(w) IsWord(d(f), w)) Then
                outDefs.Add(Joined(d).Trim())
                Continue For
            End If
            Dim ty As Integer = Sig(d, f, 1)
            Dim typeName As String = d(ty).Value.ToLowerInvariant()
            Dim args As String = ""
            Dim restAt As Integer = ty + 1
            Dim o As Integer = Sig(d, ty, 1)
            If o >= 0 AndAlso d(o).Kind = TokenKind.Open Then
                Dim c As Integer = Matching(d, o)
                args = Joined(d, o, c).Replace(" ", "").ToLowerInvariant()
                restAt = c + 1
            End If
            Catalogs.AddColumn(catalog, table, d(f).Value, typeName & args)
            Dim rest As New List(Of Token)
            Dim k2 As Integer = restAt
            While k2 < d.Count
                If IsWord(d(k2), "COLLATE") Then
                    k2 = Sig(d, k2, 1) + 1
                ElseIf IsWord(d(k2), "IDENTITY") Then
                    Dim o2 As Integer = Sig(d, k2, 1)
                    k2 = If(o2 >= 0 AndAlso d(o2).Kind = TokenKind.Open, Matching(d, o2) + 1, k2 + 1)
                Else
                    rest.Add(d(k2)) : k2 += 1
                End If
            End While
            Dim check As String = If(Catalogs.TypeGroup(typeName) = "D", " CHECK (SQLDATE_OK(" & d(f).Text & "))", "")
            outDefs.Add(d(f).Text & " " & SqliteType(typeName, args) & check & Joined(rest))
        Next
        Return "CREATE TABLE " & list(nameAt).Text & " (" & String.Join(", ", outDefs) & ")"
    End Function

    Private Function SqliteType(typeName As String, args As String) As String
        Select Case Catalogs.TypeGroup(typeName)
            Case "S" : Return "TEXT COLLATE SQLTEXT"
            Case "D" : Return "TEXT COLLATE SQLDATE"
            Case "B" : Return "BLOB"
            Case "I" : Return "INT"
            Case "F" : Return "REAL"
            Case "N" : Return "NUMERIC"
        End Select
        Return typeName & If(args = "(max)", "", args)
    End Function

End Module
