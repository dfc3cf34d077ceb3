' Stand-in for SQL Server: TDS data types. Reads the TYPE_INFO and values of RPC parameters, and
' writes the TYPE_INFO and values of result columns and output parameters.

Public Class TdsType
    Public Const NullType As Byte = &H1F
    Public Const Int1 As Byte = &H30
    Public Const Bit As Byte = &H32
    Public Const Int2 As Byte = &H34
    Public Const Int4 As Byte = &H38
    Public Const DateTim4 As Byte = &H3A
    Public Const Flt4 As Byte = &H3B
    Public Const Money As Byte = &H3C
    Public Const DateTime As Byte = &H3D
    Public Const Flt8 As Byte = &H3E
    Public Const Money4 As Byte = &H7A
    Public Const Int8 As Byte = &H7F
    Public Const Guid As Byte = &H24
    Public Const IntN As Byte = &H26
    Public Const BitN As Byte = &H68
    Public Const DecimalN As Byte = &H6A
    Public Const NumericN As Byte = &H6C
    Public Const FltN As Byte = &H6D
    Public Const MoneyN As Byte = &H6E
    Public Const DateTimN As Byte = &H6F
    Public Const DateN As Byte = &H28
    Public Const TimeN As Byte = &H29
    Public Const DateTime2N As Byte = &H2A
    Public Const DateTimeOffsetN As Byte = &H2B
    Public Const BigVarBinary As Byte = &HA5
    Public Const BigVarChar As Byte = &HA7
    Public Const BigBinary As Byte = &HAD
    Public Const BigChar As Byte = &HAF
    Public Const NVarChar As Byte = &HE7
    Public Const NChar As Byte = &HEF
    Public Const Text As Byte = &H23
    Public Const NText As Byte = &H63
    Public Const Image As Byte = &H22
    Public Const Xml As Byte = &HF1

    ''' <summary>SQL_Latin1_General_CP1_CI_AS (LCID 1033, code page 1252).</summary>
    Public Shared ReadOnly DefaultCollation As Byte() = {&H9, &H4, &HD0, &H0, &H34}
    Private Shared ReadOnly Epoch1900 As New Date(1900, 1, 1)

    Public Type As Byte
    Public MaxLength As Integer
    Public Precision As Integer
    Public Scale As Integer
    Public IsPlp As Boolean

    Public Shared Function Make(ByVal type As Byte, Optional ByVal maxLength As Integer = 0, Optional ByVal precision As Integer = 0, Optional ByVal scale As Integer = 0) As TdsType
        Return New TdsType With {.Type = type, .MaxLength = maxLength, .Precision = precision, .Scale = scale, .IsPlp = (maxLength = &HFFFF AndAlso (type = NVarChar OrElse type = BigVarBinary))}
    End Function

#Region "Reading (RPC parameters)"

    Public Shared Function ReadTypeInfo(ByVal r As TdsReader) As TdsType
        Dim t As New TdsType With {.Type = r.U8()}
        Select Case t.Type
            Case NullType, Int1, Bit, Int2, Int4, DateTim4, Flt4, Money, DateTime, Flt8, Money4, Int8
                t.MaxLength = FixedLength(t.Type)
            Case Guid, IntN, BitN, FltN, MoneyN, DateTimN, &H2F, &H27, &H2D, &H25
                t.MaxLength = r.U8()
            Case DecimalN, NumericN, &H37, &H3F
                t.MaxLength = r.U8()
                t.Precision = r.U8()
                t.Scale = r.U8()
            Case DateN
            Case TimeN, DateTime2N, DateTimeOffsetN
                t.Scale = r.U8()
            Case BigVarBinary, BigBinary
                t.MaxLength = r.U16()
                t.IsPlp = (t.MaxLength = &HFFFF)
            Case BigVarChar, BigChar, NVarChar, NChar
                t.MaxLength = r.U16()
                ' The collation is read past and dropped, so every char and varchar value is
                ' decoded with code page 1252 whatever collation the client sent, whereas SQL
                ' Server decodes with the code page of the collation it was given.
                r.Bytes(5)
                t.IsPlp = (t.MaxLength = &HFFFF)
            Case Text, NText
                t.MaxLength = CInt(r.U32() And &H7FFFFFFF)
                r.Bytes(5)
            Case Image
                t.MaxLength = CInt(r.U32() And &H7FFFFFFF)
            Case Xml
                If r.U8() <> 0 Then
                    r.BVarChar()
                    r.BVarChar()
                    r.UsVarChar()
                End If
                t.IsPlp = True
            Case Else
                ' Types not handled above, such as sql_variant or table-valued parameters, end the
                ' request here, while SQL Server accepts them as RPC parameters.
                Throw New NotSupportedException("TDS type 0x" & t.Type.ToString("X2") & " is not supported by the SQL Server stand-in")
        End Select
        Return t
    End Function

    Private Shared Function FixedLength(ByVal type As Byte) As Integer
        Select Case type
            Case NullType : Return 0
            Case Int1, Bit : Return 1
            Case Int2 : Return 2
            Case Int4, DateTim4, Flt4, Money4 : Return 4
            Case Else : Return 8
        End Select
    End Function

    ''' <summary>Reads one value of this type; DBNull.Value for NULL.</summary>
    Public Function ReadValue(ByVal r As TdsReader) As Object
        Dim data As Byte()
        If IsPlp Then
            Dim total As ULong = r.U64()
            If total = ULong.MaxValue Then Return DBNull.Value
            Dim ms As New MemoryStream()
            Do
                Dim chunk As Integer = CInt(r.U32())
                If chunk = 0 Then Exit Do
                ms.Write(r.Bytes(chunk), 0, chunk)
            Loop
            data = ms.ToArray()
        Else
            Select Case Type
                Case NullType
                    Return DBNull.Value
                Case Int1, Bit, Int2, Int4, DateTim4, Flt4, Money, DateTime, Flt8, Money4, Int8
                    data = r.Bytes(MaxLength)
                Case BigVarBinary, BigBinary, BigVarChar, BigChar, NVarChar, NChar
                    Dim n As Integer = r.U16()
                    If n = &HFFFF Then Return DBNull.Value
                    data = r.Bytes(n)
                Case Text, NText, Image
                    Dim n As UInteger = r.U32()
                    If n = UInteger.MaxValue Then Return DBNull.Value
                    data = r.Bytes(CInt(n))
                Case Else
                    Dim n As Integer = r.U8()
                    If n = 0 Then
                        If Type = &H2F OrElse Type = &H27 OrElse Type = &H2D OrElse Type = &H25 Then Return ""
                        Return DBNull.Value
                    End If
                    If n = &HFF AndAlso (Type = &H2F OrElse Type = &H27 OrElse Type = &H2D OrElse Type = &H25) Then Return DBNull.Value
                    data = r.Bytes(n)
            End Select
        End If
        Return Decode(data)
    End Function

    Private Function Decode(ByVal d As Byte()) As Object
        Select Case Type
            Case Int1, Int2, Int4, Int8, IntN
                Select Case d.Length
                    Case 1 : Return d(0)
                    Case 2 : Return BitConverter.ToInt16(d, 0)
                    Case 4 : Return BitConverter.ToInt32(d, 0)
                    Case Else : Return BitConverter.ToInt64(d, 0)
                End Select
            Case Bit, BitN
                Return d(0) <> 0
            Case Flt4, Flt8, FltN
                If d.Length = 4 Then Return BitConverter.ToSingle(d, 0)
                Return BitConverter.ToDouble(d, 0)
            Case Money, Money4, MoneyN
                If d.Length = 4 Then Return BitConverter.ToInt32(d, 0) / 10000D
                Dim v As Long = (CLng(BitConverter.ToInt32(d, 0)) << 32) Or BitConverter.ToUInt32(d, 4)
                Return v / 10000D
            Case DateTime, DateTim4, DateTimN
                If d.Length = 4 Then Return Epoch1900.AddDays(BitConverter.ToUInt16(d, 0)).AddMinutes(BitConverter.ToUInt16(d, 2))
                Return Epoch1900.AddDays(BitConverter.ToInt32(d, 0)).AddTicks(CLng(Math.Round(BitConverter.ToUInt32(d, 4) * (10000000.0 / 300))))
            Case DateN
                Return Date.MinValue.AddDays(UIntOf(d, 0, 3))
            Case TimeN
                Return New TimeSpan(CLng(UIntOf(d, 0, d.Length) * Math.Pow(10, 7 - Scale)))
            Case DateTime2N, DateTimeOffsetN
                Dim timeLen As Integer = If(Type = DateTime2N, d.Length - 3, d.Length - 5)
                Dim result As Date = Date.MinValue.AddDays(UIntOf(d, timeLen, 3)).AddTicks(CLng(UIntOf(d, 0, timeLen) * Math.Pow(10, 7 - Scale)))
                ' The offset is added to the stored UTC time and then dropped, so the result is a
                ' plain Date in the sender's local time, whereas SQL Server keeps a datetimeoffset
                ' value together with its offset.
                If Type = DateTimeOffsetN Then result = result.AddMinutes(BitConverter.ToInt16(d, d.Length - 2))
                Return result
            Case DecimalN, NumericN, &H37, &H3F
                Return DecodeDecimal(d, Scale)
            Case Guid
                Return New System.Guid(d)
            Case BigVarChar, BigChar, Text, &H2F, &H27
                Return Encoding.GetEncoding(1252).GetString(d)
            Case NVarChar, NChar, NText, Xml
                Return Encoding.Unicode.GetString(d)
            Case Else
                Return d
        End Select
    End Function

    Private Shared Function UIntOf(ByVal d As Byte(), ByVal offset As Integer, ByVal count As Integer) As ULong
        Dim v As ULong = 0
        For i As Integer = count - 1 To 0 Step -1
            v = (v << 8) Or d(offset + i)
        Next
        Return v
    End Function

    Private Shared Function DecodeDecimal(ByVal d As Byte(), ByVal scale As Integer) As Decimal
        Dim mag(15) As Byte
        Array.Copy(d, 1, mag, 0, Math.Min(16, d.Length - 1))
        Dim negative As Boolean = (d(0) = 0)
        If BitConverter.ToInt32(mag, 12) = 0 AndAlso scale <= 28 Then
            Return New Decimal(BitConverter.ToInt32(mag, 0), BitConverter.ToInt32(mag, 4), BitConverter.ToInt32(mag, 8), negative, CByte(scale))
        End If
        Dim big As New System.Numerics.BigInteger(mag.Concat({CByte(0)}).ToArray())
        ' Values wider than 96 bits or with a scale above 28 do not fit Decimal and pass through
        ' Double, keeping only about 15 to 17 significant digits, while SQL Server keeps all 38
        ' digits of a decimal exactly.
        Dim value As Decimal = CDec(CDbl(big) / Math.Pow(10, scale))
        Return If(negative, -value, value)
    End Function

#End Region

#Region "Writing (result columns, output parameters)"

    ''' <summary>TYPE_INFO of a column or output parameter of this type.</summary>
    Public Sub WriteTypeInfo(ByVal w As TdsWriter)
        w.U8(Type)
        Select Case Type
            Case IntN, BitN, FltN, DateTimN, Guid
                w.U8(MaxLength)
            Case DecimalN, NumericN
                w.U8(17)
                w.U8(Precision)
                w.U8(Scale)
            Case DateN
            Case TimeN
                w.U8(Scale)
            Case NVarChar
                w.U16(MaxLength)
                ' Each nvarchar column and output parameter is described with this one fixed
                ' collation, where SQL Server sends the collation of the column or parameter
                ' itself.
                w.Bytes(DefaultCollation)
            Case BigVarBinary
                w.U16(MaxLength)
        End Select
    End Sub

    ''' <summary>Writes a value of this type (converted from what MariaDB gave); Nothing/DBNull is NULL.</summary>
    Public Sub WriteValue(ByVal w As TdsWriter, ByVal value As Object)
        Dim isNull As Boolean = value Is Nothing OrElse TypeOf value Is DBNull
        Select Case Type
            Case IntN, BitN, FltN, DateTimN, Guid, DecimalN, NumericN, DateN, TimeN
                If isNull Then
                    w.U8(0)
                    Return
                End If
        End Select
        Select Case Type
            Case IntN
                w.U8(MaxLength)
                Dim v As Long = If(TypeOf value Is Boolean, If(CBool(value), 1L, 0L), Convert.ToInt64(value))
                Select Case MaxLength
                    Case 1 : w.U8(CInt(v And &HFF))
                    Case 2 : w.U16(CInt(v And &HFFFF))
                    Case 4 : w.I32(CInt(v))
                    Case Else : w.I64(v)
                End Select
            Case BitN
                w.U8(1)
                Dim text As String = TryCast(value, String)
                w.U8(If(If(text Is Nothing, Convert.ToBoolean(value), text = "1" OrElse text.Equals("true", StringComparison.OrdinalIgnoreCase)), 1, 0))
            Case FltN
                w.U8(MaxLength)
                If MaxLength = 4 Then w.Bytes(BitConverter.GetBytes(Convert.ToSingle(value))) Else w.Bytes(BitConverter.GetBytes(Convert.ToDouble(value)))
            Case DateTimN
                Dim dt As Date = ToDate(value)
                If dt < New Date(1753, 1, 1) Then dt = New Date(1753, 1, 1)
                w.U8(8)
                w.I32(CInt((dt.Date - Epoch1900).TotalDays))
                ' The count of 1/300-second units is capped at the last one of a day, so a time
                ' that rounds up stays on its own day: 23:59:59.999 gives 25919999.7, rounds to
                ' 25920000 and is capped back to 25919999, where SQL Server's datetime rounds it
                ' to midnight of the next day.
                w.U32(CUInt(Math.Min(25919999L, Math.Round(dt.TimeOfDay.Ticks * 300.0 / 10000000))))
            Case DateN
                w.U8(3)
                Dim days As Integer = CInt((ToDate(value).Date - Date.MinValue).TotalDays)
                w.U8(days) : w.U8(days >> 8) : w.U8(days >> 16)
            Case TimeN
                Dim ticks As Long = If(TypeOf value Is TimeSpan, CType(value, TimeSpan).Ticks, TimeSpan.Parse(value.ToString()).Ticks)
                w.U8(5)
                Dim b As Byte() = BitConverter.GetBytes(ticks)
                w.Bytes(b, 0, 5)
            Case Guid
                w.U8(16)
                w.Bytes(If(TypeOf value Is System.Guid, CType(value, System.Guid), System.Guid.Parse(value.ToString())).ToByteArray())
            Case DecimalN, NumericN
                Dim v As Decimal = Math.Round(Convert.ToDecimal(value), Math.Min(Scale, 28))
                Dim bits As Integer() = Decimal.GetBits(v)
                Dim digits As Integer = (bits(3) >> 16) And &HFF
                Dim mantissa As New System.Numerics.BigInteger(BitConverter.GetBytes(bits(0)).Concat(BitConverter.GetBytes(bits(1))).Concat(BitConverter.GetBytes(bits(2))).Concat({CByte(0)}).ToArray())
                mantissa *= System.Numerics.BigInteger.Pow(10, Scale - digits)
                Dim magnitude(15) As Byte
                Dim raw As Byte() = mantissa.ToByteArray()
                Array.Copy(raw, magnitude, Math.Min(16, raw.Length))
                w.U8(17)
                w.U8(If(v < 0, 0, 1))
                w.Bytes(magnitude)
            Case NVarChar
                WriteBytes(w, If(isNull, Nothing, Encoding.Unicode.GetBytes(ToText(value))))
            Case BigVarBinary
                WriteBytes(w, If(isNull, Nothing, If(TypeOf value Is Byte(), CType(value, Byte()), Encoding.UTF8.GetBytes(value.ToString()))))
        End Select
    End Sub

    Private Sub WriteBytes(ByVal w As TdsWriter, ByVal b As Byte())
        If IsPlp Then
            If b Is Nothing Then
                w.I64(-1)
                Return
            End If
            w.I64(b.Length)
            If b.Length > 0 Then
                w.I32(b.Length)
                w.Bytes(b)
            End If
            w.I32(0)
        ElseIf b Is Nothing Then
            w.U16(&HFFFF)
        Else
            If b.Length > MaxLength Then ReDim Preserve b(MaxLength - 1)
            w.U16(b.Length)
            w.Bytes(b)
        End If
    End Sub

    Private Shared Function ToDate(ByVal value As Object) As Date
        If TypeOf value Is Date Then Return CDate(value)
        If TypeOf value Is DateTimeOffset Then Return CType(value, DateTimeOffset).DateTime
        Return Date.Parse(value.ToString(), Globalization.CultureInfo.InvariantCulture)
    End Function

    Private Shared Function ToText(ByVal value As Object) As String
        If TypeOf value Is Date Then Return CDate(value).ToString("yyyy-MM-dd HH:mm:ss.fff")
        If TypeOf value Is Byte() Then Return Encoding.UTF8.GetString(CType(value, Byte()))
        Return Convert.ToString(value, Globalization.CultureInfo.InvariantCulture)
    End Function

    ''' <summary>The TDS type for a result column of the given .NET type (as MySqlConnector reads it).</summary>
    Public Shared Function ForColumn(ByVal t As System.Type, ByVal dataTypeName As String, ByVal size As Integer, ByVal precision As Integer, ByVal scale As Integer) As TdsType
        ' SQL Server's tinyint is unsigned, so a signed TINYINT can only be the db's BOOLEAN (a bit).
        If t Is GetType(Boolean) OrElse t Is GetType(SByte) Then Return Make(BitN, 1)
        If t Is GetType(Byte) Then Return Make(IntN, 1)
        If t Is GetType(Short) Then Return Make(IntN, 2)
        If t Is GetType(UShort) OrElse t Is GetType(Integer) Then Return Make(IntN, 4)
        If t Is GetType(UInteger) OrElse t Is GetType(Long) OrElse t Is GetType(ULong) Then Return Make(IntN, 8)
        If t Is GetType(Single) Then Return Make(FltN, 4)
        If t Is GetType(Double) Then Return Make(FltN, 8)
        If t Is GetType(Decimal) Then
            If precision <= 0 OrElse precision > 38 Then
                precision = 38
                scale = Math.Min(scale, 10)
            End If
            If scale < 0 Then scale = 0
            If scale > precision Then scale = precision
            Return Make(DecimalN, 17, precision, scale)
        End If
        If t Is GetType(Date) OrElse t Is GetType(DateTimeOffset) Then
            If String.Equals(dataTypeName, "DATE", StringComparison.OrdinalIgnoreCase) Then Return Make(DateN)
            Return Make(DateTimN, 8)
        End If
        If t Is GetType(TimeSpan) Then Return Make(TimeN, 0, 0, 7)
        If t Is GetType(System.Guid) Then Return Make(Guid, 16)
        If t Is GetType(Byte()) Then Return Make(BigVarBinary, If(size > 0 AndAlso size <= 8000, 8000, &HFFFF))
        Return Make(NVarChar, If(size > 0 AndAlso size <= 4000, 8000, &HFFFF))
    End Function

    ''' <summary>The TDS type an output parameter is returned as, following the type the caller sent.</summary>
    Public Function ForOutput() As TdsType
        Select Case Type
            Case Int1, Int2, Int4, Int8, IntN : Return Make(IntN, If(MaxLength = 0, 4, MaxLength))
            Case Bit, BitN : Return Make(BitN, 1)
            Case Flt4, Flt8, FltN : Return Make(FltN, If(MaxLength = 4, 4, 8))
            Case DecimalN, NumericN, &H37, &H3F : Return Make(DecimalN, 17, Precision, Scale)
            ' A money or smallmoney output parameter is returned as decimal(19,4), not in its
            ' declared type as SQL Server returns it.
            Case Money, Money4, MoneyN : Return Make(DecimalN, 17, 19, 4)
            ' datetime2 and datetimeoffset outputs come back as datetime, losing the precision,
            ' range and offset that SQL Server keeps by returning the declared type.
            Case DateTime, DateTim4, DateTimN, DateTime2N, DateTimeOffsetN : Return Make(DateTimN, 8)
            Case DateN : Return Make(DateN)
            Case TimeN : Return Make(TimeN, 0, 0, 7)
            Case Guid : Return Make(Guid, 16)
            Case BigVarBinary, BigBinary, Image, &H2D, &H25 : Return Make(BigVarBinary, If(IsPlp OrElse MaxLength > 8000 OrElse Type = Image, &HFFFF, 8000))
            Case Else : Return Make(NVarChar, If(IsPlp OrElse MaxLength > 8000 OrElse Type = Text OrElse Type = NText, &HFFFF, 8000))
        End Select
    End Function

#End Region

End Class
