' calvaTix stand-in for Microsoft SQL Server: speaks TDS on 127.0.0.1 and hands the SQL to PostgreSQL.
' Engine.vb: runs the requests of one client connection on its PostgreSQL connection: T-SQL batches
' (with DECLARE/SET/IF/BEGIN...END run here), sp_executesql, procedures called by name, and
' transactions; turns PostgreSQL results into TDS tokens.

Friend Class Variable
    Public Name As String
    Public PgType As String        ' declared type of a DECLAREd variable; Nothing for a client parameter
    Public Value As Object
    Public Info As TypeInfo        ' the client's type of a parameter
    Public Output As Boolean
    Public Ordinal As Integer
End Class

Friend Class ResultSet
    Public Names As New List(Of String)
    Public PgTypes As New List(Of String)
    Public NetTypes As New List(Of Type)
    Public Rows As New List(Of Object())
End Class

''' <summary>An error to report as SQL Server would (number and message).</summary>
Friend Class SqlError
    Inherits Exception
    Public Number As Integer
    Public Sub New(number As Integer, message As String)
        MyBase.New(message) : Me.Number = number
    End Sub
End Class

Friend Class ReturnSignal
    Inherits Exception
End Class

Friend Class Engine
    Implements IDisposable

    Private ReadOnly pg As NpgsqlConnection
    Private tx As NpgsqlTransaction           ' the client's transaction (Transaction Manager requests)
    Private localTx As NpgsqlTransaction      ' wraps one procedure call outside a client transaction
    Private txId As Long
    Private noCount As Boolean
    Private rowCount As Long
    Private ReadOnly notices As New List(Of String)
    Private vars As Dictionary(Of String, Variable)
    Private w As TdsWriter
    Private inProc As Boolean
    Private columnCache As Dictionary(Of String, List(Of (Name As String, Type As String, Identity As Boolean)))

    Public Sub New(connectionString As String)
        pg = New NpgsqlConnection(connectionString)
        pg.Open()
        AddHandler pg.Notice, Sub(s, e) notices.Add(e.Notice.MessageText)
        Using cmd As New NpgsqlCommand("SET search_path TO dbo, public; SET DateStyle TO 'ISO, DMY'", pg)
            cmd.ExecuteNonQuery()
        End Using
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        pg.Dispose()
    End Sub

    ''' <summary>The reset-connection flag: a pooled connection starts again.</summary>
    Public Sub Reset(w As TdsWriter, keepTransaction As Boolean)
        ' Only the client transaction and NOCOUNT are reset here. Other session state on the
        ' PostgreSQL connection, such as temporary tables or settings, survives the reset, whereas
        ' SQL Server's reset-connection clears it.
        If tx IsNot Nothing AndAlso Not keepTransaction Then tx.Rollback() : tx = Nothing
        noCount = False
        w.EnvChangeBytes(18, {}, {})
    End Sub

    ' ---- Transaction Manager requests ----

    Public Sub TransactionRequest(w As TdsWriter, msg As Byte())
        Me.w = w
        Dim r As New TdsReader(msg)
        r.AllHeaders()
        Dim req = r.U16()
        ' transaction and savepoint names: a byte length in bytes, then UCS-2
        Dim tmName = Function() r.Ucs2(r.U8() \ 2)
        Try
            Select Case req
                Case 5 ' begin
                    Dim iso = r.U8()
                    BeginTx(iso)
                Case 7, 8 ' commit, rollback
                    Dim name = tmName()
                    If req = 8 AndAlso name <> "" AndAlso tx IsNot Nothing Then
                        tx.Rollback(name)
                    ElseIf tx IsNot Nothing Then
                        If req = 7 Then tx.Commit() Else tx.Rollback()
                        tx = Nothing
                        w.EnvChangeBytes(If(req = 7, 9, 10), {}, BitConverter.GetBytes(txId))
                    End If
                    If r.Remaining > 0 AndAlso (r.U8() And 1) <> 0 Then
                        Dim iso = r.U8()
                        BeginTx(iso)
                    End If
                Case 9 ' save
                    ' A save request with no open transaction does nothing in this stub, while SQL
                    ' Server reports an error for a savepoint outside a transaction.
                    tx?.Save(tmName())
                Case Else
                    ' Only begin, commit, rollback and save are handled. Other Transaction Manager
                    ' requests, such as propagating or promoting a distributed transaction, end in
                    ' error 8509 in this stub, while SQL Server serves them.
                    Throw New SqlError(8509, "Distributed transactions are not supported by the stand-in.")
            End Select
            w.Done(&HFD, 0, 0, 0)
        Catch ex As Exception
            WriteError(ex, Nothing)
            w.Done(&HFD, TdsWriter.DoneError, 0, 0)
        End Try
    End Sub

    Private Sub BeginTx(iso As Integer)
        ' Read uncommitted (1) falls through to ReadCommitted, so there are no dirty reads as SQL
        ' Server would allow at that level. Snapshot (5) is served by PostgreSQL's repeatable
        ' read.
        Dim level = Data.IsolationLevel.ReadCommitted
        Select Case iso
            Case 3, 5 : level = Data.IsolationLevel.RepeatableRead
            Case 4 : level = Data.IsolationLevel.Serializable
        End Select
        tx = pg.BeginTransaction(level)
        txId += 1
        w.EnvChangeBytes(8, BitConverter.GetBytes(txId), {})
    End Sub

    ' ---- requests ----

    Public Sub RunBatch(w As TdsWriter, sql As String)
        Me.w = w : inProc = False
        vars = New Dictionary(Of String, Variable)(StringComparer.OrdinalIgnoreCase)
        columnCache = New Dictionary(Of String, List(Of (Name As String, Type As String, Identity As Boolean)))
        Try
            ExecBatch(sql)
            If w.LastDone < 0 OrElse w.LastDone + 13 <> w.Buf.Length Then w.Done(&HFD, 0, 0, 0)
        Catch ex As Exception
            WriteError(ex, Nothing)
            w.Done(&HFD, TdsWriter.DoneError, 0, 0)
        End Try
    End Sub

    Public Sub RunRpc(w As TdsWriter, msg As Byte())
        Me.w = w : inProc = True
        Dim r As New TdsReader(msg)
        r.AllHeaders()
        While r.Remaining > 0
            Dim nameLen = r.U16()
            ' Of the procedure IDs a client may send instead of a name, only 10 is recognised. IDs
            ' that SQL Server answers, such as sp_prepare, sp_execute, sp_prepexec and the cursor
            ' procedures, become the name sp_unsupported, which goes through the name lookup and,
            ' unless such a function exists, ends in error 2812.
            Dim name = If(nameLen = &HFFFF, If(r.U16() = 10, "sp_executesql", "sp_unsupported"), r.Ucs2(nameLen))
            r.U16()
            vars = New Dictionary(Of String, Variable)(StringComparer.OrdinalIgnoreCase)
            columnCache = New Dictionary(Of String, List(Of (Name As String, Type As String, Identity As Boolean)))
            Dim prms As New List(Of Variable)
            Dim err As Exception = Nothing
            Try
                While r.Remaining > 0
                    Dim b = msg(r.Pos)
                    If b = &HFF OrElse b = &H80 OrElse b = &HFE Then r.U8() : Exit While
                    Dim pname = r.BVarChar()
                    Dim status = r.U8()
                    Dim ti = r.ReadTypeInfo()
                    prms.Add(New Variable With {.Name = pname, .Info = ti, .Value = r.ReadValue(ti), .Output = (status And 1) <> 0, .Ordinal = prms.Count})
                End While
            Catch ex As Exception
                err = ex : r.Pos = msg.Length
            End Try
            Dim returnStatus = 0
            Try
                If err IsNot Nothing Then Throw err
                If name.ToLowerInvariant().TrimStart("["c).Replace("sys.", "").StartsWith("sp_executesql") Then
                    For Each p In prms.Skip(2)
                        vars(p.Name) = p
                    Next
                    ExecBatch(CStr(prms(0).Value))
                Else
                    For Each p In prms
                        If p.Name <> "" Then vars(p.Name) = p
                    Next
                    returnStatus = CallProcedure(name, prms)
                End If
                w.U8(&H79) : w.I32(returnStatus)
                For Each p In prms.Where(Function(x) x.Output)
                    Dim ti = p.Info
                    w.U8(&HAC) : w.U16(p.Ordinal) : w.BVarChar(p.Name) : w.U8(1) : w.I32(0) : w.U16(1)
                    w.WriteTypeInfo(ti) : w.WriteValue(ti, p.Value)
                Next
                w.Done(&HFE, TdsWriter.DoneMore, 0, 0)
            Catch ex As Exception
                WriteError(ex, name)
                w.Done(&HFE, TdsWriter.DoneError Or TdsWriter.DoneMore, 0, 0)
            End Try
        End While
    End Sub

    Private Sub WriteError(ex As Exception, proc As String)
        FlushNotices()
        ' Any exception that is not a SqlError, and any PostgreSQL error whose SQLSTATE is not
        ' listed below, keeps 50000. That is the number SQL Server gives ad hoc RAISERROR
        ' messages, so a client cannot tell these errors apart by number.
        Dim number = 50000
        Dim text = ex.Message
        If TypeOf ex Is SqlError Then
            number = DirectCast(ex, SqlError).Number
        ElseIf TypeOf ex Is PostgresException Then
            Dim pe = DirectCast(ex, PostgresException)
            text = pe.MessageText & If(pe.Detail IsNot Nothing AndAlso pe.Detail <> "", " (" & pe.Detail & ")", "")
            Select Case pe.SqlState
                Case "23505" : number = 2627
                Case "23503" : number = 547
                Case "23502" : number = 515
                Case "42P01" : number = 208
                Case "42703" : number = 207
                Case "42883" : number = 2812
                Case "40P01" : number = 1205
                Case "22012" : number = 8134
                Case "42601" : number = 102
            End Select
        End If
        Program.Log("error: " & text)
        ' Every error is sent at severity 16, while SQL Server uses other severities for some
        ' errors, such as 13 for deadlock victim 1205.
        w.Message(True, number, 16, text, proc)
    End Sub

    Private Sub FlushNotices()
        For Each n In notices
            w.Message(False, 0, 0, n, Nothing)
        Next
        notices.Clear()
    End Sub

    ' ---- T-SQL batches ----

    Private Sub ExecBatch(sql As String)
        Dim units = SplitBatch(Tokenize(sql))
        Try
            Dim i = 0
            While i < units.Count
                i = ExecOne(units, i)
            End While
        Catch ex As ReturnSignal
        End Try
    End Sub

    Private Function ExecOne(units As List(Of List(Of Tok)), i As Integer) As Integer
        Dim u = units(i)
        Dim head = u(0)
        If head.IsW("BEGIN") AndAlso u.Count = 1 Then
            i += 1
            While i < units.Count AndAlso Not (units(i).Count = 1 AndAlso units(i)(0).IsW("END"))
                i = ExecOne(units, i)
            End While
            Return i + 1
        ElseIf head.IsW("IF") Then
            Dim cond = Condition(u.Skip(1).ToList())
            i = If(cond, ExecOne(units, i + 1), SkipOne(units, i + 1))
            If i < units.Count AndAlso units(i)(0).IsW("ELSE") Then
                i = If(cond, SkipOne(units, i + 1), ExecOne(units, i + 1))
            End If
            Return i
        ElseIf head.IsW("WHILE") Then
            ' BREAK and CONTINUE get no loop handling here, unlike in SQL Server. The loop ends
            ' only when the condition turns false, and only the single unit after WHILE is run
            ' each time.
            While Condition(u.Skip(1).ToList())
                ExecOne(units, i + 1)
            End While
            Return SkipOne(units, i + 1)
        ElseIf head.IsW("END", "ELSE") Then
            Return i + 1
        End If
        ExecStatement(u)
        Return i + 1
    End Function

    Private Function SkipOne(units As List(Of List(Of Tok)), i As Integer) As Integer
        If i >= units.Count Then Return i
        Dim head = units(i)(0)
        If head.IsW("BEGIN") AndAlso units(i).Count = 1 Then
            Dim depth = 0
            Do
                If units(i).Count = 1 AndAlso units(i)(0).IsW("BEGIN") Then depth += 1
                If units(i).Count = 1 AndAlso units(i)(0).IsW("END") Then depth -= 1
                i += 1
            Loop While depth > 0 AndAlso i < units.Count
            Return i
        ElseIf head.IsW("IF") Then
            i = SkipOne(units, i + 1)
            If i < units.Count AndAlso units(i)(0).IsW("ELSE") Then i = SkipOne(units, i + 1)
            Return i
        ElseIf head.IsW("WHILE") Then
            Return SkipOne(units, i + 1)
        End If
        Return i + 1
    End Function

    Private Function Condition(cond As List(Of Tok)) As Boolean
        Dim v = Scalar(cond, Nothing, True)
        Return v IsNot Nothing AndAlso Convert.ToInt32(v) = 1
    End Function

    ''' <summary>Evaluates an expression (or condition) with SELECT; Nothing when it gives no row.</summary>
    Private Function Scalar(expr As List(Of Tok), pgType As String, Optional isCondition As Boolean = False) As Object
        Dim q As List(Of Tok)
        If isCondition Then
            q = Tokenize("SELECT CASE WHEN") : q.AddRange(expr) : q.AddRange(Tokenize(" THEN 1 ELSE 0 END"))
        ElseIf pgType IsNot Nothing Then
            q = Tokenize("SELECT CAST((") : q.AddRange(expr) : q.AddRange(Tokenize(" ) AS " & pgType & ")"))
        Else
            q = Tokenize("SELECT") : q.AddRange(expr)
        End If
        Dim rs = Query(q)
        Return If(rs Is Nothing OrElse rs.Rows.Count = 0, Nothing, rs.Rows(0)(0))
    End Function

    Private Sub ExecStatement(u As List(Of Tok))
        Dim head = u(0)
        If head.IsW("DECLARE") Then
            Dim i = 1
            While i < u.Count
                Dim name = u(i).Text
                i += 1
                If i < u.Count AndAlso u(i).IsW("AS") Then i += 1
                Dim e = FindTop(u, i, Function(x) x.IsOp(",") OrElse x.IsOp("="))
                If e < 0 Then e = u.Count
                ' Table variables and cursors, which SQL Server accepts, are refused in this stub
                ' with error 50000.
                If u(i).IsW("TABLE", "CURSOR") Then Throw New SqlError(50000, "DECLARE " & u(i).Text & " is not supported by the stand-in.")
                Dim v As New Variable With {.Name = name, .PgType = Rewriter.MapType(u.GetRange(i, e - i))}
                i = e
                If i < u.Count AndAlso u(i).IsOp("=") Then
                    e = FindTop(u, i + 1, Function(x) x.IsOp(","))
                    If e < 0 Then e = u.Count
                    v.Value = Scalar(u.GetRange(i + 1, e - i - 1), v.PgType)
                    i = e
                End If
                vars(name) = v
                i += 1
            End While
        ElseIf head.IsW("SET") Then
            If u.Count > 2 AndAlso u(1).Kind = TK.Param AndAlso u(2).IsOp("=") Then
                Dim v = GetVar(u(1).Text)
                v.Value = Scalar(u.Skip(3).ToList(), v.PgType)
            ElseIf u.Count > 2 AndAlso u(1).IsW("NOCOUNT") Then
                noCount = u(2).IsW("ON")
            End If
        ElseIf head.IsW("PRINT") Then
            w.Message(False, 0, 0, Convert.ToString(Scalar(u.Skip(1).ToList(), Nothing)), Nothing)
        ElseIf head.IsW("RETURN") Then
            Throw New ReturnSignal
        ElseIf head.IsW("EXEC", "EXECUTE") Then
            ExecProcText(u)
        ElseIf head.IsW("SELECT") AndAlso u.Count > 2 AndAlso u(1).Kind = TK.Param AndAlso u(2).IsOp("=") Then
            AssignSelect(u)
        Else
            RunStatement(u)
        End If
    End Sub

    Private Function GetVar(name As String) As Variable
        Dim v As Variable = Nothing
        If vars.TryGetValue(name, v) Then Return v
        Throw New SqlError(137, "Must declare the scalar variable """ & name & """.")
    End Function

    ''' <summary>SELECT @a = x, @b = y FROM ...: the variables take the values of the last row.</summary>
    Private Sub AssignSelect(u As List(Of Tok))
        Dim e = FindTop(u, 1, Function(x) x.IsW("FROM", "WHERE", "GROUP", "ORDER", "HAVING", "UNION"))
        If e < 0 Then e = u.Count
        Dim q = Tokenize("SELECT"), targets As New List(Of Variable)
        For Each item In SplitArgs(u, 1, e)
            Dim v = GetVar(item(0).Text)
            targets.Add(v)
            If q.Count > 1 Then q.Add(New Tok(TK.Op, ","))
            If v.PgType IsNot Nothing Then
                q.AddRange(Tokenize("CAST((")) : q.AddRange(item.Skip(2)) : q.AddRange(Tokenize(") AS " & v.PgType & ")"))
            Else
                q.AddRange(item.Skip(2))
            End If
        Next
        q.AddRange(u.Skip(e))
        Dim rs = Query(q)
        If rs IsNot Nothing AndAlso rs.Rows.Count > 0 Then
            For k = 0 To targets.Count - 1
                targets(k).Value = rs.Rows.Last()(k)
            Next
        End If
        rowCount = If(rs Is Nothing, 0, rs.Rows.Count)
    End Sub

    ''' <summary>EXEC name [@p =] value [OUTPUT], ... inside a batch.</summary>
    Private Sub ExecProcText(u As List(Of Tok))
        Dim i = 1
        Dim retVar As Variable = Nothing
        If u.Count > 3 AndAlso u(1).Kind = TK.Param AndAlso u(2).IsOp("=") Then retVar = GetVar(u(1).Text) : i = 3
        Dim nameEnd = i + 1
        While nameEnd + 1 < u.Count AndAlso u(nameEnd).IsOp(".") : nameEnd += 2 : End While
        Dim name = String.Join(".", u.Skip(i).Take(nameEnd - i).Where(Function(x) Not x.IsOp(".")).Select(Function(x) x.Text))
        Dim prms As New List(Of Variable), back As New List(Of (Variable, Variable))
        For Each a In SplitArgs(u, nameEnd, u.Count)
            Dim p As New Variable With {.Ordinal = prms.Count}
            If a.Count > 2 AndAlso a(0).Kind = TK.Param AndAlso a(1).IsOp("=") Then p.Name = a(0).Text : a = a.Skip(2).ToList()
            If a.Count > 0 AndAlso a.Last().IsW("OUTPUT", "OUT") Then p.Output = True : a = a.Take(a.Count - 1).ToList()
            If a.Count = 1 AndAlso a(0).Kind = TK.Param AndAlso Not a(0).Text.StartsWith("@@") Then
                Dim src = GetVar(a(0).Text)
                p.Value = src.Value
                If p.Output Then back.Add((p, src))
            Else
                p.Value = Scalar(a, Nothing)
            End If
            prms.Add(p)
        Next
        Dim status = CallProcedure(name, prms)
        For Each pair In back
            pair.Item2.Value = pair.Item1.Value
        Next
        If retVar IsNot Nothing Then retVar.Value = status
    End Sub

    ' ---- statements run by PostgreSQL ----

    Private Function NewRewriter() As Rewriter
        Return New Rewriter With {
            .ParamKind = Function(n)
                             Dim v As Variable = Nothing
                             If Not vars.TryGetValue(n, v) Then Return 0
                             If v.PgType IsNot Nothing Then
                                 If v.PgType.StartsWith("varchar") OrElse v.PgType.StartsWith("char") OrElse v.PgType = "text" Then Return 1
                                 Return If(v.PgType.StartsWith("numeric") OrElse v.PgType.EndsWith("int") OrElse v.PgType = "integer" OrElse v.PgType = "double precision" OrElse v.PgType = "real", -1, 0)
                             End If
                             If TypeOf v.Value Is String OrElse (v.Info IsNot Nothing AndAlso v.Info.IsString) Then Return 1
                             If v.Value IsNot Nothing AndAlso (TypeOf v.Value Is Decimal OrElse TypeOf v.Value Is Double OrElse TypeOf v.Value Is Integer OrElse
                                TypeOf v.Value Is Long OrElse TypeOf v.Value Is Short OrElse TypeOf v.Value Is Single OrElse TypeOf v.Value Is Byte) Then Return -1
                             Return 0
                         End Function,
            .Columns = AddressOf TableColumns}
    End Function

    Private Function TableColumns(table As String) As List(Of (Name As String, Type As String, Identity As Boolean))
        Dim cols As List(Of (Name As String, Type As String, Identity As Boolean)) = Nothing
        If columnCache.TryGetValue(table, cols) Then Return cols
        Const sql = "SELECT a.attname::text, format_type(a.atttypid, a.atttypmod), " &
            "(a.attidentity <> '' OR a.attgenerated <> '' OR coalesce(pg_get_expr(d.adbin, d.adrelid), '') LIKE 'nextval(%') " &
            "FROM pg_attribute a LEFT JOIN pg_attrdef d ON d.adrelid = a.attrelid AND d.adnum = a.attnum " &
            "WHERE a.attrelid = to_regclass($1) AND a.attnum > 0 AND NOT a.attisdropped ORDER BY a.attnum"
        cols = New List(Of (Name As String, Type As String, Identity As Boolean))
        Using cmd As New NpgsqlCommand(sql, pg)
            cmd.Parameters.Add(New NpgsqlParameter With {.Value = table})
            Using rd = cmd.ExecuteReader()
                While rd.Read()
                    cols.Add((rd.GetString(0), rd.GetString(1), rd.GetBoolean(2)))
                End While
            End Using
        End Using
        If cols.Count = 0 Then cols = Nothing
        columnCache(table) = cols
        Return cols
    End Function

    ''' <summary>Gives the PostgreSQL text of a parameter reference, adding its value to prms.</summary>
    Private Function Bind(name As String, isNullTest As Boolean, prms As List(Of NpgsqlParameter)) As String
        Select Case name.ToUpperInvariant()
            Case "@@ROWCOUNT" : Return rowCount.ToString()
            ' @@ERROR is always 0 here, while SQL Server gives the number of the error raised by
            ' the previous statement.
            Case "@@ERROR" : Return "0"
            ' This reflects only the client's Transaction Manager transaction. It is 0 or 1 with
            ' no nesting count as in SQL Server, and it stays 0 inside the local transaction that
            ' wraps a procedure call.
            Case "@@TRANCOUNT" : Return If(tx Is Nothing, "0", "1")
            ' @@SPID and @@VERSION give PostgreSQL's backend process id and version text, not SQL
            ' Server's session id and version string.
            Case "@@SPID" : Return "pg_backend_pid()"
            Case "@@VERSION" : Return "version()"
        End Select
        Dim v = GetVar(name)
        Dim p = ToNpgsql(v.Value)
        prms.Add(p)
        Dim text = "$" & prms.Count
        If v.PgType IsNot Nothing Then Return text & "::" & v.PgType
        If isNullTest AndAlso p.NpgsqlDbType = NpgsqlDbType.Unknown Then Return text & "::text"
        Return text
    End Function

    ''' <summary>A value as a PostgreSQL parameter: text of unknown type (PostgreSQL infers it), or bytea.</summary>
    Private Shared Function ToNpgsql(value As Object) As NpgsqlParameter
        If value Is Nothing OrElse TypeOf value Is DBNull Then Return New NpgsqlParameter With {.NpgsqlDbType = NpgsqlDbType.Unknown, .Value = DBNull.Value}
        If TypeOf value Is Byte() Then Return New NpgsqlParameter With {.NpgsqlDbType = NpgsqlDbType.Bytea, .Value = value}
        Return New NpgsqlParameter With {.NpgsqlDbType = NpgsqlDbType.Unknown, .Value = PgText(value)}
    End Function

    Private Shared Function PgText(v As Object) As String
        If TypeOf v Is Date Then Return DirectCast(v, Date).ToString("yyyy-MM-dd HH:mm:ss.ffffff")
        If TypeOf v Is DateTimeOffset Then Return DirectCast(v, DateTimeOffset).ToString("yyyy-MM-dd HH:mm:ss.ffffffzzz")
        If TypeOf v Is TimeSpan Then Return DirectCast(v, TimeSpan).ToString("c")
        If TypeOf v Is Double Then Return DirectCast(v, Double).ToString("R", Globalization.CultureInfo.InvariantCulture)
        If TypeOf v Is Single Then Return DirectCast(v, Single).ToString("R", Globalization.CultureInfo.InvariantCulture)
        Return TdsWriter.ToText(v)
    End Function

    ''' <summary>Rewrites and runs one statement without writing its result.</summary>
    Private Function Query(stmt As List(Of Tok)) As ResultSet
        Dim prms As New List(Of NpgsqlParameter)
        Dim sql = Rewriter.Render(NewRewriter().Translate(stmt), Function(n, isNull) Bind(n, isNull, prms))
        Return Execute(sql, prms, stmt).Item1
    End Function

    ''' <summary>Rewrites and runs one statement, writing its result set and DONE token.</summary>
    Private Sub RunStatement(stmt As List(Of Tok))
        Dim prms As New List(Of NpgsqlParameter)
        Dim sql = Rewriter.Render(NewRewriter().Translate(stmt), Function(n, isNull) Bind(n, isNull, prms))
        Dim res = Execute(sql, prms, stmt)
        Dim curCmd = CurCmdOf(sql)
        If res.Item1 IsNot Nothing Then
            WriteResult(res.Item1, SelectNames(stmt), stmt)
            rowCount = res.Item1.Rows.Count
            WriteDone(If(curCmd = 0, &HC1, curCmd), rowCount, True)
        Else
            rowCount = Math.Max(res.Item2, 0)
            WriteDone(curCmd, res.Item2, res.Item2 >= 0)
        End If
    End Sub

    Private Sub WriteDone(curCmd As Integer, rows As Long, counted As Boolean)
        Dim status = TdsWriter.DoneMore Or If(counted AndAlso Not (noCount AndAlso curCmd <> &HC1), TdsWriter.DoneCount, 0)
        w.Done(If(inProc, &HFF, &HFD), status, curCmd, Math.Max(rows, 0))
    End Sub

    Private Shared Function CurCmdOf(sql As String) As Integer
        Dim first = sql.TrimStart().Split({" "c, "("c, vbLf(0), vbTab(0)}, 2)(0).ToUpperInvariant()
        Select Case first
            Case "SELECT", "WITH", "VALUES" : Return &HC1
            Case "INSERT" : Return &HC3
            Case "DELETE" : Return &HC4
            Case "UPDATE" : Return &HC5
        End Select
        Return 0
    End Function

    ''' <summary>Runs PostgreSQL text; inside a client transaction each statement has its own savepoint,
    ''' so that an error leaves the transaction usable as in SQL Server.</summary>
    Private Function Execute(sql As String, prms As List(Of NpgsqlParameter), Optional source As List(Of Tok) = Nothing) As (ResultSet, Long)
        Program.Log(If(source IsNot Nothing, "T-SQL: " & Rewriter.Render(source, Function(n, b) n) & vbLf & "    PG: ", "PG: ") & sql)
        Dim useSavepoint = tx IsNot Nothing
        If useSavepoint Then tx.Save("tds_stmt")
        Dim rs As ResultSet = Nothing, affected As Long = -1
        Try
            Using cmd As New NpgsqlCommand(sql, pg)
                cmd.CommandTimeout = 0
                cmd.Parameters.AddRange(prms.ToArray())
                Using rd = cmd.ExecuteReader()
                    If rd.FieldCount > 0 Then
                        rs = New ResultSet
                        For i = 0 To rd.FieldCount - 1
                            rs.Names.Add(rd.GetName(i)) : rs.PgTypes.Add(rd.GetDataTypeName(i)) : rs.NetTypes.Add(rd.GetFieldType(i))
                        Next
                        While rd.Read()
                            Dim row(rd.FieldCount - 1) As Object
                            For i = 0 To rd.FieldCount - 1
                                If Not rd.IsDBNull(i) Then row(i) = rd.GetValue(i)
                            Next
                            rs.Rows.Add(row)
                        End While
                    End If
                    affected = rd.RecordsAffected
                End Using
            End Using
            If useSavepoint Then tx.Release("tds_stmt")
        Catch ex As Exception When useSavepoint
            Try
                tx.Rollback("tds_stmt")
            Catch
            End Try
            Throw
        End Try
        FlushNotices()
        Return (rs, affected)
    End Function

    ' ---- results ----

    Private Sub WriteResult(rs As ResultSet, names As List(Of String), source As List(Of Tok))
        Dim n = rs.Names.Count
        If names Is Nothing OrElse names.Count <> n Then
            names = New List(Of String)
            For Each nm In rs.Names
                If nm = "?column?" Then names.Add("") : Continue For
                names.Add(WrittenName(source, nm))
            Next
        End If
        Dim types As New List(Of TypeInfo)
        w.U8(&H81) : w.U16(n)
        For i = 0 To n - 1
            Dim ti = TypeFor(rs, i)
            types.Add(ti)
            w.I32(0) : w.U16(1) : w.WriteTypeInfo(ti) : w.BVarChar(names(i))
        Next
        For Each row In rs.Rows
            w.U8(&HD2)
            Dim bitmap((n + 7) \ 8 - 1) As Byte
            For i = 0 To n - 1
                If row(i) Is Nothing Then bitmap(i \ 8) = CByte(bitmap(i \ 8) Or (1 << (i Mod 8)))
            Next
            w.Raw(bitmap)
            For i = 0 To n - 1
                If row(i) IsNot Nothing Then w.WriteValue(types(i), ColumnValue(types(i), row(i)))
            Next
        Next
    End Sub

    ''' <summary>A lower-case PostgreSQL name as the source text writes it: preferably as an alias (after AS).</summary>
    Private Shared Function WrittenName(source As List(Of Tok), nm As String) As String
        ' PostgreSQL folds unquoted names to lower case, so the name is matched back to the source
        ' text. A name the text does not contain stays lower case, whereas SQL Server returns the
        ' case in which the column or alias was written.
        If source Is Nothing Then Return nm
        Dim found As String = Nothing
        For k = 0 To source.Count - 1
            Dim x = source(k)
            If Not x.IsName OrElse Not String.Equals(x.Text, nm, StringComparison.OrdinalIgnoreCase) Then Continue For
            If k > 0 AndAlso source(k - 1).IsW("AS") Then Return x.Text
            If found Is Nothing Then found = x.Text
        Next
        Return If(found, nm)
    End Function

    Private Shared Function ColumnValue(ti As TypeInfo, v As Object) As Object
        If ti.Type = NVarChar AndAlso Not TypeOf v Is String Then
            If TypeOf v Is Array AndAlso Not TypeOf v Is Byte() Then Return "{" & String.Join(",", DirectCast(v, Array).Cast(Of Object)().Select(Function(x) TdsWriter.ToText(x))) & "}"
            Return TdsWriter.ToText(v)
        End If
        Return v
    End Function

    ''' <summary>The SQL Server type of a PostgreSQL result column.</summary>
    Private Shared Function TypeFor(rs As ResultSet, i As Integer) As TypeInfo
        ' Types are chosen from the .NET type and the returned values, not from a declared column
        ' type as SQL Server reports them. Timestamps with or without zone become datetime.
        ' Decimals become decimal(38, s) with s taken from the largest scale present. Any other
        ' type becomes nvarchar(4000), or nvarchar(max) once a value passes 4000 characters.
        Dim t = rs.NetTypes(i), pgt = rs.PgTypes(i)
        Dim values = rs.Rows.Select(Function(r) r(i)).Where(Function(v) v IsNot Nothing)
        If t Is GetType(Boolean) Then Return New TypeInfo(BitN, 1)
        If t Is GetType(Byte) Then Return New TypeInfo(IntN, 1)
        If t Is GetType(Short) Then Return New TypeInfo(IntN, 2)
        If t Is GetType(Integer) Then Return New TypeInfo(IntN, 4)
        If t Is GetType(Long) OrElse t Is GetType(UInteger) Then Return New TypeInfo(IntN, 8)
        If t Is GetType(Double) Then Return New TypeInfo(FltN, 8)
        If t Is GetType(Single) Then Return New TypeInfo(FltN, 4)
        If t Is GetType(Guid) Then Return New TypeInfo(GuidN, 16)
        If t Is GetType(Date) OrElse t Is GetType(DateTimeOffset) Then Return If(pgt = "date", New TypeInfo(DateN), New TypeInfo(DateTimN, 8))
        If t Is GetType(TimeSpan) AndAlso pgt.StartsWith("time") Then Return New TypeInfo(TimeN, 0, 0, 7)
        If t Is GetType(Decimal) Then
            Dim scale = 0, intDigits = 1
            For Each v In values
                Dim d = DirectCast(v, Decimal)
                scale = Math.Max(scale, (Decimal.GetBits(d)(3) >> 16) And &HFF)
                intDigits = Math.Max(intDigits, Decimal.Truncate(Math.Abs(d)).ToString(Globalization.CultureInfo.InvariantCulture).Length)
            Next
            ' The scale leaves every value within the 28 digits that the client's Decimal holds.
            Return New TypeInfo(DecimalN, 17, 38, CByte(Math.Max(0, Math.Min(scale, 28 - intDigits))))
        End If
        If t Is GetType(Byte()) Then
            Return New TypeInfo(BigVarBinary, If(values.Any(Function(v) DirectCast(v, Byte()).Length > 8000), &HFFFF, 8000))
        End If
        Return New TypeInfo(NVarChar, If(values.Any(Function(v) TdsWriter.ToText(v).Length > 4000), &HFFFF, 8000))
    End Function

    ' ---- procedures called by name ----

    ''' <summary>
    ''' Calls the PostgreSQL function or procedure of the same name (lower case) with the parameters
    ''' in named notation; returns the return status.
    ''' </summary>
    Private Function CallProcedure(name As String, prms As List(Of Variable)) As Integer
        Dim parts = name.Split("."c).Select(Function(p) p.Trim("["c, "]"c, """"c).ToLowerInvariant()).ToList()
        Dim proc = parts.Last(), schema = If(parts.Count > 1, parts(parts.Count - 2), "")
        Const sql = "SELECT p.prokind::text, p.proretset, p.prorettype::regtype::text, coalesce(p.proargnames, '{}')::text[], " &
            "coalesce(p.proargmodes::text[], '{}'), coalesce(p.proallargtypes, p.proargtypes::oid[])::oid[], p.prosrc, n.nspname::text " &
            "FROM pg_proc p JOIN pg_namespace n ON n.oid = p.pronamespace " &
            "WHERE p.proname = $1 AND CASE WHEN $2 = '' THEN n.nspname = ANY(current_schemas(false)) ELSE n.nspname = $2 END " &
            "ORDER BY array_position(current_schemas(false), n.nspname::name)"
        Dim kind As String = Nothing, retset = False, rettype = "", argNames As String() = Nothing, modes As String() = Nothing
        Dim argTypes As UInteger() = Nothing, body = "", nsp = ""
        Using cmd As New NpgsqlCommand(sql, pg)
            cmd.Parameters.Add(New NpgsqlParameter With {.Value = proc})
            cmd.Parameters.Add(New NpgsqlParameter With {.Value = schema})
            Using rd = cmd.ExecuteReader()
                If rd.Read() Then
                    kind = rd.GetString(0) : retset = rd.GetBoolean(1) : rettype = rd.GetString(2)
                    argNames = rd.GetFieldValue(Of String())(3) : modes = rd.GetFieldValue(Of String())(4)
                    argTypes = rd.GetFieldValue(Of UInteger())(5) : body = rd.GetString(6) : nsp = rd.GetString(7)
                End If
            End Using
        End Using
        If kind Is Nothing Then Throw New SqlError(2812, "Could not find stored procedure '" & name & "'.")
        Dim modeOf = Function(k As Integer) If(modes.Length > k, modes(k), "i")
        Dim args As New List(Of String), npg As New List(Of NpgsqlParameter), passed As New HashSet(Of Integer)
        Dim positional = 0
        For Each p In prms
            Dim argName = If(p.Name, "").TrimStart("@"c).ToLowerInvariant()
            Dim k = If(argName = "", -1, Array.FindIndex(argNames, Function(a) a.ToLowerInvariant() = argName))
            If argName = "" Then
                ' EXEC with values by position: the n-th input argument
                Dim count = -1
                For j = 0 To argTypes.Length - 1
                    If modeOf(j) = "i" OrElse modeOf(j) = "b" Then count += 1
                    If count = positional Then k = j : Exit For
                Next
                positional += 1
                If k < 0 Then Throw New SqlError(8144, "Procedure or function " & name & " has too many arguments specified.")
                argName = argNames(k)
            End If
            If k < 0 Then
                If p.Output Then Continue For
                Throw New SqlError(8145, "@" & argName & " is not a parameter for procedure " & name & ".")
            End If
            passed.Add(k)
            Dim mode = modeOf(k)
            If mode = "o" Then
                If kind = "p" Then args.Add(Q(argName) & " => NULL")
                Continue For
            End If
            If TypeOf p.Value Is List(Of Object()) Then
                args.Add(Q(argName) & " => " & TvpArgument(p, argTypes(k), npg))
            Else
                npg.Add(ToNpgsql(p.Value))
                args.Add(Q(argName) & " => $" & npg.Count)
            End If
        Next
        If kind = "p" Then
            For k = 0 To argTypes.Length - 1
                If modeOf(k) = "o" AndAlso Not passed.Contains(k) Then args.Add(Q(argNames(k)) & " => NULL")
            Next
        End If
        Dim callSql = If(kind = "p", "CALL ", "SELECT * FROM ") & Q(nsp) & "." & Q(proc) & "(" & String.Join(", ", args) & ")"
        Dim source = Tokenize(body)
        Dim own = tx Is Nothing
        If own Then localTx = pg.BeginTransaction()
        Dim status = 0
        Try
            Dim rs = Execute(callSql, npg).Item1
            Dim hasOut = modes.Any(Function(m) m = "o" OrElse m = "b")
            If kind = "p" OrElse (Not retset AndAlso hasOut) Then
                ' one row of output values: refcursors give result sets, return_value the status
                If rs IsNot Nothing AndAlso rs.Rows.Count > 0 Then
                    For c = 0 To rs.Names.Count - 1
                        Dim v = rs.Rows(0)(c)
                        Dim cname = rs.Names(c)
                        If rs.PgTypes(c) = "refcursor" Then
                            If v IsNot Nothing Then FetchCursor(CStr(v), source)
                        ElseIf cname = "return_value" OrElse cname = "returnvalue" Then
                            status = If(v Is Nothing, 0, Convert.ToInt32(v))
                        Else
                            Dim target = prms.FirstOrDefault(Function(x) x.Output AndAlso If(x.Name, "").TrimStart("@"c).ToLowerInvariant() = cname)
                            If target IsNot Nothing Then target.Value = v
                        End If
                    Next
                End If
            ElseIf rettype = "refcursor" Then
                For Each row In rs.Rows
                    If row(0) IsNot Nothing Then FetchCursor(CStr(row(0)), source)
                Next
            ElseIf rettype <> "void" AndAlso rs IsNot Nothing Then
                WriteResult(rs, Nothing, source)
                WriteDone(&HC1, rs.Rows.Count, True)
            End If
            If own Then localTx.Commit()
        Catch
            If own Then
                Try
                    localTx.Rollback()
                Catch
                End Try
            End If
            Throw
        Finally
            If own Then localTx.Dispose() : localTx = Nothing
        End Try
        Return status
    End Function

    Private Sub FetchCursor(cursor As String, source As List(Of Tok))
        Dim rs = Execute("FETCH ALL FROM " & Q(cursor), New List(Of NpgsqlParameter)).Item1
        If rs Is Nothing Then Return
        WriteResult(rs, Nothing, source)
        WriteDone(&HC1, rs.Rows.Count, True)
        Execute("CLOSE " & Q(cursor), New List(Of NpgsqlParameter))
    End Sub

    ''' <summary>
    ''' A table-valued parameter: for an argument of an array of a composite type, an array of that type
    ''' (the TVP columns taken by position as the type's attributes); otherwise a json array with one
    ''' array of column values per row.
    ''' </summary>
    Private Function TvpArgument(p As Variable, argType As UInteger, npg As List(Of NpgsqlParameter)) As String
        Dim rows = DirectCast(p.Value, List(Of Object()))
        Dim elemType As String = Nothing, attrs As New List(Of String)
        Using cmd As New NpgsqlCommand("SELECT e.oid::regtype::text, a.attname::text FROM pg_type t JOIN pg_type e ON e.oid = t.typelem " &
                                       "JOIN pg_attribute a ON a.attrelid = e.typrelid AND a.attnum > 0 AND NOT a.attisdropped " &
                                       "WHERE t.oid = $1 ORDER BY a.attnum", pg)
            cmd.Parameters.Add(New NpgsqlParameter With {.Value = argType, .NpgsqlDbType = NpgsqlDbType.Oid})
            Using rd = cmd.ExecuteReader()
                While rd.Read()
                    elemType = rd.GetString(0) : attrs.Add(rd.GetString(1))
                End While
            End Using
        End Using
        Dim json As New StringBuilder("[")
        For r = 0 To rows.Count - 1
            If r > 0 Then json.Append(","c)
            json.Append(If(elemType IsNot Nothing, "{", "["))
            For c = 0 To rows(r).Length - 1
                If elemType IsNot Nothing AndAlso c >= attrs.Count Then Exit For
                If c > 0 Then json.Append(","c)
                If elemType IsNot Nothing Then json.Append(System.Text.Json.JsonSerializer.Serialize(attrs(c))).Append(":"c)
                json.Append(JsonValue(rows(r)(c)))
            Next
            json.Append(If(elemType IsNot Nothing, "}", "]"))
        Next
        json.Append("]"c)
        npg.Add(New NpgsqlParameter With {.NpgsqlDbType = NpgsqlDbType.Text, .Value = json.ToString()})
        If elemType IsNot Nothing Then Return "ARRAY(SELECT x FROM jsonb_populate_recordset(NULL::" & elemType & ", $" & npg.Count & "::jsonb) x)"
        Return "$" & npg.Count & "::jsonb"
    End Function

    Private Shared Function JsonValue(v As Object) As String
        If v Is Nothing Then Return "null"
        If TypeOf v Is Boolean Then Return If(CBool(v), "1", "0")
        If TypeOf v Is Byte() Then Return System.Text.Json.JsonSerializer.Serialize("\x" & Convert.ToHexString(DirectCast(v, Byte())))
        If TypeOf v Is String OrElse TypeOf v Is Date OrElse TypeOf v Is DateTimeOffset OrElse TypeOf v Is Guid OrElse TypeOf v Is TimeSpan Then
            Return System.Text.Json.JsonSerializer.Serialize(PgText(v))
        End If
        Return PgText(v)
    End Function

    ''' <summary>
    ''' Names are quoted, so they are matched exactly as given. This is why CallProcedure
    ''' lower-cases them first, to reach functions created with unquoted names.
    ''' </summary>
    Private Shared Function Q(ident As String) As String
        Return """" & ident.Replace("""", """""") & """"
    End Function
End Class
