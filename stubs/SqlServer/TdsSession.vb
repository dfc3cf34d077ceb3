' Stand-in for SQL Server: one client connection. Reads TDS messages (PRELOGIN, LOGIN7, SQL batch,
' RPC, attention), runs them on a MariaDB connection of its own and answers with TDS tokens.

Public Class TdsSession

    Private Class RpcParam
        Public Name As String
        Public Status As Integer
        Public Type As TdsType
        Public Value As Object

        Public ReadOnly Property BareName As String
            Get
                Return Name.TrimStart("@"c)
            End Get
        End Property

        Public ReadOnly Property IsOutput As Boolean
            Get
                Return (Status And 1) <> 0
            End Get
        End Property
    End Class

    Private Const DoneMore As Integer = &H1
    Private Const DoneError As Integer = &H2
    Private Const DoneCount As Integer = &H10
    Private Const DoneAttn As Integer = &H20
    Private Const TokenDone As Integer = &HFD
    Private Const TokenDoneProc As Integer = &HFE
    Private Const TokenDoneInProc As Integer = &HFF
    Private Const CmdSelect As Integer = &HC1

    Private Shared ReadOnly Trace As Boolean = Environment.GetEnvironmentVariable("SQLSERVER_TRACE") = "1"
    Private Shared _nextSpid As Integer = 50

    Private ReadOnly _client As TcpClient
    Private ReadOnly _stream As NetworkStream
    Private ReadOnly _out As New TdsWriter()
    Private ReadOnly _spid As Integer
    Private _packetSize As Integer = 4096
    Private _tdsVersion As UInteger = &H74000004UI
    Private _lastDone As Integer = -1
    Private _db As MySqlConnection
    Private ReadOnly _inbox As New System.Collections.Concurrent.BlockingCollection(Of KeyValuePair(Of Integer, Byte()))
    Private _pendingAttention As Integer
    Private _running As MySqlCommand

    Public Sub New(ByVal client As TcpClient)
        _client = client
        _client.NoDelay = True
        _stream = client.GetStream()
        _spid = Interlocked.Increment(_nextSpid)
    End Sub

    Private ReadOnly Property Tds72 As Boolean
        Get
            Return (_tdsVersion >> 24) >= &H72
        End Get
    End Property

    Public Sub Run()
        Dim reader As New Thread(AddressOf ReadLoop)
        reader.IsBackground = True
        reader.Start()
        Try
            For Each message As KeyValuePair(Of Integer, Byte()) In _inbox.GetConsumingEnumerable()
                Dim type As Integer = message.Key
                Dim data As Byte() = message.Value
                If type <> &H6 AndAlso Volatile.Read(_pendingAttention) > 0 Then Continue For ' cancelled before it ran
                Select Case type
                    Case &H12 : PreLogin()
                    Case &H10
                        If Not Login(data) Then Exit For
                    Case &H1 : SqlBatch(data)
                    Case &H3 : Rpc(data)
                    Case &H6
                        Interlocked.Decrement(_pendingAttention)
                        WriteDone(TokenDone, DoneAttn, 0, 0)
                    Case Else
                        ' Message types this stub does not handle get only error 50000 and a DONE
                        ' with the error bit set. These include bulk load and transaction manager
                        ' requests, which SQL Server accepts.
                        WriteError(50000, "The SQL Server stand-in does not handle TDS message type 0x" & type.ToString("X2") & ".")
                        WriteDone(TokenDone, DoneError, 0, 0)
                End Select
                Flush()
            Next
        Catch ex As IOException
        Catch ex As Exception
            Console.Error.WriteLine("session " & _spid & ": " & ex.ToString())
        Finally
            If _db IsNot Nothing Then _db.Dispose()
            _client.Close()
        End Try
    End Sub

    ''' <summary>Reads the client's messages while the session runs them, so that an attention
    ''' cancels the statement MariaDB is running (KILL QUERY through MySqlCommand.Cancel).</summary>
    Private Sub ReadLoop()
        Try
            Do
                Dim type As Integer
                Dim data As Byte() = ReadMessage(type)
                If data Is Nothing Then Exit Do
                If type = &H6 Then
                    Interlocked.Increment(_pendingAttention)
                    CancelRunning()
                End If
                _inbox.Add(New KeyValuePair(Of Integer, Byte())(type, data))
            Loop
        Catch ex As Exception
        Finally
            CancelRunning()
            _inbox.CompleteAdding()
        End Try
    End Sub

    Private Sub CancelRunning()
        Dim cmd As MySqlCommand = _running
        If cmd Is Nothing Then Return
        Try
            cmd.Cancel()
        Catch ex As Exception
        End Try
    End Sub

#Region "Packets"

    ''' <summary>Reads the packets of one message until end-of-message; Nothing when the client closed.</summary>
    Private Function ReadMessage(ByRef type As Integer) As Byte()
        Dim ms As New MemoryStream()
        Dim header(7) As Byte
        Do
            If Not ReadExactly(header, 8) Then Return Nothing
            type = header(0)
            Dim length As Integer = (CInt(header(2)) << 8) Or header(3)
            Dim body(length - 9) As Byte
            If length > 8 AndAlso Not ReadExactly(body, length - 8) Then Return Nothing
            ms.Write(body, 0, body.Length)
            If (header(1) And 1) <> 0 Then Exit Do
        Loop
        Return ms.ToArray()
    End Function

    Private Function ReadExactly(ByVal buffer As Byte(), ByVal count As Integer) As Boolean
        Dim done As Integer = 0
        While done < count
            Dim n As Integer = _stream.Read(buffer, done, count - done)
            If n <= 0 Then Return False
            done += n
        End While
        Return True
    End Function

    ''' <summary>Sends what was written as one tabular-result message; the last DONE token ends it.</summary>
    Private Sub Flush()
        If _out.Length = 0 Then Return
        Dim data As Byte() = _out.ToArray()
        If _lastDone >= 0 Then data(_lastDone) = CByte(data(_lastDone) And Not DoneMore)
        _out.Clear()
        _lastDone = -1
        Dim offset As Integer = 0
        Dim packetId As Integer = 1
        Do
            Dim chunk As Integer = Math.Min(_packetSize - 8, data.Length - offset)
            Dim last As Boolean = offset + chunk >= data.Length
            Dim packet(chunk + 7) As Byte
            packet(0) = 4
            packet(1) = CByte(If(last, 1, 0))
            packet(2) = CByte((chunk + 8) >> 8)
            packet(3) = CByte((chunk + 8) And &HFF)
            packet(4) = CByte(_spid >> 8)
            packet(5) = CByte(_spid And &HFF)
            packet(6) = CByte(packetId And &HFF)
            Array.Copy(data, offset, packet, 8, chunk)
            _stream.Write(packet, 0, packet.Length)
            offset += chunk
            packetId += 1
            If last Then Exit Do
        Loop
    End Sub

#End Region

#Region "Tokens"

    Private Sub WriteDone(ByVal token As Integer, ByVal status As Integer, ByVal curCmd As Integer, ByVal count As Long)
        _out.U8(token)
        _lastDone = _out.Length
        _out.U16(status Or DoneMore)
        _out.U16(curCmd)
        If Tds72 Then _out.I64(count) Else _out.I32(CInt(count))
    End Sub

    Private Sub WriteError(ByVal number As Integer, ByVal message As String, Optional ByVal severity As Integer = 16, Optional ByVal procName As String = "")
        Dim b As New TdsWriter()
        b.I32(number)
        b.U8(1)
        b.U8(severity)
        b.UsVarChar(message)
        b.BVarChar(Environment.MachineName)
        b.BVarChar(procName)
        ' The line number sent in ERROR tokens is always 1 in this stub. SQL Server reports the
        ' line of the batch or procedure that raised the error.
        If Tds72 Then b.I32(1) Else b.U16(1)
        _out.LengthToken(&HAA, b)
        If Trace Then Console.WriteLine("session " & _spid & " error " & number & ": " & message)
    End Sub

    Private Sub WriteEnvChange(ByVal type As Integer, ByVal newValue As String, ByVal oldValue As String)
        Dim b As New TdsWriter()
        b.U8(type)
        b.BVarChar(newValue)
        b.BVarChar(oldValue)
        _out.LengthToken(&HE3, b)
    End Sub

    Private Sub WriteColumns(ByVal names As IList(Of String), ByVal types As IList(Of TdsType))
        _out.U8(&H81)
        _out.U16(types.Count)
        For i As Integer = 0 To types.Count - 1
            If Tds72 Then _out.I32(0) Else _out.U16(0)
            _out.U16(&H1)
            types(i).WriteTypeInfo(_out)
            _out.BVarChar(names(i))
        Next
    End Sub

    Private Sub WriteReturnValue(ByVal ordinal As Integer, ByVal name As String, ByVal type As TdsType, ByVal value As Object)
        _out.U8(&HAC)
        _out.U16(ordinal)
        _out.BVarChar(name)
        _out.U8(1)
        If Tds72 Then _out.I32(0) Else _out.U16(0)
        _out.U16(&H1)
        type.WriteTypeInfo(_out)
        type.WriteValue(_out, value)
    End Sub

#End Region

#Region "Login"

    Private Sub PreLogin()
        Dim data As New List(Of Byte())
        data.Add({11, 0, 0, 0, 0, 0})    ' VERSION
        ' This stub always answers that encryption is not supported, so the login record and every
        ' later message travel unencrypted. SQL Server can negotiate TLS at this step.
        data.Add({2})                    ' ENCRYPTION: ENCRYPT_NOT_SUP
        data.Add({0})                    ' INSTOPT
        data.Add({})                     ' THREADID
        data.Add({0})                    ' MARS off
        Dim offset As Integer = data.Count * 5 + 1
        For i As Integer = 0 To data.Count - 1
            _out.U8(i)
            _out.U16BE(offset)
            _out.U16BE(data(i).Length)
            offset += data(i).Length
        Next
        _out.U8(&HFF)
        For Each d As Byte() In data
            _out.Bytes(d)
        Next
    End Sub

    Private Function Login(ByVal data As Byte()) As Boolean
        Dim r As New TdsReader(data)
        r.Position = 4
        _tdsVersion = r.U32()
        Dim requestedPacketSize As Integer = r.I32()
        r.Position = 36
        Dim field = Function() As String
                        Dim offset As Integer = r.U16()
                        Return r.UnicodeAt(offset, r.U16())
                    End Function
        field() ' host
        Dim user As String = field()
        Dim pwOffset As Integer = r.U16()
        Dim pwLength As Integer = r.U16()
        Dim pw(pwLength * 2 - 1) As Byte
        For i As Integer = 0 To pw.Length - 1
            Dim b As Integer = r.Raw(pwOffset + i) Xor &HA5
            pw(i) = CByte(((b << 4) Or (b >> 4)) And &HFF)
        Next
        Dim password As String = Encoding.Unicode.GetString(pw)
        field() ' application
        field() ' server
        field() ' extension
        field() ' client library
        field() ' language
        Dim database As String = field()
        ' An empty database in LOGIN7 falls back to MARIADB_DATABASE or a fixed name. SQL Server
        ' would use the login's default database instead.
        If database = "" Then database = If(Environment.GetEnvironmentVariable("MARIADB_DATABASE"), "zenmerel")

        Try
            _db = New MySqlConnection(MariaDbConnectionString(user, password, database))
            _db.Open()
            Using cmd As New MySqlCommand("SET SESSION sql_mode = 'MSSQL,NO_BACKSLASH_ESCAPES,NO_ENGINE_SUBSTITUTION', SESSION group_concat_max_len = 1048576", _db)
                cmd.ExecuteNonQuery()
            End Using
        Catch ex As Exception
            ' The MariaDB exception text is appended to the 18456 message sent to the client. SQL
            ' Server sends only the generic login-failed text and keeps the reason out of the
            ' client's message.
            WriteError(18456, "Login failed for user '" & user & "'. " & ex.Message, 14)
            WriteDone(TokenDone, DoneError, 0, 0)
            Flush()
            Return False
        End Try
        If Trace Then Console.WriteLine("session " & _spid & " login " & user & " to " & database & ", TDS 0x" & _tdsVersion.ToString("X8"))

        WriteEnvChange(1, database, "master")
        Dim collation As New TdsWriter()
        collation.U8(7)
        collation.U8(5)
        collation.Bytes(TdsType.DefaultCollation)
        collation.U8(0)
        _out.LengthToken(&HE3, collation)
        WriteEnvChange(2, "us_english", "")
        Dim ack As New TdsWriter()
        ack.U8(1)
        ack.U8(CInt(_tdsVersion >> 24)) : ack.U8(CInt(_tdsVersion >> 16)) : ack.U8(CInt(_tdsVersion >> 8)) : ack.U8(CInt(_tdsVersion))
        ack.BVarChar("Microsoft SQL Server")
        ack.Bytes({11, 0, 0, 0})
        _out.LengthToken(&HAD, ack)
        If requestedPacketSize >= 512 AndAlso requestedPacketSize <= 32767 Then
            WriteEnvChange(4, requestedPacketSize.ToString(), _packetSize.ToString())
            _packetSize = requestedPacketSize
        End If
        WriteDone(TokenDone, 0, 0, 0)
        Return True
    End Function

    Private Shared Function MariaDbConnectionString(ByVal user As String, ByVal password As String, ByVal database As String) As String
        Dim b As New MySqlConnectionStringBuilder()
        Dim socket As String = Environment.GetEnvironmentVariable("MARIADB_SOCKET")
        If socket <> "" Then
            b.Server = socket
            b.ConnectionProtocol = MySqlConnectionProtocol.UnixSocket
        Else
            b.Server = If(Environment.GetEnvironmentVariable("MARIADB_HOST"), "127.0.0.1")
            b.Port = CUInt(If(Environment.GetEnvironmentVariable("MARIADB_PORT"), "3306"))
        End If
        b.UserID = user
        b.Password = password
        b.Database = database
        b.SslMode = MySqlSslMode.None
        b.AllowUserVariables = True
        b.ConvertZeroDateTime = True
        b.Pooling = False
        b.DefaultCommandTimeout = 0
        b.CharacterSet = "utf8mb4"
        Return b.ConnectionString
    End Function

#End Region

#Region "Requests"

    ''' <summary>Skips ALL_HEADERS (TDS 7.2 and later) at the start of a batch or RPC request.</summary>
    Private Function AfterHeaders(ByVal data As Byte()) As TdsReader
        Dim r As New TdsReader(data)
        If Tds72 AndAlso data.Length >= 4 Then
            Dim total As UInteger = r.U32()
            If total >= 4 AndAlso total <= data.Length Then r.Position = CInt(total) Else r.Position = 0
        End If
        Return r
    End Function

    Private Sub SqlBatch(ByVal data As Byte())
        Dim r As TdsReader = AfterHeaders(data)
        Dim text As String = r.Unicode((r.Length - r.Position) \ 2)
        If Trace Then Console.WriteLine("session " & _spid & " batch: " & text)
        Try
            Dim exec As RegularExpressions.Match = RegularExpressions.Regex.Match(text, "^\s*EXEC(UTE)?\s+([\w\.\[\]#@$]+)\s*(.*?)[\s;]*$", RegularExpressions.RegexOptions.IgnoreCase Or RegularExpressions.RegexOptions.Singleline)
            If exec.Success Then
                CallProcedure(exec.Groups(2).Value, ExecArguments(exec.Groups(3).Value))
                WriteDone(TokenDone, 0, 0, 0)
                Return
            End If
            Dim affected As Long = Execute(TSqlTranslator.Translate(text), TokenDone)
            WriteDone(TokenDone, If(affected >= 0, DoneCount, 0), 0, Math.Max(affected, 0))
        Catch ex As Exception
            WriteFailure(ex, "")
            WriteDone(TokenDone, DoneError, 0, 0)
        End Try
    End Sub

    ''' <summary>The arguments of EXEC name arg, @name = arg, ...: string and number literals, NULL, bare words.</summary>
    Private Shared Function ExecArguments(ByVal text As String) As List(Of RpcParam)
        Dim result As New List(Of RpcParam)
        Dim pattern As String = "\s*(?:(@\w+)\s*=\s*)?(N?'(?:[^']|'')*'|[^,]*?)\s*(?:,|$)"
        For Each m As RegularExpressions.Match In RegularExpressions.Regex.Matches(text.Trim(), pattern)
            If m.Length = 0 Then Continue For
            Dim raw As String = m.Groups(2).Value
            Dim value As Object = raw
            Dim number As Decimal
            If raw.EndsWith("'") Then
                value = raw.Substring(raw.IndexOf("'"c) + 1, raw.Length - raw.IndexOf("'"c) - 2).Replace("''", "'")
            ElseIf raw.Equals("NULL", StringComparison.OrdinalIgnoreCase) Then
                value = DBNull.Value
            ElseIf Decimal.TryParse(raw, Globalization.NumberStyles.Float, Globalization.CultureInfo.InvariantCulture, number) Then
                value = number
            End If
            result.Add(New RpcParam With {.Name = m.Groups(1).Value, .Type = TdsType.Make(TdsType.NVarChar, 8000), .Value = value})
        Next
        Return result
    End Function

    Private Sub Rpc(ByVal data As Byte())
        Dim r As TdsReader = AfterHeaders(data)
        Do While Not r.AtEnd
            Dim name As String
            Dim nameLength As Integer = r.U16()
            If nameLength = &HFFFF Then
                Dim procId As Integer = r.U16()
                ' Only procedure ID 10 maps to a name this stub handles. The other well-known IDs,
                ' such as those of sp_prepare, sp_execute or the cursor procedures, become
                ' sp_procid_ names. The lookup in CallProcedure fails for these unless a routine
                ' of that name exists. SQL Server runs them.
                name = If(procId = 10, "sp_executesql", "sp_procid_" & procId)
            Else
                name = r.Unicode(nameLength)
            End If
            ' The RPC option flags, such as WithRecompile and NoMetaData, are read and ignored
            ' here. SQL Server honours them, for example by leaving out column metadata.
            r.U16() ' option flags
            Dim params As New List(Of RpcParam)
            Do While Not r.AtEnd
                Dim b As Byte = r.Raw(r.Position)
                If b = &H80 OrElse b = &HFF OrElse b = &HFE Then
                    r.U8()
                    Exit Do
                End If
                Dim p As New RpcParam With {.Name = r.BVarChar(), .Status = r.U8()}
                Try
                    p.Type = TdsType.ReadTypeInfo(r)
                    p.Value = p.Type.ReadValue(r)
                Catch ex As NotSupportedException
                    WriteFailure(ex, name)
                    WriteDone(TokenDoneProc, DoneError, 0, 0)
                    Return
                End Try
                params.Add(p)
            Loop
            If Trace Then Console.WriteLine("session " & _spid & " rpc " & name & "(" & String.Join(", ", params.Select(Function(p) p.Name & "=" & If(TypeOf p.Value Is DBNull, "NULL", Convert.ToString(p.Value)))) & ")")
            Try
                If BareProcName(name).Equals("sp_executesql", StringComparison.OrdinalIgnoreCase) Then
                    ExecuteSql(params)
                Else
                    CallProcedure(name, params)
                End If
            Catch ex As Exception
                WriteFailure(ex, name)
                WriteDone(TokenDoneProc, DoneError, 0, 0)
            End Try
        Loop
    End Sub

    Private Sub WriteFailure(ByVal ex As Exception, ByVal procName As String)
        Dim number As Integer = 50000
        Dim my As MySqlException = TryCast(ex, MySqlException)
        If my IsNot Nothing Then
            Select Case my.Number
                Case 1062 : number = 2627
                Case 1451, 1452 : number = 547
                Case 1146 : number = 208
                Case 1054 : number = 207
                Case 1305 : number = 2812
                Case 1064 : number = 102
                Case 1213 : number = 1205
                Case 1205 : number = 1222
                Case 1644 : number = 50000
            End Select
        ElseIf TypeOf ex IsNot ProcedureException Then
            Console.Error.WriteLine("session " & _spid & ": " & ex.ToString())
        End If
        If TypeOf ex Is ProcedureException Then number = CType(ex, ProcedureException).Number
        WriteError(number, ex.Message, 16, BareProcName(procName))
    End Sub

    Private Class ProcedureException
        Inherits Exception
        Public ReadOnly Number As Integer
        Public Sub New(ByVal number As Integer, ByVal message As String)
            MyBase.New(message)
            Me.Number = number
        End Sub
    End Class

#End Region

#Region "Running on MariaDB"

    ''' <summary>A value received over TDS as a MariaDB literal (the session runs with NO_BACKSLASH_ESCAPES,
    ''' so a string literal only doubles its quotes).</summary>
    Private Shared Function Literal(ByVal value As Object) As String
        Dim inv As Globalization.CultureInfo = Globalization.CultureInfo.InvariantCulture
        If value Is Nothing OrElse TypeOf value Is DBNull Then Return "NULL"
        If TypeOf value Is Boolean Then Return If(CBool(value), "1", "0")
        If TypeOf value Is Date Then Return "'" & CDate(value).ToString("yyyy-MM-dd HH:mm:ss.ffffff", inv) & "'"
        If TypeOf value Is TimeSpan Then Return "'" & CType(value, TimeSpan).ToString("c", inv) & "'"
        If TypeOf value Is Guid Then Return "'" & CType(value, Guid).ToString("D") & "'"
        If TypeOf value Is Byte() Then Return "X'" & Convert.ToHexString(CType(value, Byte())) & "'"
        If TypeOf value Is Single OrElse TypeOf value Is Double Then Return Convert.ToDouble(value).ToString("R", inv)
        If TypeOf value Is String Then Return "'" & CStr(value).Replace("'", "''") & "'"
        Return Convert.ToString(value, inv)
    End Function

    ''' <summary>Sets MariaDB user variables (name without '@') to values received over TDS.</summary>
    Private Sub SetVariables(ByVal vars As IList(Of KeyValuePair(Of String, Object)))
        If vars.Count = 0 Then Return
        Dim parts As New List(Of String)
        For Each v In vars
            parts.Add("@`" & v.Key.Replace("`", "``") & "` = " & Literal(v.Value))
        Next
        Using cmd As New MySqlCommand("SET " & String.Join(", ", parts), _db)
            cmd.ExecuteNonQuery()
        End Using
    End Sub

    ''' <summary>Reads MariaDB user variables back (names without '@').</summary>
    Private Function GetVariables(ByVal names As IList(Of String)) As Object()
        If names.Count = 0 Then Return New Object() {}
        Using cmd As New MySqlCommand("SELECT " & String.Join(", ", names.Select(Function(n) "@`" & n.Replace("`", "``") & "`")), _db)
            Using rdr As MySqlDataReader = cmd.ExecuteReader()
                rdr.Read()
                Dim values(names.Count - 1) As Object
                For i As Integer = 0 To names.Count - 1
                    values(i) = rdr.GetValue(i)
                Next
                Return values
            End Using
        End Using
    End Function

    ''' <summary>Runs MariaDB SQL and writes every result set; returns the rows the other statements affected (-1 for none).</summary>
    Private Function Execute(ByVal sql As String, ByVal doneToken As Integer) As Long
        If sql.Trim().Trim(";"c).Trim() = "" Then Return -1
        If Trace Then Console.WriteLine("session " & _spid & " mariadb: " & sql)
        Using cmd As New MySqlCommand(sql, _db)
            _running = cmd
            Try
                If Volatile.Read(_pendingAttention) > 0 Then Throw New ProcedureException(3980, "Operation cancelled by user.")
                Using rdr As MySqlDataReader = cmd.ExecuteReader()
                    Do
                        If rdr.FieldCount > 0 Then
                            Dim schema = rdr.GetColumnSchema()
                            Dim names As New List(Of String)
                            Dim types As New List(Of TdsType)
                            For i As Integer = 0 To rdr.FieldCount - 1
                                Dim c = schema(i)
                                names.Add(rdr.GetName(i))
                                types.Add(TdsType.ForColumn(rdr.GetFieldType(i), c.DataTypeName, If(c.ColumnSize, 0), If(c.NumericPrecision, 0), If(c.NumericScale, 0)))
                            Next
                            WriteColumns(names, types)
                            Dim count As Long = 0
                            Dim row As New TdsWriter()
                            While rdr.Read()
                                row.Clear()
                                row.U8(&HD1)
                                For i As Integer = 0 To types.Count - 1
                                    types(i).WriteValue(row, If(rdr.IsDBNull(i), Nothing, rdr.GetValue(i)))
                                Next
                                _out.Bytes(row.ToArray())
                                count += 1
                            End While
                            WriteDone(doneToken, DoneCount, CmdSelect, count)
                        End If
                    Loop While rdr.NextResult()
                    Return rdr.RecordsAffected
                End Using
            Finally
                _running = Nothing
            End Try
        End Using
    End Function

    ''' <summary>sp_executesql: @stmt, @params, then the values, which become MariaDB user variables.</summary>
    Private Sub ExecuteSql(ByVal params As List(Of RpcParam))
        Dim statement As String = Convert.ToString(params(0).Value)
        Dim values As List(Of RpcParam) = params.Skip(1).ToList()
        If values.Count > 0 AndAlso (values(0).Name = "" OrElse values(0).Name.Equals("@params", StringComparison.OrdinalIgnoreCase)) Then values.RemoveAt(0)
        ' The parameter values become MariaDB user variables of the whole session, so they stay
        ' set after the call and can be read by later batches. SQL Server scopes sp_executesql
        ' parameters to the one statement.
        SetVariables(values.Select(Function(p) New KeyValuePair(Of String, Object)(p.BareName, p.Value)).ToList())
        Dim affected As Long = Execute(TSqlTranslator.Translate(statement), TokenDoneInProc)
        If affected >= 0 Then WriteDone(TokenDoneInProc, DoneCount, 0, affected)
        Dim outputs As List(Of RpcParam) = values.Where(Function(p) p.IsOutput).ToList()
        Dim outValues As Object() = GetVariables(outputs.Select(Function(p) p.BareName).ToList())
        WriteReturnStatus(0)
        For i As Integer = 0 To outputs.Count - 1
            WriteReturnValue(params.IndexOf(outputs(i)), outputs(i).Name, outputs(i).Type.ForOutput(), outValues(i))
        Next
        WriteDone(TokenDoneProc, 0, 0, 0)
    End Sub

    Private Sub WriteReturnStatus(ByVal value As Integer)
        _out.U8(&H79)
        _out.I32(value)
    End Sub

    ''' <summary>Name, dbo.Name, dbo.[Name], [dbo].[Name], db.dbo.Name: the bare procedure name.</summary>
    Private Shared Function BareProcName(ByVal name As String) As String
        Dim parts As String() = name.Split("."c)
        Return parts(parts.Length - 1).Trim().Trim("["c, "]"c, "`"c, """"c)
    End Function

    ''' <summary>A stored procedure: CALL with the arguments matched by name to the MariaDB parameters.</summary>
    Private Sub CallProcedure(ByVal name As String, ByVal params As List(Of RpcParam))
        Dim procName As String = BareProcName(name)
        Dim realName As String = Nothing
        Dim comment As String = ""
        Dim defs As New List(Of KeyValuePair(Of String, String)) ' parameter name, mode
        Using cmd As New MySqlCommand("SELECT r.ROUTINE_NAME, r.ROUTINE_COMMENT, p.PARAMETER_NAME, p.PARAMETER_MODE FROM information_schema.ROUTINES r " &
                                      "LEFT JOIN information_schema.PARAMETERS p ON p.SPECIFIC_SCHEMA = r.ROUTINE_SCHEMA AND p.SPECIFIC_NAME = r.ROUTINE_NAME AND p.ROUTINE_TYPE = 'PROCEDURE' AND p.ORDINAL_POSITION > 0 " &
                                      "WHERE r.ROUTINE_SCHEMA = DATABASE() AND r.ROUTINE_TYPE = 'PROCEDURE' AND r.ROUTINE_NAME = @__name ORDER BY p.ORDINAL_POSITION", _db)
            cmd.Parameters.AddWithValue("@__name", procName)
            Using rdr As MySqlDataReader = cmd.ExecuteReader()
                While rdr.Read()
                    realName = rdr.GetString(0)
                    comment = If(rdr.IsDBNull(1), "", rdr.GetString(1))
                    If Not rdr.IsDBNull(2) Then defs.Add(New KeyValuePair(Of String, String)(rdr.GetString(2), rdr.GetString(3)))
                End While
            End Using
        End Using
        If realName Is Nothing Then Throw New ProcedureException(2812, "Could not find stored procedure '" & procName & "'.")
        Dim translated As String = If(comment.StartsWith("tsql:", StringComparison.OrdinalIgnoreCase), comment.Substring(5).Trim().TrimStart("@"c), "")

        Dim matched(defs.Count - 1) As RpcParam
        Dim position As Integer = 0
        For Each p As RpcParam In params
            Dim index As Integer
            If p.Name = "" Then
                index = position
            Else
                index = defs.FindIndex(Function(d) d.Key.Equals(p.BareName, StringComparison.OrdinalIgnoreCase))
                If index < 0 Then Throw New ProcedureException(8145, p.Name & " is not a parameter for procedure " & procName & ".")
            End If
            If index >= defs.Count Then Throw New ProcedureException(8144, "Procedure or function " & procName & " has too many arguments specified.")
            matched(index) = p
            position += 1
        Next

        Dim args As New List(Of String)
        Dim outVars As New List(Of KeyValuePair(Of String, Object))
        Dim outNames As New List(Of String)
        For i As Integer = 0 To defs.Count - 1
            ' A parameter the caller did not pass is sent to MariaDB as NULL. SQL Server would use
            ' the parameter's declared default, or fail with error 201 when it has none.
            Dim value As Object = If(matched(i) Is Nothing, DBNull.Value, matched(i).Value)
            If translated <> "" AndAlso defs(i).Key.Equals(translated, StringComparison.OrdinalIgnoreCase) AndAlso TypeOf value Is String Then
                value = TSqlTranslator.Translate(CStr(value))
            End If
            If defs(i).Value = "IN" Then
                args.Add(Literal(value))
            Else
                args.Add("@__o" & i)
                outVars.Add(New KeyValuePair(Of String, Object)("__o" & i, value))
                outNames.Add("__o" & i)
            End If
        Next
        SetVariables(outVars)
        Dim affected As Long = Execute("CALL `" & realName & "`(" & String.Join(", ", args) & ")", TokenDoneInProc)
        Dim outValues As Object() = GetVariables(outNames)

        Dim returnStatus As Integer = 0
        For i As Integer = 0 To defs.Count - 1
            If defs(i).Key.Equals("RETURN_VALUE", StringComparison.OrdinalIgnoreCase) AndAlso defs(i).Value <> "IN" Then
                Dim v As Object = outValues(outNames.IndexOf("__o" & i))
                If v IsNot Nothing AndAlso TypeOf v IsNot DBNull Then returnStatus = Convert.ToInt32(v)
            End If
        Next
        WriteReturnStatus(returnStatus)
        For i As Integer = 0 To defs.Count - 1
            Dim p As RpcParam = matched(i)
            If p Is Nothing OrElse Not p.IsOutput Then Continue For
            Dim v As Object = If(defs(i).Value = "IN", p.Value, outValues(outNames.IndexOf("__o" & i)))
            WriteReturnValue(params.IndexOf(p), p.Name, p.Type.ForOutput(), v)
        Next
        WriteDone(TokenDoneProc, If(affected >= 0, DoneCount, 0), 0, Math.Max(affected, 0))
    End Sub

#End Region

End Class
