' Part of the VistaDB stand-in: runs a command text in the T-SQL forms the project's statements
' use, statement by statement on SQLite. Translated: DECLARE @v Type [= value], SET @v = value,
' SELECT @v = col FROM ..., IF cond stmt [ELSE stmt], BEGIN ... END, BEGIN TRY ... END TRY
' BEGIN CATCH ... END CATCH, @@IDENTITY, ALTER TABLE t ADD col, col (one ADD COLUMN each),
' the [database schema] view (typeid 1 = tables, 3 = columns), ALTER PROCEDURE (its text kept by
' name in the table __procedures, never run) and CREATE FULLTEXT INDEX (accepted, does nothing).
' Everything else goes to SQLite as it is. Variables live here while the batch runs and reach
' SQLite as parameters.
Imports System.Data
Imports Mono.Data.Sqlite
Imports VistaDB.Diagnostic

Namespace VistaDB.Provider

    Friend Class SqlBatch

        Private Enum TokKind
            Word
            Var
            Str
            Ident
            Punct
        End Enum

        Private Class Tok
            Friend Kind As TokKind
            Friend Text As String
            Friend Start As Integer

            Friend ReadOnly Property Upper As String
                Get
                    Return If(Kind = TokKind.Word, Text.ToUpperInvariant, "")
                End Get
            End Property
        End Class

        Private Enum NodeKind
            Sql
            [Declare]
            SetVar
            SelectAssign
            IfElse
            TryCatch
            Block
            AlterAdd
            StoreProc
            NoOp
        End Enum

        Private Class Node
            Friend Kind As NodeKind
            Friend Tokens As List(Of Tok)
            Friend Var As String
            Friend Exprs As New List(Of List(Of Tok))
            Friend Body As New List(Of Node)
            Friend ElseBody As List(Of Node)
            Friend Name As String
            Friend Text As String
        End Class

        Private Const ProcTable As String = "__procedures"
        Private Const SchemaView As String =
            "SELECT 1 AS typeid, m.name AS name FROM sqlite_master m WHERE m.type = 'table' AND m.name NOT LIKE 'sqlite%' AND m.name <> '" & ProcTable & "'" &
            " UNION ALL SELECT 3 AS typeid, c.name AS name FROM sqlite_master m JOIN pragma_table_info(m.name) c" &
            " WHERE m.type = 'table' AND m.name NOT LIKE 'sqlite%' AND m.name <> '" & ProcTable & "'"
        Private Shared ReadOnly StartWords As New HashSet(Of String) From {
            "SELECT", "INSERT", "UPDATE", "DELETE", "SET", "DECLARE", "IF", "BEGIN", "END", "ELSE", "ALTER", "CREATE", "DROP"}

        Private ReadOnly pconn As SqliteConnection
        Private ReadOnly pparams As VistaDBParameterCollection
        Private ReadOnly pvars As New Dictionary(Of String, Object)(StringComparer.OrdinalIgnoreCase)
        Private ptoks As List(Of Tok)
        Private ppos As Integer
        Private ptext As String

        Friend ReadOnly Results As New List(Of DataTable)
        Friend RowsAffected As Integer = -1

        Friend Sub New(conn As SqliteConnection, params As VistaDBParameterCollection)
            pconn = conn
            pparams = params
        End Sub

        ''' <summary>Parses the whole text first (a syntax error runs nothing), then runs it and
        ''' hands variable values back to the Output parameters of the same name.</summary>
        Friend Sub Run(commandText As String)
            ptext = commandText
            ptoks = Tokenize(commandText)
            ppos = 0
            Dim nodes As List(Of Node) = ParseBlock(Nothing)
            ExecList(nodes)
            For Each p As VistaDBParameter In pparams
                If p.Direction <> ParameterDirection.Input AndAlso pvars.ContainsKey(VistaDBParameterCollection.Bare(p.ParameterName)) Then
                    p.Value = p.Typed(pvars(VistaDBParameterCollection.Bare(p.ParameterName)))
                End If
            Next
        End Sub

        Private Shared Function SyntaxError(message As String) As VistaDBSQLException
            Return New VistaDBSQLException(message, 0, Nothing)
        End Function

#Region "Tokens"

        Private Shared Function IsWordChar(c As Char) As Boolean
            Return Char.IsLetterOrDigit(c) OrElse c = "_"c OrElse c = "$"c OrElse c = "#"c OrElse c = "."c
        End Function

        Private Shared Function Tokenize(s As String) As List(Of Tok)
            Dim toks As New List(Of Tok)
            Dim i As Integer = 0
            While i < s.Length
                Dim c As Char = s(i)
                Dim start As Integer = i
                If Char.IsWhiteSpace(c) Then
                    i += 1
                    Continue While
                ElseIf c = "-"c AndAlso i + 1 < s.Length AndAlso s(i + 1) = "-"c Then
                    While i < s.Length AndAlso s(i) <> vbLf
                        i += 1
                    End While
                    Continue While
                End If
                Dim kind As TokKind
                If c = "'"c Then
                    i = EndOfQuoted(s, i, "'"c)
                    kind = TokKind.Str
                ElseIf c = "["c Then
                    i = EndOfQuoted(s, i, "]"c)
                    kind = TokKind.Ident
                ElseIf c = "@"c Then
                    i += 1
                    While i < s.Length AndAlso (s(i) = "@"c OrElse IsWordChar(s(i)))
                        i += 1
                    End While
                    kind = TokKind.Var
                ElseIf IsWordChar(c) Then
                    While i < s.Length AndAlso IsWordChar(s(i))
                        i += 1
                    End While
                    kind = TokKind.Word
                Else
                    Dim two As String = If(i + 1 < s.Length, s.Substring(i, 2), "")
                    i += If(two = "<>", 2, 1)
                    kind = TokKind.Punct
                End If
                toks.Add(New Tok With {.Kind = kind, .Text = s.Substring(start, i - start), .Start = start})
            End While
            Return toks
        End Function

        ''' <summary>Index just past the closing quote; a doubled closing quote stays inside.</summary>
        Private Shared Function EndOfQuoted(s As String, i As Integer, closing As Char) As Integer
            i += 1
            While i < s.Length
                If s(i) = closing Then
                    If i + 1 < s.Length AndAlso s(i + 1) = closing Then
                        i += 2
                        Continue While
                    End If
                    Return i + 1
                End If
                i += 1
            End While
            Throw SyntaxError("Unclosed quotation in the command text.")
        End Function

#End Region

#Region "Parsing"

        Private Function Peek(offset As Integer) As Tok
            If ppos + offset < ptoks.Count Then Return ptoks(ppos + offset)
            Return New Tok With {.Kind = TokKind.Punct, .Text = "", .Start = ptext.Length}
        End Function

        Private Sub Expect(word As String)
            If Peek(0).Upper <> word Then Throw SyntaxError("Incorrect syntax: " & word & " expected near '" & Peek(0).Text & "'.")
            ppos += 1
        End Sub

        ''' <summary>Statements up to END [closing] (consumed), or to the end of the text when
        ''' closing is Nothing.</summary>
        Private Function ParseBlock(closing As String) As List(Of Node)
            Dim nodes As New List(Of Node)
            Do
                If ppos >= ptoks.Count Then
                    If closing Is Nothing Then Return nodes
                    Throw SyntaxError("END expected at the end of the command text.")
                End If
                If Peek(0).Upper = "END" AndAlso closing IsNot Nothing Then
                    ppos += 1
                    If closing <> "" Then Expect(closing)
                    Return nodes
                End If
                Dim n As Node = ParseOne()
                If n IsNot Nothing Then nodes.Add(n)
            Loop
        End Function

        Private Function ParseOne() As Node
            Dim t As Tok = Peek(0)
            If t.Kind = TokKind.Punct AndAlso t.Text = ";" Then
                ppos += 1
                Return Nothing
            End If
            Select Case t.Upper
                Case "BEGIN"
                    If Peek(1).Upper = "TRY" Then
                        ppos += 2
                        Dim n As New Node With {.Kind = NodeKind.TryCatch, .Body = ParseBlock("TRY")}
                        Expect("BEGIN")
                        Expect("CATCH")
                        n.ElseBody = ParseBlock("CATCH")
                        Return n
                    End If
                    ppos += 1
                    Return New Node With {.Kind = NodeKind.Block, .Body = ParseBlock("")}
                Case "IF"
                    ppos += 1
                    Dim n As New Node With {.Kind = NodeKind.IfElse, .Tokens = ReadUntil(True)}
                    n.Body.Add(ParseStatement())
                    While Peek(0).Text = ";"
                        ppos += 1
                    End While
                    If Peek(0).Upper = "ELSE" Then
                        ppos += 1
                        n.ElseBody = New List(Of Node) From {ParseStatement()}
                    End If
                    Return n
                Case "DECLARE"
                    Dim n As New Node With {.Kind = NodeKind.[Declare], .Var = Peek(1).Text}
                    If Peek(1).Kind <> TokKind.Var Then Throw SyntaxError("A variable name is expected after DECLARE.")
                    ppos += 3
                    If Peek(0).Text = "=" Then
                        ppos += 1
                        n.Tokens = ReadUntil(True)
                    End If
                    Return n
                Case "SET"
                    If Peek(1).Kind = TokKind.Var AndAlso Peek(2).Text = "=" Then
                        Dim n As New Node With {.Kind = NodeKind.SetVar, .Var = Peek(1).Text}
                        ppos += 3
                        n.Tokens = ReadUntil(True)
                        Return n
                    End If
                Case "SELECT"
                    If Peek(1).Kind = TokKind.Var AndAlso Peek(2).Text = "=" Then
                        Dim n As New Node With {.Kind = NodeKind.SelectAssign, .Var = Peek(1).Text}
                        ppos += 3
                        n.Exprs.Add(ReadExpression())
                        n.Tokens = ReadUntil(True)
                        Return n
                    End If
                Case "ALTER"
                    If Peek(1).Upper = "PROCEDURE" Then
                        Dim n As New Node With {.Kind = NodeKind.StoreProc, .Name = Peek(2).Text.Trim("["c, "]"c), .Text = ptext.Substring(t.Start)}
                        ppos = ptoks.Count
                        Return n
                    End If
                    If Peek(1).Upper = "TABLE" AndAlso Peek(3).Upper = "ADD" Then
                        Dim n As New Node With {.Kind = NodeKind.AlterAdd, .Name = Peek(2).Text}
                        ppos += 4
                        Dim part As New List(Of Tok)
                        Dim depth As Integer = 0
                        For Each c As Tok In ReadUntil(False)
                            If c.Text = "(" Then depth += 1
                            If c.Text = ")" Then depth -= 1
                            If c.Kind = TokKind.Punct AndAlso c.Text = "," AndAlso depth = 0 Then
                                n.Exprs.Add(part)
                                part = New List(Of Tok)
                            Else
                                part.Add(c)
                            End If
                        Next
                        n.Exprs.Add(part)
                        Return n
                    End If
                Case "CREATE"
                    If Peek(1).Upper = "FULLTEXT" Then
                        ReadUntil(False)
                        Return New Node With {.Kind = NodeKind.NoOp}
                    End If
            End Select
            Dim tokens As List(Of Tok) = ReadUntil(False)
            If tokens.Count = 0 Then Throw SyntaxError("Incorrect syntax near '" & t.Text & "'.")
            Return New Node With {.Kind = NodeKind.Sql, .Tokens = tokens}
        End Function

        ''' <summary>One statement (after IF or ELSE), semicolons before it skipped.</summary>
        Private Function ParseStatement() As Node
            Do
                If ppos >= ptoks.Count Then Throw SyntaxError("A statement is expected at the end of the command text.")
                Dim n As Node = ParseOne()
                If n IsNot Nothing Then Return n
            Loop
        End Function

        ''' <summary>Tokens up to ';', END or ELSE outside brackets; with atStatement, also up to
        ''' the first word that starts a statement.</summary>
        Private Function ReadUntil(atStatement As Boolean) As List(Of Tok)
            Dim result As New List(Of Tok)
            Dim depth As Integer = 0
            While ppos < ptoks.Count
                Dim t As Tok = ptoks(ppos)
                If t.Kind = TokKind.Punct Then
                    If t.Text = "(" Then depth += 1
                    If t.Text = ")" Then depth -= 1
                    If t.Text = ";" AndAlso depth <= 0 Then Exit While
                ElseIf t.Kind = TokKind.Word AndAlso depth <= 0 Then
                    Dim u As String = t.Upper
                    If u = "END" OrElse u = "ELSE" Then
                        Exit While
                    ElseIf atStatement AndAlso result.Count > 0 AndAlso StartWords.Contains(u) Then
                        Exit While
                    End If
                End If
                result.Add(t)
                ppos += 1
            End While
            Return result
        End Function

        ''' <summary>The expression of SELECT @v = expression: up to FROM outside brackets.</summary>
        Private Function ReadExpression() As List(Of Tok)
            Dim result As New List(Of Tok)
            Dim depth As Integer = 0
            While ppos < ptoks.Count
                Dim t As Tok = ptoks(ppos)
                If t.Text = "(" Then depth += 1
                If t.Text = ")" Then depth -= 1
                If depth <= 0 AndAlso (t.Text = ";" OrElse StartWords.Contains(t.Upper) OrElse
                                       t.Upper = "FROM" OrElse t.Upper = "WHERE" OrElse t.Upper = "ORDER" OrElse t.Upper = "GROUP") Then Exit While
                result.Add(t)
                ppos += 1
            End While
            Return result
        End Function

#End Region

#Region "Running"

        Private Sub ExecList(nodes As List(Of Node))
            For Each n As Node In nodes
                Exec(n)
            Next
        End Sub

        Private Sub Exec(n As Node)
            Select Case n.Kind
                Case NodeKind.Sql
                    RunSql(n.Tokens)
                Case NodeKind.[Declare]
                    pvars(VistaDBParameterCollection.Bare(n.Var)) = If(n.Tokens Is Nothing, DBNull.Value, Eval(n.Tokens))
                Case NodeKind.SetVar
                    pvars(VistaDBParameterCollection.Bare(n.Var)) = Eval(n.Tokens)
                Case NodeKind.SelectAssign
                    ' Like T-SQL: the last row's value stays; no row leaves the variable as it was.
                    Dim t As DataTable = Query("SELECT " & ToSqlText(n.Exprs(0), Nothing) & " " & ToSqlText(n.Tokens, Nothing), n.Exprs.Concat({n.Tokens}))
                    For Each r As DataRow In t.Rows
                        pvars(VistaDBParameterCollection.Bare(n.Var)) = r(0)
                    Next
                Case NodeKind.IfElse
                    Dim truth As Object = Eval(Wrap("CASE WHEN", n.Tokens, "THEN 1 ELSE 0 END"))
                    If Convert.ToInt32(truth) = 1 Then
                        ExecList(n.Body)
                    ElseIf n.ElseBody IsNot Nothing Then
                        ExecList(n.ElseBody)
                    End If
                Case NodeKind.TryCatch
                    Try
                        ExecList(n.Body)
                    Catch ex As VistaDBSQLException
                        ExecList(n.ElseBody)
                    End Try
                Case NodeKind.Block
                    ExecList(n.Body)
                Case NodeKind.AlterAdd
                    For Each col As List(Of Tok) In n.Exprs
                        RunSql(Wrap("ALTER TABLE " & n.Name & " ADD COLUMN", col, ""))
                    Next
                Case NodeKind.StoreProc
                    ' ALTER PROCEDURE here creates the row when no procedure of that name is kept
                    ' yet. In T-SQL, altering a procedure that does not exist is an error.
                    RunText("CREATE TABLE IF NOT EXISTS [" & ProcTable & "] (name NVARCHAR PRIMARY KEY COLLATE NOCASE, body NTEXT)", Nothing)
                    RunText("INSERT OR REPLACE INTO [" & ProcTable & "] (name, body) VALUES (@name, @body)", New Dictionary(Of String, Object) From {{"@name", n.Name}, {"@body", n.Text}})
            End Select
        End Sub

        ''' <summary>Tokens with words before and after them (as plain word tokens).</summary>
        Private Shared Function Wrap(before As String, tokens As List(Of Tok), after As String) As List(Of Tok)
            Dim result As New List(Of Tok)
            If before <> "" Then result.Add(New Tok With {.Kind = TokKind.Punct, .Text = before})
            result.AddRange(tokens)
            If after <> "" Then result.Add(New Tok With {.Kind = TokKind.Punct, .Text = after})
            Return result
        End Function

        ''' <summary>The value of an expression (NULL as DBNull).</summary>
        Private Function Eval(expr As List(Of Tok)) As Object
            Dim t As DataTable = Query("SELECT " & ToSqlText(expr, Nothing), {expr})
            If t.Rows.Count = 0 Then Return DBNull.Value
            Return t.Rows(0)(0)
        End Function

        Private Function ToSqlText(tokens As List(Of Tok), bindings As Dictionary(Of String, Object)) As String
            Return String.Join(" ", ToSql(tokens, bindings))
        End Function

        ''' <summary>Token texts for SQLite: @@IDENTITY as last_insert_rowid(), the schema view as a
        ''' subquery; each variable's value goes into bindings under its name.</summary>
        Private Function ToSql(tokens As List(Of Tok), bindings As Dictionary(Of String, Object)) As List(Of String)
            Dim parts As New List(Of String)
            For Each t As Tok In tokens
                If t.Kind = TokKind.Var Then
                    If t.Text.StartsWith("@@") Then
                        ' Only @@IDENTITY is mapped. Any other global, such as @@ROWCOUNT, which
                        ' T-SQL defines, raises a syntax error here with ErrorId 0.
                        If t.Text.ToUpperInvariant <> "@@IDENTITY" Then Throw SyntaxError(t.Text & " is not supported.")
                        ' When nothing has been inserted on the connection yet, SQLite's
                        ' last_insert_rowid() gives 0, whereas T-SQL's @@IDENTITY gives NULL. So a
                        ' batch that reads @@IDENTITY before any insert gets 0 in this stub.
                        parts.Add("last_insert_rowid()")
                    Else
                        If bindings IsNot Nothing AndAlso Not bindings.ContainsKey(t.Text) Then bindings(t.Text) = Lookup(t.Text)
                        parts.Add(t.Text)
                    End If
                ElseIf t.Kind = TokKind.Ident AndAlso String.Equals(t.Text, "[database schema]", StringComparison.OrdinalIgnoreCase) Then
                    parts.Add("(" & SchemaView & ")")
                Else
                    parts.Add(t.Text)
                End If
            Next
            Return parts
        End Function

        Private Function Lookup(name As String) As Object
            Dim bare As String = VistaDBParameterCollection.Bare(name)
            If pvars.ContainsKey(bare) Then Return pvars(bare)
            Dim i As Integer = pparams.IndexOf(name)
            If i < 0 Then Throw SyntaxError("Must declare the scalar variable """ & name & """.")
            Return pparams(i).Typed(pparams(i).Value)
        End Function

        Private Function Bindings(tokenLists As IEnumerable(Of List(Of Tok))) As Dictionary(Of String, Object)
            Dim b As New Dictionary(Of String, Object)
            For Each l As List(Of Tok) In tokenLists
                ToSql(l, b)
            Next
            Return b
        End Function

        Private Sub RunSql(tokens As List(Of Tok))
            Dim first As String = tokens(0).Text.ToUpperInvariant
            Dim sql As String = ToSqlText(tokens, Nothing)
            If first = "SELECT" Then
                Results.Add(Query(sql, {tokens}))
            Else
                Dim n As Integer = RunText(sql, Bindings({tokens}))
                If first = "INSERT" OrElse first = "UPDATE" OrElse first = "DELETE" Then
                    RowsAffected = Math.Max(RowsAffected, 0) + n
                End If
            End If
        End Sub

        Private Function NewCommand(sql As String, values As Dictionary(Of String, Object)) As SqliteCommand
            Dim cmd As SqliteCommand = pconn.CreateCommand()
            cmd.CommandText = sql
            If values IsNot Nothing Then
                For Each kv As KeyValuePair(Of String, Object) In values
                    cmd.Parameters.Add(New SqliteParameter(kv.Key, kv.Value))
                Next
            End If
            Return cmd
        End Function

        Private Function RunText(sql As String, values As Dictionary(Of String, Object)) As Integer
            Using cmd As SqliteCommand = NewCommand(sql, values)
                Try
                    Return cmd.ExecuteNonQuery()
                Catch ex As SqliteException
                    Throw New VistaDBSQLException(ex.Message, CInt(ex.ErrorCode), ex)
                End Try
            End Using
        End Function

        ''' <summary>Reads a result set in full. A column's type is that of its values (SQLite
        ''' types values, not columns), or the declared one when all are NULL.</summary>
        Private Function Query(sql As String, tokenLists As IEnumerable(Of List(Of Tok))) As DataTable
            Dim table As New DataTable
            Using cmd As SqliteCommand = NewCommand(sql, Bindings(tokenLists))
                Try
                    Using r As SqliteDataReader = cmd.ExecuteReader()
                        Dim rows As New List(Of Object())
                        While r.Read()
                            Dim values(r.FieldCount - 1) As Object
                            r.GetValues(values)
                            rows.Add(values)
                        End While
                        For i As Integer = 0 To r.FieldCount - 1
                            Dim type As Type = Nothing
                            For Each values As Object() In rows
                                If values(i) Is Nothing OrElse TypeOf values(i) Is DBNull Then Continue For
                                If type Is Nothing Then
                                    type = values(i).GetType
                                ElseIf type IsNot values(i).GetType Then
                                    type = GetType(Object)
                                End If
                            Next
                            If type Is Nothing Then type = r.GetFieldType(i)
                            Dim name As String = r.GetName(i)
                            Dim k As Integer = 1
                            While table.Columns.Contains(name)
                                name = r.GetName(i) & k
                                k += 1
                            End While
                            table.Columns.Add(name, type)
                        Next
                        For Each values As Object() In rows
                            table.Rows.Add(values)
                        Next
                    End Using
                Catch ex As SqliteException
                    Throw New VistaDBSQLException(ex.Message, CInt(ex.ErrorCode), ex)
                End Try
            End Using
            Return table
        End Function

#End Region

    End Class

End Namespace
