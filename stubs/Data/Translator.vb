' Stand-in for SQL Server's and Access's SQL dialects: turns the T-SQL / Access SQL the code sends
' into SQLite's (used by Engine.vb). Names and text comparisons ignore case and trailing spaces
' (collation SQLSRV on text columns, literals and parameters), dbo. and [brackets] go, TOP n becomes
' LIMIT n, + next to a text literal joins strings, INFORMATION_SCHEMA.TABLES is read from
' sqlite_master, sp_rename becomes ALTER TABLE ... RENAME.
Imports System.Text

Namespace DataStandIn

    Public Enum TokenKind
        Space
        Word
        Quoted
        Str
        Param
        Positional
        Number
        Op
    End Enum

    Public Class Token
        Public Kind As TokenKind
        Public Text As String
        ''' <summary>Word/Quoted: the name; Str: the value; Param: the name without @.</summary>
        Public Value As String

        Public Overrides Function ToString() As String
            Return Text
        End Function
    End Class

    Friend Class ParamRef
        Public Key As String
        Public Placeholder As String
        Public Positional As Boolean
    End Class

    Friend Class Translated
        Public Text As String
        Public Params As New List(Of ParamRef)
        Public IsQuery As Boolean
        Public CountsRows As Boolean
    End Class

    Public NotInheritable Class Translator
        Private Sub New()
        End Sub

        Private Const Collate As String = " COLLATE SQLSRV"

        Private Shared ReadOnly TypeNames As New HashSet(Of String)(StringComparer.OrdinalIgnoreCase) From {
            "nchar", "nvarchar", "varchar", "char", "text", "ntext", "sysname", "numeric", "decimal", "int", "integer",
            "bigint", "smallint", "tinyint", "bit", "float", "real", "datetime", "datetime2", "date", "smalldatetime",
            "money", "smallmoney", "image", "varbinary", "binary", "uniqueidentifier", "xml", "time", "double", "memo", "yesno", "long", "single", "currency"}

        Private Shared ReadOnly TextTypes As New HashSet(Of String)(StringComparer.OrdinalIgnoreCase) From {
            "nchar", "nvarchar", "varchar", "char", "text", "ntext", "sysname", "memo"}

        ''' <summary>
        ''' TABLE_CATALOG and TABLE_SCHEMA are fixed text here rather than the connected database
        ''' and the object's schema as in SQL Server.
        ''' </summary>
        Private Const InformationSchemaTables As String =
            "(SELECT 'Orcamento' AS TABLE_CATALOG, 'dbo' AS TABLE_SCHEMA, name AS TABLE_NAME, " &
            "CASE type WHEN 'table' THEN 'BASE TABLE' ELSE 'VIEW' END AS TABLE_TYPE " &
            "FROM sqlite_master WHERE type IN ('table','view') AND name NOT LIKE 'sqlite!_%' ESCAPE '!')"

        ''' <summary>
        ''' Only tables are listed, not views, unlike SQL Server's INFORMATION_SCHEMA.COLUMNS;
        ''' DATA_TYPE is the column's declared type as SQLite keeps it, so a length such as (50) can
        ''' come with it where SQL Server gives the bare type name.
        ''' </summary>
        Private Const InformationSchemaColumns As String =
            "(SELECT 'Orcamento' AS TABLE_CATALOG, 'dbo' AS TABLE_SCHEMA, m.name AS TABLE_NAME, p.name AS COLUMN_NAME, " &
            "p.cid + 1 AS ORDINAL_POSITION, p.type AS DATA_TYPE FROM sqlite_master m, pragma_table_info(m.name) p " &
            "WHERE m.type = 'table' AND m.name NOT LIKE 'sqlite!_%' ESCAPE '!')"

        ' ------------------------------------------------------------ tokens

        Private Shared Function IsWordChar(c As Char) As Boolean
            Return Char.IsLetterOrDigit(c) OrElse c = "_"c OrElse c = "$"c OrElse c = "#"c OrElse AscW(c) > 127
        End Function

        Public Shared Function Tokenize(sql As String) As List(Of Token)
            Dim list As New List(Of Token)
            Dim s = If(sql, "")
            Dim i = 0
            While i < s.Length
                Dim c = s(i)
                Dim start = i
                Dim t As New Token
                If Char.IsWhiteSpace(c) Then
                    While i < s.Length AndAlso Char.IsWhiteSpace(s(i)) : i += 1 : End While
                    t.Kind = TokenKind.Space
                ElseIf c = "-"c AndAlso i + 1 < s.Length AndAlso s(i + 1) = "-"c Then
                    While i < s.Length AndAlso s(i) <> vbLf(0) : i += 1 : End While
                    t.Kind = TokenKind.Space
                ElseIf c = "/"c AndAlso i + 1 < s.Length AndAlso s(i + 1) = "*"c Then
                    Dim j = s.IndexOf("*/", i + 2, StringComparison.Ordinal)
                    i = If(j < 0, s.Length, j + 2)
                    t.Kind = TokenKind.Space
                ElseIf c = "'"c OrElse ((c = "N"c OrElse c = "n"c) AndAlso i + 1 < s.Length AndAlso s(i + 1) = "'"c) Then
                    If c <> "'"c Then i += 1
                    i += 1
                    Dim sb As New StringBuilder
                    While i < s.Length
                        If s(i) = "'"c Then
                            If i + 1 < s.Length AndAlso s(i + 1) = "'"c Then sb.Append("'"c) : i += 2 : Continue While
                            i += 1 : Exit While
                        End If
                        sb.Append(s(i)) : i += 1
                    End While
                    t.Kind = TokenKind.Str
                    t.Value = sb.ToString()
                ElseIf c = "["c OrElse c = """"c OrElse c = "`"c Then
                    Dim close = If(c = "["c, "]"c, c)
                    i += 1
                    Dim sb As New StringBuilder
                    While i < s.Length
                        If s(i) = close Then
                            If i + 1 < s.Length AndAlso s(i + 1) = close Then sb.Append(close) : i += 2 : Continue While
                            i += 1 : Exit While
                        End If
                        sb.Append(s(i)) : i += 1
                    End While
                    t.Kind = TokenKind.Quoted
                    t.Value = sb.ToString()
                ElseIf c = "@"c Then
                    i += 1
                    While i < s.Length AndAlso (IsWordChar(s(i)) OrElse s(i) = "@"c) : i += 1 : End While
                    t.Kind = TokenKind.Param
                    t.Value = s.Substring(start + 1, i - start - 1)
                ElseIf c = "?"c Then
                    i += 1
                    t.Kind = TokenKind.Positional
                ElseIf Char.IsDigit(c) OrElse (c = "."c AndAlso i + 1 < s.Length AndAlso Char.IsDigit(s(i + 1))) Then
                    While i < s.Length AndAlso (Char.IsDigit(s(i)) OrElse s(i) = "."c) : i += 1 : End While
                    If i < s.Length AndAlso (s(i) = "e"c OrElse s(i) = "E"c) AndAlso i + 1 < s.Length AndAlso (Char.IsDigit(s(i + 1)) OrElse ((s(i + 1) = "-"c OrElse s(i + 1) = "+"c) AndAlso i + 2 < s.Length AndAlso Char.IsDigit(s(i + 2)))) Then
                        i += 2
                        While i < s.Length AndAlso Char.IsDigit(s(i)) : i += 1 : End While
                    End If
                    t.Kind = TokenKind.Number
                ElseIf IsWordChar(c) Then
                    While i < s.Length AndAlso IsWordChar(s(i)) : i += 1 : End While
                    t.Kind = TokenKind.Word
                    t.Value = s.Substring(start, i - start)
                Else
                    i += 1
                    If i < s.Length Then
                        Dim two = s.Substring(start, 2)
                        If two = "<=" OrElse two = ">=" OrElse two = "<>" OrElse two = "!=" OrElse two = "||" OrElse two = "!<" OrElse two = "!>" Then i += 1
                    End If
                    t.Kind = TokenKind.Op
                End If
                t.Text = s.Substring(start, i - start)
                If t.Value Is Nothing Then t.Value = t.Text
                list.Add(t)
            End While
            Return list
        End Function

        ''' <summary>The statements of a batch (split at ";" outside parentheses).</summary>
        Public Shared Function Split(sql As String) As List(Of List(Of Token))
            Dim result As New List(Of List(Of Token))
            Dim cur As New List(Of Token)
            Dim depth = 0
            For Each t In Tokenize(sql)
                If t.Kind = TokenKind.Op Then
                    If t.Text = "(" Then depth += 1
                    If t.Text = ")" Then depth -= 1
                    If t.Text = ";" AndAlso depth <= 0 Then
                        If Words(cur).Count > 0 Then result.Add(cur)
                        cur = New List(Of Token)
                        depth = 0
                        Continue For
                    End If
                End If
                cur.Add(t)
            Next
            If Words(cur).Count > 0 Then result.Add(cur)
            Return result
        End Function

        ''' <summary>The text of every token but spaces.</summary>
        Public Shared Function Words(stmt As List(Of Token)) As List(Of String)
            Return stmt.Where(Function(t) t.Kind <> TokenKind.Space).Select(Function(t) t.Text).ToList()
        End Function

        ''' <summary>The statement's words, a leading EXEC / EXECUTE left out.</summary>
        Public Shared Function Called(stmt As List(Of Token)) As List(Of String)
            Dim w = Words(stmt)
            If w.Count > 0 AndAlso (w(0).Equals("exec", StringComparison.OrdinalIgnoreCase) OrElse w(0).Equals("execute", StringComparison.OrdinalIgnoreCase)) Then w.RemoveAt(0)
            Return w
        End Function

        Public Shared Function Text(stmt As List(Of Token)) As String
            Return String.Concat(stmt.Select(Function(t) t.Text))
        End Function

        ''' <summary>The arguments of a procedure call ("EXEC proc a, b" / "proc a, b"), as written.</summary>
        Public Shared Function Args(stmt As List(Of Token)) As List(Of String)
            Dim result As New List(Of String)
            Dim cur As New StringBuilder
            For Each word In Called(stmt).Skip(1)
                If word = "," Then
                    result.Add(cur.ToString()) : cur.Clear()
                Else
                    cur.Append(word)
                End If
            Next
            If cur.Length > 0 Then result.Add(cur.ToString())
            Return result
        End Function

        ''' <summary>A name or text as written ('x', N'x', [x], "x") without its quotes.</summary>
        Public Shared Function Unquote(s As String) As String
            Dim t = Tokenize(s.Trim()).Where(Function(x) x.Kind <> TokenKind.Space).ToList()
            If t.Count = 1 Then Return t(0).Value
            Return String.Concat(t.Select(Function(x) If(x.Kind = TokenKind.Quoted OrElse x.Kind = TokenKind.Str, x.Value, x.Text)))
        End Function

        Private Shared Function Quote(name As String) As String
            Return """" & name.Replace("""", """""") & """"
        End Function

        ' ------------------------------------------------------------ translation

        Friend Shared Function Translate(stmt As List(Of Token), kind As Dialect) As Translated
            Dim r As New Translated
            Dim sig = Called(stmt)
            Dim first = If(sig.Count > 0, sig(0).ToLowerInvariant(), "")

            ' Any third argument other than COLUMN, such as INDEX, is taken as a table rename
            ' here, while SQL Server's sp_rename renames the index or other object it names.
            If first = "sp_rename" Then
                Dim a = Args(stmt).Select(Function(x) Unquote(x)).ToList()
                Dim oldName = a(0)
                If oldName.StartsWith("dbo.", StringComparison.OrdinalIgnoreCase) Then oldName = oldName.Substring(4)
                Dim newName = a(1)
                If a.Count > 2 AndAlso a(2).Equals("column", StringComparison.OrdinalIgnoreCase) Then
                    Dim dot = oldName.LastIndexOf("."c)
                    r.Text = "ALTER TABLE " & Quote(oldName.Substring(0, dot)) & " RENAME COLUMN " & Quote(oldName.Substring(dot + 1)) & " TO " & Quote(newName)
                Else
                    r.Text = "ALTER TABLE " & Quote(oldName) & " RENAME TO " & Quote(newName)
                End If
                Return r
            End If

            r.IsQuery = first = "select" OrElse first = "with" OrElse first = "pragma" OrElse first = "values"
            r.CountsRows = first = "insert" OrElse first = "update" OrElse first = "delete"
            Dim dml = r.IsQuery OrElse r.CountsRows
            Dim createTable = first = "create" AndAlso sig.Count > 1 AndAlso sig(1).Equals("table", StringComparison.OrdinalIgnoreCase)
            Dim ddl = first = "create" OrElse first = "alter" OrElse first = "drop"

            Dim toks = stmt.ToList()
            Dim out As New StringBuilder
            Dim limit As String = Nothing
            Dim placeholders As New Dictionary(Of String, String)
            Dim positional = 0
            Dim depth = 0

            ' Index of the next / previous token that is not a space.
            Dim nextSig = Function(at As Integer) As Integer
                              Dim j = at + 1
                              While j < toks.Count AndAlso toks(j).Kind = TokenKind.Space : j += 1 : End While
                              Return j
                          End Function
            Dim prevSig = Function(at As Integer) As Integer
                              Dim j = at - 1
                              While j >= 0 AndAlso toks(j).Kind = TokenKind.Space : j -= 1 : End While
                              Return j
                          End Function
            Dim isWord = Function(j As Integer, w As String) As Boolean
                             Return j >= 0 AndAlso j < toks.Count AndAlso (toks(j).Kind = TokenKind.Word OrElse toks(j).Kind = TokenKind.Quoted) AndAlso toks(j).Value.Equals(w, StringComparison.OrdinalIgnoreCase)
                         End Function
            Dim isOp = Function(j As Integer, o As String) As Boolean
                           Return j >= 0 AndAlso j < toks.Count AndAlso toks(j).Kind = TokenKind.Op AndAlso toks(j).Text = o
                       End Function

            Dim i = 0
            While i < toks.Count
                Dim t = toks(i)
                Select Case t.Kind
                    Case TokenKind.Space
                        out.Append(If(t.Text.StartsWith("--") OrElse t.Text.StartsWith("/*"), " ", t.Text))

                    Case TokenKind.Word, TokenKind.Quoted
                        Dim n1 = nextSig(i)
                        ' dbo.name → name
                        If isWord(i, "dbo") AndAlso isOp(n1, ".") Then
                            i = n1 + 1 : Continue While
                        End If
                        ' INFORMATION_SCHEMA.TABLES / COLUMNS
                        If isWord(i, "INFORMATION_SCHEMA") AndAlso isOp(n1, ".") Then
                            Dim n2 = nextSig(n1)
                            If isWord(n2, "TABLES") Then out.Append(InformationSchemaTables) : i = n2 + 1 : Continue While
                            If isWord(n2, "COLUMNS") Then out.Append(InformationSchemaColumns) : i = n2 + 1 : Continue While
                        End If
                        Dim w = t.Value
                        If t.Kind = TokenKind.Word Then
                            Dim lw = w.ToLowerInvariant()
                            ' TOP n / TOP (n) → LIMIT n
                            If lw = "top" AndAlso r.IsQuery AndAlso (isWord(prevSig(i), "select") OrElse isWord(prevSig(i), "distinct")) Then
                                If toks(n1).Kind = TokenKind.Number Then
                                    limit = toks(n1).Text : i = n1 + 1 : Continue While
                                ElseIf isOp(n1, "(") Then
                                    Dim n2 = nextSig(n1)
                                    Dim n3 = nextSig(n2)
                                    If isOp(n3, ")") Then limit = toks(n2).Text : i = n3 + 1 : Continue While
                                End If
                            End If
                            If ddl AndAlso (lw = "clustered" OrElse lw = "nonclustered") Then i += 1 : Continue While
                            If createTable AndAlso (lw = "on" OrElse lw = "textimage_on") AndAlso depth = 0 Then
                                ' ON [PRIMARY] / TEXTIMAGE_ON [PRIMARY]
                                i = n1 + 1 : Continue While
                            End If
                            If createTable AndAlso lw = "with" AndAlso isOp(n1, "(") Then
                                i = SkipParens(toks, n1) : Continue While
                            End If
                            ' IDENTITY and its (seed, increment) are dropped, so the column is not
                            ' numbered by this step the way SQL Server numbers an identity column.
                            If ddl AndAlso lw = "identity" Then
                                If isOp(n1, "(") Then i = SkipParens(toks, n1) Else i += 1
                                Continue While
                            End If
                            If isOp(n1, "(") Then
                                Select Case lw
                                    ' SQLite's LENGTH counts trailing spaces, while SQL Server's
                                    ' LEN leaves them out.
                                    Case "len" : out.Append("LENGTH") : i += 1 : Continue While
                                    Case "isnull" : out.Append("IFNULL") : i += 1 : Continue While
                                    Case "getdate"
                                        Dim n2 = nextSig(n1)
                                        ' datetime('now','localtime') gives text to whole seconds,
                                        ' not SQL Server's datetime value with fractions of a
                                        ' second.
                                        If isOp(n2, ")") Then out.Append("datetime('now','localtime')") : i = n2 + 1 : Continue While
                                End Select
                            End If
                            ' PRIMARY KEY (...) written without the comma before it
                            If createTable AndAlso lw = "primary" AndAlso isWord(n1, "key") Then
                                Dim n2 = nextSig(n1)
                                If isWord(n2, "clustered") OrElse isWord(n2, "nonclustered") Then n2 = nextSig(n2)
                                Dim p = prevSig(i)
                                If isOp(n2, "(") AndAlso Not isOp(p, ",") AndAlso Not isOp(p, "(") AndAlso Not isWord(prevSig(p), "constraint") Then out.Append(", ")
                            End If
                        End If
                        ' A type name in a column definition: bare, and text types take the collation.
                        If ddl AndAlso TypeNames.Contains(w) AndAlso (toks(prevSig(i)).Kind = TokenKind.Word OrElse toks(prevSig(i)).Kind = TokenKind.Quoted) AndAlso Not isWord(prevSig(i), "as") Then
                            out.Append(w)
                            If isOp(n1, "(") Then
                                Dim n2 = nextSig(n1)
                                If isWord(n2, "max") AndAlso isOp(nextSig(n2), ")") Then
                                    i = nextSig(n2) + 1
                                Else
                                    ' The length stays in the type text, but SQLite does not
                                    ' enforce it, so a value longer than n is stored whole where
                                    ' SQL Server rejects it as truncated.
                                    Dim close = SkipParens(toks, n1)
                                    For k = i + 1 To close - 1 : out.Append(toks(k).Text) : Next
                                    i = close
                                End If
                            Else
                                i += 1
                            End If
                            If TextTypes.Contains(w) Then out.Append(Collate)
                            Continue While
                        End If
                        out.Append(If(t.Kind = TokenKind.Quoted, Quote(w), w))

                    Case TokenKind.Str
                        out.Append("'").Append(t.Value.Replace("'", "''")).Append("'")
                        If dml Then out.Append(Collate)

                    Case TokenKind.Param, TokenKind.Positional
                        ' SQL Server: @name; Access: every marker (? or @name) takes the next value.
                        Dim ph As String = Nothing
                        If kind = Dialect.SqlServer AndAlso t.Kind = TokenKind.Param Then
                            Dim key = Engine.ParamKey(t.Text)
                            If Not placeholders.TryGetValue(key, ph) Then
                                ph = "@p" & placeholders.Count
                                placeholders(key) = ph
                                r.Params.Add(New ParamRef With {.Key = key, .Placeholder = ph})
                            End If
                        Else
                            ph = "@q" & positional
                            positional += 1
                            r.Params.Add(New ParamRef With {.Key = ph, .Placeholder = ph, .Positional = True})
                        End If
                        out.Append(ph)
                        If dml Then out.Append(Collate)

                    Case TokenKind.Op
                        If t.Text = "(" Then depth += 1
                        If t.Text = ")" Then depth -= 1
                        ' + becomes || only when a string literal stands right beside it; between
                        ' two text columns or parameters it stays addition, which SQLite does
                        ' numerically, while SQL Server joins the strings.
                        If t.Text = "+" AndAlso ((prevSig(i) >= 0 AndAlso toks(prevSig(i)).Kind = TokenKind.Str) OrElse (nextSig(i) < toks.Count AndAlso toks(nextSig(i)).Kind = TokenKind.Str)) Then
                            out.Append("||")
                        ElseIf t.Text = "!=" Then
                            out.Append("<>")
                        Else
                            out.Append(t.Text)
                        End If

                    Case Else
                        out.Append(t.Text)
                End Select
                i += 1
            End While
            If limit IsNot Nothing Then out.Append(" LIMIT ").Append(limit)
            r.Text = out.ToString()
            Return r
        End Function

        ''' <summary>The index after the parenthesis that closes the one at <paramref name="open"/>.</summary>
        Private Shared Function SkipParens(toks As List(Of Token), open As Integer) As Integer
            Dim depth = 0
            For k = open To toks.Count - 1
                If toks(k).Kind = TokenKind.Op Then
                    If toks(k).Text = "(" Then depth += 1
                    If toks(k).Text = ")" Then
                        depth -= 1
                        If depth = 0 Then Return k + 1
                    End If
                End If
            Next
            Return toks.Count
        End Function
    End Class

End Namespace
