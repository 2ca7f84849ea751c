' Stand-in for the VistaDB 5 SQL engine, which can't be had here: a small T-SQL to SQLite
' translator and batch runner for exactly the constructs the program sends (GETDATE, LEN,
' REPLICATE, CONVERT, + on strings, @@IDENTITY, NEWID, DECLARE/SET/IF/BEGIN..END, IF [NOT]
' EXISTS, TRY/CATCH, ALTER TABLE with two columns, UPDATE..FROM, TOP n, ALTER PROCEDURE,
' CREATE FULLTEXT INDEX), and the stored procedures kept in the database's StoredProcedures table.
Imports System.Data
Imports System.Data.Common
Imports System.Text
Imports Mono.Data.Sqlite
Imports VistaDB.Diagnostic

Namespace VistaDB.Provider

    Friend NotInheritable Class TSql

        ''' <summary>The [database schema] catalog: typeid 1 for tables, 3 for their columns.</summary>
        Friend Const SchemaViewSql As String =
            "CREATE TEMP VIEW IF NOT EXISTS [database schema] AS " &
            "SELECT 1 AS typeid, m.name AS name, NULL AS tablename FROM sqlite_master m " &
            "WHERE m.type = 'table' AND m.name NOT LIKE 'sqlite_%' " &
            "UNION ALL SELECT 3, p.name, m.name FROM sqlite_master m, pragma_table_info(m.name) p " &
            "WHERE m.type = 'table' AND m.name NOT LIKE 'sqlite_%'"

        Friend Const ProcTableSql As String =
            "CREATE TABLE IF NOT EXISTS StoredProcedures (Name NVARCHAR(128) COLLATE NOCASE PRIMARY KEY, Params NTEXT, Body NTEXT)"

        Private Shared ReadOnly StartWords As New HashSet(Of String)(StringComparer.OrdinalIgnoreCase) From {
            "SELECT", "INSERT", "UPDATE", "DELETE", "DECLARE", "SET", "IF", "BEGIN", "END", "ELSE", "ALTER", "CREATE", "DROP"}

        Private Shared ReadOnly TextTypes As New HashSet(Of String)(StringComparer.OrdinalIgnoreCase) From {
            "CHAR", "NCHAR", "VARCHAR", "NVARCHAR", "TEXT", "NTEXT"}

        Friend Shared Function Wrap(ex As SqliteException) As VistaDBException
            ' The error number handed on is SQLite's result code in this stub, unlike VistaDB,
            ' which raises its own numbered errors.
            Return New VistaDBSQLException(ex.Message, CInt(ex.ErrorCode), ex)
        End Function

        Friend Shared Function VarKey(name As String) As String
            Return "@" & name.TrimStart("@"c).ToLowerInvariant()
        End Function

        ' ------------------------------------------------------------------ tokens
        Friend Class Tok
            Public Text As String
            Public Lead As String
            Public Kind As Char ' w word, v @variable, s 'string', b [name], n number, p punctuation

            Public ReadOnly Property Up As String
                Get
                    Return Text.ToUpperInvariant()
                End Get
            End Property

            Public Function IsWord(ParamArray words() As String) As Boolean
                If Kind <> "w"c Then Return False
                For Each w As String In words
                    If String.Equals(Text, w, StringComparison.OrdinalIgnoreCase) Then Return True
                Next
                Return False
            End Function
        End Class

        Friend Shared Function Tokenize(sql As String) As List(Of Tok)
            Dim toks As New List(Of Tok)
            Dim i As Integer = 0
            Dim lead As New StringBuilder
            While i < sql.Length
                Dim c As Char = sql(i)
                If Char.IsWhiteSpace(c) Then
                    lead.Append(c) : i += 1 : Continue While
                End If
                If c = "-"c AndAlso i + 1 < sql.Length AndAlso sql(i + 1) = "-"c Then
                    While i < sql.Length AndAlso sql(i) <> vbLf : i += 1 : End While
                    lead.Append(" ") : Continue While
                End If
                Dim start As Integer = i
                Dim kind As Char = "p"c
                If c = "'"c Then
                    kind = "s"c : i += 1
                    While i < sql.Length
                        If sql(i) = "'"c Then
                            If i + 1 < sql.Length AndAlso sql(i + 1) = "'"c Then i += 2 : Continue While
                            i += 1 : Exit While
                        End If
                        i += 1
                    End While
                ElseIf c = "["c Then
                    kind = "b"c
                    Dim e As Integer = sql.IndexOf("]"c, i)
                    i = If(e < 0, sql.Length, e + 1)
                ElseIf c = "@"c Then
                    kind = "v"c : i += 1
                    While i < sql.Length AndAlso (Char.IsLetterOrDigit(sql(i)) OrElse sql(i) = "_"c OrElse sql(i) = "@"c) : i += 1 : End While
                ElseIf Char.IsLetter(c) OrElse c = "_"c Then
                    kind = "w"c
                    While i < sql.Length AndAlso (Char.IsLetterOrDigit(sql(i)) OrElse sql(i) = "_"c OrElse sql(i) = "$"c OrElse sql(i) = "#"c) : i += 1 : End While
                ElseIf Char.IsDigit(c) Then
                    kind = "n"c
                    While i < sql.Length AndAlso (Char.IsDigit(sql(i)) OrElse sql(i) = "."c) : i += 1 : End While
                ElseIf i + 1 < sql.Length AndAlso {"<>", "<=", ">=", "!=", "||"}.Contains(sql.Substring(i, 2)) Then
                    i += 2
                Else
                    i += 1
                End If
                toks.Add(New Tok With {.Text = sql.Substring(start, i - start), .Lead = lead.ToString(), .Kind = kind})
                lead.Clear()
            End While
            Return toks
        End Function

        ' ------------------------------------------------------------------ statements
        Friend Class Node
            Public Kind As String ' sql, block, if, try, declare, set, selassign, proc
            Public Toks As List(Of Tok)
            Public Var As String
            Public Children As New List(Of Node)
            Public Alt As New List(Of Node) ' ELSE branch / CATCH block
        End Class

        Friend Class Parser
            Private ReadOnly T As List(Of Tok)
            Private P As Integer

            Public Sub New(toks As List(Of Tok))
                T = toks
            End Sub

            Private Function Cur(Optional ahead As Integer = 0) As Tok
                If P + ahead < T.Count Then Return T(P + ahead)
                Return Nothing
            End Function

            Private Function CurIs(ParamArray words() As String) As Boolean
                Return Cur() IsNot Nothing AndAlso Cur().IsWord(words)
            End Function

            Private Sub SkipSemis()
                While Cur() IsNot Nothing AndAlso Cur().Text = ";"
                    P += 1
                End While
            End Sub

            ''' <summary>All statements up to the end, or up to END [endWord].</summary>
            Public Function ParseList(Optional endWord As String = Nothing) As List(Of Node)
                Dim list As New List(Of Node)
                Do
                    SkipSemis()
                    If Cur() Is Nothing Then Exit Do
                    If endWord IsNot Nothing AndAlso CurIs("END") Then
                        If endWord = "" OrElse (Cur(1) IsNot Nothing AndAlso Cur(1).IsWord(endWord)) Then
                            P += If(endWord = "", 1, 2)
                            Exit Do
                        End If
                    End If
                    list.Add(ParseStatement())
                Loop
                Return list
            End Function

            Private Function ParseStatement() As Node
                SkipSemis()
                Dim t0 As Tok = Cur()
                Dim n As New Node
                If t0.IsWord("BEGIN") Then
                    If Cur(1) IsNot Nothing AndAlso Cur(1).IsWord("TRY") Then
                        P += 2
                        n.Kind = "try"
                        n.Children = ParseList("TRY")
                        If CurIs("BEGIN") AndAlso Cur(1).IsWord("CATCH") Then
                            P += 2
                            n.Alt = ParseList("CATCH")
                        End If
                    Else
                        P += 1
                        n.Kind = "block"
                        n.Children = ParseList("")
                    End If
                ElseIf t0.IsWord("IF") Then
                    P += 1
                    n.Kind = "if"
                    n.Toks = ReadUntilStatement(Nothing)
                    n.Children.Add(ParseStatement())
                    SkipSemis()
                    If CurIs("ELSE") Then
                        P += 1
                        n.Alt.Add(ParseStatement())
                    End If
                ElseIf t0.IsWord("DECLARE") OrElse (t0.IsWord("SET") AndAlso Cur(1) IsNot Nothing AndAlso Cur(1).Kind = "v"c) Then
                    n.Kind = If(t0.IsWord("SET"), "set", "declare")
                    P += 1
                    n.Var = Cur().Text
                    P += 1
                    Dim rest As List(Of Tok) = ReadUntilStatement(Nothing)
                    Dim eq As Integer = rest.FindIndex(Function(x) x.Text = "=")
                    n.Toks = If(eq < 0, Nothing, rest.GetRange(eq + 1, rest.Count - eq - 1))
                ElseIf t0.IsWord("ALTER", "CREATE") AndAlso Cur(1) IsNot Nothing AndAlso Cur(1).IsWord("PROCEDURE", "PROC") Then
                    n.Kind = "proc"
                    n.Toks = T.GetRange(P, T.Count - P)
                    P = T.Count
                Else
                    n.Kind = "sql"
                    P += 1
                    n.Toks = New List(Of Tok) From {t0}
                    n.Toks.AddRange(ReadUntilStatement(t0.Up))
                    If t0.IsWord("SELECT") AndAlso n.Toks.Count > 2 AndAlso n.Toks(1).Kind = "v"c AndAlso n.Toks(2).Text = "=" Then
                        n.Kind = "selassign"
                    End If
                End If
                Return n
            End Function

            ''' <summary>Tokens up to a ';' or a keyword that starts the next statement, at
            ''' bracket depth 0 and outside CASE..END. A SELECT after INSERT or UNION and the SET
            ''' of an UPDATE belong to the statement.</summary>
            Private Function ReadUntilStatement(first As String) As List(Of Tok)
                Dim r As New List(Of Tok)
                Dim depth As Integer = 0, caseDepth As Integer = 0
                Dim setSeen As Boolean = False
                While Cur() IsNot Nothing
                    Dim t As Tok = Cur()
                    If t.Text = "(" Then depth += 1
                    If t.Text = ")" Then depth -= 1
                    If depth = 0 Then
                        If t.Text = ";" Then Exit While
                        If t.IsWord("CASE") Then caseDepth += 1
                        If t.Kind = "w"c AndAlso StartWords.Contains(t.Text) Then
                            Dim prev As String = If(r.Count > 0, r(r.Count - 1).Up, If(first, ""))
                            If caseDepth > 0 AndAlso t.IsWord("END") Then
                                caseDepth -= 1
                            ElseIf caseDepth > 0 AndAlso t.IsWord("ELSE") Then
                            ElseIf t.IsWord("SELECT") AndAlso (first = "INSERT" OrElse {"UNION", "ALL", "EXCEPT", "INTERSECT", "AS"}.Contains(prev)) Then
                            ElseIf t.IsWord("SET") AndAlso first = "UPDATE" AndAlso Not setSeen Then
                                setSeen = True
                            ElseIf t.IsWord("IF") AndAlso {"INDEX", "TABLE", "VIEW"}.Contains(prev) Then
                            Else
                                Exit While
                            End If
                        End If
                    End If
                    r.Add(t)
                    P += 1
                End While
                Return r
            End Function
        End Class

        ' ------------------------------------------------------------------ expressions
        Private Shared Function Join(toks As List(Of Tok)) As String
            Dim sb As New StringBuilder
            For Each t As Tok In toks
                sb.Append(t.Lead).Append(t.Text)
            Next
            Return sb.ToString()
        End Function

        Private Shared Function Matching(toks As List(Of Tok), open As Integer) As Integer
            Dim depth As Integer = 0
            For i As Integer = open To toks.Count - 1
                If toks(i).Text = "(" Then depth += 1
                If toks(i).Text = ")" Then
                    depth -= 1
                    If depth = 0 Then Return i
                End If
            Next
            Return toks.Count - 1
        End Function

        ''' <summary>Splits at commas outside brackets.</summary>
        Private Shared Function SplitTop(toks As List(Of Tok), Optional sep As String = ",") As List(Of List(Of Tok))
            Dim parts As New List(Of List(Of Tok)) From {New List(Of Tok)}
            Dim depth As Integer = 0
            For Each t As Tok In toks
                If t.Text = "(" Then depth += 1
                If t.Text = ")" Then depth -= 1
                If depth = 0 AndAlso t.Text = sep Then
                    parts.Add(New List(Of Tok))
                Else
                    parts(parts.Count - 1).Add(t)
                End If
            Next
            Return parts
        End Function

        Private Class Piece
            Public Text As String
            Public IsText As Boolean
            Public IsPlus As Boolean
        End Class

        ''' <summary>Translates an expression or statement body token by token.</summary>
        Friend Shared Function Expr(toks As List(Of Tok)) As String
            Dim pieces As New List(Of Piece)
            Dim i As Integer = 0
            While i < toks.Count
                Dim t As Tok = toks(i)
                Dim nextOpen As Boolean = i + 1 < toks.Count AndAlso toks(i + 1).Text = "("
                Dim pc As New Piece With {.Text = t.Lead & t.Text, .IsText = (t.Kind = "s"c), .IsPlus = (t.Text = "+")}
                If t.Kind = "w"c AndAlso nextOpen Then
                    Dim close As Integer = Matching(toks, i + 1)
                    Dim inner As List(Of Tok) = toks.GetRange(i + 2, Math.Max(0, close - i - 2))
                    Dim args As List(Of List(Of Tok)) = SplitTop(inner)
                    Dim handled As Boolean = True
                    Select Case t.Up
                        Case "GETDATE"
                            ' datetime('now','localtime') yields text to whole seconds in this
                            ' stub, while T-SQL's GETDATE returns a datetime with milliseconds.
                            pc.Text = t.Lead & "datetime('now','localtime')"
                        Case "NEWID"
                            ' The GUID is made once while the statement is translated, so every
                            ' row of one statement gets the same value, unlike T-SQL's NEWID,
                            ' which makes a new one for each row.
                            pc.Text = t.Lead & "'" & Guid.NewGuid().ToString() & "'"
                            pc.IsText = True
                        Case "LEN"
                            pc.Text = t.Lead & "length(rtrim(" & Expr(inner) & "))"
                        Case "REPLICATE"
                            pc.Text = t.Lead & "replace(hex(zeroblob(" & Expr(args(1)) & ")),'00'," & Expr(args(0)) & ")"
                            pc.IsText = True
                        Case "CONVERT"
                            ' A third CONVERT argument, the style, is dropped in this stub, unlike
                            ' T-SQL, which formats dates and numbers by it.
                            pc.Text = t.Lead & "CAST(" & Expr(args(1)) & " AS " & Join(args(0)) & ")"
                            pc.IsText = args(0).Count > 0 AndAlso TextTypes.Contains(args(0)(0).Text)
                        Case "CAST"
                            pc.Text = t.Lead & "CAST(" & Expr(inner) & ")"
                            Dim asAt As Integer = inner.FindLastIndex(Function(x) x.IsWord("AS"))
                            pc.IsText = asAt >= 0 AndAlso asAt + 1 < inner.Count AndAlso TextTypes.Contains(inner(asAt + 1).Text)
                        Case Else
                            handled = False
                    End Select
                    If handled Then
                        pieces.Add(pc)
                        i = close + 1
                        Continue While
                    End If
                ElseIf t.Text = "(" Then
                    Dim close As Integer = Matching(toks, i)
                    pc.Text = t.Lead & "(" & Expr(toks.GetRange(i + 1, Math.Max(0, close - i - 1))) & If(close < toks.Count, toks(close).Lead & ")", "")
                    pieces.Add(pc)
                    i = close + 1
                    Continue While
                ElseIf t.Kind = "v"c AndAlso t.Up = "@@IDENTITY" Then
                    ' last_insert_rowid() gives 0 before any insert on the connection, whereas
                    ' T-SQL's @@IDENTITY gives NULL when no identity value has been made.
                    pc.Text = t.Lead & "last_insert_rowid()"
                End If
                pieces.Add(pc)
                i += 1
            End While
            Dim sb As New StringBuilder
            For k As Integer = 0 To pieces.Count - 1
                Dim pc As Piece = pieces(k)
                ' A + turns into || only next to a string literal, a NEWID, a REPLICATE or a
                ' conversion to a text type: 'a' + @x becomes 'a' || @x, but @x + @y stays +, and
                ' SQLite then adds the two as numbers, unlike T-SQL, which joins two strings.
                If pc.IsPlus AndAlso ((k > 0 AndAlso pieces(k - 1).IsText) OrElse (k + 1 < pieces.Count AndAlso pieces(k + 1).IsText)) Then
                    sb.Append(pc.Text.Replace("+", "||"))
                Else
                    sb.Append(pc.Text)
                End If
            Next
            Return sb.ToString()
        End Function

        ''' <summary>One T-SQL statement as one or more SQLite statements (none for a no-op).</summary>
        Friend Shared Function Statement(toks As List(Of Tok)) As List(Of String)
            Dim r As New List(Of String)
            ' CREATE FULLTEXT INDEX runs as nothing in this stub, so no full-text index exists,
            ' unlike VistaDB, which builds one.
            If toks.Count > 2 AndAlso toks(0).IsWord("CREATE") AndAlso toks(1).IsWord("FULLTEXT") Then Return r
            ' ALTER TABLE t ADD a ..., b ...: one ALTER per column
            If toks.Count > 4 AndAlso toks(0).IsWord("ALTER") AndAlso toks(1).IsWord("TABLE") AndAlso toks(3).IsWord("ADD") Then
                For Each col As List(Of Tok) In SplitTop(toks.GetRange(4, toks.Count - 4))
                    r.Add(Join(toks.GetRange(0, 4)) & Expr(col))
                Next
                Return r
            End If
            ' UPDATE t SET t.c = e FROM <joins> [WHERE w]: correlated subqueries on the rowid
            If toks(0).IsWord("UPDATE") Then
                Dim setAt As Integer = toks.FindIndex(Function(x) x.IsWord("SET"))
                Dim fromAt As Integer = TopWord(toks, "FROM")
                If setAt > 1 AndAlso fromAt > setAt Then
                    Dim target As String = Join(toks.GetRange(1, setAt - 1)).Trim()
                    Dim whereAt As Integer = TopWord(toks, "WHERE")
                    Dim fromEnd As Integer = If(whereAt > fromAt, whereAt, toks.Count)
                    Dim src As String = " FROM " & Expr(toks.GetRange(fromAt + 1, fromEnd - fromAt - 1)) &
                        " WHERE (" & If(whereAt > fromAt, Expr(toks.GetRange(whereAt + 1, toks.Count - whereAt - 1)), "1") &
                        ") AND " & target & ".rowid = upd_target.rowid"
                    Dim sets As New List(Of String)
                    For Each a As List(Of Tok) In SplitTop(toks.GetRange(setAt + 1, fromAt - setAt - 1))
                        Dim eq As Integer = a.FindIndex(Function(x) x.Text = "=")
                        sets.Add(a(eq - 1).Text & " = (SELECT " & Expr(a.GetRange(eq + 1, a.Count - eq - 1)) & src & ")")
                    Next
                    r.Add("UPDATE " & target & " AS upd_target SET " & String.Join(", ", sets) & " WHERE EXISTS (SELECT 1" & src & ")")
                    Return r
                End If
            End If
            ' SELECT [DISTINCT] TOP n ...: LIMIT n
            If toks(0).IsWord("SELECT") Then
                Dim topAt As Integer = If(toks.Count > 2 AndAlso toks(1).IsWord("TOP"), 1, If(toks.Count > 3 AndAlso toks(1).IsWord("DISTINCT") AndAlso toks(2).IsWord("TOP"), 2, -1))
                If topAt > 0 Then
                    ' Only a bare number after TOP is read in this stub; T-SQL also accepts TOP
                    ' (expression) and TOP n PERCENT, which are not translated here.
                    Dim n As String = toks(topAt + 1).Text
                    Dim rest As New List(Of Tok)(toks)
                    rest.RemoveRange(topAt, 2)
                    r.Add(Expr(rest) & " LIMIT " & n)
                    Return r
                End If
            End If
            r.Add(Expr(toks))
            Return r
        End Function

        Private Shared Function TopWord(toks As List(Of Tok), word As String) As Integer
            Dim depth As Integer = 0
            For i As Integer = 0 To toks.Count - 1
                If toks(i).Text = "(" Then depth += 1
                If toks(i).Text = ")" Then depth -= 1
                If depth = 0 AndAlso toks(i).IsWord(word) Then Return i
            Next
            Return -1
        End Function

        ' ------------------------------------------------------------------ running
        ''' <summary>One run of a command: its variables, row count and first result set.</summary>
        Friend Class Batch
            Public ReadOnly Vars As New Dictionary(Of String, Object)
            Public Affected As Integer = 0
            Public Result As DbDataReader
            Private ReadOnly Conn As VistaDBConnection
            Private ReadOnly WantReader As Boolean
            Private LastTop As Node

            Public Sub New(conn As VistaDBConnection, wantReader As Boolean)
                Me.Conn = conn
                Me.WantReader = wantReader
            End Sub

            Private Function NewCommand(sql As String) As SqliteCommand
                Dim cmd As SqliteCommand = Conn.Inner.CreateCommand()
                cmd.CommandText = sql
                If Conn.CurrentTransaction IsNot Nothing Then cmd.Transaction = Conn.CurrentTransaction.Inner
                ' every @name the SQL uses is bound: unknown or unset ones as NULL
                For Each t As Tok In Tokenize(sql)
                    If t.Kind = "v"c AndAlso Not t.Text.StartsWith("@@") AndAlso Not cmd.Parameters.Contains(t.Text) Then
                        Dim v As Object = Nothing
                        Vars.TryGetValue(VarKey(t.Text), v)
                        ' A variable that was never declared is bound as NULL in this stub,
                        ' whereas T-SQL rejects a batch that uses an undeclared variable.
                        cmd.Parameters.Add(New SqliteParameter(t.Text, If(v, DBNull.Value)))
                    End If
                Next
                Return cmd
            End Function

            Private Function Scalar(sql As String) As Object
                Using cmd As SqliteCommand = NewCommand(sql)
                    Dim v As Object = cmd.ExecuteScalar()
                    Return If(v, DBNull.Value)
                End Using
            End Function

            Public Sub RunText(sql As String)
                Dim list As List(Of Node) = New Parser(Tokenize(sql)).ParseList()
                If list.Count > 0 Then LastTop = list(list.Count - 1)
                RunList(list)
            End Sub

            Private Sub RunList(list As List(Of Node))
                For Each n As Node In list
                    Run(n)
                Next
            End Sub

            Private Sub Run(n As Node)
                Select Case n.Kind
                    Case "block"
                        RunList(n.Children)
                    Case "try"
                        Try
                            RunList(n.Children)
                        Catch ex As Exception
                            RunList(n.Alt)
                        End Try
                    Case "if"
                        If Convert.ToInt64(Scalar("SELECT CASE WHEN " & Expr(n.Toks) & " THEN 1 ELSE 0 END")) = 1 Then
                            RunList(n.Children)
                        Else
                            RunList(n.Alt)
                        End If
                    Case "declare", "set"
                        ' The declared type is dropped in this stub, so DECLARE @x INT = '5'
                        ' leaves whatever SQLite returns for '5', unlike T-SQL, which converts the
                        ' value to the declared type.
                        Vars(VarKey(n.Var)) = If(n.Toks Is Nothing, DBNull.Value, Scalar("SELECT " & Expr(n.Toks)))
                    Case "selassign"
                        RunSelectAssign(n.Toks)
                    Case "proc"
                        StoreProcedure(n.Toks)
                    Case Else
                        For Each sql As String In Statement(n.Toks)
                            RunSql(sql, n Is LastTop)
                        Next
                End Select
            End Sub

            Private Sub RunSql(sql As String, last As Boolean)
                Dim cmd As SqliteCommand = NewCommand(sql)
                If Not Tokenize(sql)(0).IsWord("SELECT") Then
                    Dim c As Integer = cmd.ExecuteNonQuery()
                    If c > 0 Then Affected += c
                    cmd.Dispose()
                ElseIf WantReader AndAlso Result Is Nothing AndAlso last Then
                    Result = cmd.ExecuteReader()
                    Dim types As String = ValueTypes(CType(Result, SqliteDataReader))
                    If types IsNot Nothing Then
                        Result.Close()
                        cmd.CommandText = "TYPES " & types & "; " & sql
                        Result = cmd.ExecuteReader()
                    End If
                ElseIf WantReader AndAlso Result Is Nothing Then
                    Dim dt As New DataTable
                    Using r As SqliteDataReader = cmd.ExecuteReader()
                        For c As Integer = 0 To r.FieldCount - 1
                            dt.Columns.Add(UniqueName(dt, r.GetName(c)), r.GetFieldType(c))
                        Next
                        Dim vals(r.FieldCount - 1) As Object
                        While r.Read()
                            r.GetValues(vals)
                            dt.Rows.Add(vals)
                        End While
                    End Using
                    cmd.Dispose()
                    Result = dt.CreateDataReader()
                Else
                    cmd.ExecuteReader().Close()
                    cmd.Dispose()
                End If
            End Sub

            ''' <summary>SQLite declares no type for an expression column (as a CASE over dates), where
            ''' the engine gives it the type of its values. Reads the rows up to each such column's first
            ''' value: Nothing when the result has no such column (no row read), else a TYPES list for the
            ''' reader naming DATETIME for each one whose value is a date as stored.</summary>
            Private Shared Function ValueTypes(r As SqliteDataReader) As String
                Dim open As List(Of Integer) = Enumerable.Range(0, r.FieldCount).Where(Function(c) r.GetDataTypeName(c) = "").ToList()
                If open.Count = 0 Then Return Nothing
                Dim types(r.FieldCount - 1) As String
                Dim d As Date
                While open.Count > 0 AndAlso r.Read()
                    For Each c As Integer In open.Where(Function(i) Not r.IsDBNull(i)).ToList()
                        If Date.TryParseExact(Convert.ToString(r.GetValue(c)), "yyyy-MM-dd HH:mm:ss.FFFFFFF", Globalization.CultureInfo.InvariantCulture, Globalization.DateTimeStyles.None, d) Then types(c) = "DATETIME"
                        open.Remove(c)
                    Next
                End While
                Return String.Join(",", types)
            End Function

            Private Shared Function UniqueName(dt As DataTable, name As String) As String
                Dim n As String = name
                Dim k As Integer = 1
                While dt.Columns.Contains(n)
                    n = name & k : k += 1
                End While
                Return n
            End Function

            ''' <summary>SELECT @a = x, @b = y FROM ...: each row read sets the variables, so the
            ''' last row wins and no row leaves them as they were.</summary>
            Private Sub RunSelectAssign(toks As List(Of Tok))
                Dim fromAt As Integer = TopWord(toks, "FROM")
                Dim list As List(Of Tok) = toks.GetRange(1, If(fromAt < 0, toks.Count, fromAt) - 1)
                Dim names As New List(Of String)
                Dim cols As New List(Of String)
                For Each a As List(Of Tok) In SplitTop(list)
                    names.Add(VarKey(a(0).Text))
                    cols.Add(Expr(a.GetRange(2, a.Count - 2)))
                Next
                Dim sql As String = "SELECT " & String.Join(", ", cols) & If(fromAt < 0, "", " " & Expr(toks.GetRange(fromAt, toks.Count - fromAt)))
                Using cmd As SqliteCommand = NewCommand(sql)
                    Using r As SqliteDataReader = cmd.ExecuteReader()
                        While r.Read()
                            For c As Integer = 0 To names.Count - 1
                                Vars(names(c)) = r.GetValue(c)
                            Next
                        End While
                    End Using
                End Using
            End Sub

            ''' <summary>ALTER/CREATE PROCEDURE [name] params AS body: keeps the new text.</summary>
            Private Sub StoreProcedure(toks As List(Of Tok))
                Dim name As String = toks(2).Text.Trim("["c, "]"c)
                Dim asAt As Integer = TopWord(toks, "AS")
                Dim params As String = Join(toks.GetRange(3, asAt - 3)).Trim()
                Dim body As String = Join(toks.GetRange(asAt + 1, toks.Count - asAt - 1)).Trim()
                Using cmd As SqliteCommand = NewCommand(ProcTableSql)
                    cmd.ExecuteNonQuery()
                End Using
                Using cmd As SqliteCommand = Conn.Inner.CreateCommand()
                    ' INSERT OR REPLACE lets CREATE PROCEDURE overwrite an existing procedure and
                    ' ALTER PROCEDURE create a missing one in this stub, unlike T-SQL, where
                    ' CREATE fails on an existing name and ALTER fails on a missing one.
                    cmd.CommandText = "INSERT OR REPLACE INTO StoredProcedures(Name, Params, Body) VALUES(@n, @p, @b)"
                    If Conn.CurrentTransaction IsNot Nothing Then cmd.Transaction = Conn.CurrentTransaction.Inner
                    cmd.Parameters.Add(New SqliteParameter("@n", name))
                    cmd.Parameters.Add(New SqliteParameter("@p", params))
                    cmd.Parameters.Add(New SqliteParameter("@b", body))
                    cmd.ExecuteNonQuery()
                End Using
            End Sub

            ''' <summary>Runs a stored procedure: its parameters take the command's values, or
            ''' their defaults when the command leaves them unset, or NULL.</summary>
            Public Sub RunProcedure(name As String, params As VistaDBParameterCollection)
                Dim paramText As String = Nothing, body As String = Nothing
                Using cmd As SqliteCommand = Conn.Inner.CreateCommand()
                    cmd.CommandText = "SELECT Params, Body FROM StoredProcedures WHERE Name = @n"
                    If Conn.CurrentTransaction IsNot Nothing Then cmd.Transaction = Conn.CurrentTransaction.Inner
                    cmd.Parameters.Add(New SqliteParameter("@n", name))
                    Using r As SqliteDataReader = cmd.ExecuteReader()
                        If r.Read() Then
                            paramText = Convert.ToString(r.GetValue(0))
                            body = Convert.ToString(r.GetValue(1))
                        End If
                    End Using
                End Using
                If body Is Nothing Then Throw New VistaDBSQLException("Stored procedure not found: " & name, 0, Nothing)
                For Each decl As List(Of Tok) In SplitTop(Tokenize(paramText))
                    If decl.Count = 0 Then Continue For
                    Dim key As String = VarKey(decl(0).Text)
                    Dim i As Integer = params.IndexOf(decl(0).Text)
                    If i >= 0 AndAlso params(i).Value IsNot Nothing Then
                        Vars(key) = params(i).DbValue()
                    Else
                        Dim eq As Integer = decl.FindIndex(Function(x) x.Text = "=")
                        If eq > 0 Then
                            Dim d As List(Of Tok) = decl.GetRange(eq + 1, decl.Count - eq - 1)
                            d.RemoveAll(Function(x) x.IsWord("OUT", "OUTPUT"))
                            Vars(key) = Scalar("SELECT " & Expr(d))
                        Else
                            Vars(key) = DBNull.Value
                        End If
                    End If
                Next
                ' Values of output parameters are never written back to the command's parameters
                ' in this stub, unlike T-SQL, where an OUTPUT parameter hands the procedure's
                ' final value back to the caller.
                RunText(body)
            End Sub
        End Class

    End Class

End Namespace
