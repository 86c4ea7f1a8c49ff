' calvaTix stand-in for Microsoft SQL Server: speaks TDS (as System.Data.SqlClient does) on 127.0.0.1
' and hands every statement to PostgreSQL through Npgsql, rewriting the T-SQL forms the program uses.
'
' Usage: dotnet SqlServer.dll [--port N] [--pg "Npgsql connection string"]
'   port: --port, else env CALVATIX_TDS_PORT, else 1433
'   PostgreSQL: --pg, else env CALVATIX_PG, else Host=127.0.0.1;Port=5432;Database=calvatix;Username=calvatix;Password=calvatix
'   env CALVATIX_TDS_LOG=1 logs every statement as received and as rewritten (to stderr).
' Prints "listening on 127.0.0.1:PORT" once ready.
'
' CONVENTIONS FOR THE DATABASE (db/)
' - Plain PostgreSQL SQL with unquoted (lower-case) identifiers, in the schemas dbo, acf, alm, ccp,
'   regrep, prov and logs. Each connection runs with search_path = dbo, public and DateStyle = ISO, DMY,
'   so T-SQL "dbo.X" and a bare "X" both find dbo.x; the other schemas are always named in the SQL.
' - Case-insensitive text comparison comes from the column types (citext), trailing-blank-insensitive
'   codes from char(n) (bpchar); the stand-in does not rewrite comparisons for them.
' - Result columns are reported as SQL Server types: boolean -> bit, smallint/int/bigint -> the same,
'   numeric/money -> decimal(38, s) (s = the largest scale among the values), float8/float4 -> float/real,
'   timestamp/timestamptz -> datetime, date -> date, time -> time, uuid -> uniqueidentifier,
'   bytea -> varbinary, everything else (text, varchar, citext, bpchar, json...) -> nvarchar.
'   Column names come back as the T-SQL wrote them (alias or column as written); for procedures, as
'   the function declares them (quoted names keep their case) or as its body writes them.
' - A stored procedure called by name (CommandType.StoredProcedure, or EXEC in a batch), e.g.
'   "acf.ABC_Odometros" or "ALM_SP_InvFisicos", is the PostgreSQL FUNCTION (or PROCEDURE) of the same
'   name in lower case (no schema: found through search_path, i.e. dbo). Its parameter names are the
'   SqlParameter names without "@", in lower case. The call uses named notation with only the
'   parameters the client sent (name => value), so DEFAULTs cover the rest. Values arrive as text of
'   unknown type (PostgreSQL converts them to the declared type), binary values as bytea.
'   It runs inside the client's transaction, or in a transaction of its own.
' - What a function gives back:
'     RETURNS TABLE(...) / SETOF x     one result set
'     RETURNS refcursor / SETOF refcursor   one result set per cursor, in order (several result sets)
'     RETURNS void                     no result set
'     a scalar                         a one-row result set
' - OUTPUT parameters (@iError, @msg ...): declare them OUT (or INOUT) with the same name. A function
'   with OUT parameters returns one row: each column named like an output SqlParameter becomes that
'   parameter's value; a column of type refcursor gives a result set (so "OUT ierror int, OUT msg text,
'   OUT rs refcursor" returns outputs and a result set); a column named return_value gives the return
'   status (RETURN_VALUE), which is 0 otherwise. A PROCEDURE works the same (CALL, OUT/INOUT args).
' - A table-valued parameter (SqlDbType.Structured): the column names are not on the wire, so declare
'   the argument as an array of a composite type (CREATE TYPE acf.t_campos AS (campo1 text, ...)) and
'   the TVP's columns fill its attributes by position (argument acf.t_campos[]). An argument of type
'   jsonb gets instead a json array with one array of the column values per row: [["a","b"],...].
'   Bit values arrive as 1/0, dates as ISO text, binary as \x hex text.
' - Flags (SQL Server bit): a boolean column reads back as bit (Boolean). The stand-in turns 0/1
'   compared with or assigned to a boolean column (=, <>, SET, INSERT VALUES, ISNULL/COALESCE) into
'   FALSE/TRUE; parameters arrive as '1'/'0', which PostgreSQL takes for a boolean. A smallint column
'   reads back as smallint (Int16), so VB code comparing it with True would see -1: prefer boolean.
'
' T-SQL rewritten (TSql.vb): @p -> $n; TOP n -> LIMIT n; ISNULL -> COALESCE; GETDATE() -> LOCALTIMESTAMP;
' + between strings -> || (decided by literals, parameter types and the catalog's column types); a text
' column compared with a number column compares as text, arithmetic on a text column casts it to
' numeric; [x] -> x or "x"; N'..' -> '..'; IIF -> CASE; COUNT -> int; LEN, YEAR/MONTH/DAY, DATEPART,
' DATEADD, DATEDIFF, CONVERT/CAST/TRY_CAST to SQL Server types, FORMAT (numeric C/N/F/D/P and date
' patterns, es cultures); WITH (NOLOCK) dropped; DELETE without FROM; UPDATE/DELETE alias ... FROM;
' INSERT without a column list (identity columns left out); @@IDENTITY/SCOPE_IDENTITY() -> lastval();
' DECLARE, SET @v, SELECT @v = ..., IF/ELSE, WHILE, BEGIN...END, SET NOCOUNT, PRINT, RETURN and EXEC
' run here, statement by statement. Inside a client transaction each statement runs under a
' savepoint, so an error leaves the transaction usable as in SQL Server.

Module Program
    Public PgConnectionString As String = "Host=127.0.0.1;Port=5432;Database=calvatix;Username=calvatix;Password=calvatix"
    Private logging As Boolean
    Private ReadOnly logLock As New Object

    Function Main(args As String()) As Integer
        Dim port = 1433
        If Environment.GetEnvironmentVariable("CALVATIX_TDS_PORT") <> "" Then port = CInt(Environment.GetEnvironmentVariable("CALVATIX_TDS_PORT"))
        If Environment.GetEnvironmentVariable("CALVATIX_PG") <> "" Then PgConnectionString = Environment.GetEnvironmentVariable("CALVATIX_PG")
        logging = Environment.GetEnvironmentVariable("CALVATIX_TDS_LOG") = "1"
        For i = 0 To args.Length - 2
            If args(i) = "--port" Then port = CInt(args(i + 1))
            If args(i) = "--pg" Then PgConnectionString = args(i + 1)
        Next
        Dim listener As New TcpListener(IPAddress.Loopback, port)
        listener.Start()
        Console.WriteLine("listening on 127.0.0.1:" & port)
        Console.Out.Flush()
        Do
            Dim client = listener.AcceptTcpClient()
            Dim t As New Thread(Sub() Call New TdsConnection(client).Run()) With {.IsBackground = True}
            t.Start()
        Loop
    End Function

    Public Sub Log(text As String)
        If Not logging Then Return
        SyncLock logLock
            Console.Error.WriteLine(text)
        End SyncLock
    End Sub
End Module
