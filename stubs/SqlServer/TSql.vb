' calvaTix stand-in for Microsoft SQL Server: speaks TDS on 127.0.0.1 and hands the SQL to PostgreSQL.
' TSql.vb: a small T-SQL tokenizer, the splitting of a batch into statements, and the token-level
' rewriting of one statement into PostgreSQL.

Friend Enum TK
    Word    ' identifier or keyword (Bracketed when written [x])
    Quoted  ' "x"
    Str     ' 'x' or N'x' (Text holds the content)
    Num
    Param   ' @x or @@x
    Op
End Enum

Friend Class Tok
    Public Kind As TK
    Public Text As String
    Public Space As Boolean = True
    Public Bracketed As Boolean

    Public Sub New(kind As TK, text As String)
        Me.Kind = kind : Me.Text = text
    End Sub
    Public ReadOnly Property U As String
        Get
            Return Text.ToUpperInvariant()
        End Get
    End Property
    ''' <summary>True for an unbracketed word equal to one of the given keywords.</summary>
    Public Function IsW(ParamArray words As String()) As Boolean
        Return Kind = TK.Word AndAlso Not Bracketed AndAlso words.Contains(U)
    End Function
    Public Function IsOp(s As String) As Boolean
        Return Kind = TK.Op AndAlso Text = s
    End Function
    Public ReadOnly Property IsName As Boolean
        Get
            Return Kind = TK.Word OrElse Kind = TK.Quoted
        End Get
    End Property
    Public Overrides Function ToString() As String
        Return Text
    End Function
End Class

Friend Class TableRef
    Public Table As List(Of Tok)   ' Nothing for a derived table
    Public AliasTok As Tok
    Public ReadOnly Property Name As String
        Get
            Return NameTok.Text
        End Get
    End Property
    ''' <summary>The token that names the item in the statement: its alias, else the last part of the table name.</summary>
    Public ReadOnly Property NameTok As Tok
        Get
            Return If(AliasTok, If(Table Is Nothing, New Tok(TK.Word, ""), Table.Last()))
        End Get
    End Property
End Class

Friend Module TSql
    ''' <summary>Words that end a FROM item or cannot be an alias.</summary>
    Friend ReadOnly Keywords As New HashSet(Of String)(("ON WHERE JOIN INNER LEFT RIGHT FULL OUTER CROSS GROUP ORDER HAVING UNION " &
        "SET VALUES SELECT WITH AS EXCEPT INTERSECT LIMIT OPTION FOR USING NATURAL WHEN THEN ELSE END AND OR INTO FROM " &
        "OUTPUT DEFAULT NOT NULL IS IN LIKE BETWEEN CASE DESC ASC BY TOP DISTINCT ALL EXISTS UPDATE DELETE INSERT " &
        "BEGIN IF DECLARE EXEC EXECUTE RETURN WHILE PRINT OFFSET FETCH APPLY").Split(" "c))
    ''' <summary>PostgreSQL reserved words: a [bracketed] one is quoted.</summary>
    Friend ReadOnly PgReserved As New HashSet(Of String)(("ALL ANALYSE ANALYZE AND ANY ARRAY AS ASC ASYMMETRIC BOTH CASE CAST CHECK " &
        "COLLATE COLUMN CONSTRAINT CREATE CURRENT_CATALOG CURRENT_DATE CURRENT_ROLE CURRENT_TIME CURRENT_TIMESTAMP CURRENT_USER " &
        "DEFAULT DEFERRABLE DESC DISTINCT DO ELSE END EXCEPT FALSE FETCH FOR FOREIGN FROM GRANT GROUP HAVING IN INITIALLY " &
        "INTERSECT INTO LATERAL LEADING LIMIT LOCALTIME LOCALTIMESTAMP NOT NULL OFFSET ON ONLY OR ORDER PLACING PRIMARY " &
        "REFERENCES RETURNING SELECT SESSION_USER SOME SYMMETRIC TABLE THEN TO TRAILING TRUE UNION UNIQUE USER USING " &
        "VARIADIC WHEN WHERE WINDOW WITH").Split(" "c))
    Friend ReadOnly Hints As New HashSet(Of String)("NOLOCK READUNCOMMITTED ROWLOCK UPDLOCK HOLDLOCK NOWAIT READPAST TABLOCK TABLOCKX XLOCK PAGLOCK INDEX READCOMMITTED SERIALIZABLE REPEATABLEREAD".Split(" "c))
    Private ReadOnly StatementStarts As New HashSet(Of String)("SELECT INSERT UPDATE DELETE DECLARE SET EXEC EXECUTE PRINT RETURN WITH MERGE TRUNCATE CREATE DROP ALTER IF BEGIN WHILE".Split(" "c))

    Public Function Tokenize(s As String) As List(Of Tok)
        Dim r As New List(Of Tok)
        Dim i = 0, n = s.Length, space = False
        While i < n
            Dim c = s(i)
            Dim nx = If(i + 1 < n, s(i + 1), ChrW(0))
            Dim t As Tok = Nothing
            If Char.IsWhiteSpace(c) Then
                space = True : i += 1 : Continue While
            ElseIf c = "-"c AndAlso nx = "-"c Then
                While i < n AndAlso s(i) <> vbLf(0) : i += 1 : End While
                space = True : Continue While
            ElseIf c = "/"c AndAlso nx = "*"c Then
                Dim depth = 0
                ' A block comment left open swallows the rest of the batch here, whereas SQL
                ' Server rejects the batch with a missing end comment mark error.
                Do
                    If s(i) = "/"c AndAlso i + 1 < n AndAlso s(i + 1) = "*"c Then depth += 1 : i += 2
                    If i < n AndAlso s(i) = "*"c AndAlso i + 1 < n AndAlso s(i + 1) = "/"c Then depth -= 1 : i += 2 Else i += 1
                Loop While depth > 0 AndAlso i < n
                space = True : Continue While
            ElseIf c = "'"c OrElse ((c = "N"c OrElse c = "n"c) AndAlso nx = "'"c) Then
                If c <> "'"c Then i += 1
                Dim sb As New StringBuilder
                i += 1
                ' A string with no closing quote runs to the end of the batch and is accepted
                ' here, whereas SQL Server fails with an unclosed quotation mark error.
                While i < n
                    If s(i) = "'"c Then
                        If i + 1 < n AndAlso s(i + 1) = "'"c Then sb.Append("'"c) : i += 2 : Continue While
                        i += 1 : Exit While
                    End If
                    sb.Append(s(i)) : i += 1
                End While
                t = New Tok(TK.Str, sb.ToString())
            ElseIf c = "["c OrElse c = """"c Then
                Dim close = If(c = "["c, "]"c, """"c)
                Dim sb As New StringBuilder
                i += 1
                While i < n
                    If s(i) = close Then
                        If i + 1 < n AndAlso s(i + 1) = close Then sb.Append(close) : i += 2 : Continue While
                        i += 1 : Exit While
                    End If
                    sb.Append(s(i)) : i += 1
                End While
                t = New Tok(If(c = "["c, TK.Word, TK.Quoted), sb.ToString()) With {.Bracketed = (c = "["c)}
            ElseIf c = "@"c Then
                Dim st = i
                i += 1
                While i < n AndAlso (Char.IsLetterOrDigit(s(i)) OrElse "_@#$".Contains(s(i))) : i += 1 : End While
                t = New Tok(TK.Param, s.Substring(st, i - st))
            ElseIf c = "0"c AndAlso (nx = "x"c OrElse nx = "X"c) Then
                Dim st = i + 2
                i += 2
                While i < n AndAlso Uri.IsHexDigit(s(i)) : i += 1 : End While
                t = New Tok(TK.Num, "'\x" & s.Substring(st, i - st) & "'::bytea")
            ElseIf Char.IsDigit(c) OrElse (c = "."c AndAlso Char.IsDigit(nx)) Then
                Dim st = i
                While i < n AndAlso (Char.IsDigit(s(i)) OrElse s(i) = "."c) : i += 1 : End While
                If i < n AndAlso (s(i) = "e"c OrElse s(i) = "E"c) AndAlso i + 1 < n AndAlso (Char.IsDigit(s(i + 1)) OrElse s(i + 1) = "-"c OrElse s(i + 1) = "+"c) Then
                    i += 2
                    While i < n AndAlso Char.IsDigit(s(i)) : i += 1 : End While
                End If
                t = New Tok(TK.Num, s.Substring(st, i - st))
            ElseIf Char.IsLetter(c) OrElse c = "_"c OrElse c = "#"c Then
                Dim st = i
                While i < n AndAlso (Char.IsLetterOrDigit(s(i)) OrElse "_#$".Contains(s(i))) : i += 1 : End While
                t = New Tok(TK.Word, s.Substring(st, i - st))
            Else
                Dim two = If(i + 1 < n, s.Substring(i, 2), "")
                If {"<>", "!=", "<=", ">=", "!<", "!>", "||", "::"}.Contains(two) Then
                    t = New Tok(TK.Op, two) : i += 2
                Else
                    t = New Tok(TK.Op, c.ToString()) : i += 1
                End If
            End If
            t.Space = space : space = False
            r.Add(t)
        End While
        Return r
    End Function

    ''' <summary>Index of the parenthesis that closes the one at open.</summary>
    Public Function Match(t As List(Of Tok), open As Integer) As Integer
        Dim d = 0
        For i = open To t.Count - 1
            If t(i).IsOp("(") Then d += 1
            If t(i).IsOp(")") Then
                d -= 1
                If d = 0 Then Return i
            End If
        Next
        Throw New FormatException("Incorrect syntax: unclosed parenthesis.")
    End Function

    ''' <summary>Splits tokens [from, until) at commas of depth 0.</summary>
    Public Function SplitArgs(t As List(Of Tok), from As Integer, until As Integer) As List(Of List(Of Tok))
        Dim r As New List(Of List(Of Tok)), cur As New List(Of Tok), d = 0
        For i = from To until - 1
            If t(i).IsOp("(") Then d += 1
            If t(i).IsOp(")") Then d -= 1
            If d = 0 AndAlso t(i).IsOp(",") Then r.Add(cur) : cur = New List(Of Tok) : Continue For
            cur.Add(t(i))
        Next
        If cur.Count > 0 OrElse r.Count > 0 Then r.Add(cur)
        Return r
    End Function

    ''' <summary>Index of the first token at depth 0 in [from, until) satisfying the test, or -1.</summary>
    Public Function FindTop(t As List(Of Tok), from As Integer, test As Func(Of Tok, Boolean), Optional until As Integer = -1) As Integer
        If until < 0 Then until = t.Count
        Dim d = 0
        For i = from To until - 1
            If t(i).IsOp("(") Then d += 1
            If t(i).IsOp(")") Then d -= 1
            If d = 0 AndAlso test(t(i)) Then Return i
        Next
        Return -1
    End Function

    ''' <summary>Splits a batch into units: statements, and the control words BEGIN, END, ELSE and IF (with its condition).</summary>
    Public Function SplitBatch(toks As List(Of Tok)) As List(Of List(Of Tok))
        Dim units As New List(Of List(Of Tok)), cur As New List(Of Tok)
        Dim depth = 0, caseDepth = 0, inIf = False, mainSeen = False
        Dim flush = Sub()
                        If cur.Count > 0 Then units.Add(cur)
                        cur = New List(Of Tok) : inIf = False : mainSeen = False
                    End Sub
        For i = 0 To toks.Count - 1
            Dim t = toks(i)
            If t.IsOp("(") Then depth += 1
            If t.IsOp(")") Then depth -= 1
            If depth > 0 OrElse t.Kind <> TK.Word AndAlso Not t.IsOp(";") Then cur.Add(t) : Continue For
            If t.IsOp(";") Then flush() : Continue For
            Dim first = If(cur.Count > 0, cur(0).U, "")
            Dim prev = If(cur.Count > 0, cur(cur.Count - 1), Nothing)
            If t.IsW("CASE") Then
                caseDepth += 1
            ElseIf t.IsW("END") AndAlso caseDepth > 0 Then
                caseDepth -= 1
            ElseIf t.IsW("END") OrElse t.IsW("ELSE") AndAlso caseDepth = 0 OrElse
                   t.IsW("BEGIN") AndAlso Not (i + 1 < toks.Count AndAlso toks(i + 1).IsW("TRAN", "TRANSACTION")) Then
                flush() : units.Add(New List(Of Tok) From {t}) : Continue For
            ElseIf t.IsW("IF") OrElse t.IsW("WHILE") Then
                flush() : cur.Add(t) : inIf = True : Continue For
            ElseIf Not t.Bracketed AndAlso StatementStarts.Contains(t.U) Then
                Dim cont = False
                If inIf Then
                    cont = False
                ElseIf cur.Count = 0 Then
                    cont = True
                ElseIf t.IsW("SELECT") AndAlso prev IsNot Nothing AndAlso prev.IsW("UNION", "ALL", "EXCEPT", "INTERSECT") Then
                    cont = True
                ElseIf t.IsW("SELECT") AndAlso first = "INSERT" AndAlso Not mainSeen AndAlso Not cur.Any(Function(x) x.IsW("VALUES")) Then
                    cont = True : mainSeen = True
                ElseIf t.IsW("SET") AndAlso first = "UPDATE" Then
                    cont = True
                ElseIf t.IsW("WITH") AndAlso i + 1 < toks.Count AndAlso (toks(i + 1).IsOp("(") OrElse toks(i + 1).IsW("TIES")) Then
                    cont = True
                ElseIf t.IsW("SELECT", "INSERT", "UPDATE", "DELETE") AndAlso first = "WITH" AndAlso Not mainSeen Then
                    cont = True : mainSeen = True
                ElseIf t.IsW("EXEC", "EXECUTE") AndAlso first = "INSERT" Then
                    cont = True
                End If
                If Not cont Then flush()
            End If
            cur.Add(t)
        Next
        flush()
        Return units
    End Function

    ''' <summary>Table references of a statement (FROM, JOIN, UPDATE, INTO and comma-separated FROM items).</summary>
    Public Function TableRefs(t As List(Of Tok)) As List(Of TableRef)
        Dim refs As New List(Of TableRef)
        Dim inFrom As New Dictionary(Of Integer, Boolean), d = 0
        For i = 0 To t.Count - 1
            Dim x = t(i)
            If x.IsOp("(") Then d += 1
            If x.IsOp(")") Then inFrom(d) = False : d -= 1
            Dim starts = x.IsW("FROM", "JOIN", "UPDATE", "INTO") OrElse (x.IsOp(",") AndAlso inFrom.ContainsKey(d) AndAlso inFrom(d))
            If x.IsW("FROM") Then inFrom(d) = True
            If x.IsW("WHERE", "GROUP", "ORDER", "HAVING", "UNION", "EXCEPT", "INTERSECT", "ON", "SET", "VALUES", "SELECT") Then inFrom(d) = False
            If Not starts OrElse i + 1 >= t.Count Then Continue For
            Dim j = i + 1, r As New TableRef
            If t(j).IsOp("(") Then
                If x.IsW("INTO") Then Continue For
                j = Match(t, j) + 1
            ElseIf t(j).IsName AndAlso Not (t(j).Kind = TK.Word AndAlso Not t(j).Bracketed AndAlso Keywords.Contains(t(j).U)) Then
                r.Table = New List(Of Tok) From {t(j)}
                j += 1
                While j + 1 < t.Count AndAlso t(j).IsOp(".") AndAlso t(j + 1).IsName
                    r.Table.Add(t(j)) : r.Table.Add(t(j + 1)) : j += 2
                End While
            Else
                Continue For
            End If
            If j < t.Count AndAlso t(j).IsW("AS") Then j += 1
            If j < t.Count AndAlso t(j).IsName AndAlso Not (t(j).Kind = TK.Word AndAlso Not t(j).Bracketed AndAlso Keywords.Contains(t(j).U)) Then r.AliasTok = t(j)
            refs.Add(r)
        Next
        Return refs
    End Function

    Public Function ChainText(chain As List(Of Tok)) As String
        Return String.Join("", chain.Select(Function(x) If(x.IsOp("."), ".", If(x.Bracketed OrElse x.Kind = TK.Quoted, """" & x.Text.Replace("""", """""") & """", x.Text))))
    End Function

    ''' <summary>
    ''' The names SQL Server would give the columns of the statement's result: the alias, or the column
    ''' name as written, or "" for an unnamed expression. Nothing when the select list has a *.
    ''' </summary>
    Public Function SelectNames(t As List(Of Tok)) As List(Of String)
        Dim s = FindTop(t, 0, Function(x) x.IsW("SELECT"))
        If s < 0 Then Return Nothing
        Dim i = s + 1
        If i < t.Count AndAlso t(i).IsW("DISTINCT", "ALL") Then i += 1
        If i < t.Count AndAlso t(i).IsW("TOP") Then
            i += 1
            If i < t.Count AndAlso t(i).IsOp("(") Then i = Match(t, i)
            i += 1
            If i < t.Count AndAlso t(i).IsW("PERCENT") Then i += 1
            If i + 1 < t.Count AndAlso t(i).IsW("WITH") AndAlso t(i + 1).IsW("TIES") Then i += 2
        End If
        Dim e = FindTop(t, i, Function(x) x.IsW("FROM", "INTO", "WHERE", "GROUP", "ORDER", "HAVING", "UNION", "EXCEPT", "INTERSECT"))
        If e < 0 Then e = t.Count
        Dim names As New List(Of String)
        For Each item In SplitArgs(t, i, e)
            If item.Count = 0 Then Return Nothing
            Dim last = item.Last()
            If last.IsOp("*") Then Return Nothing
            If item.Count >= 2 AndAlso item(item.Count - 2).IsW("AS") Then
                names.Add(last.Text)
            ElseIf item.Count >= 3 AndAlso (item(0).IsName OrElse item(0).Kind = TK.Str) AndAlso item(1).IsOp("=") Then
                names.Add(item(0).Text)
            ElseIf item.Count >= 2 AndAlso (last.IsName OrElse last.Kind = TK.Str) AndAlso Not item(item.Count - 2).IsOp(".") AndAlso
                   Not (last.Kind = TK.Word AndAlso Not last.Bracketed AndAlso Keywords.Contains(last.U)) AndAlso
                   (item(item.Count - 2).IsOp(")") OrElse item(item.Count - 2).Kind <> TK.Op) Then
                names.Add(last.Text)
            ElseIf item.Where(Function(x, k) If(k Mod 2 = 0, x.IsName, x.IsOp("."))).Count() = item.Count AndAlso item.Count Mod 2 = 1 Then
                names.Add(last.Text)
            Else
                names.Add("")
            End If
        Next
        Return names
    End Function
End Module

''' <summary>Rewrites one T-SQL statement into PostgreSQL.</summary>
Friend Class Rewriter
    ''' <summary>For a parameter or variable: 1 when it holds a string, -1 a number, 0 otherwise.</summary>
    Public ParamKind As Func(Of String, Integer)
    ''' <summary>The columns of a table (name, PostgreSQL type, identity) in order; Nothing if unknown.</summary>
    Public Columns As Func(Of String, List(Of (Name As String, Type As String, Identity As Boolean)))
    Private refs As List(Of TableRef)

    Private Shared Function W(text As String) As Tok
        Return New Tok(TK.Word, text)
    End Function
    Private Shared Function O(text As String) As Tok
        Return New Tok(TK.Op, text)
    End Function

    ''' <summary>Concatenates snippets (strings are tokenized) and token lists.</summary>
    Private Shared Function B(ParamArray parts As Object()) As List(Of Tok)
        Dim r As New List(Of Tok)
        For Each p In parts
            If TypeOf p Is String Then
                Dim ts = Tokenize(CStr(p))
                If ts.Count > 0 AndAlso Not ts(0).IsOp(".") Then ts(0).Space = True
                r.AddRange(ts)
            ElseIf TypeOf p Is Tok Then
                r.Add(DirectCast(p, Tok))
            Else
                r.AddRange(DirectCast(p, List(Of Tok)))
            End If
        Next
        Return r
    End Function

    Public Function Translate(stmt As List(Of Tok)) As List(Of Tok)
        refs = TableRefs(stmt)
        Dim t = New List(Of Tok)(stmt)
        If t.Count > 0 AndAlso t(0).IsW("DELETE") Then t = FixDelete(t)
        If t.Count > 0 AndAlso t(0).IsW("UPDATE") Then t = FixUpdate(t)
        If t.Count > 0 AndAlso t(0).IsW("INSERT") Then t = FixInsert(t) : InsertBits(t)
        Return Rw(t)
    End Function

    ' ---- statement forms ----

    Private Function FixDelete(t As List(Of Tok)) As List(Of Tok)
        If t.Count > 1 AndAlso Not t(1).IsW("FROM") Then
            Dim from = FindTop(t, 2, Function(x) x.IsW("FROM"))
            If from < 0 Then t.Insert(1, W("FROM")) : Return t
            ' DELETE alias FROM table alias JOIN ... : delete the rows of the aliased table that the FROM finds
            Dim target = t(1).Text
            Dim whereAt = FindTop(t, from, Function(x) x.IsW("WHERE"))
            Dim fromPart = t.GetRange(from + 1, If(whereAt < 0, t.Count, whereAt) - from - 1)
            Dim r = TableRefs(B("FROM", fromPart)).FirstOrDefault(Function(x) x.Table IsNot Nothing AndAlso String.Equals(x.Name, target, StringComparison.OrdinalIgnoreCase))
            If r Is Nothing Then Return t
            If SingleItem(fromPart) Then
                Dim res1 = B("DELETE FROM", r.Table, "AS", r.NameTok)
                If whereAt >= 0 Then res1.AddRange(t.GetRange(whereAt, t.Count - whereAt))
                Return res1
            End If
            Dim res = B("DELETE FROM", r.Table, "AS __t USING", fromPart, "WHERE __t.ctid =", r.NameTok, ".ctid")
            If whereAt >= 0 Then res.AddRange(B("AND (", t.GetRange(whereAt + 1, t.Count - whereAt - 1), ")"))
            Return res
        End If
        Return t
    End Function

    Private Function FixUpdate(t As List(Of Tok)) As List(Of Tok)
        Dim setAt = FindTop(t, 1, Function(x) x.IsW("SET"))
        If setAt < 0 Then Return t
        Dim fromAt = FindTop(t, setAt, Function(x) x.IsW("FROM"))
        Dim whereAt = FindTop(t, If(fromAt < 0, setAt, fromAt), Function(x) x.IsW("WHERE"))
        Dim setEnd = If(fromAt >= 0, fromAt, If(whereAt >= 0, whereAt, t.Count))
        ' SET alias.col = ...  ->  SET col = ...
        Dim sets As New List(Of Tok)
        Dim assigns = SplitArgs(t, setAt + 1, setEnd)
        For k = 0 To assigns.Count - 1
            Dim a = assigns(k)
            Dim eq = FindTop(a, 0, Function(x) x.IsOp("="))
            If eq > 1 Then a = New List(Of Tok) From {a(eq - 1)}.Concat(a.Skip(eq)).ToList()
            If k > 0 Then sets.Add(O(","))
            sets.AddRange(a)
        Next
        Dim target = t.GetRange(1, setAt - 1)
        Dim whereToks = If(whereAt >= 0, t.GetRange(whereAt + 1, t.Count - whereAt - 1), Nothing)
        If fromAt < 0 Then
            Dim r0 = B("UPDATE", target, "SET", sets)
            If whereToks IsNot Nothing Then r0.AddRange(B("WHERE", whereToks))
            Return r0
        End If
        Dim fromPart = t.GetRange(fromAt + 1, If(whereAt < 0, t.Count, whereAt) - fromAt - 1)
        Dim tname = target.Last().Text
        Dim r = TableRefs(B("FROM", fromPart)).FirstOrDefault(Function(x) x.Table IsNot Nothing AndAlso String.Equals(x.Name, tname, StringComparison.OrdinalIgnoreCase))
        Dim res As List(Of Tok)
        If r Is Nothing Then
            res = B("UPDATE", target, "SET", sets, "FROM", fromPart)
            If whereToks IsNot Nothing Then res.AddRange(B("WHERE", whereToks))
        ElseIf SingleItem(fromPart) Then
            ' UPDATE A SET ... FROM table A WHERE ...  ->  UPDATE table AS A SET ... WHERE ...
            res = B("UPDATE", r.Table, "AS", r.NameTok, "SET", sets)
            If whereToks IsNot Nothing Then res.AddRange(B("WHERE", whereToks))
        Else
            ' the target is one of the joined FROM items: update that table, joined to the FROM by ctid
            res = B("UPDATE", r.Table, "AS __t SET", sets, "FROM", fromPart, "WHERE __t.ctid =", r.NameTok, ".ctid")
            If whereToks IsNot Nothing Then res.AddRange(B("AND (", whereToks, ")"))
        End If
        Return res
    End Function

    ''' <summary>True when a FROM clause names one table and nothing else.</summary>
    Private Shared Function SingleItem(fromPart As List(Of Tok)) As Boolean
        Return FindTop(fromPart, 0, Function(x) x.IsOp(",") OrElse x.IsW("JOIN", "APPLY")) < 0
    End Function

    Private Function FixInsert(t As List(Of Tok)) As List(Of Tok)
        Dim i = 1
        If i < t.Count AndAlso t(i).IsW("INTO") Then i += 1
        Dim st = i
        While i + 1 < t.Count AndAlso t(i + 1).IsOp(".") : i += 2 : End While
        i += 1
        If i >= t.Count OrElse Not t(i).IsW("VALUES", "SELECT") OrElse Columns Is Nothing Then Return t
        Dim cols = Columns(ChainText(t.GetRange(st, i - st)))
        If cols Is Nothing Then Return t
        Dim names = cols.Where(Function(c) Not c.Identity).Select(Function(c) c.Name).ToList()
        If t(i).IsW("VALUES") AndAlso i + 1 < t.Count AndAlso t(i + 1).IsOp("(") Then
            Dim n = SplitArgs(t, i + 2, Match(t, i + 1)).Count
            ' A VALUES row shorter than the table's non-identity columns fills only the leading
            ' ones and leaves the rest to their defaults. SQL Server rejects an INSERT without a
            ' column list when the value count differs from the column count.
            If n < names.Count Then names = names.Take(n).ToList()
        End If
        Dim list = B("(", String.Join(",", names.Select(Function(x) """" & x.Replace("""", """""") & """")), ")")
        t.InsertRange(i, list)
        Return t
    End Function

    ' ---- expressions ----

    Private Function Rw(src As List(Of Tok)) As List(Of Tok)
        Dim out As New List(Of Tok)
        Dim i = 0
        While i < src.Count
            Dim t = src(i)
            Dim nx = If(i + 1 < src.Count, src(i + 1), Nothing)
            ' table hints: WITH (NOLOCK), (NOLOCK)
            If nx IsNot Nothing AndAlso i + 2 < src.Count AndAlso src(i + 2).Kind = TK.Word AndAlso Hints.Contains(src(i + 2).U) AndAlso
               t.IsW("WITH") AndAlso nx.IsOp("(") Then
                i = Match(src, i + 1) + 1 : Continue While
            End If
            If t.IsOp("(") AndAlso nx IsNot Nothing AndAlso nx.Kind = TK.Word AndAlso Hints.Contains(nx.U) AndAlso i > 0 AndAlso src(i - 1).IsName Then
                i = Match(src, i) + 1 : Continue While
            End If
            If t.Kind = TK.Word AndAlso Not t.Bracketed AndAlso nx IsNot Nothing AndAlso nx.IsOp("(") Then
                Dim close = Match(src, i + 1)
                Dim args = SplitArgs(src, i + 2, close)
                Dim f = If(close + 1 < src.Count AndAlso src(close + 1).IsW("OVER"), Nothing, Func(t.U, args))
                If f IsNot Nothing Then
                    If f.Count > 0 Then f(0).Space = t.Space
                    out.AddRange(f)
                Else
                    out.Add(t) : out.Add(nx) : out.AddRange(Rw(src.GetRange(i + 2, close - i - 2))) : out.Add(src(close))
                End If
                i = close + 1 : Continue While
            End If
            If t.IsOp("(") Then
                Dim close = Match(src, i)
                out.Add(t) : out.AddRange(Rw(src.GetRange(i + 1, close - i - 1))) : out.Add(src(close))
                i = close + 1 : Continue While
            End If
            If t.Kind = TK.Param AndAlso t.U = "@@IDENTITY" Then
                out.AddRange(B("lastval()")) : i += 1 : Continue While
            End If
            If t.IsOp("!<") Then t = O(">=")
            If t.IsOp("!>") Then t = O("<=")
            out.Add(t) : i += 1
        End While
        TopToLimit(out)
        AliasEquals(out)
        Concat(out)
        Return out
    End Function

    Private Function Arg(args As List(Of List(Of Tok)), k As Integer) As List(Of Tok)
        Return Rw(args(k))
    End Function

    Private Shared ReadOnly NumRegex As String = "'^\s*[-+]?([0-9]+\.?[0-9]*|\.[0-9]+)\s*$'"

    Private Function Func(name As String, args As List(Of List(Of Tok))) As List(Of Tok)
        Dim n = args.Count
        Select Case name
            ' ISNULL becomes COALESCE, so the result takes PostgreSQL's common type of all the
            ' arguments. SQL Server's ISNULL takes the type of the first argument, so there
            ' ISNULL(@v, 'long text') truncates to the length of @v. More than two arguments are
            ' also accepted here, while SQL Server's ISNULL takes exactly two.
            Case "ISNULL", "COALESCE"
                If n < 2 OrElse (name = "COALESCE" AndAlso Not IsBoolColumn(args(0))) Then Return Nothing
                Dim r = B("COALESCE(", Arg(args, 0))
                For k = 1 To n - 1
                    Dim a = Arg(args, k)
                    ' a boolean column with 0 or 1 as the default
                    If a.Count = 1 AndAlso IsBitLiteral(a(0)) AndAlso IsBoolColumn(args(0)) Then a = New List(Of Tok) From {BoolOf(a(0))}
                    r.Add(O(",")) : r.AddRange(a)
                Next
                r.Add(O(")"))
                Return r
            ' LOCALTIMESTAMP is the start time of the current PostgreSQL transaction. Every
            ' GETDATE() and SYSDATETIME() inside one transaction therefore gives the same value,
            ' whereas SQL Server evaluates them for each statement.
            Case "GETDATE", "SYSDATETIME" : Return B("LOCALTIMESTAMP")
            ' now() is likewise fixed at the start of the transaction, unlike SQL Server's
            ' GETUTCDATE and SYSUTCDATETIME.
            Case "GETUTCDATE", "SYSUTCDATETIME" : Return B("(now() AT TIME ZONE 'UTC')")
            ' lastval() gives the last value taken from any sequence in the session, including one
            ' advanced by a trigger or by another table's default. It raises an error if no
            ' sequence has been used yet. SQL Server's SCOPE_IDENTITY is limited to the current
            ' scope and gives NULL when there is no identity value.
            Case "SCOPE_IDENTITY" : Return B("lastval()")
            Case "NEWID" : Return B("gen_random_uuid()")
            Case "LEN" : Return B("LENGTH(RTRIM(CAST(", Arg(args, 0), "AS text)))")
            ' OCTET_LENGTH counts UTF-8 bytes, so DATALENGTH(N'abc') gives 3 here but 6 in SQL
            ' Server, which stores nvarchar as UTF-16.
            Case "DATALENGTH" : Return B("OCTET_LENGTH(", Arg(args, 0), ")")
            Case "COUNT_BIG" : Return B("COUNT(", Arg(args, 0), ")")
            Case "COUNT" : If n = 1 Then Return B("CAST(COUNT(", Arg(args, 0), ") AS int)") ' SQL Server's COUNT is an int
            ' A negative count gives an empty string from REPEAT, whereas SQL Server's REPLICATE
            ' and SPACE give NULL.
            Case "REPLICATE" : Return B("REPEAT(", Arg(args, 0), ",", Arg(args, 1), ")")
            Case "SPACE" : Return B("REPEAT(' ',", Arg(args, 0), ")")
            ' A third start-position argument is dropped here. The casts to text also make the
            ' search case-sensitive, even on citext columns. SQL Server's CHARINDEX honours both
            ' the start position and the collation.
            Case "CHARINDEX" : Return B("STRPOS(CAST(", Arg(args, 1), "AS text), CAST(", Arg(args, 0), "AS text))")
            ' A third argument (SQL Server's truncate flag) is ignored. The result is always
            ' numeric, whereas SQL Server keeps the type of the input.
            Case "ROUND" : If n >= 2 Then Return B("ROUND(CAST(", Arg(args, 0), "AS numeric),", Arg(args, 1), ")")
            Case "YEAR", "MONTH", "DAY" : Return B("CAST(EXTRACT(", name, "FROM CAST(", Arg(args, 0), "AS timestamp)) AS int)")
            Case "DATEPART"
                Dim part = DatePart(args(0))
                ' Sunday is always 1 here, which matches SQL Server only under the default
                ' DATEFIRST of 7. SET DATEFIRST has no effect.
                If part = "DOW" Then Return B("CAST(EXTRACT(DOW FROM CAST(", Arg(args, 1), "AS timestamp)) AS int) + 1")
                ' EXTRACT follows PostgreSQL's fields, not SQL Server's. WEEK is the ISO week
                ' rather than SQL Server's count from January 1. SECOND keeps its fraction and is
                ' rounded by the int cast, so 59.6 seconds gives 60, not 59. MILLISECONDS includes
                ' the whole seconds times 1000 instead of ranging from 0 to 999.
                Return B("CAST(EXTRACT(", part, "FROM CAST(", Arg(args, 1), "AS timestamp)) AS int)")
            Case "DATEADD"
                Dim part = DatePart(args(0))
                Dim unit = If(part = "QUARTER", "3 month", If(part = "WEEK", "7 day", If(part = "MILLISECONDS", "1 millisecond", "1 " & part.ToLowerInvariant())))
                ' The number is multiplied as a double, so DATEADD(day, 1.5, d) adds 36 hours,
                ' where SQL Server truncates the number and adds 1 day. The result is also always
                ' timestamp, whereas SQL Server keeps the type of the date argument.
                Return B("(CAST(", Arg(args, 2), "AS timestamp) + CAST(", Arg(args, 1), "AS double precision) * INTERVAL", New Tok(TK.Str, unit), ")")
            Case "DATEDIFF"
                Dim part = DatePart(args(0))
                Dim a = B("CAST(", Arg(args, 1), "AS timestamp)"), z = B("CAST(", Arg(args, 2), "AS timestamp)")
                Select Case part
                    Case "YEAR" : Return B("CAST(EXTRACT(YEAR FROM", z, ") - EXTRACT(YEAR FROM", a, ") AS int)")
                    Case "MONTH" : Return B("CAST((EXTRACT(YEAR FROM", z, ") - EXTRACT(YEAR FROM", a, ")) * 12 + EXTRACT(MONTH FROM", z, ") - EXTRACT(MONTH FROM", a, ") AS int)")
                    Case "DAY", "DOY" : Return B("(CAST(", z, "AS date) - CAST(", a, "AS date))")
                    Case Else
                        Dim secs = If(part = "HOUR", "3600", If(part = "MINUTE", "60", "1"))
                        Return B("CAST(FLOOR(EXTRACT(EPOCH FROM (date_trunc('" & part.ToLowerInvariant() & "',", z, ") - date_trunc('" & part.ToLowerInvariant() & "',", a, "))) /", secs, ") AS int)")
                End Select
            Case "IIF" : If n = 3 Then Return B("(CASE WHEN", Arg(args, 0), "THEN", Arg(args, 1), "ELSE", Arg(args, 2), "END)")
            Case "CAST", "TRY_CAST"
                Dim asAt = args(0).FindLastIndex(Function(y) y.IsW("AS"))
                If asAt < 0 Then Return Nothing
                Dim x = Rw(args(0).GetRange(0, asAt)), ty = args(0).GetRange(asAt + 1, args(0).Count - asAt - 1)
                Return If(name = "CAST", B("CAST(", x, "AS", MapType(ty), ")"), TryCastTo(x, ty))
            Case "CONVERT", "TRY_CONVERT"
                If n < 2 Then Return Nothing
                Dim x = Arg(args, 1), ty = args(0)
                If name = "TRY_CONVERT" Then Return TryCastTo(x, ty)
                Return ConvertTo(ty, x, If(n > 2, args(2).FirstOrDefault()?.Text, Nothing))
            ' Only a plain signed decimal counts as numeric here. SQL Server's ISNUMERIC also
            ' returns 1 for forms such as '$', '1e5' or '1,000'.
            Case "ISNUMERIC" : Return B("(CASE WHEN CAST(", Arg(args, 0), "AS text) ~", NumRegex, "THEN 1 ELSE 0 END)")
            Case "FORMAT" : If n >= 2 AndAlso args(1).Count = 1 AndAlso args(1)(0).Kind = TK.Str Then Return FormatFn(Arg(args, 0), args(1)(0).Text, If(n > 2 AndAlso args(2).Count = 1, args(2)(0).Text, "en-US"))
        End Select
        Return Nothing
    End Function

    Private Shared Function DatePart(a As List(Of Tok)) As String
        Select Case a(0).Text.Trim("'"c).ToUpperInvariant()
            Case "YY", "YYYY", "YEAR" : Return "YEAR"
            Case "QQ", "Q", "QUARTER" : Return "QUARTER"
            Case "MM", "M", "MONTH" : Return "MONTH"
            Case "DY", "Y", "DAYOFYEAR" : Return "DOY"
            Case "DD", "D", "DAY" : Return "DAY"
            Case "WK", "WW", "WEEK" : Return "WEEK"
            Case "DW", "WEEKDAY" : Return "DOW"
            Case "HH", "HOUR" : Return "HOUR"
            Case "MI", "N", "MINUTE" : Return "MINUTE"
            Case "SS", "S", "SECOND" : Return "SECOND"
            Case "MS", "MILLISECOND" : Return "MILLISECONDS"
        End Select
        Return a(0).U
    End Function

    ''' <summary>A T-SQL type name (tokens) as a PostgreSQL type.</summary>
    Public Shared Function MapType(ty As List(Of Tok)) As String
        Dim nm = ty(0).U
        Dim args = If(ty.Count > 2 AndAlso ty(1).IsOp("("), String.Join("", ty.Skip(2).Take(ty.Count - 3).Select(Function(x) x.Text)), "")
        Select Case nm
            Case "VARCHAR", "NVARCHAR", "CHAR", "NCHAR"
                ' Without a length, varchar becomes unbounded here and char becomes unpadded text.
                ' SQL Server uses length 1 in declarations and 30 in CAST and CONVERT, truncating
                ' longer values.
                If args = "" OrElse args.ToUpperInvariant() = "MAX" Then Return If(nm.EndsWith("VARCHAR"), "varchar", "text")
                Return If(nm.EndsWith("VARCHAR"), "varchar(", "char(") & args & ")"
            Case "TEXT", "NTEXT", "SQL_VARIANT", "SYSNAME" : Return "text"
            ' timestamp keeps microseconds, whereas SQL Server's datetime rounds to steps of .000,
            ' .003 or .007 seconds and smalldatetime rounds to the minute.
            Case "DATETIME", "DATETIME2", "SMALLDATETIME" : Return "timestamp"
            Case "DATETIMEOFFSET" : Return "timestamptz"
            Case "DATE" : Return "date"
            Case "TIME" : Return "time"
            Case "INT", "INTEGER" : Return "integer"
            Case "BIGINT" : Return "bigint"
            ' TINYINT maps to smallint, so values outside 0 to 255 are accepted here, where SQL
            ' Server raises an overflow.
            Case "SMALLINT", "TINYINT" : Return "smallint"
            Case "BIT" : Return "boolean"
            Case "DECIMAL", "NUMERIC", "DEC" : Return "numeric(" & If(args = "", "18,0", args) & ")"
            Case "MONEY" : Return "numeric(19,4)"
            Case "SMALLMONEY" : Return "numeric(10,4)"
            ' FLOAT(n) always becomes double precision, whereas SQL Server treats float(1) to
            ' float(24) as real.
            Case "FLOAT" : Return "double precision"
            Case "REAL" : Return "real"
            Case "UNIQUEIDENTIFIER" : Return "uuid"
            Case "VARBINARY", "BINARY", "IMAGE" : Return "bytea"
        End Select
        Return String.Join(" ", ty.Select(Function(x) x.Text))
    End Function

    ''' <summary>
    ''' Only numeric and integer targets are guarded, and only by the shape of the text. An
    ''' out-of-range integer or an unparseable date still raises an error here, where SQL Server's
    ''' TRY_CAST and TRY_CONVERT give NULL. A TRY_CONVERT style argument is also ignored.
    ''' </summary>
    Private Shared Function TryCastTo(x As List(Of Tok), ty As List(Of Tok)) As List(Of Tok)
        Dim pg = MapType(ty)
        If pg.StartsWith("numeric") OrElse pg = "double precision" OrElse pg = "real" Then
            Return B("(CASE WHEN CAST(", x, "AS text) ~", NumRegex, "THEN CAST(CAST(", x, "AS text) AS", pg, ") END)")
        ElseIf pg.EndsWith("int") OrElse pg = "integer" OrElse pg = "smallint" Then
            Return B("(CASE WHEN CAST(", x, "AS text) ~ '^\s*[-+]?[0-9]+\s*$' THEN CAST(CAST(", x, "AS text) AS", pg, ") END)")
        End If
        Return B("CAST(", x, "AS", pg, ")")
    End Function

    Private Shared Function ConvertTo(ty As List(Of Tok), x As List(Of Tok), style As String) As List(Of Tok)
        Dim pg = MapType(ty)
        If style IsNot Nothing AndAlso (pg = "timestamp" OrElse pg = "date") Then
            Select Case style
                Case "101" : Return B("CAST(to_timestamp(CAST(", x, "AS text), 'MM/DD/YYYY') AS", pg, ")")
                Case "103", "105" : Return B("CAST(to_timestamp(CAST(", x, "AS text), 'DD/MM/YYYY') AS", pg, ")")
            End Select
        ElseIf style IsNot Nothing AndAlso (pg.StartsWith("varchar") OrElse pg.StartsWith("char") OrElse pg = "text") Then
            Dim fmt As String = Nothing
            Select Case style
                Case "101" : fmt = "MM/DD/YYYY"
                Case "103" : fmt = "DD/MM/YYYY"
                Case "105" : fmt = "DD-MM-YYYY"
                Case "108" : fmt = "HH24:MI:SS"
                Case "111" : fmt = "YYYY/MM/DD"
                Case "112" : fmt = "YYYYMMDD"
                Case "23" : fmt = "YYYY-MM-DD"
                Case "120", "20" : fmt = "YYYY-MM-DD HH24:MI:SS"
                ' Style 126 puts a space between date and time here, whereas SQL Server's ISO 8601
                ' style puts a T there.
                Case "121", "21", "126" : fmt = "YYYY-MM-DD HH24:MI:SS.MS"
            End Select
            If fmt IsNot Nothing Then Return B("CAST(to_char(CAST(", x, "AS timestamp),", New Tok(TK.Str, fmt), ") AS", pg, ")")
        End If
        ' Any other style is ignored and the value is cast plainly, whereas SQL Server applies the
        ' style.
        Return B("CAST(", x, "AS", pg, ")")
    End Function

    Private Shared ReadOnly MonthsEs As String = "'enero,febrero,marzo,abril,mayo,junio,julio,agosto,septiembre,octubre,noviembre,diciembre'"
    Private Shared ReadOnly DaysEs As String = "'domingo,lunes,martes,miércoles,jueves,viernes,sábado'"

    ''' <summary>FORMAT(x, 'fmt', 'culture') for the .NET standard numeric formats and custom date formats.</summary>
    Private Shared Function FormatFn(x As List(Of Tok), fmt As String, culture As String) As List(Of Tok)
        Dim es = culture.StartsWith("es", StringComparison.OrdinalIgnoreCase)
        Dim commaDecimal = culture.Length >= 2 AndAlso Not culture.StartsWith("en", StringComparison.OrdinalIgnoreCase) AndAlso
                           Not culture.StartsWith("es-MX", StringComparison.OrdinalIgnoreCase) AndAlso Not culture.StartsWith("es-US", StringComparison.OrdinalIgnoreCase) AndAlso
                           Not culture.StartsWith("ja", StringComparison.OrdinalIgnoreCase) AndAlso Not culture.StartsWith("zh", StringComparison.OrdinalIgnoreCase)
        Dim m = RegularExpressions.Regex.Match(fmt, "^([CcNnFfDdPp])(\d*)$")
        If m.Success AndAlso Not (fmt = "d") Then
            Dim kind = Char.ToUpperInvariant(m.Groups(1).Value(0))
            Dim digits = If(m.Groups(2).Value = "", If(kind = "D"c, 0, 2), CInt(m.Groups(2).Value))
            Dim num = B("CAST(", x, "AS numeric)")
            If kind = "P"c Then num = B("(CAST(", x, "AS numeric) * 100)")
            Dim pattern = If(kind = "F"c OrElse kind = "D"c, "FM" & New String("9"c, 20) & "0", "FM999,999,999,999,999,990")
            ' A value with more digits than the count prints as '#' characters from to_char, so
            ' FORMAT(12345, 'D3') gives '###'. .NET prints all the digits: 12345.
            If kind = "D"c AndAlso digits > 0 Then pattern = "FM" & New String("0"c, digits)
            If digits > 0 AndAlso kind <> "D"c Then pattern &= "." & New String("0"c, digits)
            Dim body = B("to_char(ABS(", num, "),", New Tok(TK.Str, pattern), ")")
            If commaDecimal Then body = B("translate(", body, ", ',.', '.,')")
            Dim sign = B("CASE WHEN", num, "< 0 THEN '-' ELSE '' END")
            Select Case kind
                Case "C"c
                    ' The currency symbol depends only on whether the culture uses a decimal
                    ' comma: ' €' after the number or '$' before it. SQL Server takes the
                    ' culture's own symbol and placement, such as £ for en-GB.
                    If commaDecimal Then Return B("(", sign, "||", body, "|| ' €')")
                    Return B("(", sign, "|| '$' ||", body, ")")
                Case "P"c : Return B("(", sign, "||", body, "|| ' %')")
                Case Else : Return B("(", sign, "||", body, ")")
            End Select
        End If
        ' custom date format
        If fmt = "d" Then fmt = If(es, "dd/MM/yyyy", "M/d/yyyy")
        Dim v = B("CAST(", x, "AS timestamp)")
        Dim pieces As New List(Of List(Of Tok)), lit As New StringBuilder
        Dim flushLit = Sub()
                           If lit.Length > 0 Then pieces.Add(B("to_char(", v, ",", New Tok(TK.Str, lit.ToString()), ")")) : lit.Clear()
                       End Sub
        Dim i = 0
        While i < fmt.Length
            Dim c = fmt(i), run = 1
            While i + run < fmt.Length AndAlso fmt(i + run) = c : run += 1 : End While
            Dim tok = fmt.Substring(i, run)
            Select Case c
                ' A single y gives two digits here, whereas .NET gives the year modulo 100 without
                ' a leading zero (9 for 2009).
                Case "y"c : lit.Append(If(run <= 2, "YY", "YYYY"))
                Case "M"c
                    If run >= 3 AndAlso es Then
                        flushLit()
                        Dim nameSql = B("split_part(", MonthsEs, ", ',', CAST(EXTRACT(MONTH FROM", v, ") AS int))")
                        pieces.Add(If(run = 3, B("left(", nameSql, ", 3)"), nameSql))
                    Else
                        lit.Append(If(run = 1, "FMMM", If(run = 2, "MM", If(run = 3, "Mon", "FMMonth"))))
                    End If
                Case "d"c
                    If run >= 3 AndAlso es Then
                        flushLit()
                        Dim nameSql = B("split_part(", DaysEs, ", ',', CAST(EXTRACT(DOW FROM", v, ") AS int) + 1)")
                        pieces.Add(If(run = 3, B("left(", nameSql, ", 3)"), nameSql))
                    Else
                        lit.Append(If(run = 1, "FMDD", If(run = 2, "DD", If(run = 3, "Dy", "FMDay"))))
                    End If
                Case "H"c : lit.Append(If(run = 1, "FMHH24", "HH24"))
                Case "h"c : lit.Append(If(run = 1, "FMHH12", "HH12"))
                Case "m"c : lit.Append(If(run = 1, "FMMI", "MI"))
                Case "s"c : lit.Append(If(run = 1, "FMSS", "SS"))
                ' A run of up to three f gives three fraction digits and any longer run gives six.
                ' .NET gives exactly as many digits as there are f characters.
                Case "f"c : lit.Append(If(run <= 3, "MS", "US"))
                ' Any run of t gives the full AM or PM, whereas .NET gives only the first letter
                ' for a single t.
                Case "t"c : lit.Append("AM")
                Case Else
                    ' Single quotes and backslashes are not treated as escapes, so text quoted as
                    ' 'de' is split into specifiers and its d becomes the day, where .NET prints
                    ' it literally. Other letters, including .NET specifiers such as z, g and K,
                    ' come out as literal text.
                    If Char.IsLetter(c) OrElse c = """"c Then lit.Append("""" & tok.Replace("""", "") & """") Else lit.Append(tok)
            End Select
            i += run
        End While
        flushLit()
        Dim res = B("(")
        For k = 0 To pieces.Count - 1
            If k > 0 Then res.Add(O("||"))
            res.AddRange(pieces(k))
        Next
        If pieces.Count = 0 Then res.AddRange(B("''"))
        res.Add(O(")"))
        Return res
    End Function

    ''' <summary>SELECT [DISTINCT] TOP n ...  ->  SELECT [DISTINCT] ... LIMIT n (at the end of the query level).</summary>
    Private Shared Sub TopToLimit(t As List(Of Tok))
        Dim s = FindTop(t, 0, Function(x) x.IsW("SELECT"))
        If s < 0 Then Return
        Dim i = s + 1
        If i < t.Count AndAlso t(i).IsW("DISTINCT", "ALL") Then i += 1
        If i >= t.Count OrElse Not t(i).IsW("TOP") Then Return
        Dim e = i + 1
        If e < t.Count AndAlso t(e).IsOp("(") Then e = Match(t, e)
        Dim count = t.GetRange(i + 1, e - i)
        e += 1
        ' PERCENT is dropped, so TOP 10 PERCENT returns 10 rows. WITH TIES is also dropped, so
        ' rows tying with the last one are not returned as SQL Server would return them.
        If e < t.Count AndAlso t(e).IsW("PERCENT") Then e += 1
        If e + 1 < t.Count AndAlso t(e).IsW("WITH") AndAlso t(e + 1).IsW("TIES") Then e += 2
        t.RemoveRange(i, e - i)
        ' LIMIT goes at the end of the statement, so with UNION it limits the combined result. SQL
        ' Server's TOP in the first SELECT limits only that branch.
        t.Add(W("LIMIT")) : t.AddRange(count)
    End Sub

    ''' <summary>SELECT name = expr  ->  SELECT expr AS name.</summary>
    Private Shared Sub AliasEquals(t As List(Of Tok))
        Dim s = FindTop(t, 0, Function(x) x.IsW("SELECT"))
        If s < 0 Then Return
        Dim e = FindTop(t, s, Function(x) x.IsW("FROM", "WHERE", "GROUP", "ORDER", "HAVING", "UNION", "INTO", "LIMIT"))
        If e < 0 Then e = t.Count
        Dim i = s + 1
        While i < e
            Dim itemStart = i
            If i + 2 < e AndAlso (t(i).IsName OrElse t(i).Kind = TK.Str) AndAlso t(i + 1).IsOp("=") AndAlso
               (i = s + 1 OrElse t(i - 1).IsOp(",")) AndAlso Not (t(i).Kind = TK.Word AndAlso Not t(i).Bracketed AndAlso Keywords.Contains(t(i).U)) Then
                Dim itemEnd = FindTop(t, i, Function(x) x.IsOp(","), e)
                If itemEnd < 0 Then itemEnd = e
                Dim nameTok = t(i)
                Dim aliasTok = New Tok(TK.Quoted, nameTok.Text)
                t.RemoveRange(i, 2)
                t.Insert(itemEnd - 2, W("AS")) : t.Insert(itemEnd - 1, aliasTok)
                i = itemEnd
                Continue While
            End If
            Dim nxt = FindTop(t, i, Function(x) x.IsOp(","), e)
            If nxt < 0 Then Exit While
            i = nxt + 1
        End While
    End Sub

    ' ---- string concatenation (+ between strings -> ||) and bit literals ----

    Private Sub Concat(t As List(Of Tok))
        Dim d = 0, i = 0
        While i < t.Count
            If t(i).IsOp("(") Then d += 1
            If t(i).IsOp(")") Then d -= 1
            If d = 0 AndAlso i > 0 AndAlso i < t.Count - 1 AndAlso t(i).Kind = TK.Op Then
                Dim ls = TermStart(t, i - 1), re = TermEnd(t, i + 1)
                Dim ka = If(ls >= 0 AndAlso re >= 0, Kind(t.GetRange(ls, i - ls)), 0), kb = If(ls >= 0 AndAlso re >= 0, Kind(t.GetRange(i + 1, re - i)), 0)
                Dim arith = {"+", "-", "*", "/", "%"}
                If t(i).IsOp("+") AndAlso ka >= 0 AndAlso kb >= 0 AndAlso ka + kb > 0 Then
                    ' T-SQL: a number on either side makes it arithmetic; otherwise a string makes it concatenation
                    t(i) = O("||")
                ElseIf arith.Contains(t(i).Text) AndAlso ka * kb = -1 AndAlso (t(ls).IsName AndAlso ka = 1 OrElse t(i + 1).IsName AndAlso kb = 1) Then
                    ' arithmetic on a text column: as a number
                    If ka = 1 Then
                        ' The text side becomes numeric, so a column holding '7' divided by 2
                        ' gives 3.5 here. SQL Server converts the text to the other operand's type
                        ' (int) and gives 3.
                        t.InsertRange(i, B("AS numeric)")) : t.InsertRange(ls, B("CAST(")) : i += 5
                    Else
                        t.InsertRange(re + 1, B("AS numeric)")) : t.InsertRange(i + 1, B("CAST("))
                    End If
                ElseIf {"=", "<>", "!=", "<", ">", "<=", ">="}.Contains(t(i).Text) Then
                    Dim whole = (ls = 0 OrElse Not arith.Contains(t(ls - 1).Text)) AndAlso (re + 1 >= t.Count OrElse Not arith.Contains(t(re + 1).Text))
                    If ka * kb = -1 AndAlso whole AndAlso t(ls).IsName AndAlso t(i + 1).IsName Then
                        ' a text column compared with a number column: compare as text (SQL Server converts implicitly)
                        If ka = -1 Then
                            t.InsertRange(i, B("AS text)")) : t.InsertRange(ls, B("CAST(")) : i += 5
                        Else
                            t.InsertRange(re + 1, B("AS text)")) : t.InsertRange(i + 1, B("CAST("))
                        End If
                    ElseIf IsBitLiteral(t(i + 1)) AndAlso ls >= 0 AndAlso IsBoolColumn(t.GetRange(ls, i - ls)) Then
                        t(i + 1) = BoolOf(t(i + 1))      ' a boolean column compared with, or set to, 0 or 1
                    ElseIf IsBitLiteral(t(i - 1)) AndAlso re >= 0 AndAlso IsBoolColumn(t.GetRange(i + 1, re - i)) Then
                        t(i - 1) = BoolOf(t(i - 1))
                    End If
                End If
            End If
            i += 1
        End While
    End Sub

    Private Shared Function IsBitLiteral(x As Tok) As Boolean
        Return x.Kind = TK.Num AndAlso (x.Text = "0" OrElse x.Text = "1")
    End Function
    Private Shared Function BoolOf(x As Tok) As Tok
        Return New Tok(TK.Word, If(x.Text = "1", "TRUE", "FALSE"))
    End Function
    ''' <summary>A boolean column, or COALESCE/ISNULL of one.</summary>
    Private Function IsBoolColumn(term As List(Of Tok)) As Boolean
        If term.Count > 3 AndAlso term(0).IsW("COALESCE", "ISNULL") AndAlso term(1).IsOp("(") Then
            Return IsBoolColumn(SplitArgs(term, 2, term.Count - 1)(0))
        End If
        Return term.Count > 0 AndAlso term.All(Function(x) x.IsName OrElse x.IsOp(".")) AndAlso ColumnType(term) = "boolean"
    End Function

    ''' <summary>INSERT (cols) VALUES (...): 0 or 1 into a boolean column become FALSE or TRUE.</summary>
    Private Sub InsertBits(t As List(Of Tok))
        Dim open = t.FindIndex(Function(x) x.IsOp("("))
        Dim values = FindTop(t, 0, Function(x) x.IsW("VALUES"))
        If open < 0 OrElse values < open OrElse Columns Is Nothing Then Return
        Dim st = If(t(1).IsW("INTO"), 2, 1)
        Dim cols = Columns(ChainText(t.GetRange(st, open - st)))
        If cols Is Nothing Then Return
        Dim names = SplitArgs(t, open + 1, Match(t, open)).Select(Function(a) If(a.Count > 0, a.Last().Text.ToLowerInvariant(), "")).ToList()
        Dim i = values + 1
        While i < t.Count AndAlso t(i).IsOp("(")
            Dim close = Match(t, i), k = 0, d = 0
            For j = i + 1 To close - 1
                If t(j).IsOp("(") Then d += 1
                If t(j).IsOp(")") Then d -= 1
                If d = 0 AndAlso t(j).IsOp(",") Then k += 1 : Continue For
                If d = 0 AndAlso IsBitLiteral(t(j)) AndAlso k < names.Count AndAlso (j = i + 1 OrElse t(j - 1).IsOp(",")) AndAlso
                   (j + 1 = close OrElse t(j + 1).IsOp(",")) AndAlso cols.Any(Function(c) c.Name = names(k) AndAlso c.Type = "boolean") Then t(j) = BoolOf(t(j))
            Next
            i = close + 1
            If i < t.Count AndAlso t(i).IsOp(",") Then i += 1
        End While
    End Sub

    Private Shared Function IsKeyword(x As Tok) As Boolean
        Return x.Kind = TK.Word AndAlso Not x.Bracketed AndAlso Keywords.Contains(x.U)
    End Function

    Private Shared Function TermStart(t As List(Of Tok), j As Integer) As Integer
        If t(j).IsOp(")") Then
            Dim d = 0
            For k = j To 0 Step -1
                If t(k).IsOp(")") Then d += 1
                If t(k).IsOp("(") Then
                    d -= 1
                    If d = 0 Then Return If(k > 0 AndAlso t(k - 1).Kind = TK.Word AndAlso (Not IsKeyword(t(k - 1)) OrElse t(k - 1).IsW("LEFT", "RIGHT")), k - 1, k)
                End If
            Next
            Return -1
        End If
        If t(j).IsW("END") Then
            Dim d = 0
            For k = j To 0 Step -1
                If t(k).IsW("END") Then d += 1
                If t(k).IsW("CASE") Then d -= 1
                If d = 0 Then Return k
            Next
            Return -1
        End If
        If t(j).Kind = TK.Op OrElse IsKeyword(t(j)) Then Return -1
        While j >= 2 AndAlso t(j - 1).IsOp(".") : j -= 2 : End While
        Return j
    End Function

    Private Shared Function TermEnd(t As List(Of Tok), j As Integer) As Integer
        If t(j).IsOp("(") Then Return Match(t, j)
        If t(j).IsW("CASE") Then
            Dim d = 0
            For k = j To t.Count - 1
                If t(k).IsW("CASE") Then d += 1
                If t(k).IsW("END") Then d -= 1
                If d = 0 Then Return k
            Next
            Return -1
        End If
        If t(j).IsW("LEFT", "RIGHT") AndAlso j + 1 < t.Count AndAlso t(j + 1).IsOp("(") Then Return Match(t, j + 1)
        If t(j).Kind = TK.Op OrElse IsKeyword(t(j)) Then Return -1
        If t(j).Kind = TK.Word AndAlso j + 1 < t.Count AndAlso t(j + 1).IsOp("(") Then Return Match(t, j + 1)
        While j + 2 < t.Count AndAlso t(j + 1).IsOp(".") : j += 2 : End While
        Return j
    End Function

    Private Shared ReadOnly StringFuncs As New HashSet(Of String)("CONCAT UPPER LOWER LTRIM RTRIM TRIM SUBSTRING SUBSTR LEFT RIGHT REPLACE TO_CHAR REPEAT LPAD RPAD TRANSLATE STRING_AGG INITCAP FORMAT SPLIT_PART".Split(" "c))
    Private Shared ReadOnly NumberFuncs As New HashSet(Of String)("SUM COUNT AVG ABS ROUND FLOOR CEILING LENGTH OCTET_LENGTH STRPOS POWER SQRT EXTRACT".Split(" "c))

    ''' <summary>1 for a string term, -1 for a number, 0 when unknown.</summary>
    Private Function Kind(term As List(Of Tok)) As Integer
        If term.Count = 0 Then Return 0
        Dim f = term(0)
        If term.Count = 1 Then
            If f.Kind = TK.Str Then Return 1
            If f.Kind = TK.Num Then Return -1
            If f.Kind = TK.Param Then Return If(ParamKind Is Nothing, 0, ParamKind(f.Text))
        End If
        If f.IsOp("(") Then
            Dim inner = term.GetRange(1, term.Count - 2)
            If FindTop(inner, 0, Function(x) x.IsOp("||")) >= 0 Then Return 1
            If inner.Count > 0 AndAlso (inner(0).IsW("CASE") OrElse TermEnd(inner, 0) = inner.Count - 1) Then Return Kind(inner)
            If FindTop(inner, 0, Function(x) x.IsOp("*") OrElse x.IsOp("/") OrElse x.IsOp("-")) >= 0 Then Return -1
            Return 0
        End If
        If f.IsW("CASE") Then
            For k = 0 To term.Count - 2
                If term(k).IsW("THEN", "ELSE") AndAlso term(k + 1).Kind = TK.Str Then Return 1
                If term(k).IsW("THEN", "ELSE") AndAlso term(k + 1).Kind = TK.Num Then Return -1
            Next
            Return 0
        End If
        If f.Kind = TK.Word AndAlso term.Count > 1 AndAlso term(1).IsOp("(") Then
            If StringFuncs.Contains(f.U) Then Return 1
            If NumberFuncs.Contains(f.U) Then Return -1
            If f.IsW("CAST") Then
                Dim asAt = term.FindLastIndex(Function(x) x.IsW("AS"))
                If asAt <= 0 OrElse asAt + 1 >= term.Count Then Return 0
                Dim ty = term(asAt + 1).U
                If {"VARCHAR", "CHAR", "TEXT", "CHARACTER"}.Contains(ty) Then Return 1
                Return If({"NUMERIC", "INTEGER", "BIGINT", "SMALLINT", "INT", "DOUBLE", "REAL"}.Contains(ty), -1, 0)
            End If
            If f.IsW("COALESCE") Then
                Return SplitArgs(term, 2, term.Count - 1).Select(Function(a) Kind(a)).FirstOrDefault(Function(k) k <> 0)
            End If
            Return 0
        End If
        If term.All(Function(x) x.IsName OrElse x.IsOp(".")) Then
            Dim ty = ColumnType(term)
            If ty Is Nothing Then Return 0
            If ty.StartsWith("char") OrElse ty.StartsWith("text") OrElse ty.StartsWith("citext") OrElse ty = "name" Then Return 1
            If ty.StartsWith("int") OrElse ty.StartsWith("bigint") OrElse ty.StartsWith("smallint") OrElse ty.StartsWith("numeric") OrElse
               ty.StartsWith("double") OrElse ty.StartsWith("real") OrElse ty = "money" Then Return -1
        End If
        Return 0
    End Function

    ''' <summary>The PostgreSQL type of a column reference (alias.column or column) of the statement's tables.</summary>
    Private Function ColumnType(chain As List(Of Tok)) As String
        If Columns Is Nothing Then Return Nothing
        Dim col = chain.Last().Text.ToLowerInvariant()
        Dim candidates = refs.Where(Function(r) r.Table IsNot Nothing)
        If chain.Count >= 3 Then
            Dim q = chain(chain.Count - 3).Text
            candidates = candidates.Where(Function(r) String.Equals(r.Name, q, StringComparison.OrdinalIgnoreCase))
        End If
        For Each r In candidates
            Dim cols = Columns(ChainText(r.Table))
            If cols Is Nothing Then Continue For
            For Each c In cols
                If c.Name = col Then Return c.Type
            Next
        Next
        Return Nothing
    End Function

    ' ---- rendering ----

    ''' <summary>The PostgreSQL text; bind gives the text for a parameter (its name and whether it is tested with IS [NOT] NULL).</summary>
    Public Shared Function Render(t As List(Of Tok), bind As Func(Of String, Boolean, String)) As String
        Dim sb As New StringBuilder
        For i = 0 To t.Count - 1
            Dim x = t(i)
            Dim wordy = Function(k As Tok) k.Kind <> TK.Op
            If sb.Length > 0 AndAlso (x.Space OrElse (i > 0 AndAlso wordy(t(i - 1)) AndAlso wordy(x))) Then sb.Append(" "c)
            Select Case x.Kind
                Case TK.Str : sb.Append("'").Append(x.Text.Replace("'", "''")).Append("'")
                Case TK.Quoted : sb.Append("""").Append(x.Text.Replace("""", """""")).Append("""")
                Case TK.Word
                    If x.Bracketed AndAlso (Not RegularExpressions.Regex.IsMatch(x.Text, "^[A-Za-z_][A-Za-z0-9_]*$") OrElse PgReserved.Contains(x.U)) Then
                        Dim name = If(PgReserved.Contains(x.U), x.Text.ToLowerInvariant(), x.Text)
                        sb.Append("""").Append(name.Replace("""", """""")).Append("""")
                    Else
                        sb.Append(x.Text)
                    End If
                Case TK.Param
                    Dim isNull = i + 1 < t.Count AndAlso t(i + 1).IsW("IS")
                    sb.Append(bind(x.Text, isNull))
                Case Else : sb.Append(x.Text)
            End Select
        Next
        Return sb.ToString()
    End Function
End Class
