' Stand-in for Microsoft SQL Server: a small server that speaks the server side of the TDS 7.x
' protocol (as published in [MS-TDS]) the way System.Data.SqlClient uses it, and runs every
' request on a local MariaDB through MySqlConnector.
'
' Usage: dotnet SqlServer.dll [port]      (port also from SQLSERVER_PORT, default 1433; listens on 127.0.0.1)
' MariaDB: MARIADB_SOCKET (a Unix socket) or MARIADB_HOST/MARIADB_PORT (default 127.0.0.1:3306);
' the LOGIN7 user and password are MariaDB's, the login's database selects the MariaDB database
' (MARIADB_DATABASE, default zenmerel, when the login names none). SQLSERVER_TRACE=1 logs every request.
'
' Conventions the project's db/*.sql files are written to:
' - Stored procedures: an RPC for Name, dbo.Name, dbo.[Name] or [dbo].[Name] becomes CALL Name(...).
'   The MariaDB parameter name is the T-SQL name without '@' (@fk_Group -> fk_Group), matched
'   case-insensitively; arguments are passed by name, parameters the caller leaves out get NULL.
'   OUT/INOUT parameters come back to the caller's output parameters (RETURNVALUE).
'   An OUT parameter named RETURN_VALUE becomes the procedure's return status.
'   A procedure whose COMMENT is 'tsql:<param>' gets that argument's T-SQL text translated (below)
'   before the call, for procedures that run SQL text handed to them (PREPARE ... EXECUTE).
'   In a procedure body a bare name that is also a parameter means the parameter: qualify columns.
' - UNIQUEIDENTIFIER is CHAR(36) in MariaDB (or UUID); such columns come back as UNIQUEIDENTIFIER,
'   so they hold GUIDs or NULL, never ''. BIT is BOOLEAN (a signed TINYINT) and comes back as bit, also
'   a computed one (db's AsBit()); other types map by their .NET type (see TdsType.ForColumn). In SQL text, = 'True' / = 'False' become = 1 / = 0, as SQL Server takes them.
' - SQL text (batches, sp_executesql) runs with sql_mode MSSQL and NO_BACKSLASH_ESCAPES, so [names]
'   and "names" work and 'C:\x' stays as written.
'   @Name parameters of sp_executesql become MariaDB user variables set from the typed values.
'   T-SQL forms translated (TSqlTranslator): dbo./[dbo]. prefixes, N'..', TOP n (as LIMIT), ISNULL,
'   GETDATE, GETUTCDATE, NEWID, LEN, DATALENGTH, CHARINDEX, SCOPE_IDENTITY/@@IDENTITY, @@ROWCOUNT,
'   string concatenation with +, CONVERT(type, x[, style]), CAST(x AS varchar/int/...), DATEADD,
'   DATEDIFF, DATEPART, WITH (NOLOCK), SET NOCOUNT/ANSI_NULLS/QUOTED_IDENTIFIER/DATEFORMAT,
'   DELETE without FROM, EXEC name args (a batch that is one EXEC calls the procedure as an RPC
'   does, arguments by position or @name = value), and the table function fn_Split(list, delimiter).

Module Program

    Sub Main(ByVal args As String())
        Dim port As Integer = 1433
        If args.Length > 0 Then
            port = Integer.Parse(args(0))
        ElseIf Environment.GetEnvironmentVariable("SQLSERVER_PORT") <> "" Then
            port = Integer.Parse(Environment.GetEnvironmentVariable("SQLSERVER_PORT"))
        End If
        Encoding.RegisterProvider(CodePagesEncodingProvider.Instance)

        Dim listener As New TcpListener(IPAddress.Loopback, port)
        listener.Start()
        Console.WriteLine("SQL Server stand-in listening on 127.0.0.1:" & port)
        Do
            Dim client As TcpClient = listener.AcceptTcpClient()
            Dim t As New Thread(Sub() Call New TdsSession(client).Run())
            t.IsBackground = True
            t.Start()
        Loop
    End Sub

End Module
