' Part of the SQL Server stand-in (see SqlClient.vb): runs a T-SQL batch on PostgreSQL. The batch is
' split into statements; DECLAREd variables, table variables (temporary tables), IF/ELSE and
' @@ROWCOUNT are kept here, the rest is translated (ISNULL, CONVERT with styles, GETDATE, DATEPART,
' [names], UPDATE alias ... FROM ... JOIN, OUTPUT INSERTED -> RETURNING, DELETE without FROM) and
' sent. BACKUP/RESTORE DATABASE run pg_dump/pg_restore; USE switches database; CREATE DATABASE
' gives the new database schema dbo; CREATE TABLE maps column types and IDENTITY; ALTER DATABASE
' OFFLINE/SINGLE_USER drops the database's other sessions; UPDATE STATISTICS is ANALYZE.
Imports Npgsql

Friend Enum TokKind
    Word
    Str
    Num
    Var
    Sym
    QName
    Raw
End Enum

Friend Class Tok
    Public Kind As TokKind
    Public Text As String

    Public Sub New(kind As TokKind, text As String)
        Me.Kind = kind
        Me.Text = text
    End Sub

    Public Function IsWord(ParamArray words() As String) As Boolean
        Return Kind = TokKind.Word AndAlso words.Any(Function(w) String.Equals(w, Text, StringComparison.OrdinalIgnoreCase))
    End Function

    Public Function IsSym(s As String) As Boolean
        Return Kind = TokKind.Sym AndAlso Text = s
    End Function
End Class

Friend Class Stmt
    Public Toks As New List(Of Tok)
    Public Cond As List(Of Tok)
    Public ThenPart, ElsePart As Stmt
End Class

''' <summary>Column-name facts of the connected database: names as the schema writes them, tinyint and bit columns, keys.</summary>
Friend Class SqlSchema
    Friend Class Column
        Public Name As String
        Public IsKey, IsIdentity As Boolean
    End Class

    Public Names As New Dictionary(Of String, String)(StringComparer.OrdinalIgnoreCase)
    Public TinyInts As New HashSet(Of String)(StringComparer.OrdinalIgnoreCase)
    Public Bits As New HashSet(Of String)(StringComparer.OrdinalIgnoreCase)
    Public Tables As New Dictionary(Of String, List(Of Column))(StringComparer.OrdinalIgnoreCase)
    Private Shared ReadOnly Cache As New Dictionary(Of String, SqlSchema)

    Public Shared Function [For](con As SqlConnection, Optional reread As Boolean = False) As SqlSchema
        Dim key = con.Pg.Host & ":" & con.Pg.Port & "/" & con.Inner.Database
        SyncLock Cache
            If Not reread AndAlso Cache.ContainsKey(key) Then Return Cache(key)
        End SyncLock
        Dim s As New SqlSchema
        Using cmd As New NpgsqlCommand("SELECT c.table_name::text, c.column_name::text, coalesce(c.domain_name::text, ''), c.is_identity = 'YES' AND c.data_type = 'smallint', " &
            "c.is_identity = 'YES', EXISTS (SELECT 1 FROM information_schema.table_constraints t JOIN information_schema.key_column_usage k ON k.constraint_name = t.constraint_name AND k.table_schema = t.table_schema " &
            "WHERE t.constraint_type = 'PRIMARY KEY' AND t.table_schema = c.table_schema AND t.table_name = c.table_name AND k.column_name = c.column_name) " &
            "FROM information_schema.columns c WHERE c.table_schema IN ('public', 'dbo', 'sys') " &
            "UNION ALL SELECT routine_name::text, NULL, '', false, false, false FROM information_schema.routines WHERE routine_schema IN ('public', 'dbo')", con.Inner)
            Using r = cmd.ExecuteReader()
                While r.Read()
                    Dim table = r.GetString(0)
                    s.Names(table) = table
                    If r.IsDBNull(1) Then Continue While
                    Dim col = r.GetString(1)
                    s.Names(col) = col
                    If r.GetString(2) = "tinyint" OrElse r.GetBoolean(3) Then s.TinyInts.Add(col)
                    If r.GetString(2) = "bit" Then s.Bits.Add(col)
                    If Not s.Tables.ContainsKey(table) Then s.Tables(table) = New List(Of Column)
                    s.Tables(table).Add(New Column With {.Name = col, .IsIdentity = r.GetBoolean(4), .IsKey = r.GetBoolean(5)})
                End While
            End Using
        End Using
        SyncLock Cache
            Cache(key) = s
        End SyncLock
        Return s
    End Function
End Class

''' <summary>One result set, with SQL Server's CLR types and the names' case as written.</summary>
Friend Class SqlResult
    Public Names As New List(Of String)
    Public Types As New List(Of Type)
    Public Rows As New List(Of Object())

    ''' <summary>As SqlDataAdapter.Fill: unnamed columns become Column1.., repeated names Name1..; rows are added unchanged.</summary>
    Public Function LoadInto(table As DataTable) As Integer
        Dim index(Names.Count - 1) As Integer
        Dim used As New HashSet(Of String)(StringComparer.OrdinalIgnoreCase)
        Dim unnamed = 0
        For i = 0 To Names.Count - 1
            Dim name = Names(i)
            If name = "" Then
                unnamed += 1
                name = "Column" & unnamed
            End If
            Dim n = 0
            Dim unique = name
            While used.Contains(unique)
                n += 1
                unique = name & n
            End While
            used.Add(unique)
            Dim col = If(table.Columns.Contains(unique), table.Columns(unique), table.Columns.Add(unique, Types(i)))
            index(i) = col.Ordinal
        Next
        table.BeginLoadData()
        For Each row In Rows
            Dim values(table.Columns.Count - 1) As Object
            For i = 0 To row.Length - 1
                values(index(i)) = row(i)
            Next
            table.LoadDataRow(values, True)
        Next
        table.EndLoadData()
        Return Rows.Count
    End Function
End Class

Friend Class SqlBatch
    Public Result As SqlResult
    Private ReadOnly _cmd As SqlCommand
    Private ReadOnly _con As SqlConnection
    Private _schema As SqlSchema
    Private ReadOnly _vars As New Dictionary(Of String, Object)(StringComparer.OrdinalIgnoreCase)
    Private ReadOnly _tables As New Dictionary(Of String, String)(StringComparer.OrdinalIgnoreCase)
    Private _rowCount As Integer
    Private _pending As List(Of NpgsqlParameter)
    Private _written As Dictionary(Of String, String)

    Private Shared ReadOnly Keywords As New HashSet(Of String)(StringComparer.OrdinalIgnoreCase) From {
        "SELECT", "FROM", "WHERE", "AND", "OR", "NOT", "NULL", "IS", "AS", "ON", "JOIN", "INNER", "LEFT", "RIGHT", "OUTER", "FULL", "CROSS",
        "GROUP", "BY", "ORDER", "HAVING", "CASE", "WHEN", "THEN", "ELSE", "END", "INSERT", "INTO", "VALUES", "UPDATE", "SET", "DELETE",
        "LIKE", "IN", "EXISTS", "DESC", "ASC", "DISTINCT", "UNION", "ALL", "BETWEEN", "WITH", "RETURNING", "TABLE"}
    Private Shared ReadOnly Starters As New HashSet(Of String)(StringComparer.OrdinalIgnoreCase) From {
        "SELECT", "INSERT", "UPDATE", "DELETE", "DECLARE", "SET", "IF", "USE", "ALTER", "BACKUP", "RESTORE", "CREATE", "DROP", "EXEC", "EXECUTE", "PRINT", "TRUNCATE"}

    Public Sub New(cmd As SqlCommand)
        _cmd = cmd
        _con = cmd.Connection
    End Sub

    ''' <summary>Runs the command; returns the rows the INSERT/UPDATE/DELETE statements affected (-1 if none ran).</summary>
    Public Function Run() As Integer
        Dim affected = -1
        _schema = SqlSchema.For(_con)
        Try
            If _cmd.CommandType = CommandType.StoredProcedure Then
                Dim args = _cmd.Parameters.Select(Function(p) """" & p.ParameterName.TrimStart("@"c) & """ => @" & p.ParameterName.TrimStart("@"c))
                _pending = _cmd.Parameters.Select(Function(p) SqlParameter.ToNpgsql(p.ParameterName.TrimStart("@"c), p.Value, If(p.Typed, p.SqlDbType, CType(Nothing, SqlDbType?)))).ToList()
                Query("SELECT * FROM """ & _cmd.CommandText & """(" & String.Join(", ", args) & ")", True)
                Return -1
            End If
            Dim toks = Tokenize(_cmd.CommandText)
            Dim pos = 0
            While pos < toks.Count
                Dim s = ParseStatement(toks, pos)
                If s IsNot Nothing Then
                    Dim n = Exec(s)
                    If n >= 0 Then affected = Math.Max(affected, 0) + n
                End If
            End While
        Catch ex As PostgresException
            Throw New SqlException(ex.MessageText, ex)
        Catch ex As NpgsqlException When TypeOf ex.InnerException Is TimeoutException
            Throw New SqlException("Timeout expired.  The timeout period elapsed prior to completion of the operation or the server is not responding.", ex)
        Catch ex As NpgsqlException
            Throw New SqlException("A transport-level error has occurred when receiving results from the server. (" & ex.Message & ")", ex)
        Finally
            For Each t In _tables.Values
                Using drop As New NpgsqlCommand("DROP TABLE IF EXISTS " & t, _con.Inner)
                    drop.ExecuteNonQuery()
                End Using
            Next
        End Try
        Return affected
    End Function

#Region "Tokens and statements"
    Friend Shared Function Tokenize(sql As String) As List(Of Tok)
        Dim toks As New List(Of Tok)
        Dim i = 0
        While i < sql.Length
            Dim c = sql(i)
            Dim start = i
            If Char.IsWhiteSpace(c) Then
                i += 1
            ElseIf c = "-"c AndAlso i + 1 < sql.Length AndAlso sql(i + 1) = "-"c Then
                While i < sql.Length AndAlso sql(i) <> vbLf : i += 1 : End While
            ElseIf c = "/"c AndAlso i + 1 < sql.Length AndAlso sql(i + 1) = "*"c Then
                i = sql.IndexOf("*/", i + 2)
                i = If(i < 0, sql.Length, i + 2)
            ElseIf c = "'"c OrElse ((c = "N"c OrElse c = "n"c) AndAlso i + 1 < sql.Length AndAlso sql(i + 1) = "'"c) Then
                If c <> "'"c Then i += 1
                Dim text As New Text.StringBuilder
                i += 1
                While i < sql.Length
                    If sql(i) = "'"c Then
                        If i + 1 < sql.Length AndAlso sql(i + 1) = "'"c Then
                            text.Append("'"c)
                            i += 2
                            Continue While
                        End If
                        Exit While
                    End If
                    text.Append(sql(i))
                    i += 1
                End While
                i += 1
                toks.Add(New Tok(TokKind.Str, text.ToString()))
            ElseIf c = "["c OrElse c = """"c Then
                Dim close = If(c = "["c, "]"c, """"c)
                Dim text As New Text.StringBuilder
                i += 1
                While i < sql.Length AndAlso Not (sql(i) = close AndAlso Not (i + 1 < sql.Length AndAlso sql(i + 1) = close))
                    text.Append(sql(i))
                    i += If(sql(i) = close, 2, 1)
                End While
                i += 1
                toks.Add(New Tok(TokKind.QName, text.ToString()))
            ElseIf c = "@"c OrElse Char.IsLetter(c) OrElse c = "_"c OrElse c = "#"c Then
                i += 1
                While i < sql.Length AndAlso (Char.IsLetterOrDigit(sql(i)) OrElse "_#$@".Contains(sql(i))) : i += 1 : End While
                toks.Add(New Tok(If(c = "@"c, TokKind.Var, TokKind.Word), sql.Substring(start, i - start)))
            ElseIf Char.IsDigit(c) OrElse (c = "."c AndAlso i + 1 < sql.Length AndAlso Char.IsDigit(sql(i + 1))) Then
                While i < sql.Length AndAlso (Char.IsDigit(sql(i)) OrElse sql(i) = "."c) : i += 1 : End While
                toks.Add(New Tok(TokKind.Num, sql.Substring(start, i - start)))
            Else
                Dim two = If(i + 1 < sql.Length, sql.Substring(i, 2), "")
                Dim len = If({"<=", ">=", "<>", "!=", "::"}.Contains(two), 2, 1)
                toks.Add(New Tok(TokKind.Sym, sql.Substring(i, len)))
                i += len
            End If
        End While
        Return toks
    End Function

    ''' <summary>One statement from pos: up to ';', ELSE, or the word that starts the next statement (outside brackets and CASE).</summary>
    Private Shared Function ParseStatement(toks As List(Of Tok), ByRef pos As Integer) As Stmt
        While pos < toks.Count AndAlso toks(pos).IsSym(";") : pos += 1 : End While
        If pos >= toks.Count Then Return Nothing
        Dim s As New Stmt
        If toks(pos).IsWord("IF") Then
            pos += 1
            s.Cond = New List(Of Tok)
            Dim depth = 0
            While pos < toks.Count AndAlso Not (depth = 0 AndAlso toks(pos).Kind = TokKind.Word AndAlso Starters.Contains(toks(pos).Text))
                If toks(pos).IsSym("(") Then depth += 1
                If toks(pos).IsSym(")") Then depth -= 1
                s.Cond.Add(toks(pos))
                pos += 1
            End While
            s.ThenPart = ParseStatement(toks, pos)
            If pos < toks.Count AndAlso toks(pos).IsWord("ELSE") Then
                pos += 1
                s.ElsePart = ParseStatement(toks, pos)
            End If
            Return s
        End If
        Dim first = toks(pos)
        Dim parens = 0, cases = 0
        Dim seenSet = False, seenValues = False
        Do
            Dim t = toks(pos)
            If s.Toks.Count > 0 AndAlso parens = 0 AndAlso cases = 0 Then
                If t.IsSym(";") OrElse t.IsWord("ELSE") Then Exit Do
                If t.Kind = TokKind.Word AndAlso Starters.Contains(t.Text) Then
                    Dim inside = (t.IsWord("SET") AndAlso ((first.IsWord("UPDATE") AndAlso Not seenSet) OrElse first.IsWord("ALTER"))) OrElse
                                 (t.IsWord("SELECT") AndAlso (s.Toks.Last().IsWord("UNION", "ALL", "EXCEPT", "INTERSECT") OrElse (first.IsWord("INSERT") AndAlso Not seenValues)))
                    If Not inside Then Exit Do
                End If
            End If
            If t.IsSym("(") Then parens += 1
            If t.IsSym(")") Then parens -= 1
            If t.IsWord("CASE") Then cases += 1
            If t.IsWord("END") AndAlso cases > 0 Then cases -= 1
            If t.IsWord("SET") Then seenSet = True
            If t.IsWord("VALUES") Then seenValues = True
            s.Toks.Add(t)
            pos += 1
        Loop While pos < toks.Count
        Return s
    End Function

    Private Shared Function Close(toks As List(Of Tok), open As Integer) As Integer
        Dim depth = 0
        For i = open To toks.Count - 1
            If toks(i).IsSym("(") Then depth += 1
            If toks(i).IsSym(")") Then depth -= 1
            If depth = 0 Then Return i
        Next
        Return toks.Count - 1
    End Function

    ''' <summary>Splits toks(from..to-1) at commas outside brackets.</summary>
    Private Shared Function SplitList(toks As List(Of Tok), from As Integer, [to] As Integer) As List(Of List(Of Tok))
        Dim parts As New List(Of List(Of Tok)) From {New List(Of Tok)}
        Dim depth = 0
        For i = from To [to] - 1
            If toks(i).IsSym("(") Then depth += 1
            If toks(i).IsSym(")") Then depth -= 1
            If depth = 0 AndAlso toks(i).IsSym(",") Then
                parts.Add(New List(Of Tok))
            Else
                parts.Last().Add(toks(i))
            End If
        Next
        Return parts
    End Function

    ''' <summary>Index of the first of the words at bracket depth 0 from start, or -1.</summary>
    Private Shared Function Find(toks As List(Of Tok), start As Integer, ParamArray words() As String) As Integer
        Dim depth = 0
        For i = start To toks.Count - 1
            If toks(i).IsSym("(") Then depth += 1
            If toks(i).IsSym(")") Then depth -= 1
            If depth = 0 AndAlso toks(i).IsWord(words) Then Return i
        Next
        Return -1
    End Function

    Private Shared Function Raw(text As String) As Tok
        Return New Tok(TokKind.Raw, text)
    End Function
#End Region

#Region "Translation"
    ''' <summary>A SQL Server type name as PostgreSQL's.</summary>
    Private Shared Function MapType(toks As List(Of Tok)) As String
        Dim name = toks(0).Text.ToLowerInvariant()
        Dim size = String.Concat(toks.Skip(1).Select(Function(t) t.Text))
        If size.ToLowerInvariant() = "(max)" Then Return If(name.EndsWith("binary"), "bytea", "text")
        Select Case name
            Case "nvarchar" : Return "varchar" & size
            Case "nchar" : Return "char" & size
            Case "tinyint", "bit" : Return "smallint"
            Case "int" : Return "integer"
            Case "uniqueidentifier" : Return "uuid"
            Case "datetime", "datetime2", "smalldatetime" : Return "timestamp"
            Case "varbinary", "binary", "image" : Return "bytea"
            Case "money", "smallmoney" : Return "numeric(19,4)"
            Case "float" : Return "double precision"
            Case "ntext" : Return "text"
        End Select
        Return name & size
    End Function

    ''' <summary>T-SQL functions as PostgreSQL's: ISNULL, CONVERT (and its date styles), CAST, GETDATE, DATEPART, COUNT (int).</summary>
    Private Shared Function Rewrite(toks As List(Of Tok)) As List(Of Tok)
        Dim o As New List(Of Tok)
        Dim i = 0
        While i < toks.Count
            Dim t = toks(i)
            If t.Kind = TokKind.Word AndAlso i + 1 < toks.Count AndAlso toks(i + 1).IsSym("(") AndAlso t.IsWord("ISNULL", "GETDATE", "CONVERT", "DATEPART", "COUNT") Then
                Dim e = Close(toks, i + 1)
                Dim args = SplitList(toks, i + 2, e)
                Select Case t.Text.ToUpperInvariant()
                    Case "ISNULL"
                        o.Add(Raw("COALESCE("))
                        o.AddRange(Rewrite(toks.GetRange(i + 2, e - i - 2)))
                        o.Add(Raw(")"))
                    Case "GETDATE"
                        o.Add(Raw("LOCALTIMESTAMP"))
                    Case "CONVERT"
                        Dim type = MapType(args(0))
                        Dim formats As New Dictionary(Of String, String) From {{"108", "HH24:MI:SS"}, {"111", "YYYY/MM/DD"}}
                        Dim style = If(args.Count > 2, args(2)(0).Text, "")
                        Dim toText = (type.StartsWith("varchar") OrElse type.StartsWith("char") OrElse type = "text") AndAlso formats.ContainsKey(style)
                        o.Add(Raw(If(toText, "CAST(to_char(", "CAST(")))
                        o.AddRange(Rewrite(args(1)))
                        o.Add(Raw(If(toText, ", '" & If(toText, formats(style), "") & "')", "") & " AS " & type & ")"))
                    Case "DATEPART"
                        Dim part = args(0)(0).Text.ToLowerInvariant()
                        Dim fields As New Dictionary(Of String, String) From {{"dw", "DOW"}}
                        o.Add(Raw("(CAST(EXTRACT(" & fields(part) & " FROM "))
                        o.AddRange(Rewrite(args(1)))
                        o.Add(Raw(") AS integer)" & If(fields(part) = "DOW", " + 1", "") & ")"))
                    Case "COUNT"
                        o.Add(Raw("CAST(COUNT("))
                        o.AddRange(Rewrite(toks.GetRange(i + 2, e - i - 2)))
                        o.Add(Raw(") AS integer)"))
                End Select
                i = e + 1
                Continue While
            End If
            o.Add(t)
            i += 1
        End While
        Return o
    End Function

    ''' <summary>Writes tokens as PostgreSQL text: schema names quoted in the schema's case, variables and @@ROWCOUNT as parameters.</summary>
    Private Function Emit(toks As IEnumerable(Of Tok)) As String
        Dim sb As New Text.StringBuilder
        Dim prev As Tok = Nothing
        For Each t In toks
            If prev IsNot Nothing AndAlso Not t.IsSym(".") AndAlso Not prev.IsSym(".") Then sb.Append(" ")
            Select Case t.Kind
                Case TokKind.Word
                    If Keywords.Contains(t.Text) Then
                        sb.Append(t.Text)
                    ElseIf _schema.Names.ContainsKey(t.Text) Then
                        sb.Append("""" & _schema.Names(t.Text) & """")
                    Else
                        If prev IsNot Nothing AndAlso prev.IsWord("AS") Then _written(t.Text.ToLowerInvariant()) = t.Text
                        If Not _written.ContainsKey(t.Text.ToLowerInvariant()) Then _written(t.Text.ToLowerInvariant()) = t.Text
                        sb.Append(t.Text)
                    End If
                Case TokKind.QName
                    sb.Append("""" & If(_schema.Names.ContainsKey(t.Text), _schema.Names(t.Text), t.Text).Replace("""", """""") & """")
                Case TokKind.Str
                    sb.Append("'" & t.Text.Replace("'", "''") & "'")
                Case TokKind.Var
                    sb.Append(Param(t.Text))
                Case Else
                    sb.Append(t.Text)
            End Select
            prev = t
        Next
        Return sb.ToString()
    End Function

    ''' <summary>Starts the parameters and written names of the next statement sent.</summary>
    Private Sub Fresh()
        _pending = New List(Of NpgsqlParameter)
        _written = New Dictionary(Of String, String)
    End Sub

    Private Function Param(name As String) As String
        If _tables.ContainsKey(name) Then Return _tables(name)
        Dim key = If(name.StartsWith("@@"), "p_" & name.Substring(2), name.TrimStart("@"c))
        If _pending.Any(Function(p) p.ParameterName = key) Then Return "@" & key
        If name.ToUpperInvariant() = "@@ROWCOUNT" Then
            _pending.Add(SqlParameter.ToNpgsql(key, _rowCount))
        ElseIf _vars.ContainsKey(name) Then
            _pending.Add(SqlParameter.ToNpgsql(key, _vars(name)))
        ElseIf _cmd.Parameters.Find(name) IsNot Nothing Then
            Dim p = _cmd.Parameters.Find(name)
            _pending.Add(SqlParameter.ToNpgsql(key, p.Value, If(p.Typed, p.SqlDbType, CType(Nothing, SqlDbType?))))
        Else
            Throw New SqlException("Must declare the scalar variable """ & name & """.")
        End If
        Return "@" & key
    End Function

    ''' <summary>The statement as PostgreSQL text (UPDATE/INSERT/DELETE/SELECT restructured where T-SQL differs; a bare NULL column is int, as in SQL Server).</summary>
    Private Function Translate(stmt As List(Of Tok)) As String
        Dim t = Rewrite(stmt)
        Fresh()
        For i = 1 To t.Count - 1
            If t(i).Kind = TokKind.Str AndAlso t(i - 1).IsWord("AS") Then t(i) = New Tok(TokKind.QName, t(i).Text)
            If t(i).IsWord("NULL") AndAlso i + 1 < t.Count AndAlso t(i + 1).IsWord("AS") AndAlso (t(i - 1).IsSym(",") OrElse t(i - 1).IsWord("SELECT")) Then t(i) = Raw("CAST(NULL AS integer)")
        Next
        If t(0).IsWord("DELETE") AndAlso Not t(1).IsWord("FROM") Then t.Insert(1, Raw("FROM"))
        If t(0).IsWord("INSERT") Then
            If Not t(1).IsWord("INTO") Then t.Insert(1, Raw("INTO"))
            Dim out = Find(t, 0, "OUTPUT")
            If out >= 0 Then
                Dim [end] = Find(t, out, "VALUES", "SELECT")
                Dim list = t.GetRange(out + 1, [end] - out - 1).Where(Function(x) Not x.IsWord("INSERTED") AndAlso Not x.IsSym(".")).ToList()
                t.RemoveRange(out, [end] - out)
                Return Emit(t) & " RETURNING " & Emit(list)
            End If
        End If
        If t(0).IsWord("UPDATE") Then Return TranslateUpdate(t)
        Return Emit(t)
    End Function

    ''' <summary>UPDATE target SET a.x=.. [OUTPUT ..[INTO @t]] [FROM tbl AS a [JOIN b ON c]] [WHERE w] as UPDATE tbl AS a SET x=.. [FROM b] WHERE (c) AND (w) [RETURNING ..].</summary>
    Private Function TranslateUpdate(t As List(Of Tok)) As String
        Dim iSet = Find(t, 1, "SET"), iOut = Find(t, 1, "OUTPUT"), iFrom = Find(t, 1, "FROM"), iWhere = Find(t, 1, "WHERE")
        Dim ends = Function(start As Integer) New Integer() {iOut, iFrom, iWhere, t.Count}.Where(Function(x) x > start).Min()
        Dim target = t(1)
        Dim table As List(Of Tok) = New List(Of Tok) From {target}
        Dim [alias] As Tok = Nothing
        Dim extraFrom As New List(Of Tok), cond As New List(Of Tok)
        If iFrom >= 0 Then
            Dim f = t.GetRange(iFrom + 1, ends(iFrom) - iFrom - 1)
            Dim p = 1
            While p < f.Count AndAlso f(p).IsSym(".") : p += 2 : End While
            Dim name = f.GetRange(0, p)
            If p < f.Count AndAlso f(p).IsWord("AS") Then p += 1
            Dim a = If(p < f.Count AndAlso f(p).Kind = TokKind.Word AndAlso Not f(p).IsWord("INNER", "JOIN", "LEFT", "CROSS"), f(p), Nothing)
            If a IsNot Nothing Then p += 1
            If (a IsNot Nothing AndAlso String.Equals(a.Text, target.Text, StringComparison.OrdinalIgnoreCase)) OrElse String.Equals(name.Last().Text, target.Text, StringComparison.OrdinalIgnoreCase) Then
                table = name
                [alias] = a
                Dim rest = f.Skip(p).ToList()
                If rest.Count > 0 AndAlso rest(0).IsSym(",") Then
                    extraFrom = rest.Skip(1).ToList()
                ElseIf rest.Count > 0 Then
                    Dim j = If(rest(0).IsWord("INNER"), 2, 1)
                    Dim [on] = Find(rest, j, "ON")
                    Dim [next] = Find(rest, [on] + 1, "INNER", "JOIN", "LEFT", "CROSS")
                    If [next] < 0 Then [next] = rest.Count
                    extraFrom = rest.GetRange(j, [on] - j).Concat(rest.Skip([next])).ToList()
                    cond = rest.GetRange([on] + 1, [next] - [on] - 1)
                End If
            Else
                extraFrom = f
            End If
        End If
        Dim qualifiers = {target.Text, If([alias] Is Nothing, "", [alias].Text), table.Last().Text}
        Dim assigns = SplitList(t, iSet + 1, ends(iSet)).Select(Function(x) If(x.Count > 2 AndAlso x(1).IsSym(".") AndAlso qualifiers.Contains(x(0).Text, StringComparer.OrdinalIgnoreCase), x.Skip(2).ToList(), x))
        Dim sql = "UPDATE " & Emit(table) & If([alias] Is Nothing, "", " AS " & Emit({[alias]})) & " SET " & String.Join(", ", assigns.Select(Function(x) Emit(x)))
        If extraFrom.Count > 0 Then sql &= " FROM " & Emit(extraFrom)
        Dim where = If(iWhere >= 0, t.GetRange(iWhere + 1, t.Count - iWhere - 1), New List(Of Tok))
        If cond.Count > 0 OrElse where.Count > 0 Then sql &= " WHERE " & String.Join(" AND ", {cond, where}.Where(Function(x) x.Count > 0).Select(Function(x) "(" & Emit(x) & ")"))
        If iOut >= 0 Then
            Dim list = t.GetRange(iOut + 1, ends(iOut) - iOut - 1)
            Dim into = Find(list, 0, "INTO")
            Dim rowTarget = If([alias], table.Last())
            Dim returning = If(into >= 0, list.Take(into), list).Select(Function(x) If(x.IsWord("INSERTED"), rowTarget, x))
            sql &= " RETURNING " & Emit(returning)
            If into >= 0 Then sql = "WITH o AS (" & sql & ") INSERT INTO " & Emit({list(into + 1)}) & " SELECT * FROM o"
        End If
        Return sql
    End Function

    ''' <summary>The base table of a SELECT (for the command builder), as the schema writes it.</summary>
    Friend Shared Function BaseTable(sql As String, schema As SqlSchema) As String
        Dim toks = Tokenize(sql)
        Dim f = Find(toks, Find(toks, 0, "SELECT"), "FROM")
        Return If(schema.Names.ContainsKey(toks(f + 1).Text), schema.Names(toks(f + 1).Text), toks(f + 1).Text)
    End Function
#End Region

#Region "Execution"
    ''' <summary>Runs one statement; returns the rows an INSERT/UPDATE/DELETE affected, else -1.</summary>
    Private Function Exec(s As Stmt) As Integer
        If s.Cond IsNot Nothing Then
            Fresh()
            If CInt(Scalar("SELECT CASE WHEN " & Emit(Rewrite(s.Cond)) & " THEN 1 ELSE 0 END")) = 1 Then
                If s.ThenPart IsNot Nothing Then Return Exec(s.ThenPart)
            ElseIf s.ElsePart IsNot Nothing Then
                Return Exec(s.ElsePart)
            End If
            Return -1
        End If
        Dim t = s.Toks
        Dim word = t(0).Text.ToUpperInvariant()
        Select Case word
            Case "DECLARE"
                For Each d In SplitList(t, 1, t.Count)
                    If d(1).IsWord("TABLE") Then
                        Dim name = "tv_" & d(0).Text.TrimStart("@"c)
                        Fresh()
                        Dim cols = SplitList(d, 3, d.Count - 1).Select(Function(c) Emit({c(0)}) & " " & MapType(c.Skip(1).ToList()))
                        NonQuery("CREATE TEMP TABLE " & name & " (" & String.Join(", ", cols) & ")")
                        _tables(d(0).Text) = name
                    Else
                        _vars(d(0).Text) = DBNull.Value
                    End If
                Next
                Return -1
            Case "SET"
                If t(1).Kind = TokKind.Var Then Assign(t.Skip(1).ToList())
                Return -1
            Case "USE"
                If Not t(1).Text.Equals("master", StringComparison.OrdinalIgnoreCase) Then
                    _con.Inner.ChangeDatabase(t(1).Text)
                    _schema = SqlSchema.For(_con)
                End If
                Return -1
            Case "CREATE"
                Fresh()
                If t(1).IsWord("DATABASE") Then
                    ' A new database holds schema dbo, as SQL Server's do, so the tables made in it go there.
                    Dim current = _con.Inner.Database
                    NonQuery("CREATE DATABASE """ & t(2).Text & """")
                    _con.Inner.ChangeDatabase(t(2).Text)
                    NonQuery("CREATE SCHEMA dbo")
                    _con.Inner.ChangeDatabase(current)
                    Return -1
                ElseIf t(1).IsWord("TABLE") Then
                    Dim open = t.FindIndex(Function(x) x.IsSym("("))
                    NonQuery("CREATE TABLE " & Emit(t.GetRange(2, open - 2)) & " (" & String.Join(", ", SplitList(t, open + 1, Close(t, open)).Select(AddressOf ColumnDef)) & ")")
                    _schema = SqlSchema.For(_con, True)
                    Return -1
                End If
            Case "ALTER"
                If t(1).IsWord("DATABASE") AndAlso t.Any(Function(x) x.IsWord("OFFLINE", "SINGLE_USER")) Then DropSessions(t(2).Text)
                Return -1
            Case "BACKUP", "RESTORE"
                If Not t(1).IsWord("DATABASE") Then Throw New SqlException(word & " " & t(1).Text & " is not supported: PostgreSQL keeps no separate transaction log backups.")
                Dim db = If(t(2).Kind = TokKind.Var, CStr(_cmd.Parameters(t(2).Text).Value), t(2).Text)
                Dim [disk] = t(Find(t, 3, "DISK") + 2)
                Dim path = If([disk].Kind = TokKind.Var, CStr(_cmd.Parameters([disk].Text).Value), [disk].Text).Replace("\"c, "/"c)
                If word = "BACKUP" Then
                    PgTool("pg_dump", "-Fc -f """ & path & """ """ & db & """")
                Else
                    DropSessions(db)
                    PgTool("pg_restore", "--clean --if-exists -d """ & db & """ """ & path & """")
                End If
                Return -1
        End Select
        If t(0).IsWord("UPDATE") AndAlso t(1).IsWord("STATISTICS") Then
            Fresh()
            NonQuery("ANALYZE " & Emit(t.Skip(2)))
            Return -1
        End If
        If t(0).IsWord("SELECT") AndAlso t.Count > 2 AndAlso t(1).Kind = TokKind.Var AndAlso t(2).IsSym("=") Then
            Assign(t.Skip(1).ToList())
            Return -1
        End If
        Dim sql = Translate(t)
        If t(0).IsWord("SELECT") OrElse sql.Contains(" RETURNING ") AndAlso Not sql.StartsWith("WITH o AS") Then
            Query(sql, False)
            Return If(t(0).IsWord("SELECT"), -1, _rowCount)
        End If
        Dim n = NonQuery(sql)
        Return If(word = "INSERT" OrElse word = "UPDATE" OrElse word = "DELETE", n, -1)
    End Function

    ''' <summary>@a = expr [, @b = expr]: the values of SELECT expr, ...</summary>
    Private Sub Assign(t As List(Of Tok))
        Dim items = SplitList(t, 0, t.Count)
        Fresh()
        Dim sql = "SELECT " & String.Join(", ", items.Select(Function(x) Emit(Rewrite(x.Skip(2).ToList()))))
        Using cmd = Command(sql), r = cmd.ExecuteReader()
            r.Read()
            For i = 0 To items.Count - 1
                _vars(items(i)(0).Text) = r.GetValue(i)
            Next
        End Using
        _rowCount = 1
    End Sub

    ''' <summary>A CREATE TABLE column: its type as in DECLARE TABLE, IDENTITY[(seed, step)] as an identity column; a table constraint as written.</summary>
    Private Function ColumnDef(c As List(Of Tok)) As String
        If c(0).IsWord("CONSTRAINT", "PRIMARY", "UNIQUE", "FOREIGN", "CHECK") Then Return Emit(c)
        Dim typeEnd = If(c.Count > 2 AndAlso c(2).IsSym("("), Close(c, 2), 1)
        Dim rest = c.Skip(typeEnd + 1).ToList()
        Dim id = Find(rest, 0, "IDENTITY")
        If id >= 0 Then
            Dim args = If(id + 1 < rest.Count AndAlso rest(id + 1).IsSym("("), SplitList(rest, id + 2, Close(rest, id + 1)), Nothing)
            rest.RemoveRange(id, If(args Is Nothing, 1, Close(rest, id + 1) - id + 1))
            rest.Insert(id, Raw("GENERATED BY DEFAULT AS IDENTITY" & If(args Is Nothing, "", " (START WITH " & Emit(args(0)) & " INCREMENT BY " & Emit(args(1)) & ")")))
        End If
        Return Emit({c(0)}) & " " & MapType(c.GetRange(1, typeEnd)) & " " & Emit(rest)
    End Function

    Private Function Command(sql As String) As NpgsqlCommand
        Dim cmd As New NpgsqlCommand(sql, _con.Inner) With {.CommandTimeout = _cmd.CommandTimeout}
        cmd.Parameters.AddRange(_pending.ToArray())
        Return cmd
    End Function

    Private Function NonQuery(sql As String) As Integer
        Using cmd = Command(sql)
            _rowCount = Math.Max(0, cmd.ExecuteNonQuery())
            Return _rowCount
        End Using
    End Function

    Private Function Scalar(sql As String) As Object
        Using cmd = Command(sql)
            Return cmd.ExecuteScalar()
        End Using
    End Function

    ''' <summary>Reads a result set; the batch's first one is kept as its Result. Values take SQL Server's CLR types.</summary>
    Private Sub Query(sql As String, asProcedure As Boolean)
        Dim res As New SqlResult
        Using cmd = Command(sql), r = cmd.ExecuteReader()
            Dim kinds(r.FieldCount - 1) As Type
            For i = 0 To r.FieldCount - 1
                Dim name = r.GetName(i)
                kinds(i) = r.GetFieldType(i)
                If kinds(i) Is GetType(Short) AndAlso _schema.TinyInts.Contains(name) Then kinds(i) = GetType(Byte)
                If kinds(i) Is GetType(Short) AndAlso _schema.Bits.Contains(name) Then kinds(i) = GetType(Boolean)
                If name = "?column?" Then name = ""
                If Not asProcedure AndAlso name = name.ToLowerInvariant() AndAlso _written.ContainsKey(name) Then name = _written(name)
                res.Names.Add(name)
                res.Types.Add(kinds(i))
            Next
            While r.Read()
                Dim row(r.FieldCount - 1) As Object
                r.GetValues(row)
                For i = 0 To row.Length - 1
                    If row(i) IsNot DBNull.Value AndAlso kinds(i) IsNot row(i).GetType() Then row(i) = Convert.ChangeType(row(i), kinds(i))
                Next
                res.Rows.Add(row)
            End While
        End Using
        _rowCount = res.Rows.Count
        If Result Is Nothing AndAlso res.Names.Count > 0 Then Result = res
    End Sub

    ''' <summary>Ends the database's other sessions, as SQL Server's OFFLINE/SINGLE_USER WITH ROLLBACK IMMEDIATE does.</summary>
    Private Sub DropSessions(db As String)
        _pending = New List(Of NpgsqlParameter) From {New NpgsqlParameter("db", db)}
        Scalar("SELECT count(pg_terminate_backend(pid)) FROM pg_stat_activity WHERE datname = @db AND pid <> pg_backend_pid()")
    End Sub

    ''' <summary>Runs pg_dump/pg_restore against the connected server as the connected user.</summary>
    Private Sub PgTool(tool As String, args As String)
        Dim psi As New ProcessStartInfo(tool, "-h " & _con.Pg.Host & " -p " & _con.Pg.Port & " -U """ & _con.Pg.Username & """ " & args) With {
            .UseShellExecute = False, .RedirectStandardError = True, .RedirectStandardOutput = True}
        psi.EnvironmentVariables("PGPASSWORD") = _con.Pg.Password
        Using p = Process.Start(psi)
            Dim err = p.StandardError.ReadToEnd()
            p.StandardOutput.ReadToEnd()
            p.WaitForExit()
            If p.ExitCode <> 0 Then Throw New SqlException(tool & " failed: " & err)
        End Using
    End Sub
#End Region
End Class
