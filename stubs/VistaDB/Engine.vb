' Stand-in for VistaDB 4: the SQL engine. Written from the program's callers (no source of the real product).
' Each T-SQL statement is tokenized, translated to SQLite SQL and run through Mono.Data.Sqlite. Procedures and
' scalar functions are kept as text in the table vdb_modules and interpreted here (DECLARE, SET, SELECT @v =,
' IF/ELSE, WHILE, BEGIN/END, RETURN, RAISERROR, EXEC); variables become SQLite parameters.
' Storage: declared T-SQL column types are kept as SQLite declared types; text columns use the collation GRCI
' (case-insensitive, Greek too); dates are text 'yyyy-MM-dd HH:mm:ss'; BIT is 0/1.

''' <summary>One token: W word, Q [quoted] name, S 'string', N number, V @variable, O operator, or one of ( ) , ; .</summary>
Friend Class Tok
    Public Kind As Char, Text As String, Pos As Integer, EndPos As Integer
    Public Sub New(ByVal k As Char, ByVal t As String, ByVal p As Integer, ByVal e As Integer)
        Kind = k : Text = t : Pos = p : EndPos = e
    End Sub
    Public Function Isw(ByVal ParamArray words() As String) As Boolean
        If Kind <> "W"c Then Return False
        For Each w As String In words
            If String.Equals(Text, w, StringComparison.OrdinalIgnoreCase) Then Return True
        Next
        Return False
    End Function
    Public Overrides Function ToString() As String
        Return Text
    End Function
End Class

''' <summary>A parsed statement of a batch or a module body.</summary>
Friend Class Stmt
    Public Kind As String, Toks As List(Of Tok), Body As List(Of Stmt), ElseBody As List(Of Stmt), Text As String, Name As String
End Class

''' <summary>A stored procedure or scalar function, parsed once.</summary>
Friend Class SqlModule
    Public IsFunction As Boolean, ReturnType As String = ""
    Public Params As New List(Of KeyValuePair(Of String, String))    ' name -> type
    Public Defaults As New Dictionary(Of String, List(Of Tok))(StringComparer.OrdinalIgnoreCase)
    Public Body As List(Of Stmt)
End Class

''' <summary>Variables and results of one batch or module call.</summary>
Friend Class Ctx
    Public Vals As New Dictionary(Of String, Object)(StringComparer.OrdinalIgnoreCase)
    Public Types As New Dictionary(Of String, String)(StringComparer.OrdinalIgnoreCase)
    Public Results As List(Of DataTable)
    Public Affected As Integer, RowCount As Integer, Returned As Boolean, Breaking As Boolean, ReturnValue As Object
End Class

Friend Class SqlEngine
    Private m_Db As SqliteConnection
    Private m_Schema As Dictionary(Of String, Dictionary(Of String, String))
    Private m_Modules As New Dictionary(Of String, SqlModule)(StringComparer.OrdinalIgnoreCase)
    Private m_ModNames As HashSet(Of String)
    <ThreadStatic> Friend Shared Current As SqlEngine
    Private Shared m_Registered As Boolean

    Private Shared ReadOnly TextTypes As String() = {"NVARCHAR", "VARCHAR", "NCHAR", "CHAR", "NTEXT", "TEXT", "SYSNAME", "UNIQUEIDENTIFIER", "XML"}
    Private Shared ReadOnly StmtStarts As String() = {"BEGIN", "SET", "SELECT", "INSERT", "UPDATE", "DELETE", "RETURN", "RAISERROR", "DECLARE", "IF", "WHILE", "EXEC", "EXECUTE", "PRINT", "BREAK", "CONTINUE", "CREATE", "DROP", "ALTER", "THROW"}
    Private Shared ReadOnly Boundaries As String() = {"AND", "OR", "NOT", "SELECT", "FROM", "WHERE", "AS", "THEN", "ELSE", "WHEN", "END", "CASE", "ON", "IS", "LIKE", "IN", "BETWEEN", "ORDER", "GROUP", "BY", "HAVING", "SET", "VALUES", "JOIN", "UNION", "DISTINCT", "TOP", "INTO", "EXISTS", "ASC", "DESC", "INNER", "OUTER", "RETURN"}
    Private Shared ReadOnly DateRx As New Regex("^\s*(\d{1,2})/(\d{1,2})/(\d{4})(?:\s+(\d{1,2}):(\d{2})(?::(\d{2}))?)?\s*$")

    Public Sub New(ByVal db As SqliteConnection)
        m_Db = db
    End Sub

    ''' <summary>Registers the SQLite functions and the collation once, before the first connection opens.</summary>
    Public Shared Sub Init()
        If m_Registered Then Return
        m_Registered = True
        For Each t As Type In {GetType(GrciCollation), GetType(LikeFunction), GetType(LikeEscFunction), GetType(UdfFunction), GetType(UpperFunction),
                               GetType(LowerFunction), GetType(DateFunction), GetType(DatePartFunction), GetType(DateDiffFunction),
                               GetType(DateAddFunction), GetType(RightFunction), GetType(CeilingFunction), GetType(FloorFunction), GetType(CharIndexFunction)}
            SqliteFunction.RegisterFunction(t)
        Next
    End Sub

    ''' <summary>A file name as the program writes it (Windows separators) made usable for SQLite.</summary>
    Public Shared Function LocalPath(ByVal path As String) As String
        Dim p As String = path.Trim().Trim("'"c, """"c).Replace("\", "/")
        If IO.File.Exists(p) OrElse Not p.StartsWith("/") Then Return p
        Dim dir As String = "/"
        For Each part As String In p.Split(New Char() {"/"c}, StringSplitOptions.RemoveEmptyEntries)
            Dim found As String = Nothing
            If IO.Directory.Exists(dir) Then found = IO.Directory.GetFileSystemEntries(dir).FirstOrDefault(Function(e) String.Equals(IO.Path.GetFileName(e), part, StringComparison.OrdinalIgnoreCase))
            dir = If(found, IO.Path.Combine(dir, part))
        Next
        Return dir
    End Function

    ' ---------------------------------------------------------------- entry points

    Public Function Run(ByVal sql As String, ByVal type As CommandType, ByVal params As VistaDBParameterCollection, ByRef affected As Integer) As List(Of DataTable)
        Dim prev As SqlEngine = Current
        Current = Me
        Try
            Dim ctx As New Ctx With {.Results = New List(Of DataTable)}
            ' A stored-procedure command whose text is a statement (frmLogger's DELETE) runs it as a batch.
            If type = CommandType.StoredProcedure AndAlso Text.RegularExpressions.Regex.IsMatch(sql.Trim(), "^[\w\.\[\]]+$") Then
                Dim args As New Dictionary(Of String, Object)(StringComparer.OrdinalIgnoreCase)
                If params IsNot Nothing Then
                    For Each p As VistaDBParameter In params
                        args(p.ParameterName.TrimStart("@"c)) = ParamValue(p)
                    Next
                End If
                CallModule(sql.Trim(), args, ctx)
            Else
                If params IsNot Nothing Then
                    For Each p As VistaDBParameter In params
                        ctx.Vals(p.ParameterName.TrimStart("@"c)) = ParamValue(p)
                    Next
                End If
                ExecBlock(ParseBatch(sql), ctx)
            End If
            affected = ctx.Affected
            Return ctx.Results
        Finally
            Current = prev
        End Try
    End Function

    Public Function TableNames() As List(Of String)
        Return Schema.Keys.Where(Function(n) Not n.StartsWith("vdb_", StringComparison.OrdinalIgnoreCase) AndAlso Not n.StartsWith("sqlite_", StringComparison.OrdinalIgnoreCase)).ToList()
    End Function

    Public Function ExportTables(ByVal names As List(Of String)) As DataSet
        Dim ds As New DataSet("VistaDB")
        For Each n As String In names.Distinct(StringComparer.OrdinalIgnoreCase)
            Dim t As DataTable = Run("SELECT * FROM [" & n & "]", CommandType.Text, Nothing, 0)(0)
            t.TableName = n
            For Each c As DataColumn In t.Columns
                If c.DataType Is GetType(DateTime) Then c.DateTimeMode = DataSetDateTime.Unspecified
            Next
            ds.Tables.Add(t)
        Next
        Return ds
    End Function

    ''' <summary>Each DataTable goes to the table of its name (created from the XML schema if missing); rows keep their ids.</summary>
    Public Sub ImportTables(ByVal ds As DataSet)
        Dim prev As SqlEngine = Current
        Current = Me
        Try
            Using tr As SqliteTransaction = m_Db.BeginTransaction()
                For Each t As DataTable In ds.Tables
                    If Not Schema.ContainsKey(t.TableName) Then
                        Dim cols As New List(Of String)
                        For Each c As DataColumn In t.Columns
                            cols.Add("""" & c.ColumnName & """ " & NetToSqlType(c.DataType) & If(c.AutoIncrement, " PRIMARY KEY AUTOINCREMENT", ""))
                        Next
                        Exec("CREATE TABLE """ & t.TableName & """ (" & String.Join(", ", cols) & ")", Nothing)
                        m_Schema = Nothing
                    End If
                    Dim target As Dictionary(Of String, String) = Schema(t.TableName)
                    Dim use As List(Of DataColumn) = t.Columns.Cast(Of DataColumn).Where(Function(c) target.ContainsKey(c.ColumnName)).ToList()
                    If use.Count = 0 Then Continue For
                    Dim sql As String = "INSERT OR REPLACE INTO """ & t.TableName & """ (" & String.Join(",", use.Select(Function(c) """" & c.ColumnName & """")) & ") VALUES (" & String.Join(",", use.Select(Function(c, i) "@p" & i)) & ")"
                    For Each r As DataRow In t.Rows
                        Using cmd As New SqliteCommand(sql, m_Db, tr)
                            For i As Integer = 0 To use.Count - 1
                                cmd.Parameters.AddWithValue("@p" & i, ToDb(r(use(i)), target(use(i).ColumnName)))
                            Next
                            cmd.ExecuteNonQuery()
                        End Using
                    Next
                Next
                tr.Commit()
            End Using
        Finally
            Current = prev
        End Try
    End Sub

    ' ---------------------------------------------------------------- schema

    ''' <summary>Table -> (column -> declared type), read from SQLite.</summary>
    Private ReadOnly Property Schema() As Dictionary(Of String, Dictionary(Of String, String))
        Get
            If m_Schema Is Nothing Then
                Dim s As New Dictionary(Of String, Dictionary(Of String, String))(StringComparer.OrdinalIgnoreCase)
                Dim names As New List(Of String)
                Using cmd As New SqliteCommand("SELECT name FROM sqlite_master WHERE type='table' ORDER BY rowid", m_Db), r = cmd.ExecuteReader()
                    While r.Read() : names.Add(r.GetString(0)) : End While
                End Using
                For Each n As String In names
                    Dim cols As New Dictionary(Of String, String)(StringComparer.OrdinalIgnoreCase)
                    Using cmd As New SqliteCommand("PRAGMA table_info(""" & n & """)", m_Db), r = cmd.ExecuteReader()
                        While r.Read() : cols(r.GetString(1)) = If(r.IsDBNull(2), "", r.GetString(2)) : End While
                    End Using
                    s(n) = cols
                Next
                If s.ContainsKey("vdb_types") Then   ' declared types SQLite cannot keep (BIGINT identity columns)
                    Using cmd As New SqliteCommand("SELECT tbl, col, type FROM vdb_types", m_Db), r = cmd.ExecuteReader()
                        While r.Read()
                            If s.ContainsKey(r.GetString(0)) AndAlso s(r.GetString(0)).ContainsKey(r.GetString(1)) Then s(r.GetString(0))(r.GetString(1)) = r.GetString(2)
                        End While
                    End Using
                End If
                m_Schema = s
            End If
            Return m_Schema
        End Get
    End Property

    Private ReadOnly Property ModuleNames() As HashSet(Of String)
        Get
            If m_ModNames Is Nothing Then
                m_ModNames = New HashSet(Of String)(StringComparer.OrdinalIgnoreCase)
                If Schema.ContainsKey("vdb_modules") Then
                    Using cmd As New SqliteCommand("SELECT name FROM vdb_modules", m_Db), r = cmd.ExecuteReader()
                        While r.Read() : m_ModNames.Add(r.GetString(0)) : End While
                    End Using
                End If
            End If
            Return m_ModNames
        End Get
    End Property

    Private Function ColumnType(ByVal table As String, ByVal col As String, ByVal scope As List(Of String)) As String
        Dim cols As Dictionary(Of String, String) = Nothing
        If table IsNot Nothing AndAlso Schema.TryGetValue(table, cols) AndAlso cols.ContainsKey(col) Then Return cols(col)
        For Each t As String In scope.Concat(Schema.Keys)
            If t IsNot Nothing AndAlso Schema.TryGetValue(t, cols) AndAlso cols.ContainsKey(col) Then Return cols(col)
        Next
        Return Nothing
    End Function

    ' ---------------------------------------------------------------- tokenizer and parser

    Friend Shared Function Tokenize(ByVal s As String) As List(Of Tok)
        Dim l As New List(Of Tok)
        Dim i As Integer = 0
        While i < s.Length
            Dim c As Char = s(i), st As Integer = i
            If Char.IsWhiteSpace(c) Then
                i += 1
            ElseIf c = "-"c AndAlso i + 1 < s.Length AndAlso s(i + 1) = "-"c Then
                While i < s.Length AndAlso s(i) <> vbLf : i += 1 : End While
            ElseIf c = "/"c AndAlso i + 1 < s.Length AndAlso s(i + 1) = "*"c Then
                Dim e As Integer = s.IndexOf("*/", i + 2)
                i = If(e < 0, s.Length, e + 2)
            ElseIf c = "'"c OrElse ((c = "N"c OrElse c = "n"c) AndAlso i + 1 < s.Length AndAlso s(i + 1) = "'"c) Then
                If c <> "'"c Then i += 1
                Dim sb As New StringBuilder()
                i += 1
                While i < s.Length
                    If s(i) = "'"c Then
                        If i + 1 < s.Length AndAlso s(i + 1) = "'"c Then sb.Append("'"c) : i += 2 : Continue While
                        Exit While
                    End If
                    sb.Append(s(i)) : i += 1
                End While
                i += 1
                l.Add(New Tok("S"c, sb.ToString(), st, i))
            ElseIf c = "["c OrElse c = """"c Then
                Dim e As Integer = s.IndexOf(If(c = "["c, "]"c, """"c), i + 1)
                If e < 0 Then e = s.Length
                l.Add(New Tok("Q"c, s.Substring(i + 1, e - i - 1), st, e + 1))
                i = e + 1
            ElseIf Char.IsDigit(c) OrElse (c = "."c AndAlso i + 1 < s.Length AndAlso Char.IsDigit(s(i + 1))) Then
                While i < s.Length AndAlso (Char.IsDigit(s(i)) OrElse s(i) = "."c) : i += 1 : End While
                If i < s.Length AndAlso (s(i) = "e"c OrElse s(i) = "E"c) AndAlso i + 1 < s.Length AndAlso (Char.IsDigit(s(i + 1)) OrElse s(i + 1) = "-"c OrElse s(i + 1) = "+"c) Then
                    i += 2
                    While i < s.Length AndAlso Char.IsDigit(s(i)) : i += 1 : End While
                End If
                l.Add(New Tok("N"c, s.Substring(st, i - st), st, i))
            ElseIf Char.IsLetter(c) OrElse c = "_"c OrElse c = "@"c OrElse c = "#"c Then
                i += 1
                While i < s.Length AndAlso (Char.IsLetterOrDigit(s(i)) OrElse s(i) = "_"c OrElse s(i) = "@"c OrElse s(i) = "#"c OrElse s(i) = "$"c) : i += 1 : End While
                l.Add(New Tok(If(c = "@"c, "V"c, "W"c), s.Substring(st, i - st), st, i))
            ElseIf "(),;.".IndexOf(c) >= 0 Then
                l.Add(New Tok(c, c.ToString(), st, i + 1)) : i += 1
            Else
                Dim two As String = If(i + 1 < s.Length, s.Substring(i, 2), "")
                If two = "<>" OrElse two = "!=" OrElse two = "<=" OrElse two = ">=" OrElse two = "!<" OrElse two = "!>" OrElse two = "||" Then
                    l.Add(New Tok("O"c, two, st, i + 2)) : i += 2
                Else
                    l.Add(New Tok("O"c, c.ToString(), st, i + 1)) : i += 1
                End If
            End If
        End While
        Return l
    End Function

    Private Shared Function ParseBatch(ByVal sql As String) As List(Of Stmt)
        Dim toks As List(Of Tok) = Tokenize(sql)
        Dim i As Integer = 0
        Return ParseBlock(toks, i, False, sql)
    End Function

    Private Shared Function ParseBlock(ByVal toks As List(Of Tok), ByRef i As Integer, ByVal untilEnd As Boolean, ByVal src As String) As List(Of Stmt)
        Dim l As New List(Of Stmt)
        While i < toks.Count
            If toks(i).Kind = ";"c Then i += 1 : Continue While
            If untilEnd AndAlso toks(i).Isw("END") Then i += 1 : Exit While
            l.Add(ParseStmt(toks, i, src))
        End While
        Return l
    End Function

    Private Shared Function ParseStmt(ByVal toks As List(Of Tok), ByRef i As Integer, ByVal src As String) As Stmt
        Dim t As Tok = toks(i)
        Dim s As New Stmt With {.Kind = "SQL"}
        Dim nx As Tok = If(i + 1 < toks.Count, toks(i + 1), Nothing)
        If t.Isw("BEGIN") AndAlso nx IsNot Nothing AndAlso nx.Isw("TRAN", "TRANSACTION") OrElse t.Isw("COMMIT", "ROLLBACK", "PRINT", "GO") Then
            ' BEGIN TRAN, COMMIT, ROLLBACK, PRINT and GO are read and skipped: ROLLBACK undoes
            ' nothing and PRINT shows no message, whereas in T-SQL ROLLBACK reverts the open
            ' transaction.
            ReadSql(toks, i) : s.Kind = "NOP"
        ElseIf t.Isw("BEGIN") Then
            i += 1 : s.Kind = "BLOCK" : s.Body = ParseBlock(toks, i, True, src)
        ElseIf t.Isw("IF", "WHILE") Then
            s.Kind = t.Text.ToUpperInvariant()
            i += 1
            s.Toks = New List(Of Tok)
            Dim depth As Integer = 0
            While i < toks.Count AndAlso Not (depth = 0 AndAlso toks(i).Kind = "W"c AndAlso StmtStarts.Contains(toks(i).Text.ToUpperInvariant()) AndAlso s.Toks.Count > 0)
                If toks(i).Kind = "("c Then depth += 1
                If toks(i).Kind = ")"c Then depth -= 1
                s.Toks.Add(toks(i)) : i += 1
            End While
            s.Body = New List(Of Stmt) From {ParseStmt(toks, i, src)}
            Dim j As Integer = i
            While j < toks.Count AndAlso toks(j).Kind = ";"c : j += 1 : End While
            If s.Kind = "IF" AndAlso j < toks.Count AndAlso toks(j).Isw("ELSE") Then
                i = j + 1
                s.ElseBody = New List(Of Stmt) From {ParseStmt(toks, i, src)}
            End If
        ElseIf t.Isw("CREATE", "ALTER") AndAlso nx IsNot Nothing AndAlso nx.Isw("PROC", "PROCEDURE", "FUNCTION") Then
            s.Kind = "MODULE" : s.Name = toks(i + 2).Text
            Dim j As Integer = i + 3, depth As Integer = 0
            While j < toks.Count AndAlso Not (depth = 0 AndAlso toks(j).Isw("AS"))
                If toks(j).Kind = "("c Then depth += 1
                If toks(j).Kind = ")"c Then depth -= 1
                j += 1
            End While
            Dim last As Integer = toks.Count - 1
            If j + 1 < toks.Count AndAlso toks(j + 1).Isw("BEGIN") Then
                Dim blocks As Integer = 0
                For k As Integer = j + 1 To toks.Count - 1
                    If toks(k).Isw("BEGIN") AndAlso Not (k + 1 < toks.Count AndAlso toks(k + 1).Isw("TRAN", "TRANSACTION")) OrElse toks(k).Isw("CASE") Then blocks += 1
                    If toks(k).Isw("END") Then blocks -= 1
                    If blocks = 0 Then last = k : Exit For
                Next
            End If
            s.Text = "CREATE" & src.Substring(toks(i).EndPos, toks(last).EndPos - toks(i).EndPos)
            i = last + 1
        ElseIf t.Isw("DROP") AndAlso nx IsNot Nothing AndAlso nx.Isw("PROC", "PROCEDURE", "FUNCTION") Then
            s.Kind = "DROPMOD" : i += 2 : s.Toks = ReadSql(toks, i)
        ElseIf t.Isw("DECLARE", "RETURN", "RAISERROR", "THROW", "EXEC", "EXECUTE", "BREAK", "CONTINUE") Then
            s.Kind = t.Text.ToUpperInvariant() : i += 1 : s.Toks = ReadSql(toks, i)
        ElseIf t.Isw("SET") Then
            i += 1 : s.Toks = ReadSql(toks, i)
            ' A SET that does not start with a variable, such as SET NOCOUNT ON or SET DATEFIRST
            ' 1, does nothing here, whereas T-SQL changes that session option.
            s.Kind = If(s.Toks.Count > 0 AndAlso s.Toks(0).Kind = "V"c, "SET", "NOP")
        ElseIf t.Isw("SELECT") AndAlso nx IsNot Nothing AndAlso nx.Kind = "V"c AndAlso i + 2 < toks.Count AndAlso toks(i + 2).Text = "=" Then
            s.Kind = "SELASSIGN" : i += 1 : s.Toks = ReadSql(toks, i)
        Else
            s.Toks = ReadSql(toks, i)
        End If
        Return s
    End Function

    ''' <summary>Tokens up to ';' (consumed) or a closing END/ELSE of the enclosing block.</summary>
    Private Shared Function ReadSql(ByVal toks As List(Of Tok), ByRef i As Integer) As List(Of Tok)
        Dim l As New List(Of Tok)
        Dim depth As Integer = 0, cases As Integer = 0
        While i < toks.Count
            Dim t As Tok = toks(i)
            If t.Kind = "("c Then depth += 1
            If t.Kind = ")"c Then depth -= 1
            If depth = 0 Then
                If t.Kind = ";"c Then i += 1 : Exit While
                If t.Isw("CASE") Then cases += 1
                If t.Isw("END") Then
                    If cases = 0 Then Exit While
                    cases -= 1
                End If
                If t.Isw("ELSE") AndAlso cases = 0 Then Exit While
            End If
            l.Add(t) : i += 1
        End While
        Return l
    End Function

    ''' <summary>Nested token tree: a node is a Tok or a List(Of Object) for a parenthesised group.</summary>
    Private Shared Function ToTree(ByVal toks As List(Of Tok)) As List(Of Object)
        Dim stack As New Stack(Of List(Of Object))
        Dim cur As New List(Of Object)
        For Each t As Tok In toks
            If t.Kind = "("c Then
                stack.Push(cur) : cur = New List(Of Object)
            ElseIf t.Kind = ")"c AndAlso stack.Count > 0 Then
                Dim g As List(Of Object) = cur
                cur = stack.Pop() : cur.Add(g)
            Else
                cur.Add(t)
            End If
        Next
        While stack.Count > 0
            Dim g As List(Of Object) = cur
            cur = stack.Pop() : cur.Add(g)
        End While
        Return cur
    End Function

    Private Shared Function TokAt(ByVal nodes As List(Of Object), ByVal i As Integer) As Tok
        If i < 0 OrElse i >= nodes.Count Then Return Nothing
        Return TryCast(nodes(i), Tok)
    End Function

    Private Shared Function IsWord(ByVal nodes As List(Of Object), ByVal i As Integer, ByVal ParamArray words() As String) As Boolean
        Dim t As Tok = TokAt(nodes, i)
        Return t IsNot Nothing AndAlso t.Isw(words)
    End Function

    Private Shared Function SplitTop(ByVal nodes As List(Of Object)) As List(Of List(Of Object))
        Dim l As New List(Of List(Of Object)) From {New List(Of Object)}
        For Each n As Object In nodes
            Dim t As Tok = TryCast(n, Tok)
            If t IsNot Nothing AndAlso t.Kind = ","c Then l.Add(New List(Of Object)) Else l(l.Count - 1).Add(n)
        Next
        Return l
    End Function

    ' ---------------------------------------------------------------- interpreter

    Private Sub ExecBlock(ByVal body As List(Of Stmt), ByVal ctx As Ctx)
        For Each s As Stmt In body
            If ctx.Returned OrElse ctx.Breaking Then Return
            ExecStmt(s, ctx)
        Next
    End Sub

    Private Sub ExecStmt(ByVal s As Stmt, ByVal ctx As Ctx)
        Select Case s.Kind
            Case "NOP"
            Case "BLOCK" : ExecBlock(s.Body, ctx)
            Case "IF"
                If Truth(s.Toks, ctx) Then
                    ExecBlock(s.Body, ctx)
                ElseIf s.ElseBody IsNot Nothing Then
                    ExecBlock(s.ElseBody, ctx)
                End If
            Case "WHILE"
                Dim guard As Integer = 0
                While Truth(s.Toks, ctx) AndAlso Not ctx.Returned
                    ExecBlock(s.Body, ctx)
                    If ctx.Breaking Then ctx.Breaking = False : Exit While
                    guard += 1
                    ' T-SQL sets no cap on loop passes, but here the 1,000,001st pass of one WHILE
                    ' ends the batch with a VistaDBException.
                    If guard > 1000000 Then Throw New VistaDBException("WHILE loop does not end.")
                End While
            Case "BREAK" : ctx.Breaking = True
            ' CONTINUE does nothing here, so the rest of the loop body still runs, while in T-SQL
            ' it goes straight back to the WHILE test.
            Case "CONTINUE"
            Case "DECLARE"
                For Each part As List(Of Object) In SplitTop(ToTree(s.Toks))
                    If part.Count = 0 Then Continue For
                    Dim name As String = CType(part(0), Tok).Text.TrimStart("@"c)
                    Dim eq As Integer = part.FindIndex(Function(n) TypeOf n Is Tok AndAlso CType(n, Tok).Text = "=")
                    Dim typeNodes As List(Of Object) = part.Skip(1).Take(If(eq < 0, part.Count, eq) - 1).Where(Function(n) Not IsWordNode(n, "AS")).ToList()
                    ctx.Types(name) = TypeText(typeNodes)
                    ctx.Vals(name) = DBNull.Value
                    If eq > 0 Then ctx.Vals(name) = ToDb(Eval(part.Skip(eq + 1).ToList(), ctx), ctx.Types(name))
                Next
            Case "SET"
                Dim name As String = s.Toks(0).Text.TrimStart("@"c)
                Dim op As String = s.Toks(1).Text
                Dim expr As List(Of Object) = ToTree(s.Toks.Skip(2).ToList())
                If op <> "=" AndAlso s.Toks(2).Text = "=" Then   ' SET @x += 1
                    expr = ToTree(New List(Of Tok) From {s.Toks(0), s.Toks(1)}.Concat(s.Toks.Skip(3)).ToList())
                End If
                SetVar(name, Eval(expr, ctx), ctx)
            Case "SELASSIGN"
                Dim tree As List(Of Object) = ToTree(s.Toks)
                Dim fromAt As Integer = tree.FindIndex(Function(n) IsWordNode(n, "FROM"))
                Dim items As List(Of List(Of Object)) = SplitTop(If(fromAt < 0, tree, tree.Take(fromAt).ToList()))
                Dim names As New List(Of String), exprs As New List(Of String)
                For Each it As List(Of Object) In items
                    names.Add(CType(it(0), Tok).Text.TrimStart("@"c))
                    exprs.Add(Translate(it.Skip(2).ToList(), ctx))
                Next
                Dim sql As String = "SELECT " & String.Join(", ", exprs) & If(fromAt < 0, "", " " & Translate(tree.Skip(fromAt).ToList(), ctx))
                Using cmd As SqliteCommand = MakeCommand(sql, ctx), r As SqliteDataReader = cmd.ExecuteReader()
                    Dim n As Integer = 0
                    While r.Read()
                        n += 1
                        For k As Integer = 0 To names.Count - 1
                            SetVar(names(k), RawValue(r, k), ctx)
                        Next
                    End While
                    ctx.RowCount = n
                End Using
            Case "RETURN"
                If s.Toks.Count > 0 Then ctx.ReturnValue = Eval(ToTree(s.Toks), ctx)
                ctx.Returned = True
            Case "RAISERROR", "THROW"
                Dim args As List(Of List(Of Object)) = SplitTop(ToTree(s.Toks))
                Dim msgArg As List(Of Object) = args(0)
                If s.Kind = "RAISERROR" AndAlso msgArg.Count = 1 AndAlso TypeOf msgArg(0) Is List(Of Object) Then msgArg = SplitTop(CType(msgArg(0), List(Of Object)))(0)
                If s.Kind = "THROW" AndAlso args.Count > 1 Then msgArg = args(1)
                ' Every RAISERROR or THROW ends the batch with a VistaDBException that holds only
                ' the evaluated message. Severity is not read, and %s or %d markers are not filled
                ' from later arguments, whereas T-SQL fills them and treats severity 10 or lower
                ' as an informational message.
                Throw New VistaDBException(Convert.ToString(Eval(msgArg, ctx)))
            Case "EXEC"
                Dim toks As List(Of Tok) = s.Toks
                Dim target As String = Nothing, k As Integer = 0
                If toks.Count > 2 AndAlso toks(0).Kind = "V"c AndAlso toks(1).Text = "=" Then target = toks(0).Text.TrimStart("@"c) : k = 2
                Dim name As String = toks(k).Text
                Dim args As New Dictionary(Of String, Object)(StringComparer.OrdinalIgnoreCase)
                Dim m As SqlModule = GetModule(name)
                Dim pos As Integer = 0
                For Each a As List(Of Object) In SplitTop(ToTree(toks.Skip(k + 1).ToList()))
                    If a.Count = 0 Then Continue For
                    If a.Count > 2 AndAlso TokAt(a, 0) IsNot Nothing AndAlso TokAt(a, 0).Kind = "V"c AndAlso TokAt(a, 1) IsNot Nothing AndAlso TokAt(a, 1).Text = "=" Then
                        args(TokAt(a, 0).Text.TrimStart("@"c)) = Eval(a.Skip(2).ToList(), ctx)
                    ElseIf pos < m.Params.Count Then
                        ' A positional argument past the procedure's last parameter is dropped,
                        ' while T-SQL rejects a call with too many arguments.
                        args(m.Params(pos).Key) = Eval(a, ctx)
                    End If
                    pos += 1
                Next
                Dim r As Object = CallModule(name, args, ctx)
                ' A procedure that ends without RETURN leaves ReturnValue as Nothing, so EXEC @r =
                ' proc sets @r to NULL here, where T-SQL sets it to 0.
                If target IsNot Nothing Then SetVar(target, r, ctx)
            Case "MODULE"
                EnsureModuleTable()
                Exec("INSERT OR REPLACE INTO vdb_modules (name, kind, body) VALUES (@n, @k, @b)", New Dictionary(Of String, Object) From {
                     {"@n", s.Name}, {"@k", If(Regex.IsMatch(s.Text, "^\s*CREATE\s+FUNCTION", RegexOptions.IgnoreCase), "F", "P")}, {"@b", s.Text}})
                m_Modules.Remove(s.Name) : m_ModNames = Nothing
            Case "DROPMOD"
                If Schema.ContainsKey("vdb_modules") Then
                    For Each t As Tok In s.Toks.Where(Function(x) x.Kind = "W"c OrElse x.Kind = "Q"c)
                        If t.Isw("IF", "EXISTS") Then Continue For
                        Exec("DELETE FROM vdb_modules WHERE name = @n", New Dictionary(Of String, Object) From {{"@n", t.Text}})
                        m_Modules.Remove(t.Text)
                    Next
                    m_ModNames = Nothing
                End If
            Case Else
                ExecSql(s.Toks, ctx)
        End Select
    End Sub

    Private Shared Function IsWordNode(ByVal n As Object, ByVal w As String) As Boolean
        Return TypeOf n Is Tok AndAlso CType(n, Tok).Isw(w)
    End Function

    Private Shared Function TypeText(ByVal nodes As List(Of Object)) As String
        Dim sb As New StringBuilder()
        For Each n As Object In nodes
            If TypeOf n Is Tok Then sb.Append(CType(n, Tok).Text) Else sb.Append("(" & String.Concat(CType(n, List(Of Object)).Select(Function(x) x.ToString())) & ")")
        Next
        Return sb.ToString().ToUpperInvariant()
    End Function

    Private Sub SetVar(ByVal name As String, ByVal value As Object, ByVal ctx As Ctx)
        Dim t As String = Nothing
        ctx.Types.TryGetValue(name, t)
        ctx.Vals(name) = ToDb(value, t)
    End Sub

    Private Function Eval(ByVal nodes As List(Of Object), ByVal ctx As Ctx) As Object
        Using cmd As SqliteCommand = MakeCommand("SELECT " & Translate(nodes, ctx), ctx), r As SqliteDataReader = cmd.ExecuteReader()
            If r.Read() Then Return RawValue(r, 0)
            Return DBNull.Value
        End Using
    End Function

    Private Function Truth(ByVal toks As List(Of Tok), ByVal ctx As Ctx) As Boolean
        Dim v As Object = Eval(ToTree(New List(Of Tok) From {New Tok("W"c, "CASE", 0, 0), New Tok("W"c, "WHEN", 0, 0)}.Concat(toks).Concat(
                               {New Tok("W"c, "THEN", 0, 0), New Tok("N"c, "1", 0, 0), New Tok("W"c, "ELSE", 0, 0), New Tok("N"c, "0", 0, 0), New Tok("W"c, "END", 0, 0)}).ToList()), ctx)
        Return Convert.ToInt64(v) = 1
    End Function

    ''' <summary>Runs a procedure (results go to ctx) or a function (returns its value).</summary>
    Private Function CallModule(ByVal name As String, ByVal args As Dictionary(Of String, Object), ByVal caller As Ctx) As Object
        Dim m As SqlModule = GetModule(name)
        Dim ctx As New Ctx With {.Results = caller.Results}
        For Each p As KeyValuePair(Of String, String) In m.Params
            ctx.Types(p.Key) = p.Value
            Dim v As Object = Nothing
            If Not args.TryGetValue(p.Key, v) Then
                ' A parameter that is neither passed nor given a default gets NULL here, while
                ' T-SQL refuses such a call because the parameter was not supplied.
                v = If(m.Defaults.ContainsKey(p.Key), Eval(ToTree(m.Defaults(p.Key)), ctx), DBNull.Value)
            End If
            ctx.Vals(p.Key) = ToDb(v, p.Value)
        Next
        ExecBlock(m.Body, ctx)
        caller.Affected += ctx.Affected
        Return If(m.IsFunction, ToDb(ctx.ReturnValue, m.ReturnType), ctx.ReturnValue)
    End Function

    Friend Function CallFunction(ByVal name As String, ByVal args As Object()) As Object
        Dim m As SqlModule = GetModule(name)
        Dim a As New Dictionary(Of String, Object)(StringComparer.OrdinalIgnoreCase)
        ' Arguments beyond the function's parameters are dropped, and missing ones take defaults
        ' or NULL in CallModule, while T-SQL rejects a scalar function call with the wrong number
        ' of arguments.
        For i As Integer = 0 To Math.Min(args.Length, m.Params.Count) - 1
            a(m.Params(i).Key) = args(i)
        Next
        Return CallModule(name, a, New Ctx With {.Results = New List(Of DataTable)})
    End Function

    Private Function GetModule(ByVal name As String) As SqlModule
        Dim m As SqlModule = Nothing
        If m_Modules.TryGetValue(name, m) Then Return m
        Dim text As Object = Nothing
        If Schema.ContainsKey("vdb_modules") Then
            Using cmd As New SqliteCommand("SELECT body FROM vdb_modules WHERE name = @n", m_Db)
                cmd.Parameters.AddWithValue("@n", name)
                text = cmd.ExecuteScalar()
            End Using
        End If
        If text Is Nothing OrElse text Is DBNull.Value Then Throw New VistaDBException("Stored procedure or function '" & name & "' not found.")
        Dim src As String = CStr(text)
        Dim toks As List(Of Tok) = Tokenize(src)
        m = New SqlModule With {.IsFunction = toks(1).Isw("FUNCTION")}
        Dim j As Integer = 3, depth As Integer = 0
        Dim header As New List(Of Tok)
        While j < toks.Count AndAlso Not (depth = 0 AndAlso toks(j).Isw("AS", "RETURNS", "WITH"))
            If toks(j).Kind = "("c Then depth += 1
            If toks(j).Kind = ")"c Then depth -= 1
            header.Add(toks(j)) : j += 1
        End While
        If toks(j).Isw("RETURNS") Then
            j += 1
            Dim rt As New List(Of Tok)
            While Not toks(j).Isw("AS", "WITH") : rt.Add(toks(j)) : j += 1 : End While
            m.ReturnType = TypeText(ToTree(rt))
        End If
        While Not toks(j).Isw("AS") : j += 1 : End While
        Dim tree As List(Of Object) = ToTree(header)
        If tree.Count = 1 AndAlso TypeOf tree(0) Is List(Of Object) Then tree = CType(tree(0), List(Of Object))
        For Each p As List(Of Object) In SplitTop(tree)
            If p.Count = 0 Then Continue For
            Dim pname As String = CType(p(0), Tok).Text.TrimStart("@"c)
            Dim eq As Integer = p.FindIndex(Function(n) TypeOf n Is Tok AndAlso CType(n, Tok).Text = "=")
            ' OUTPUT and OUT are only removed from the type: arguments reach the module as values
            ' and nothing is copied back, so a variable passed as OUTPUT keeps its old value,
            ' unlike T-SQL.
            Dim tn As List(Of Object) = p.Skip(1).Take(If(eq < 0, p.Count, eq) - 1).Where(Function(n) Not IsWordNode(n, "AS") AndAlso Not IsWordNode(n, "OUTPUT") AndAlso Not IsWordNode(n, "OUT") AndAlso Not IsWordNode(n, "READONLY")).ToList()
            m.Params.Add(New KeyValuePair(Of String, String)(pname, TypeText(tn)))
            If eq > 0 Then m.Defaults(pname) = Flatten(p.Skip(eq + 1).Where(Function(n) Not IsWordNode(n, "OUTPUT") AndAlso Not IsWordNode(n, "OUT")).ToList())
        Next
        j += 1
        m.Body = ParseBlock(toks, j, False, src)
        m_Modules(name) = m
        Return m
    End Function

    Private Shared Function Flatten(ByVal nodes As List(Of Object)) As List(Of Tok)
        Dim l As New List(Of Tok)
        For Each n As Object In nodes
            If TypeOf n Is Tok Then
                l.Add(CType(n, Tok))
            Else
                l.Add(New Tok("("c, "(", 0, 0)) : l.AddRange(Flatten(CType(n, List(Of Object)))) : l.Add(New Tok(")"c, ")", 0, 0))
            End If
        Next
        Return l
    End Function

    Private Sub EnsureModuleTable()
        If Schema.ContainsKey("vdb_modules") Then Return
        Exec("CREATE TABLE vdb_modules (name TEXT PRIMARY KEY COLLATE NOCASE, kind TEXT, body TEXT)", Nothing)
        m_Schema = Nothing
    End Sub

    ' ---------------------------------------------------------------- running SQL statements

    Private Function MakeCommand(ByVal sql As String, ByVal ctx As Ctx) As SqliteCommand
        Dim cmd As New SqliteCommand(sql, m_Db)
        For Each m As Match In Regex.Matches(sql, "@[A-Za-z_#$][\w#$@]*")
            Dim name As String = m.Value.Substring(1)
            If cmd.Parameters.Contains(m.Value) Then Continue For
            Dim v As Object = Nothing
            If ctx Is Nothing OrElse Not ctx.Vals.TryGetValue(name, v) Then
                If ctx IsNot Nothing AndAlso IsInsideString(sql, m.Index) Then Continue For
                Throw New VistaDBException("Must declare the variable '" & m.Value & "'.")
            End If
            cmd.Parameters.AddWithValue(m.Value, If(v, DBNull.Value))
        Next
        Return cmd
    End Function

    Private Shared Function IsInsideString(ByVal sql As String, ByVal at As Integer) As Boolean
        Return sql.Substring(0, at).Count(Function(c) c = "'"c) Mod 2 = 1
    End Function

    Private Sub Exec(ByVal sql As String, ByVal params As Dictionary(Of String, Object))
        Using cmd As New SqliteCommand(sql, m_Db)
            If params IsNot Nothing Then
                For Each p As KeyValuePair(Of String, Object) In params : cmd.Parameters.AddWithValue(p.Key, p.Value) : Next
            End If
            cmd.ExecuteNonQuery()
        End Using
    End Sub

    Private Sub ExecSql(ByVal toks As List(Of Tok), ByVal ctx As Ctx)
        If toks.Count = 0 Then Return
        Dim tree As List(Of Object) = ToTree(toks)
        Dim first As Tok = toks(0)
        Dim sqls As New List(Of String)
        Dim ddl As Boolean = first.Isw("CREATE", "ALTER", "DROP")
        If first.Isw("CREATE") AndAlso IsWord(tree, 1, "TABLE") Then
            sqls.Add(CreateTable(tree, ctx))
        ElseIf first.Isw("ALTER") AndAlso IsWord(tree, 1, "TABLE") Then
            sqls.AddRange(AlterTable(tree, ctx))
        Else
            sqls.Add(Translate(tree, ctx))
        End If
        Dim isQuery As Boolean = first.Isw("SELECT", "WITH") OrElse (first.Kind = "("c AndAlso toks.Count > 1 AndAlso toks(1).Isw("SELECT"))
        For Each sql As String In sqls
            Try
                RunSql(sql, isQuery, ddl, tree, ctx)
            Catch ex As SqliteException
                Throw New VistaDBException(Regex.Replace(ex.Message, "^SQLite error\s*", "") & " [" & sql & "]", ex)
            End Try
        Next
        If ddl Then m_Schema = Nothing
    End Sub

    Private Sub RunSql(ByVal sql As String, ByVal isQuery As Boolean, ByVal ddl As Boolean, ByVal tree As List(Of Object), ByVal ctx As Ctx)
            Using cmd As SqliteCommand = MakeCommand(sql, ctx)
                If isQuery Then
                    Using r As SqliteDataReader = cmd.ExecuteReader()
                        Dim t As DataTable = ReadTable(r, tree, ctx)
                        ctx.Results.Add(t)
                        ctx.RowCount = t.Rows.Count
                    End Using
                Else
                    Dim n As Integer = cmd.ExecuteNonQuery()
                    If Not ddl Then ctx.Affected += n : ctx.RowCount = n
                End If
            End Using
    End Sub

    Private Function CreateTable(ByVal tree As List(Of Object), ByVal ctx As Ctx) As String
        Dim name As String = Translate(tree.Skip(2).TakeWhile(Function(n) TypeOf n Is Tok).ToList(), ctx)
        Dim defs As List(Of List(Of Object)) = SplitTop(CType(tree.First(Function(n) TypeOf n Is List(Of Object)), List(Of Object)))
        Dim hasIdentity As Boolean = defs.Any(Function(d) d.Any(Function(n) IsWordNode(n, "IDENTITY")))
        Dim outDefs As New List(Of String)
        For Each d As List(Of Object) In defs
            If d.Count = 0 Then Continue For
            If IsWord(d, 0, "CONSTRAINT", "PRIMARY", "UNIQUE", "FOREIGN", "CHECK") Then
                ' When the table has an IDENTITY column, a PRIMARY KEY clause is dropped whole and
                ' the identity column alone becomes the key. PRIMARY KEY (Id, Code) therefore keys
                ' on Id only here, unlike T-SQL.
                If hasIdentity AndAlso d.Any(Function(n) IsWordNode(n, "PRIMARY")) Then Continue For
                outDefs.Add(Translate(d.Where(Function(n) Not IsWordNode(n, "CLUSTERED") AndAlso Not IsWordNode(n, "NONCLUSTERED")).ToList(), ctx))
            Else
                outDefs.Add(ColumnDef(d, ctx))
            End If
        Next
        Dim big As List(Of Object) = defs.FirstOrDefault(Function(d) d.Any(Function(n) IsWordNode(n, "IDENTITY")) AndAlso Not IsWord(d, 1, "INT", "INTEGER"))
        Dim sql As String = "CREATE TABLE " & name & " (" & String.Join(", ", outDefs) & ")"
        If big Is Nothing Then Return sql
        Return sql & "; CREATE TABLE IF NOT EXISTS vdb_types (tbl TEXT COLLATE NOCASE, col TEXT COLLATE NOCASE, type TEXT); INSERT INTO vdb_types VALUES ('" &
            CType(tree(2), Tok).Text & "', '" & CType(big(0), Tok).Text & "', '" & CType(big(1), Tok).Text.ToUpperInvariant() & "')"
    End Function

    ''' <summary>name TYPE[(n)] [IDENTITY(a,b)] [PRIMARY KEY] ... -> SQLite, keeping the declared type.</summary>
    Private Function ColumnDef(ByVal d As List(Of Object), ByVal ctx As Ctx) As String
        Dim name As String = Translate(d.Take(1).ToList(), ctx)
        Dim typeName As String = CType(d(1), Tok).Text.ToUpperInvariant()
        Dim k As Integer = 2
        Dim typeStr As String = typeName
        If k < d.Count AndAlso TypeOf d(k) Is List(Of Object) Then
            Dim g As String = TypeText(New List(Of Object) From {d(k)})
            If Not g.Contains("MAX") Then typeStr &= g
            k += 1
        End If
        Dim rest As List(Of Object) = d.Skip(k).ToList()
        If rest.Any(Function(n) IsWordNode(n, "IDENTITY")) Then
            Dim i As Integer = rest.FindIndex(Function(n) IsWordNode(n, "IDENTITY"))
            rest.RemoveAt(i)
            If i < rest.Count AndAlso TypeOf rest(i) Is List(Of Object) Then rest.RemoveAt(i)
            rest = rest.Where(Function(n) Not IsWordNode(n, "PRIMARY") AndAlso Not IsWordNode(n, "KEY") AndAlso Not IsWordNode(n, "CLUSTERED")).ToList()
            ' IDENTITY(seed, increment) is dropped and ids follow SQLite's AUTOINCREMENT, from 1
            ' in steps of 1, so IDENTITY(100,5) gives 1, 2, 3 here and 100, 105, 110 in T-SQL.
            Return name & " INTEGER PRIMARY KEY AUTOINCREMENT " & Translate(rest, ctx)
        End If
        ' a DEFAULT expression SQLite wants in parentheses
        Dim di As Integer = rest.FindIndex(Function(n) IsWordNode(n, "DEFAULT"))
        If di >= 0 AndAlso di + 2 < rest.Count AndAlso TokAt(rest, di + 1) IsNot Nothing AndAlso TokAt(rest, di + 1).Kind = "W"c AndAlso TypeOf rest(di + 2) Is List(Of Object) Then
            rest.Insert(di + 1, New List(Of Object) From {rest(di + 1), rest(di + 2)})
            rest.RemoveRange(di + 2, 2)
        End If
        Dim coll As String = If(TextTypes.Contains(typeName), " COLLATE GRCI", "")
        Return name & " " & typeStr & coll & " " & Translate(rest.Where(Function(n) Not IsWordNode(n, "CLUSTERED") AndAlso Not IsWordNode(n, "NONCLUSTERED")).ToList(), ctx)
    End Function

    Private Function AlterTable(ByVal tree As List(Of Object), ByVal ctx As Ctx) As List(Of String)
        Dim l As New List(Of String)
        Dim head As String = "ALTER TABLE " & Translate(tree.Skip(2).Take(1).ToList(), ctx) & " "
        Dim k As Integer = 3
        ' Only ADD and DROP produce SQL. ALTER COLUMN yields none, so the column keeps its old
        ' declared type and values read back are converted to it, whereas T-SQL changes the type.
        If IsWord(tree, k, "ADD") Then
            k += 1
            If IsWord(tree, k, "COLUMN") Then k += 1
            ' Constraints added here or dropped by DROP CONSTRAINT below produce no statement, so
            ' keys and checks stay as the table was created, while T-SQL changes them.
            If IsWord(tree, k, "CONSTRAINT", "PRIMARY", "FOREIGN", "UNIQUE", "CHECK") Then Return l
            For Each d As List(Of Object) In SplitTop(tree.Skip(k).ToList())
                l.Add(head & "ADD COLUMN " & ColumnDef(d, ctx))
            Next
        ElseIf IsWord(tree, k, "DROP") Then
            k += 1
            If IsWord(tree, k, "CONSTRAINT") Then Return l
            If IsWord(tree, k, "COLUMN") Then k += 1
            For Each d As List(Of Object) In SplitTop(tree.Skip(k).ToList())
                l.Add(head & "DROP COLUMN " & Translate(d, ctx))
            Next
        End If
        ' ALTER COLUMN: SQLite keeps any value in any column, so sizes need no change
        Return l
    End Function

    ' ---------------------------------------------------------------- translation T-SQL -> SQLite

    ''' <summary>Translates one level of the token tree (groups recursively).</summary>
    Private Function Translate(ByVal nodes As List(Of Object), ByVal ctx As Ctx) As String
        Dim sb As New StringBuilder()
        Dim concat As HashSet(Of Integer) = ConcatOps(nodes, ctx)
        Dim limit As String = Nothing
        Dim lastClause As String = ""
        Dim i As Integer = 0
        While i < nodes.Count
            Dim n As Object = nodes(i)
            Dim g As List(Of Object) = TryCast(n, List(Of Object))
            If g IsNot Nothing Then
                sb.Append("(").Append(Translate(g, ctx)).Append(") ")
                i += 1 : Continue While
            End If
            Dim t As Tok = CType(n, Tok)
            Dim nextGroup As List(Of Object) = If(i + 1 < nodes.Count, TryCast(nodes(i + 1), List(Of Object)), Nothing)
            Select Case t.Kind
                Case "S"c
                    sb.Append("'").Append(DateLiteral(t.Text).Replace("'", "''")).Append("' ")
                Case "Q"c
                    sb.Append("""").Append(t.Text).Append(""" ")
                Case "N"c
                    sb.Append(t.Text).Append(" ")
                Case "V"c
                    Select Case t.Text.ToUpperInvariant()
                        Case "@@IDENTITY" : sb.Append("last_insert_rowid() ")
                        Case "@@ROWCOUNT" : sb.Append(ctx.RowCount).Append(" ")
                        ' @@ERROR is always 0 here because a failing statement throws before any
                        ' later test runs, while in T-SQL it holds the error number of the
                        ' previous statement.
                        Case "@@ERROR" : sb.Append("0 ")
                        Case Else : sb.Append(t.Text).Append(" ")
                    End Select
                Case "O"c
                    sb.Append(If(concat.Contains(i), "||", t.Text)).Append(" ")
                Case "."c
                    If sb.Length > 0 AndAlso sb(sb.Length - 1) = " "c Then sb.Length -= 1
                    sb.Append(".")
                Case "W"c
                    Dim u As String = t.Text.ToUpperInvariant()
                    If nextGroup IsNot Nothing AndAlso Not Boundaries.Contains(u) AndAlso Not (TokAt(nodes, i - 1) IsNot Nothing AndAlso TokAt(nodes, i - 1).Kind = "."c) Then
                        sb.Append(FunctionCall(t.Text, nextGroup, ctx)).Append(" ")
                        i += 2 : Continue While
                    End If
                    If u = "TOP" Then
                        If nextGroup IsNot Nothing Then limit = Translate(nextGroup, ctx) Else limit = CType(nodes(i + 1), Tok).Text
                        i += 2
                        ' PERCENT is skipped, so TOP 10 PERCENT of 200 rows gives 10 rows here and
                        ' 20 in T-SQL.
                        If IsWord(nodes, i, "PERCENT") Then i += 1
                        Continue While
                    End If
                    If u = "ON" AndAlso lastClause = "ON" Then
                        sb.Append("AND ")   ' "JOIN a JOIN b ON x ON y": both conditions of the inner joins
                    Else
                        sb.Append(t.Text).Append(" ")
                    End If
                    ' A select item "T.col" is output column "col", which ORDER BY col names (SQLite finds it ambiguous without AS).
                    If lastClause = "SELECT" AndAlso i >= 3 AndAlso TokAt(nodes, i - 1) IsNot Nothing AndAlso TokAt(nodes, i - 1).Kind = "."c AndAlso TokAt(nodes, i - 3) IsNot Nothing AndAlso (TokAt(nodes, i - 3).Kind = ","c OrElse TokAt(nodes, i - 3).Isw("SELECT", "DISTINCT")) AndAlso (i + 1 = nodes.Count OrElse IsWord(nodes, i + 1, "FROM") OrElse (TokAt(nodes, i + 1) IsNot Nothing AndAlso TokAt(nodes, i + 1).Kind = ","c)) Then sb.Append("AS ").Append(t.Text).Append(" ")
                    If u = "ON" OrElse u = "JOIN" OrElse u = "WHERE" OrElse u = "SELECT" OrElse u = "FROM" Then lastClause = u
                Case Else
                    If sb.Length > 0 AndAlso sb(sb.Length - 1) = " "c AndAlso t.Kind <> ","c Then sb.Length -= 1
                    sb.Append(t.Text).Append(" ")
            End Select
            i += 1
        End While
        If limit IsNot Nothing Then sb.Append("LIMIT ").Append(limit)
        Return sb.ToString().TrimEnd()
    End Function

    Private Function FunctionCall(ByVal name As String, ByVal g As List(Of Object), ByVal ctx As Ctx) As String
        Dim args As List(Of List(Of Object)) = SplitTop(g)
        Dim a As Func(Of Integer, String) = Function(k) Translate(args(k), ctx)
        Dim unit As Func(Of Integer, String) = Function(k) "'" & CType(args(k)(0), Tok).Text.ToUpperInvariant() & "'"
        If ModuleNames.Contains(name) Then Return "vdb_udf('" & name & "'" & String.Concat(args.Where(Function(x) x.Count > 0).Select(Function(x) ", " & Translate(x, ctx))) & ")"
        Select Case name.ToUpperInvariant()
            Case "ISNULL" : Return "ifnull(" & a(0) & ", " & a(1) & ")"
            ' GETUTCDATE gives local time here, and SQLite's datetime() keeps whole seconds, while
            ' T-SQL returns UTC for GETUTCDATE and fractions of a second for all three.
            Case "GETDATE", "SYSDATETIME", "GETUTCDATE" : Return "datetime('now','localtime')"
            Case "LEN" : Return "length(rtrim(" & a(0) & "))"
            Case "SUBSTRING" : Return "substr(" & a(0) & ", " & a(1) & ", " & a(2) & ")"
            Case "LEFT" : Return "substr(" & a(0) & ", 1, " & a(1) & ")"
            Case "RIGHT" : Return "vdb_right(" & a(0) & ", " & a(1) & ")"
            Case "CHARINDEX" : Return "vdb_charindex(" & a(0) & ", " & a(1) & If(args.Count > 2, ", " & a(2), ", 1") & ")"
            Case "CEILING" : Return "vdb_ceiling(" & a(0) & ")"
            Case "FLOOR" : Return "vdb_floor(" & a(0) & ")"
            Case "UPPER" : Return "vdb_upper(" & a(0) & ")"
            Case "LOWER" : Return "vdb_lower(" & a(0) & ")"
            ' A third argument is dropped, so ROUND(2.7, 0, 1) gives 3 here, while T-SQL truncates
            ' and gives 2.
            Case "ROUND" : Return "round(" & a(0) & ", " & a(1) & ")"
            Case "YEAR", "MONTH", "DAY" : Return "vdb_datepart('" & name.ToUpperInvariant() & "', " & a(0) & ")"
            Case "DATEPART" : Return "vdb_datepart(" & unit(0) & ", " & a(1) & ")"
            Case "DATEDIFF" : Return "vdb_datediff(" & unit(0) & ", " & a(1) & ", " & a(2) & ")"
            Case "DATEADD" : Return "vdb_dateadd(" & unit(0) & ", " & a(1) & ", " & a(2) & ")"
            ' IDENT_CURRENT('t') ignores its table and gives the connection's last inserted rowid,
            ' while T-SQL gives the last identity issued for that table by any session.
            Case "SCOPE_IDENTITY", "IDENT_CURRENT" : Return "last_insert_rowid()"
            ' NEWID yields 32 lowercase hex digits with no hyphens, not T-SQL's 36-character
            ' 8-4-4-4-12 form.
            Case "NEWID" : Return "lower(hex(randomblob(16)))"
            ' STR's length and decimals arguments are dropped, so STR(3.7) gives '3.7' here. T-SQL
            ' rounds to 0 decimals and right-aligns in 10 characters, giving nine spaces and '4'.
            Case "STR" : Return "CAST(" & a(0) & " AS TEXT)"
            Case "CAST"
                Dim asAt As Integer = g.FindIndex(Function(n) IsWordNode(n, "AS"))
                Return CastTo(Translate(g.Take(asAt).ToList(), ctx), TypeText(g.Skip(asAt + 1).ToList()))
            ' The third CONVERT argument, the style, is dropped: CONVERT(NVARCHAR(10), d, 103)
            ' gives the stored '2020-01-31 00:00:00' form here, where T-SQL gives '31/01/2020'.
            Case "CONVERT" : Return CastTo(a(1), TypeText(args(0)))
        End Select
        Return name & "(" & Translate(g, ctx) & ")"
    End Function

    Private Shared Function CastTo(ByVal expr As String, ByVal typeName As String) As String
        Select Case Category(typeName)
            Case "D"c : Return "vdb_date(" & expr & ")"
            Case "I"c, "B"c : Return "CAST(" & expr & " AS INTEGER)"
            Case "M"c : Return "CAST(" & expr & " AS REAL)"
            ' The declared length is not applied, so CAST('abcdef' AS NVARCHAR(3)) gives 'abcdef'
            ' here and 'abc' in T-SQL, and a date cast to text gives 'yyyy-MM-dd HH:mm:ss' rather
            ' than T-SQL's 'Mon dd yyyy hh:miAM' form.
            Case "S"c : Return "CAST(" & expr & " AS TEXT)"
        End Select
        Return expr
    End Function

    ''' <summary>Indexes of the '+' operators that join strings (an additive chain with a text operand).</summary>
    Private Function ConcatOps(ByVal nodes As List(Of Object), ByVal ctx As Ctx) As HashSet(Of Integer)
        Dim res As New HashSet(Of Integer)
        Dim segStart As Integer = 0
        Dim scope As List(Of String) = ScopeTables(nodes).Values.ToList()
        For i As Integer = 0 To nodes.Count
            Dim t As Tok = TokAt(nodes, i)
            Dim boundary As Boolean = i = nodes.Count OrElse (t IsNot Nothing AndAlso (t.Kind = ","c OrElse t.Kind = ";"c OrElse
                (t.Kind = "O"c AndAlso t.Text <> "+" AndAlso t.Text <> "-" AndAlso t.Text <> "*" AndAlso t.Text <> "/" AndAlso t.Text <> "%") OrElse
                (t.Kind = "W"c AndAlso Boundaries.Contains(t.Text.ToUpperInvariant()))))
            If Not boundary Then Continue For
            Dim seg As List(Of Object) = nodes.Skip(segStart).Take(i - segStart).ToList()
            Dim pluses As List(Of Integer) = Enumerable.Range(segStart, i - segStart).Where(Function(k) TokAt(nodes, k) IsNot Nothing AndAlso TokAt(nodes, k).Kind = "O"c AndAlso TokAt(nodes, k).Text = "+").ToList()
            If pluses.Count > 0 AndAlso InferExpr(seg, scope, ctx) Is GetType(String) Then res.UnionWith(pluses)
            segStart = i + 1
        Next
        Return res
    End Function

    ''' <summary>Alias -> table name for the FROM/JOIN list of this level.</summary>
    Private Shared Function ScopeTables(ByVal nodes As List(Of Object)) As Dictionary(Of String, String)
        Dim d As New Dictionary(Of String, String)(StringComparer.OrdinalIgnoreCase)
        Dim inFrom As Boolean = False
        For i As Integer = 0 To nodes.Count - 1
            Dim t As Tok = TokAt(nodes, i)
            If t Is Nothing Then Continue For
            If t.Isw("FROM", "JOIN", "UPDATE", "INTO") Then
                inFrom = True
                Dim nt As Tok = TokAt(nodes, i + 1)
                If nt Is Nothing OrElse (nt.Kind <> "W"c AndAlso nt.Kind <> "Q"c) Then Continue For
                Dim tbl As String = nt.Text
                d(tbl) = tbl
                Dim k As Integer = i + 2
                If IsWord(nodes, k, "AS") Then k += 1
                Dim al As Tok = TokAt(nodes, k)
                If al IsNot Nothing AndAlso (al.Kind = "Q"c OrElse (al.Kind = "W"c AndAlso Not Boundaries.Contains(al.Text.ToUpperInvariant()) AndAlso Not al.Isw("WITH", "INNER", "LEFT", "RIGHT", "CROSS", "FULL", "SET"))) Then d(al.Text) = tbl
            ElseIf t.Isw("WHERE", "GROUP", "ORDER", "HAVING", "UNION") Then
                inFrom = False
            End If
        Next
        Return d
    End Function

    ' ---------------------------------------------------------------- type inference for result columns

    Private Function InferExpr(ByVal nodes As List(Of Object), ByVal scope As List(Of String), ByVal ctx As Ctx, Optional ByVal aliases As Dictionary(Of String, String) = Nothing) As Type
        If nodes.Count = 0 Then Return Nothing
        If IsWord(nodes, 0, "CASE") Then
            Dim th As Integer = nodes.FindIndex(Function(n) IsWordNode(n, "THEN"))
            If th < 0 Then Return Nothing
            Dim e As Integer = nodes.FindIndex(th + 1, Function(n) IsWordNode(n, "WHEN") OrElse IsWordNode(n, "ELSE") OrElse IsWordNode(n, "END"))
            Dim tt As Type = InferExpr(nodes.Skip(th + 1).Take(If(e < 0, nodes.Count, e) - th - 1).ToList(), scope, ctx, aliases)
            If tt Is Nothing AndAlso e >= 0 AndAlso IsWordNode(nodes(e), "ELSE") Then
                Dim e2 As Integer = nodes.FindIndex(e + 1, Function(n) IsWordNode(n, "END"))
                tt = InferExpr(nodes.Skip(e + 1).Take(If(e2 < 0, nodes.Count, e2) - e - 1).ToList(), scope, ctx, aliases)
            End If
            Return tt
        End If
        Dim terms As New List(Of List(Of Object)) From {New List(Of Object)}
        For Each n As Object In nodes
            Dim t As Tok = TryCast(n, Tok)
            If t IsNot Nothing AndAlso t.Kind = "O"c AndAlso "+-*/%||".Contains(t.Text) AndAlso terms(terms.Count - 1).Count > 0 Then
                terms.Add(New List(Of Object))
            ElseIf Not (t IsNot Nothing AndAlso t.Kind = "O"c AndAlso terms(terms.Count - 1).Count = 0) Then
                terms(terms.Count - 1).Add(n)
            End If
        Next
        Dim types As List(Of Type) = terms.Select(Function(x) InferTerm(x, scope, ctx, aliases)).Where(Function(x) x IsNot Nothing).ToList()
        If types.Count = 0 Then Return Nothing
        If types.Contains(GetType(String)) Then Return GetType(String)
        If types.Count = 1 Then Return types(0)
        If types.Contains(GetType(DateTime)) Then Return GetType(DateTime)
        For Each c As Type In {GetType(Double), GetType(Single), GetType(Decimal), GetType(Int64), GetType(Int32)}
            If types.Contains(c) Then Return c
        Next
        Return types(0)
    End Function

    Private Function InferTerm(ByVal nodes As List(Of Object), ByVal scope As List(Of String), ByVal ctx As Ctx, ByVal aliases As Dictionary(Of String, String)) As Type
        If nodes.Count = 0 Then Return Nothing
        Dim g As List(Of Object) = TryCast(nodes(0), List(Of Object))
        If g IsNot Nothing Then
            If IsWord(g, 0, "SELECT") Then
                Dim items As List(Of List(Of Object)) = SelectItems(g)
                If items.Count = 0 Then Return Nothing
                Dim sc As Dictionary(Of String, String) = ScopeTables(g)
                Return InferExpr(StripAlias(items(0)), sc.Values.ToList(), ctx, sc)
            End If
            Return InferExpr(g, scope, ctx, aliases)
        End If
        Dim t As Tok = CType(nodes(0), Tok)
        Select Case t.Kind
            Case "S"c : Return GetType(String)
            Case "N"c : Return If(t.Text.Contains(".") OrElse t.Text.ToUpperInvariant().Contains("E"), GetType(Decimal), If(t.Text.Length > 9, GetType(Int64), GetType(Int32)))
            Case "V"c
                If t.Text.StartsWith("@@") Then Return If(t.Text.ToUpperInvariant() = "@@IDENTITY", GetType(Decimal), GetType(Int32))
                Dim tn As String = Nothing
                If ctx IsNot Nothing AndAlso ctx.Types.TryGetValue(t.Text.TrimStart("@"c), tn) Then Return NetType(tn)
                Dim v As Object = Nothing
                If ctx IsNot Nothing AndAlso ctx.Vals.TryGetValue(t.Text.TrimStart("@"c), v) AndAlso v IsNot Nothing AndAlso v IsNot DBNull.Value Then Return If(TypeOf v Is Long, GetType(Int32), v.GetType())
                Return Nothing
            Case "W"c, "Q"c
                Dim fg As List(Of Object) = If(nodes.Count > 1, TryCast(nodes(1), List(Of Object)), Nothing)
                If fg IsNot Nothing AndAlso t.Kind = "W"c Then
                    Dim args As List(Of List(Of Object)) = SplitTop(fg)
                    Select Case t.Text.ToUpperInvariant()
                        Case "COUNT", "LEN", "CHARINDEX", "DATEDIFF", "DATEPART", "YEAR", "MONTH", "DAY" : Return GetType(Int32)
                        Case "GETDATE", "DATEADD", "SYSDATETIME" : Return GetType(DateTime)
                        Case "UPPER", "LOWER", "LTRIM", "RTRIM", "SUBSTRING", "LEFT", "RIGHT", "REPLACE", "STR", "NEWID" : Return GetType(String)
                        Case "SCOPE_IDENTITY" : Return GetType(Decimal)
                        Case "CAST"
                            Dim asAt As Integer = fg.FindIndex(Function(n) IsWordNode(n, "AS"))
                            Return NetType(TypeText(fg.Skip(asAt + 1).ToList()))
                        Case "CONVERT" : Return NetType(TypeText(args(0)))
                        Case "SUM", "MIN", "MAX", "AVG", "ISNULL", "COALESCE", "NULLIF", "ABS", "ROUND", "CEILING", "FLOOR"
                            Dim inner As Type = Nothing
                            For Each x As List(Of Object) In args
                                inner = InferExpr(x.Where(Function(n) Not IsWordNode(n, "DISTINCT")).ToList(), scope, ctx, aliases)
                                If inner IsNot Nothing Then Exit For
                            Next
                            Return inner
                    End Select
                    If ModuleNames.Contains(t.Text) Then Return NetType(GetModule(t.Text).ReturnType)
                    Return Nothing
                End If
                If t.Isw("NULL") Then Return Nothing
                ' column reference: [alias.]column
                Dim parts As List(Of String) = nodes.OfType(Of Tok)().Where(Function(x) x.Kind = "W"c OrElse x.Kind = "Q"c).Select(Function(x) x.Text).ToList()
                Dim table As String = Nothing
                If parts.Count > 1 AndAlso aliases IsNot Nothing Then aliases.TryGetValue(parts(parts.Count - 2), table)
                If parts.Count > 1 AndAlso table Is Nothing Then table = parts(parts.Count - 2)
                Dim ct As String = ColumnType(table, parts(parts.Count - 1), scope)
                Return If(ct Is Nothing, Nothing, NetType(ct))
        End Select
        Return Nothing
    End Function

    ''' <summary>The select list of the first SELECT of a level, split into items.</summary>
    Private Shared Function SelectItems(ByVal nodes As List(Of Object)) As List(Of List(Of Object))
        Dim s As Integer = nodes.FindIndex(Function(n) IsWordNode(n, "SELECT"))
        If s < 0 Then Return New List(Of List(Of Object))
        s += 1
        If IsWord(nodes, s, "DISTINCT", "ALL") Then s += 1
        If IsWord(nodes, s, "TOP") Then
            s += 2
            If IsWord(nodes, s, "PERCENT") Then s += 1
        End If
        Dim e As Integer = nodes.FindIndex(s, Function(n) IsWordNode(n, "FROM") OrElse IsWordNode(n, "INTO") OrElse IsWordNode(n, "WHERE") OrElse IsWordNode(n, "UNION") OrElse IsWordNode(n, "ORDER") OrElse IsWordNode(n, "GROUP"))
        If e < 0 Then e = nodes.Count
        Return SplitTop(nodes.Skip(s).Take(e - s).ToList())
    End Function

    Private Shared Function StripAlias(ByVal item As List(Of Object)) As List(Of Object)
        Dim n As Integer = item.Count
        If n >= 3 AndAlso IsWordNode(item(n - 2), "AS") Then Return item.Take(n - 2).ToList()
        Dim last As Tok = TokAt(item, n - 1), prev As Tok = TokAt(item, n - 2)
        If n >= 2 AndAlso last IsNot Nothing AndAlso (last.Kind = "W"c OrElse last.Kind = "Q"c OrElse last.Kind = "S"c) AndAlso Not last.Isw("END") AndAlso
            (prev Is Nothing OrElse (prev.Kind <> "."c AndAlso prev.Kind <> "O"c)) Then Return item.Take(n - 1).ToList()
        Return item
    End Function

    Private Shared Function IsStar(ByVal item As List(Of Object)) As Boolean
        Dim last As Tok = TokAt(item, item.Count - 1)
        Return last IsNot Nothing AndAlso last.Kind = "O"c AndAlso last.Text = "*"
    End Function

    ''' <summary>Reads one result set into a DataTable whose columns have the declared / inferred types.</summary>
    Private Function ReadTable(ByVal r As SqliteDataReader, ByVal tree As List(Of Object), ByVal ctx As Ctx) As DataTable
        Dim items As List(Of List(Of Object)) = SelectItems(tree)
        Dim sc As Dictionary(Of String, String) = ScopeTables(tree)
        Dim scope As List(Of String) = sc.Values.ToList()
        Dim starAt As Integer = items.FindIndex(Function(x) IsStar(x))
        Dim types(r.FieldCount - 1) As Type
        Dim names(r.FieldCount - 1) As String
        Dim unnamed As Integer = 0
        For i As Integer = 0 To r.FieldCount - 1
            Dim item As List(Of Object) = Nothing
            If starAt < 0 AndAlso items.Count = r.FieldCount Then
                item = items(i)
            ElseIf starAt >= 0 AndAlso i < starAt Then
                item = items(i)
            ElseIf starAt >= 0 AndAlso r.FieldCount - i <= items.Count - 1 - starAt Then
                item = items(items.Count - (r.FieldCount - i))
            End If
            Dim decl As String = r.GetDataTypeName(i)
            If item IsNot Nothing Then types(i) = InferExpr(StripAlias(item), scope, ctx, sc)
            ' A bare NULL has no type of its own: as a date column, the date text the program puts in (frmPDAs' DateOutcome) reads back as a date.
            If item IsNot Nothing AndAlso Flatten(StripAlias(item)).All(Function(x) x.Isw("NULL") OrElse x.Kind = "("c OrElse x.Kind = ")"c) Then types(i) = GetType(DateTime)
            If types(i) Is Nothing AndAlso Not String.IsNullOrEmpty(decl) Then types(i) = NetType(decl)
            names(i) = r.GetName(i)
            If item IsNot Nothing AndAlso StripAlias(item).Count = item.Count AndAlso Not item.All(Function(n) TypeOf n Is Tok AndAlso (CType(n, Tok).Kind = "W"c OrElse CType(n, Tok).Kind = "Q"c OrElse CType(n, Tok).Kind = "."c)) Then
                unnamed += 1 : names(i) = "Column" & unnamed
            End If
        Next
        Dim rows As New List(Of Object())
        While r.Read()
            Dim vals(r.FieldCount - 1) As Object
            For i As Integer = 0 To r.FieldCount - 1
                vals(i) = RawValue(r, i)
                If types(i) Is Nothing AndAlso vals(i) IsNot DBNull.Value Then types(i) = If(TypeOf vals(i) Is Long, GetType(Int32), vals(i).GetType())
            Next
            rows.Add(vals)
        End While
        Dim t As New DataTable("Table")
        For i As Integer = 0 To names.Length - 1
            Dim nm As String = names(i), k As Integer = 0
            While t.Columns.Contains(nm) : k += 1 : nm = names(i) & k : End While
            t.Columns.Add(nm, If(types(i), GetType(String)))
        Next
        For Each vals As Object() In rows
            For i As Integer = 0 To vals.Length - 1
                vals(i) = ToNet(vals(i), t.Columns(i).DataType)
            Next
            t.Rows.Add(vals)
        Next
        t.AcceptChanges()
        Return t
    End Function

    ''' <summary>The stored value as SQLite holds it (Long, Double, String, Byte(), DBNull).</summary>
    Private Shared Function RawValue(ByVal r As SqliteDataReader, ByVal i As Integer) As Object
        If r.IsDBNull(i) Then Return DBNull.Value
        Dim v As Object
        Try
            v = r.GetValue(i)
        Catch ex As Exception
            Return r.GetString(i)
        End Try
        Select Case True
            Case TypeOf v Is DateTime : Return CDate(v).ToString("yyyy-MM-dd HH:mm:ss", CultureInfo.InvariantCulture)
            Case TypeOf v Is Boolean : Return If(CBool(v), 1L, 0L)
            Case TypeOf v Is Decimal, TypeOf v Is Single : Return Convert.ToDouble(v)
            Case TypeOf v Is Integer, TypeOf v Is Short, TypeOf v Is Byte : Return Convert.ToInt64(v)
        End Select
        Return v
    End Function

    ' ---------------------------------------------------------------- values and types

    ''' <summary>D date, B bit, I integer, M money/decimal/float, S text, ' ' unknown.</summary>
    Friend Shared Function Category(ByVal typeName As String) As Char
        Dim t As String = If(typeName, "").ToUpperInvariant()
        If t.Contains("(") Then t = t.Substring(0, t.IndexOf("("c))
        t = t.Trim()
        Select Case t
            Case "DATETIME", "SMALLDATETIME", "DATE", "DATETIME2", "SMALLDATE", "TIMESTAMP" : Return "D"c
            Case "BIT", "BOOLEAN" : Return "B"c
            Case "INT", "INTEGER", "BIGINT", "SMALLINT", "TINYINT" : Return "I"c
            Case "MONEY", "SMALLMONEY", "DECIMAL", "NUMERIC", "FLOAT", "REAL", "CURRENCY", "DOUBLE" : Return "M"c
        End Select
        If TextTypes.Contains(t) Then Return "S"c
        Return " "c
    End Function

    Friend Shared Function NetType(ByVal typeName As String) As Type
        Dim t As String = If(typeName, "").ToUpperInvariant()
        If t.Contains("(") Then t = t.Substring(0, t.IndexOf("("c))
        Select Case t.Trim()
            Case "INT", "INTEGER" : Return GetType(Int32)
            Case "BIGINT" : Return GetType(Int64)
            Case "SMALLINT" : Return GetType(Int16)
            Case "TINYINT" : Return GetType(Byte)
            Case "FLOAT", "DOUBLE" : Return GetType(Double)
            Case "REAL" : Return GetType(Single)
            Case "IMAGE", "VARBINARY", "BINARY", "BLOB" : Return GetType(Byte())
        End Select
        Select Case Category(t)
            Case "D"c : Return GetType(DateTime)
            Case "B"c : Return GetType(Boolean)
            Case "M"c : Return GetType(Decimal)
            Case "S"c : Return GetType(String)
        End Select
        Return Nothing
    End Function

    Private Shared Function NetToSqlType(ByVal t As Type) As String
        Select Case True
            Case t Is GetType(Int32), t Is GetType(Int16), t Is GetType(Byte) : Return "INT"
            Case t Is GetType(Int64) : Return "BIGINT"
            Case t Is GetType(Boolean) : Return "BIT"
            Case t Is GetType(Decimal) : Return "MONEY"
            Case t Is GetType(Double), t Is GetType(Single) : Return "FLOAT"
            Case t Is GetType(DateTime) : Return "DATETIME"
            Case t Is GetType(Byte()) : Return "IMAGE"
        End Select
        Return "NVARCHAR COLLATE GRCI"
    End Function

    Private Shared Function ParamValue(ByVal p As VistaDBParameter) As Object
        If Not p.TypeGiven Then Return ToDb(p.Value, Nothing)
        Select Case p.VistaDBType
            Case VistaDB.VistaDBType.DateTime, VistaDB.VistaDBType.Date, VistaDB.VistaDBType.SmallDateTime, VistaDB.VistaDBType.SmallDate : Return ToDb(p.Value, "DATETIME")
            Case VistaDB.VistaDBType.Bit : Return ToDb(p.Value, "BIT")
            Case VistaDB.VistaDBType.Int, VistaDB.VistaDBType.BigInt, VistaDB.VistaDBType.SmallInt, VistaDB.VistaDBType.TinyInt : Return ToDb(p.Value, "INT")
            Case VistaDB.VistaDBType.Money, VistaDB.VistaDBType.Decimal, VistaDB.VistaDBType.Float, VistaDB.VistaDBType.Real, VistaDB.VistaDBType.Currency, VistaDB.VistaDBType.SmallMoney : Return ToDb(p.Value, "MONEY")
        End Select
        Return ToDb(p.Value, Nothing)
    End Function

    Friend Shared Function ParseDate(ByVal v As Object, ByRef d As DateTime) As Boolean
        If TypeOf v Is DateTime Then d = CDate(v) : Return True
        If TypeOf v Is String Then
            Dim s As String = CStr(v).Trim()
            Dim m As Match = DateRx.Match(s)
            If m.Success Then
                ' A slash date is read day first whatever the culture, so '03/04/2020' is 3 April
                ' 2020 here, while T-SQL under DATEFORMAT mdy reads it as 4 March.
                d = New DateTime(CInt(m.Groups(3).Value), CInt(m.Groups(2).Value), CInt(m.Groups(1).Value))
                If m.Groups(4).Success Then d = d.AddHours(CInt(m.Groups(4).Value)).AddMinutes(CInt(m.Groups(5).Value)).AddSeconds(If(m.Groups(6).Success, CInt(m.Groups(6).Value), 0))
                Return True
            End If
            Return DateTime.TryParseExact(s, {"yyyy-MM-dd HH:mm:ss", "yyyy-MM-dd", "yyyy-MM-ddTHH:mm:ss", "yyyy-MM-dd HH:mm:ss.FFFFFFF", "yyyy-MM-dd HH:mm", "yyyyMMdd"}, CultureInfo.InvariantCulture, DateTimeStyles.None, d) OrElse
                   DateTime.TryParse(s, CultureInfo.CurrentCulture, DateTimeStyles.None, d)
        End If
        Return False
    End Function

    Private Shared Function DateLiteral(ByVal s As String) As String
        ' Any string literal in d/M/yyyy form is rewritten, even where it is never compared with a
        ' date: SELECT '1/2/2020' returns '2020-02-01 00:00:00' here, while T-SQL returns the text
        ' unchanged.
        If Not DateRx.IsMatch(s) Then Return s
        Dim d As DateTime
        Return If(ParseDate(s, d), d.ToString("yyyy-MM-dd HH:mm:ss", CultureInfo.InvariantCulture), s)
    End Function

    ''' <summary>A .NET value in the form SQLite stores for the given T-SQL type.</summary>
    Friend Shared Function ToDb(ByVal v As Object, ByVal typeName As String) As Object
        If v Is Nothing OrElse v Is DBNull.Value Then Return DBNull.Value
        If TypeOf v Is [Enum] Then v = Convert.ToInt64(v)
        Dim d As DateTime
        Select Case Category(typeName)
            Case "D"c
                ' An empty or blank string becomes NULL for a date here, while T-SQL converts ''
                ' to 1900-01-01 00:00:00.
                If TypeOf v Is String AndAlso CStr(v).Trim() = "" Then Return DBNull.Value
                If ParseDate(v, d) Then Return d.ToString("yyyy-MM-dd HH:mm:ss", CultureInfo.InvariantCulture)
                If TypeOf v Is Double OrElse TypeOf v Is Long Then Return New DateTime(1900, 1, 1).AddDays(Convert.ToDouble(v)).ToString("yyyy-MM-dd HH:mm:ss", CultureInfo.InvariantCulture)
                ' Text that no date format matches is stored unchanged in a date column and reads
                ' back as NULL through ToNet, while T-SQL rejects it with a conversion error.
                Return v
            Case "B"c
                If TypeOf v Is Boolean Then Return If(CBool(v), 1L, 0L)
                If TypeOf v Is String Then
                    Dim b As Boolean
                    If Boolean.TryParse(CStr(v), b) Then Return If(b, 1L, 0L)
                    Dim x As Double
                    If Double.TryParse(CStr(v), NumberStyles.Any, CultureInfo.InvariantCulture, x) Then Return If(x <> 0, 1L, 0L)
                    Return v
                End If
                Return If(Convert.ToDouble(v) <> 0, 1L, 0L)
            Case "I"c
                If TypeOf v Is Boolean Then Return If(CBool(v), 1L, 0L)
                If TypeOf v Is String Then
                    Dim x As Decimal
                    ' Text such as '7.9' is truncated to 7 for an integer type, while T-SQL fails
                    ' to convert '7.9' to INT.
                    If Decimal.TryParse(CStr(v), NumberStyles.Any, CultureInfo.InvariantCulture, x) Then Return CLng(Decimal.Truncate(x))
                    Return v
                End If
                If TypeOf v Is Double OrElse TypeOf v Is Decimal OrElse TypeOf v Is Single Then Return CLng(Decimal.Truncate(Convert.ToDecimal(v)))
                If TypeOf v Is DateTime Then Return v
                Return Convert.ToInt64(v)
            ' Money and decimal values are stored as SQLite doubles, which are not exact beyond
            ' about 15 significant digits, and ToNet rounds them to 4 decimal places. A
            ' DECIMAL(18,6) value 1.234567 reads back as 1.2346 here, while T-SQL keeps DECIMAL
            ' and MONEY exact.
            Case "M"c
                If TypeOf v Is Boolean Then Return If(CBool(v), 1.0, 0.0)
                If TypeOf v Is String Then
                    Dim x As Double
                    If Double.TryParse(CStr(v), NumberStyles.Any, CultureInfo.InvariantCulture, x) OrElse Double.TryParse(CStr(v), NumberStyles.Any, CultureInfo.CurrentCulture, x) Then Return x
                    Return v
                End If
                If TypeOf v Is DateTime Then Return v
                Return Convert.ToDouble(v)
            Case "S"c
                If TypeOf v Is DateTime Then Return CDate(v).ToString("yyyy-MM-dd HH:mm:ss", CultureInfo.InvariantCulture)
                If TypeOf v Is Byte() Then Return v
                Return Convert.ToString(v, CultureInfo.InvariantCulture)
        End Select
        Select Case True
            Case TypeOf v Is DateTime : Return CDate(v).ToString("yyyy-MM-dd HH:mm:ss", CultureInfo.InvariantCulture)
            Case TypeOf v Is Boolean : Return If(CBool(v), 1L, 0L)
            Case TypeOf v Is Decimal, TypeOf v Is Single : Return Convert.ToDouble(v)
            Case TypeOf v Is Integer, TypeOf v Is Short, TypeOf v Is Byte, TypeOf v Is UInteger : Return Convert.ToInt64(v)
            Case TypeOf v Is String : Return DateLiteral(CStr(v))
            Case TypeOf v Is Char, TypeOf v Is Guid : Return v.ToString()
        End Select
        Return v
    End Function

    ''' <summary>A stored value converted to the result column's .NET type.</summary>
    Friend Shared Function ToNet(ByVal v As Object, ByVal t As Type) As Object
        If v Is Nothing OrElse v Is DBNull.Value Then Return DBNull.Value
        If v.GetType() Is t Then Return v
        Try
            If t Is GetType(DateTime) Then
                Dim d As DateTime
                If ParseDate(v, d) Then Return d
                If TypeOf v Is Double OrElse TypeOf v Is Long Then Return New DateTime(1900, 1, 1).AddDays(Convert.ToDouble(v))
                Return DBNull.Value
            End If
            If t Is GetType(Boolean) Then
                If TypeOf v Is String Then
                    Dim b As Boolean
                    If Boolean.TryParse(CStr(v), b) Then Return b
                End If
                Return Convert.ToDouble(v, CultureInfo.InvariantCulture) <> 0
            End If
            If t Is GetType(String) Then
                If TypeOf v Is Double Then Return CDbl(v).ToString("0.##########", CultureInfo.InvariantCulture)
                Return Convert.ToString(v, CultureInfo.InvariantCulture)
            End If
            If t Is GetType(Byte()) Then Return If(TypeOf v Is String, Encoding.UTF8.GetBytes(CStr(v)), v)
            If TypeOf v Is String AndAlso CStr(v).Trim() = "" Then Return DBNull.Value
            If t Is GetType(Decimal) AndAlso TypeOf v Is Double Then Return Math.Round(CDec(CDbl(v)), 4)
            If (t Is GetType(Int32) OrElse t Is GetType(Int64) OrElse t Is GetType(Int16) OrElse t Is GetType(Byte)) AndAlso TypeOf v Is Double Then v = Math.Truncate(CDbl(v))
            Return Convert.ChangeType(v, t, CultureInfo.InvariantCulture)
        Catch ex As Exception When TypeOf ex Is FormatException OrElse TypeOf ex Is InvalidCastException OrElse TypeOf ex Is OverflowException
            Throw New VistaDBException("Cannot convert '" & Convert.ToString(v) & "' to " & t.Name & ".", ex)
        End Try
    End Function
End Class

' ---------------------------------------------------------------- SQLite functions and collation

''' <summary>Text comparison as the program expects it: case-insensitive (Greek too), trailing spaces ignored.</summary>
<SqliteFunction(Name:="GRCI", FuncType:=FunctionType.Collation)>
Friend Class GrciCollation
    Inherits SqliteFunction
    Public Overrides Function Compare(ByVal a As String, ByVal b As String) As Integer
        Return String.Compare(a.TrimEnd(" "c), b.TrimEnd(" "c), CultureInfo.InvariantCulture, CompareOptions.IgnoreCase)
    End Function
End Class

''' <summary>T-SQL LIKE (% _ [set]), case-insensitive for every script.</summary>
<SqliteFunction(Name:="like", Arguments:=2, FuncType:=FunctionType.Scalar)>
Friend Class LikeFunction
    Inherits SqliteFunction
    Private Shared ReadOnly Cache As New Dictionary(Of String, Regex)
    Public Overrides Function Invoke(ByVal args() As Object) As Object
        Return Match(args(0), args(1), Nothing)
    End Function
    Friend Shared Function Match(ByVal pattern As Object, ByVal value As Object, ByVal esc As String) As Object
        If pattern Is DBNull.Value OrElse value Is DBNull.Value Then Return DBNull.Value
        Dim p As String = Convert.ToString(pattern, CultureInfo.InvariantCulture)
        Dim rx As Regex = Nothing
        SyncLock Cache
            If Not Cache.TryGetValue(p & ChrW(0) & esc, rx) Then
                Dim sb As New StringBuilder("^")
                Dim i As Integer = 0
                While i < p.Length
                    Dim c As Char = p(i)
                    If esc IsNot Nothing AndAlso c.ToString() = esc AndAlso i + 1 < p.Length Then
                        sb.Append(Regex.Escape(p(i + 1).ToString())) : i += 2 : Continue While
                    End If
                    Select Case c
                        Case "%"c : sb.Append(".*")
                        Case "_"c : sb.Append(".")
                        Case "["c
                            Dim e As Integer = p.IndexOf("]"c, i + 1)
                            ' A '^' inside brackets is escaped, so [^a] matches the characters '^'
                            ' and 'a', while T-SQL reads [^a] as any character except 'a'.
                            If e < 0 Then sb.Append("\[") Else sb.Append("[" & p.Substring(i + 1, e - i - 1).Replace("\", "\\").Replace("^", "\^") & "]") : i = e
                        Case Else : sb.Append(Regex.Escape(c.ToString()))
                    End Select
                    i += 1
                End While
                rx = New Regex(sb.Append(" *$").ToString(), RegexOptions.IgnoreCase Or RegexOptions.CultureInvariant Or RegexOptions.Singleline)
                Cache(p & ChrW(0) & esc) = rx
            End If
        End SyncLock
        Return If(rx.IsMatch(Convert.ToString(value, CultureInfo.InvariantCulture)), 1L, 0L)
    End Function
End Class

<SqliteFunction(Name:="like", Arguments:=3, FuncType:=FunctionType.Scalar)>
Friend Class LikeEscFunction
    Inherits SqliteFunction
    Public Overrides Function Invoke(ByVal args() As Object) As Object
        Return LikeFunction.Match(args(0), args(1), Convert.ToString(args(2)))
    End Function
End Class

''' <summary>vdb_udf('name', args...): a scalar function kept in vdb_modules, run by the engine of the running command.</summary>
<SqliteFunction(Name:="vdb_udf", Arguments:=-1, FuncType:=FunctionType.Scalar)>
Friend Class UdfFunction
    Inherits SqliteFunction
    Public Overrides Function Invoke(ByVal args() As Object) As Object
        Return SqlEngine.Current.CallFunction(CStr(args(0)), args.Skip(1).ToArray())
    End Function
End Class

<SqliteFunction(Name:="vdb_upper", Arguments:=1, FuncType:=FunctionType.Scalar)>
Friend Class UpperFunction
    Inherits SqliteFunction
    Public Overrides Function Invoke(ByVal args() As Object) As Object
        Return If(args(0) Is DBNull.Value, args(0), Convert.ToString(args(0), CultureInfo.InvariantCulture).ToUpperInvariant())
    End Function
End Class

<SqliteFunction(Name:="vdb_lower", Arguments:=1, FuncType:=FunctionType.Scalar)>
Friend Class LowerFunction
    Inherits SqliteFunction
    Public Overrides Function Invoke(ByVal args() As Object) As Object
        Return If(args(0) Is DBNull.Value, args(0), Convert.ToString(args(0), CultureInfo.InvariantCulture).ToLowerInvariant())
    End Function
End Class

<SqliteFunction(Name:="vdb_date", Arguments:=1, FuncType:=FunctionType.Scalar)>
Friend Class DateFunction
    Inherits SqliteFunction
    Public Overrides Function Invoke(ByVal args() As Object) As Object
        Return SqlEngine.ToDb(args(0), "DATETIME")
    End Function
End Class

<SqliteFunction(Name:="vdb_datepart", Arguments:=2, FuncType:=FunctionType.Scalar)>
Friend Class DatePartFunction
    Inherits SqliteFunction
    Public Overrides Function Invoke(ByVal args() As Object) As Object
        Dim d As DateTime
        If Not SqlEngine.ParseDate(SqlEngine.ToNet(SqlEngine.ToDb(args(1), "DATETIME"), GetType(DateTime)), d) Then Return DBNull.Value
        Select Case CStr(args(0))
            Case "YEAR", "YY", "YYYY" : Return CLng(d.Year)
            Case "MONTH", "MM", "M" : Return CLng(d.Month)
            Case "DAY", "DD", "D" : Return CLng(d.Day)
            Case "HOUR", "HH" : Return CLng(d.Hour)
            Case "MINUTE", "MI", "N" : Return CLng(d.Minute)
            Case "SECOND", "SS", "S" : Return CLng(d.Second)
            Case "QUARTER", "QQ", "Q" : Return CLng((d.Month + 2) \ 3)
            Case "DAYOFYEAR", "DY", "Y" : Return CLng(d.DayOfYear)
            ' WEEKDAY counts Sunday as 1, as T-SQL does under DATEFIRST 7, but SET DATEFIRST has
            ' no effect here.
            Case "WEEKDAY", "DW" : Return CLng(d.DayOfWeek) + 1
        End Select
        ' Units not listed, such as WEEK or MILLISECOND, give NULL here, whereas T-SQL returns a
        ' number for them.
        Return DBNull.Value
    End Function
End Class

<SqliteFunction(Name:="vdb_datediff", Arguments:=3, FuncType:=FunctionType.Scalar)>
Friend Class DateDiffFunction
    Inherits SqliteFunction
    Public Overrides Function Invoke(ByVal args() As Object) As Object
        Dim a, b As DateTime
        If Not SqlEngine.ParseDate(SqlEngine.ToNet(SqlEngine.ToDb(args(1), "DATETIME"), GetType(DateTime)), a) OrElse
           Not SqlEngine.ParseDate(SqlEngine.ToNet(SqlEngine.ToDb(args(2), "DATETIME"), GetType(DateTime)), b) Then Return DBNull.Value
        Select Case CStr(args(0))
            Case "YEAR", "YY", "YYYY" : Return CLng(b.Year - a.Year)
            Case "MONTH", "MM", "M" : Return CLng((b.Year - a.Year) * 12 + b.Month - a.Month)
            Case "QUARTER", "QQ", "Q" : Return CLng((b.Year - a.Year) * 4 + (b.Month - 1) \ 3 - (a.Month - 1) \ 3)
            Case "WEEK", "WK", "WW" : Return CLng(Math.Floor((b.Date.AddDays(-CInt(b.DayOfWeek)) - a.Date.AddDays(-CInt(a.DayOfWeek))).TotalDays / 7))
            Case "HOUR", "HH" : Return CLng(Math.Floor((b - a.Date.AddHours(a.Hour)).TotalHours - (b - b.Date.AddHours(b.Hour)).TotalHours))
            ' MINUTE and SECOND round the elapsed time with CLng instead of counting boundaries.
            ' From 10:00:59 to 10:01:00, MINUTE gives 0 here and 1 in T-SQL.
            Case "MINUTE", "MI", "N" : Return CLng((b - a).TotalMinutes)
            Case "SECOND", "SS", "S" : Return CLng((b - a).TotalSeconds)
        End Select
        ' Other units, DAY among them, count calendar days, so DATEDIFF(ms, a, b) gives days here
        ' rather than T-SQL's milliseconds.
        Return CLng((b.Date - a.Date).TotalDays)
    End Function
End Class

<SqliteFunction(Name:="vdb_dateadd", Arguments:=3, FuncType:=FunctionType.Scalar)>
Friend Class DateAddFunction
    Inherits SqliteFunction
    Public Overrides Function Invoke(ByVal args() As Object) As Object
        Dim d As DateTime
        If args(1) Is DBNull.Value OrElse Not SqlEngine.ParseDate(SqlEngine.ToNet(SqlEngine.ToDb(args(2), "DATETIME"), GetType(DateTime)), d) Then Return DBNull.Value
        Dim n As Double = Convert.ToDouble(args(1), CultureInfo.InvariantCulture)
        ' Fractional counts are not truncated as T-SQL does. YEAR, MONTH and QUARTER round with
        ' CInt, so 1.5 years adds 2 years, and the other units add the fraction, so 1.5 days adds
        ' 36 hours, where T-SQL adds 1 year and 1 day.
        Select Case CStr(args(0))
            Case "YEAR", "YY", "YYYY" : d = d.AddYears(CInt(n))
            Case "MONTH", "MM", "M" : d = d.AddMonths(CInt(n))
            Case "QUARTER", "QQ", "Q" : d = d.AddMonths(3 * CInt(n))
            Case "WEEK", "WK", "WW" : d = d.AddDays(7 * n)
            Case "HOUR", "HH" : d = d.AddHours(n)
            Case "MINUTE", "MI", "N" : d = d.AddMinutes(n)
            Case "SECOND", "SS", "S" : d = d.AddSeconds(n)
            ' Any other unit adds days. That gives the T-SQL result for DAY, DAYOFYEAR and
            ' WEEKDAY, but DATEADD(ms, 500, d) moves d 500 days here where T-SQL adds half a
            ' second.
            Case Else : d = d.AddDays(n)
        End Select
        Return d.ToString("yyyy-MM-dd HH:mm:ss", CultureInfo.InvariantCulture)
    End Function
End Class

<SqliteFunction(Name:="vdb_right", Arguments:=2, FuncType:=FunctionType.Scalar)>
Friend Class RightFunction
    Inherits SqliteFunction
    Public Overrides Function Invoke(ByVal args() As Object) As Object
        If args(0) Is DBNull.Value OrElse args(1) Is DBNull.Value Then Return DBNull.Value
        Dim s As String = Convert.ToString(args(0), CultureInfo.InvariantCulture)
        ' A negative length gives an empty string here, while T-SQL raises an invalid length
        ' error.
        Dim n As Integer = Math.Max(0, Math.Min(s.Length, Convert.ToInt32(args(1))))
        Return s.Substring(s.Length - n)
    End Function
End Class

<SqliteFunction(Name:="vdb_charindex", Arguments:=3, FuncType:=FunctionType.Scalar)>
Friend Class CharIndexFunction
    Inherits SqliteFunction
    Public Overrides Function Invoke(ByVal args() As Object) As Object
        If args(0) Is DBNull.Value OrElse args(1) Is DBNull.Value Then Return DBNull.Value
        Dim s As String = Convert.ToString(args(1), CultureInfo.InvariantCulture)
        Dim start As Integer = Math.Max(0, Convert.ToInt32(args(2)) - 1)
        If start > s.Length Then Return 0L
        ' The search ignores case whatever the column's collation, so CHARINDEX('A', 'abc') gives
        ' 1 here but 0 under a case-sensitive T-SQL collation.
        Return CLng(s.IndexOf(Convert.ToString(args(0), CultureInfo.InvariantCulture), start, StringComparison.OrdinalIgnoreCase) + 1)
    End Function
End Class

<SqliteFunction(Name:="vdb_ceiling", Arguments:=1, FuncType:=FunctionType.Scalar)>
Friend Class CeilingFunction
    Inherits SqliteFunction
    Public Overrides Function Invoke(ByVal args() As Object) As Object
        If args(0) Is DBNull.Value Then Return args(0)
        Return Math.Ceiling(Convert.ToDouble(args(0), CultureInfo.InvariantCulture))
    End Function
End Class

<SqliteFunction(Name:="vdb_floor", Arguments:=1, FuncType:=FunctionType.Scalar)>
Friend Class FloorFunction
    Inherits SqliteFunction
    Public Overrides Function Invoke(ByVal args() As Object) As Object
        If args(0) Is DBNull.Value Then Return args(0)
        Return Math.Floor(Convert.ToDouble(args(0), CultureInfo.InvariantCulture))
    End Function
End Class
