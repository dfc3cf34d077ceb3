' Stand-in for SQL Server: turns the T-SQL forms the project's SQL text uses into MariaDB's
' (run with sql_mode MSSQL). Works on tokens, so string literals and comments are never touched.

Public Class TSqlTranslator

    Private Enum Kind
        Word
        Quoted
        Str
        Num
        Var
        Sym
    End Enum

    Private Class Token
        Public Kind As Kind
        Public Text As String
        Public Pre As String = ""

        Public Function [Is](ByVal ParamArray texts As String()) As Boolean
            If Kind <> Kind.Word AndAlso Kind <> Kind.Sym AndAlso Kind <> Kind.Var Then Return False
            For Each t As String In texts
                If String.Equals(Text, t, StringComparison.OrdinalIgnoreCase) Then Return True
            Next
            Return False
        End Function
    End Class

    Private _t As List(Of Token)

    Public Shared Function Translate(ByVal sql As String) As String
        Dim tr As New TSqlTranslator()
        tr._t = Tokenize(sql)
        tr.Rewrite()
        Dim sb As New StringBuilder()
        For Each t As Token In tr._t
            sb.Append(t.Pre).Append(t.Text)
        Next
        Return sb.ToString().Trim()
    End Function

#Region "Tokens"

    Private Shared Function Tokenize(ByVal s As String) As List(Of Token)
        Dim list As New List(Of Token)
        Dim i As Integer = 0
        Dim pre As Boolean = False
        While i < s.Length
            Dim c As Char = s(i)
            Dim start As Integer = i
            Dim kind As Kind
            If Char.IsWhiteSpace(c) Then
                i += 1
                pre = True
                Continue While
            ElseIf c = "-"c AndAlso i + 1 < s.Length AndAlso s(i + 1) = "-"c Then
                While i < s.Length AndAlso s(i) <> vbLf : i += 1 : End While
                pre = True
                Continue While
            ElseIf c = "/"c AndAlso i + 1 < s.Length AndAlso s(i + 1) = "*"c Then
                Dim e As Integer = s.IndexOf("*/", i + 2)
                i = If(e < 0, s.Length, e + 2)
                pre = True
                Continue While
            ElseIf c = "'"c OrElse ((c = "N"c OrElse c = "n"c) AndAlso i + 1 < s.Length AndAlso s(i + 1) = "'"c) Then
                If c <> "'"c Then i += 1
                start = i
                i += 1
                While i < s.Length
                    If s(i) = "'"c Then
                        If i + 1 < s.Length AndAlso s(i + 1) = "'"c Then
                            i += 2
                            Continue While
                        End If
                        Exit While
                    End If
                    i += 1
                End While
                i = Math.Min(i + 1, s.Length)
                kind = Kind.Str
            ElseIf c = "["c Then
                Dim e As Integer = s.IndexOf("]"c, i)
                If e < 0 Then e = s.Length - 1
                list.Add(New Token With {.Kind = Kind.Quoted, .Text = "`" & s.Substring(i + 1, e - i - 1).Replace("`", "``") & "`", .Pre = If(pre, " ", "")})
                pre = False
                i = e + 1
                Continue While
            ElseIf c = """"c OrElse c = "`"c Then
                Dim e As Integer = s.IndexOf(c, i + 1)
                If e < 0 Then e = s.Length - 1
                i = e + 1
                kind = Kind.Quoted
            ElseIf Char.IsDigit(c) OrElse (c = "."c AndAlso i + 1 < s.Length AndAlso Char.IsDigit(s(i + 1))) Then
                While i < s.Length AndAlso (Char.IsLetterOrDigit(s(i)) OrElse s(i) = "."c) : i += 1 : End While
                kind = Kind.Num
            ElseIf Char.IsLetter(c) OrElse c = "_"c OrElse c = "#"c OrElse c = "@"c Then
                i += 1
                While i < s.Length AndAlso (Char.IsLetterOrDigit(s(i)) OrElse s(i) = "_"c OrElse s(i) = "@"c OrElse s(i) = "#"c OrElse s(i) = "$"c) : i += 1 : End While
                kind = If(c = "@"c, Kind.Var, Kind.Word)
            Else
                i += 1
                If i < s.Length AndAlso "<>!".IndexOf(c) >= 0 AndAlso "=>".IndexOf(s(i)) >= 0 Then i += 1
                kind = Kind.Sym
            End If
            list.Add(New Token With {.Kind = kind, .Text = s.Substring(start, i - start), .Pre = If(pre, " ", "")})
            pre = False
        End While
        Return list
    End Function

    Private Function At(ByVal i As Integer) As Token
        If i < 0 OrElse i >= _t.Count Then Return New Token With {.Kind = Kind.Sym, .Text = ""}
        Return _t(i)
    End Function

    Private Shared Function W(ByVal text As String, Optional ByVal pre As String = "") As Token
        Return New Token With {.Kind = Kind.Word, .Text = text, .Pre = pre}
    End Function

    Private Shared Function S(ByVal text As String, Optional ByVal pre As String = "") As Token
        Return New Token With {.Kind = Kind.Sym, .Text = text, .Pre = pre}
    End Function

    ''' <summary>Index of the ")" matching the "(" at i.</summary>
    Private Function Close(ByVal i As Integer) As Integer
        Dim depth As Integer = 0
        For j As Integer = i To _t.Count - 1
            If _t(j).Is("(") Then depth += 1
            If _t(j).Is(")") Then
                depth -= 1
                If depth = 0 Then Return j
            End If
        Next
        Return _t.Count - 1
    End Function

    ''' <summary>Index of the "(" matching the ")" at i.</summary>
    Private Function Open(ByVal i As Integer) As Integer
        Dim depth As Integer = 0
        For j As Integer = i To 0 Step -1
            If _t(j).Is(")") Then depth += 1
            If _t(j).Is("(") Then
                depth -= 1
                If depth = 0 Then Return j
            End If
        Next
        Return 0
    End Function

    ''' <summary>The comma-separated arguments of the call whose "(" is at i, as token lists.</summary>
    Private Function Args(ByVal i As Integer) As List(Of List(Of Token))
        Dim result As New List(Of List(Of Token)) From {New List(Of Token)}
        Dim depth As Integer = 0
        For j As Integer = i + 1 To Close(i) - 1
            If _t(j).Is("(") Then depth += 1
            If _t(j).Is(")") Then depth -= 1
            If depth = 0 AndAlso _t(j).Is(",") Then
                result.Add(New List(Of Token))
            Else
                result(result.Count - 1).Add(_t(j))
            End If
        Next
        Return result
    End Function

    Private Sub Replace(ByVal first As Integer, ByVal last As Integer, ByVal tokens As IEnumerable(Of Token))
        Dim pre As String = _t(first).Pre
        Dim list As List(Of Token) = tokens.ToList()
        _t.RemoveRange(first, last - first + 1)
        _t.InsertRange(first, list)
        If list.Count > 0 Then list(0).Pre = pre
    End Sub

#End Region

#Region "Rewrites"

    ''' <summary>
    ''' LEN becomes CHAR_LENGTH, which counts trailing spaces. 'ab  ' gives 4 here but 2 in SQL
    ''' Server, whose LEN leaves them out.
    ''' </summary>
    Private Shared ReadOnly Renames As New Dictionary(Of String, String)(StringComparer.OrdinalIgnoreCase) From {
        {"ISNULL", "IFNULL"}, {"GETDATE", "NOW"}, {"GETUTCDATE", "UTC_TIMESTAMP"}, {"NEWID", "UUID"},
        {"LEN", "CHAR_LENGTH"}, {"DATALENGTH", "LENGTH"}, {"CHARINDEX", "LOCATE"}, {"SCOPE_IDENTITY", "LAST_INSERT_ID"},
        {"REPLICATE", "REPEAT"}, {"CEILING", "CEIL"}}

    ''' <summary>
    ''' ms and millisecond map to MICROSECOND, so DATEADD(ms, 5, d) adds 5 microseconds and
    ''' DATEPART(ms, d) returns microseconds. SQL Server works in milliseconds.
    ''' </summary>
    Private Shared ReadOnly DateParts As New Dictionary(Of String, String)(StringComparer.OrdinalIgnoreCase) From {
        {"yy", "YEAR"}, {"yyyy", "YEAR"}, {"year", "YEAR"}, {"qq", "QUARTER"}, {"q", "QUARTER"}, {"quarter", "QUARTER"},
        {"mm", "MONTH"}, {"m", "MONTH"}, {"month", "MONTH"}, {"dd", "DAY"}, {"d", "DAY"}, {"day", "DAY"},
        {"dy", "DAY"}, {"y", "DAY"}, {"dayofyear", "DAY"}, {"wk", "WEEK"}, {"ww", "WEEK"}, {"week", "WEEK"},
        {"dw", "DAY"}, {"weekday", "DAY"}, {"hh", "HOUR"}, {"hour", "HOUR"}, {"mi", "MINUTE"}, {"n", "MINUTE"},
        {"minute", "MINUTE"}, {"ss", "SECOND"}, {"s", "SECOND"}, {"second", "SECOND"}, {"ms", "MICROSECOND"}, {"millisecond", "MICROSECOND"}}

    ''' <summary>CONVERT styles that turn a date into text, as DATE_FORMAT formats.</summary>
    Private Shared ReadOnly DateStyles As New Dictionary(Of String, String) From {
        {"1", "%m/%d/%y"}, {"101", "%m/%d/%Y"}, {"3", "%d/%m/%y"}, {"103", "%d/%m/%Y"}, {"8", "%H:%i:%s"}, {"108", "%H:%i:%s"},
        {"10", "%m-%d-%y"}, {"110", "%m-%d-%Y"}, {"12", "%y%m%d"}, {"112", "%Y%m%d"}, {"20", "%Y-%m-%d %H:%i:%s"},
        {"120", "%Y-%m-%d %H:%i:%s"}, {"21", "%Y-%m-%d %H:%i:%s.%f"}, {"121", "%Y-%m-%d %H:%i:%s.%f"},
        {"126", "%Y-%m-%dT%H:%i:%s.%f"}, {"23", "%Y-%m-%d"}, {"111", "%Y/%m/%d"}, {"100", "%b %e %Y %l:%i%p"}}

    Private Sub Rewrite()
        Dim i As Integer = 0
        While i < _t.Count
            Dim t As Token = _t(i)
            If t.Kind = Kind.Word OrElse t.Kind = Kind.Quoted Then
                ' dbo.Name, [dbo].[Name], zenmerel.dbo.Name
                If t.Text.Trim("`"c).Equals("dbo", StringComparison.OrdinalIgnoreCase) AndAlso At(i + 1).Is(".") Then
                    Dim pre As String = t.Pre
                    Dim first As Integer = i
                    If At(i - 1).Is(".") AndAlso i >= 2 AndAlso (_t(i - 2).Kind = Kind.Word OrElse _t(i - 2).Kind = Kind.Quoted) Then
                        first = i - 2
                        pre = _t(first).Pre
                    End If
                    _t.RemoveRange(first, i + 2 - first)
                    _t(first).Pre = pre
                    i = first
                    Continue While
                End If
            End If
            If t.Kind = Kind.Word Then
                ' These SET statements are removed and have no effect. In SQL Server, SET ROWCOUNT
                ' limits the rows affected and SET DATEFIRST changes what DATEPART(dw) returns.
                If t.Is("SET") AndAlso At(i + 1).Is("NOCOUNT", "ANSI_NULLS", "QUOTED_IDENTIFIER", "ARITHABORT", "ANSI_WARNINGS", "ANSI_PADDING", "CONCAT_NULL_YIELDS_NULL", "DATEFORMAT", "XACT_ABORT", "ROWCOUNT", "LANGUAGE", "DATEFIRST") Then
                    Dim last As Integer = i + 2
                    If At(last + 1).Is(";") Then last += 1
                    _t.RemoveRange(i, Math.Min(last, _t.Count - 1) - i + 1)
                    Continue While
                End If
                If At(i + 1).Is("(") Then
                    If Renames.ContainsKey(t.Text) Then
                        t.Text = Renames(t.Text)
                    ElseIf t.Is("CONVERT") Then
                        RewriteConvert(i)
                    ElseIf t.Is("fn_Split") AndAlso Args(i + 1).Count = 2 Then
                        RewriteSplit(i)
                    ElseIf t.Is("CAST") Then
                        RewriteCast(i)
                    ElseIf t.Is("DATEADD", "DATEDIFF", "DATEPART", "DATENAME") Then
                        RewriteDateFunction(i)
                    End If
                End If
                If t.Is("EXEC", "EXECUTE") AndAlso (i = 0 OrElse At(i - 1).Is(";")) AndAlso (At(i + 1).Kind = Kind.Word OrElse At(i + 1).Kind = Kind.Quoted) Then
                    RewriteExec(i)
                End If
                If t.Is("SELECT", "UPDATE", "DELETE") AndAlso (At(i + 1).Is("TOP") OrElse (At(i + 1).Is("DISTINCT", "ALL") AndAlso At(i + 2).Is("TOP"))) Then
                    RewriteTop(i, If(At(i + 1).Is("TOP"), i + 1, i + 2))
                End If
                If t.Is("DELETE") AndAlso (At(i + 1).Kind = Kind.Word OrElse At(i + 1).Kind = Kind.Quoted) AndAlso Not At(i + 1).Is("FROM", "TOP") Then
                    Dim j As Integer = i + 2
                    While At(j).Is(".") : j += 2 : End While
                    If Not At(j).Is("FROM") Then _t.Insert(i + 1, W("FROM", " "))
                End If
                ' The table hint is dropped, so NOLOCK reads at the default isolation and UPDLOCK
                ' or HOLDLOCK take no extra locks. SQL Server honours these hints.
                If t.Is("WITH") AndAlso At(i + 1).Is("(") AndAlso At(i + 2).Is("NOLOCK", "READUNCOMMITTED", "ROWLOCK", "UPDLOCK", "HOLDLOCK", "READPAST", "TABLOCK", "NOWAIT") Then
                    _t.RemoveRange(i, Close(i + 1) - i + 1)
                    Continue While
                End If
            End If
            If t.Is("(") AndAlso At(i + 1).Is("NOLOCK") AndAlso At(i + 2).Is(")") Then
                _t.RemoveRange(i, 3)
                Continue While
            End If
            ' SQL Server takes the strings 'True' and 'False' given to a bit as 1 and 0.
            If t.Kind = Kind.Str AndAlso At(i - 1).Is("=") AndAlso (t.Text.Equals("'True'", StringComparison.OrdinalIgnoreCase) OrElse t.Text.Equals("'False'", StringComparison.OrdinalIgnoreCase)) Then
                t.Text = If(t.Text.Length = 6, "1", "0")
            End If
            If t.Kind = Kind.Var Then
                If t.Is("@@IDENTITY") Then t.Text = "LAST_INSERT_ID()"
                ' ROW_COUNT() gives -1 after a SELECT. SQL Server's @@ROWCOUNT gives the number of
                ' rows the SELECT returned.
                If t.Is("@@ROWCOUNT") Then t.Text = "ROW_COUNT()"
            End If
            If t.Is("+") AndAlso i > 0 Then
                Dim first As Integer = RewriteConcat(i)
                If first >= 0 Then
                    i = first + 2
                    Continue While
                End If
            End If
            i += 1
        End While
    End Sub

    Private Shared Function MapType(ByVal type As List(Of Token)) As List(Of Token)
        If type.Count = 0 Then Return type
        Dim name As String = type(0).Text.Trim("`"c)
        Dim size As String = If(type.Count >= 4 AndAlso type(1).Is("("), type(2).Text, "")
        Dim mapped As String
        Select Case name.ToLowerInvariant()
            Case "varchar", "nvarchar", "char", "nchar"
                ' A varchar without a size becomes CHAR without a length, so nothing is cut. SQL
                ' Server's CAST and CONVERT default such a varchar to 30 characters.
                mapped = If(size = "" OrElse size.Equals("max", StringComparison.OrdinalIgnoreCase), "CHAR", "CHAR(" & size & ")")
            Case "text", "ntext", "sysname", "xml" : mapped = "CHAR"
            Case "int", "integer", "bigint", "smallint", "tinyint" : mapped = "SIGNED"
            ' bit becomes UNSIGNED, so CAST(5 AS bit) gives 5 here, while SQL Server gives 1.
            Case "bit" : mapped = "UNSIGNED"
            Case "money", "smallmoney" : mapped = "DECIMAL(19,4)"
            Case "real", "float" : mapped = "DOUBLE"
            Case "uniqueidentifier" : mapped = "CHAR(36)"
            Case "smalldatetime", "datetime" : mapped = "DATETIME"
            Case "datetime2" : mapped = "DATETIME(6)"
            Case "varbinary", "binary", "image" : mapped = "BINARY"
            Case Else : Return type
        End Select
        Return New List(Of Token) From {W(mapped, " ")}
    End Function

    ''' <summary>EXEC name arg, @name = arg (a statement of its own) becomes CALL name(arg, arg).</summary>
    Private Sub RewriteExec(ByVal i As Integer)
        Dim name As Integer = i + 1
        While At(name + 1).Is(".") AndAlso name + 2 < _t.Count
            name += 2
        End While
        Dim e As Integer = name + 1
        While e < _t.Count AndAlso Not _t(e).Is(";")
            e += 1
        End While
        Dim r As New List(Of Token) From {W("CALL"), _t(name), S("(")}
        For j As Integer = name + 1 To e - 1
            ' The @name = part is dropped, so named arguments are passed in the order written. SQL
            ' Server's EXEC matches them to parameters by name.
            If _t(j).Kind = Kind.Var AndAlso At(j + 1).Is("=") Then
                j += 1
                Continue For
            End If
            r.Add(_t(j))
        Next
        r.Add(S(")"))
        r(1).Pre = " "
        If r.Count > 3 Then r(3).Pre = ""
        Replace(i, e - 1, r)
    End Sub

    ''' <summary>The table function fn_Split(list, delimiter) (a column "item" per piece) as JSON_TABLE.</summary>
    Private Sub RewriteSplit(ByVal i As Integer)
        Dim a As List(Of List(Of Token)) = Args(i + 1)
        Dim close As Integer = Me.Close(i + 1)
        Dim str = Function(text As String) New Token With {.Kind = Kind.Str, .Text = text}
        Dim r As New List(Of Token) From {W("JSON_TABLE"), S("("), W("CONCAT"), S("("), str("'[""'"), S(","), W("REPLACE"), S("("),
                                          W("REPLACE"), S("(")}
        r.AddRange(a(0))
        r.AddRange({S(","), str("'""'"), S(","), str("''"), S(")"), S(",")})
        r.AddRange(a(1))
        r.AddRange({S(","), str("'"",""'"), S(")"), S(","), str("'""]'"), S(")"), S(","), str("'$[*]'"),
                    W("COLUMNS", " "), S("(", " "), W("item"), W("VARCHAR(4000)", " "), W("PATH", " "), str("'$'"), S(")"), S(")")})
        Dim next1 As Token = At(close + 1)
        If Not (next1.Is("AS") OrElse (next1.Kind = Kind.Word AndAlso Not next1.Is("WHERE", "ON", "JOIN", "INNER", "LEFT", "RIGHT", "CROSS", "ORDER", "GROUP", "UNION")) OrElse next1.Kind = Kind.Quoted) Then
            r.Add(W("AS", " "))
            r.Add(W("fn_Split", " "))
        End If
        Replace(i, close, r)
    End Sub

    ''' <summary>CAST(x AS type): the T-SQL type names MariaDB lacks.</summary>
    Private Sub RewriteCast(ByVal i As Integer)
        Dim open As Integer = i + 1
        Dim close As Integer = Me.Close(open)
        Dim depth As Integer = 0
        For j As Integer = open + 1 To close - 1
            If _t(j).Is("(") Then depth += 1
            If _t(j).Is(")") Then depth -= 1
            If depth = 0 AndAlso _t(j).Is("AS") Then
                Dim type As List(Of Token) = _t.GetRange(j + 1, close - j - 1)
                Replace(j + 1, close - 1, MapType(type))
                Return
            End If
        Next
    End Sub

    ''' <summary>CONVERT(type, x[, style]) becomes CAST(x AS type), or DATE_FORMAT for a date style.</summary>
    Private Sub RewriteConvert(ByVal i As Integer)
        Dim a As List(Of List(Of Token)) = Args(i + 1)
        Dim close As Integer = Me.Close(i + 1)
        If a.Count < 2 OrElse a(0).Count = 0 Then Return
        Dim result As New List(Of Token)
        Dim typeName As String = a(0)(0).Text.Trim("`"c).ToLowerInvariant()
        Dim style As String = If(a.Count > 2 AndAlso a(2).Count = 1, a(2)(0).Text, "")
        ' A style missing from DateStyles is ignored and a plain CAST results. For example,
        ' CONVERT(datetime, '31/12/2020', 103) is not read as day/month, and style 104 does not
        ' give dd.mm.yyyy as in SQL Server. Styles 21, 121 and 126 give six fractional digits
        ' through %f, where SQL Server gives three.
        If typeName.Contains("char") AndAlso DateStyles.ContainsKey(style) Then
            result.Add(W("DATE_FORMAT"))
            result.Add(S("("))
            result.AddRange(a(1))
            result.Add(S(","))
            result.Add(New Token With {.Kind = Kind.Str, .Text = "'" & DateStyles(style) & "'", .Pre = " "})
            result.Add(S(")"))
        Else
            result.Add(W("CAST"))
            result.Add(S("("))
            result.AddRange(a(1))
            result.Add(W("AS", " "))
            result.AddRange(MapType(a(0)))
            result.Add(S(")"))
        End If
        Replace(i, close, result)
    End Sub

    ''' <summary>DATEADD(part, n, d), DATEDIFF(part, a, b), DATEPART(part, d) in MariaDB's forms.</summary>
    Private Sub RewriteDateFunction(ByVal i As Integer)
        Dim name As String = _t(i).Text.ToUpperInvariant()
        Dim a As List(Of List(Of Token)) = Args(i + 1)
        Dim close As Integer = Me.Close(i + 1)
        Dim partName As String = If(a(0).Count = 1, a(0)(0).Text.Trim("`"c, "'"c), "")
        If Not DateParts.ContainsKey(partName) Then
            _t(i).Text = name
            Return
        End If
        Dim part As String = DateParts(partName)
        Dim r As New List(Of Token)
        Select Case name
            Case "DATEADD"
                If a.Count <> 3 Then Return
                r.Add(W("DATE_ADD")) : r.Add(S("(")) : r.AddRange(a(2)) : r.Add(S(",")) : r.Add(W("INTERVAL", " "))
                r.Add(S("(", " ")) : r.AddRange(a(1)) : r.Add(S(")")) : r.Add(W(part, " ")) : r.Add(S(")"))
            Case "DATEDIFF"
                If a.Count <> 3 Then Return
                ' TIMESTAMPDIFF counts whole units between the two values, while SQL Server's
                ' DATEDIFF counts boundaries crossed. DATEDIFF(day, 23:59 on one day, 00:01 on the
                ' next) is 0 here and 1 in SQL Server.
                r.Add(W("TIMESTAMPDIFF")) : r.Add(S("(")) : r.Add(W(part)) : r.Add(S(","))
                r.AddRange(a(1)) : r.Add(S(",")) : r.AddRange(a(2)) : r.Add(S(")"))
            Case Else
                If a.Count <> 2 Then Return
                If partName.Equals("dw", StringComparison.OrdinalIgnoreCase) OrElse partName.Equals("weekday", StringComparison.OrdinalIgnoreCase) Then
                    ' DAYOFWEEK always numbers Sunday as 1. In SQL Server, DATEPART(dw) depends on
                    ' SET DATEFIRST.
                    r.Add(W(If(name = "DATENAME", "DAYNAME", "DAYOFWEEK"))) : r.Add(S("(")) : r.AddRange(a(1)) : r.Add(S(")"))
                ElseIf name = "DATENAME" AndAlso part = "MONTH" Then
                    r.Add(W("MONTHNAME")) : r.Add(S("(")) : r.AddRange(a(1)) : r.Add(S(")"))
                ElseIf part = "DAY" AndAlso (partName.StartsWith("dy", StringComparison.OrdinalIgnoreCase) OrElse partName = "y" OrElse partName.Equals("dayofyear", StringComparison.OrdinalIgnoreCase)) Then
                    r.Add(W("DAYOFYEAR")) : r.Add(S("(")) : r.AddRange(a(1)) : r.Add(S(")"))
                Else
                    r.Add(W("EXTRACT")) : r.Add(S("(")) : r.Add(W(part)) : r.Add(W("FROM", " ")) : r.AddRange(a(1)) : r.Add(S(")"))
                End If
        End Select
        Replace(i, close, r)
    End Sub

    ''' <summary>SELECT [DISTINCT] TOP n ... becomes SELECT ... LIMIT n at the end of that query.</summary>
    Private Sub RewriteTop(ByVal keyword As Integer, ByVal top As Integer)
        Dim last As Integer = top + 1
        Dim limit As List(Of Token)
        If At(top + 1).Is("(") Then
            last = Close(top + 1)
            limit = _t.GetRange(top + 2, last - top - 2)
        Else
            limit = New List(Of Token) From {_t(top + 1)}
        End If
        Dim percent As Boolean = At(last + 1).Is("PERCENT")
        If percent Then last += 1
        ' WITH TIES is dropped, so LIMIT n cuts off rows that tie with the last one. SQL Server
        ' returns those rows too.
        If At(last + 1).Is("WITH") AndAlso At(last + 2).Is("TIES") Then last += 2
        _t.RemoveRange(top, last - top + 1)
        ' For TOP n PERCENT the clause is removed and no LIMIT is added, so every row comes back.
        ' SQL Server returns only that share of the rows.
        If percent Then Return
        ' the end of this query: a ")" closing it, ";", UNION, or another statement at its depth
        Dim depth As Integer = 0
        Dim e As Integer = keyword + 1
        While e < _t.Count
            Dim t As Token = _t(e)
            If t.Is("(") Then depth += 1
            If t.Is(")") Then
                If depth = 0 Then Exit While
                depth -= 1
            End If
            If depth = 0 AndAlso t.Is(";", "UNION", "EXCEPT", "INTERSECT", "SELECT", "INSERT", "UPDATE", "DELETE", "DECLARE", "EXEC", "EXECUTE") Then Exit While
            e += 1
        End While
        Dim insert As New List(Of Token) From {W("LIMIT", " ")}
        limit(0).Pre = " "
        insert.AddRange(limit)
        _t.InsertRange(e, insert)
    End Sub

    ''' <summary>First token index of the operand that ends at i.</summary>
    Private Function OperandStart(ByVal i As Integer) As Integer
        If _t(i).Is(")") Then
            i = Open(i)
            If i > 0 AndAlso _t(i - 1).Kind = Kind.Word AndAlso Not _t(i - 1).Is("AND", "OR", "NOT", "IN", "ON", "WHERE", "SELECT", "THEN", "ELSE", "WHEN", "LIKE", "AS", "VALUES") Then i -= 1
        ElseIf _t(i).Is("END") Then
            Dim depth As Integer = 0
            For j As Integer = i To 0 Step -1
                If _t(j).Is("END") Then depth += 1
                If _t(j).Is("CASE") Then depth -= 1
                If depth = 0 Then Return j
            Next
        End If
        While i >= 2 AndAlso _t(i - 1).Is(".") AndAlso (_t(i - 2).Kind = Kind.Word OrElse _t(i - 2).Kind = Kind.Quoted)
            i -= 2
        End While
        Return i
    End Function

    ''' <summary>Index just after the operand that starts at i.</summary>
    Private Function OperandEnd(ByVal i As Integer) As Integer
        If i >= _t.Count Then Return i
        If _t(i).Is("(") Then Return Close(i) + 1
        If _t(i).Is("CASE") Then
            Dim depth As Integer = 0
            For j As Integer = i To _t.Count - 1
                If _t(j).Is("CASE") Then depth += 1
                If _t(j).Is("END") Then depth -= 1
                If depth = 0 Then Return j + 1
            Next
            Return _t.Count
        End If
        If _t(i).Is("-") Then Return OperandEnd(i + 1)
        If (_t(i).Kind = Kind.Word OrElse _t(i).Kind = Kind.Var) AndAlso At(i + 1).Is("(") Then Return Close(i + 1) + 1
        Dim e As Integer = i + 1
        While At(e).Is(".") AndAlso (At(e + 1).Kind = Kind.Word OrElse At(e + 1).Kind = Kind.Quoted)
            e += 2
        End While
        Return e
    End Function

    ''' <summary>Whether an operand is text: a string literal, or a group that concatenates one.</summary>
    Private Function IsText(ByVal first As Integer, ByVal afterLast As Integer) As Boolean
        If afterLast - first = 1 Then Return _t(first).Kind = Kind.Str
        If _t(first).Is("(") Then
            For j As Integer = first + 1 To afterLast - 2
                If _t(j).Kind = Kind.Str AndAlso (_t(j - 1).Is("+") OrElse _t(j + 1).Is("+")) Then Return True
            Next
        End If
        Return _t(first).Is("CONCAT") OrElse (_t(first).Is("CAST") AndAlso _t(afterLast - 2).Text.StartsWith("CHAR", StringComparison.OrdinalIgnoreCase))
    End Function

    ''' <summary>a + 'b' + c (a chain with a string operand) becomes CONCAT(a, 'b', c); returns its start or -1.</summary>
    Private Function RewriteConcat(ByVal plus As Integer) As Integer
        Dim first As Integer = OperandStart(plus - 1)
        Dim pre As String = _t(first).Pre
        Dim bounds As New List(Of Integer()) From {New Integer() {first, plus}}
        Dim p As Integer = plus
        Dim text As Boolean = IsText(first, plus)
        While p < _t.Count AndAlso _t(p).Is("+")
            Dim e As Integer = OperandEnd(p + 1)
            If e <= p + 1 Then Exit While
            bounds.Add(New Integer() {p + 1, e})
            text = text OrElse IsText(p + 1, e)
            p = e
        End While
        If Not text Then Return -1
        Dim r As New List(Of Token) From {W("CONCAT"), S("(")}
        For k As Integer = 0 To bounds.Count - 1
            If k > 0 Then r.Add(S(","))
            Dim part As List(Of Token) = _t.GetRange(bounds(k)(0), bounds(k)(1) - bounds(k)(0))
            If k > 0 AndAlso part.Count > 0 Then part(0).Pre = " "
            If k = 0 AndAlso part.Count > 0 Then part(0).Pre = ""
            r.AddRange(part)
        Next
        r.Add(S(")"))
        Replace(first, p - 1, r)
        r(0).Pre = pre
        Return first
    End Function

#End Region

End Class
