' calvaTix stand-in for Microsoft SQL Server: speaks TDS on 127.0.0.1 and hands the SQL to PostgreSQL.
' Tds.vb: the TDS wire format (MS-TDS 7.4): type descriptions, reading request data (RPC parameters,
' table-valued parameters) and writing response tokens.

Friend Module TdsType
    Public Const NullType As Byte = &H1F, Int1 As Byte = &H30, Bit As Byte = &H32, Int2 As Byte = &H34, Int4 As Byte = &H38
    Public Const Int8 As Byte = &H7F, DateTim4 As Byte = &H3A, Flt4 As Byte = &H3B, Money As Byte = &H3C, DateTime As Byte = &H3D
    Public Const Flt8 As Byte = &H3E, Money4 As Byte = &H7A
    Public Const GuidN As Byte = &H24, IntN As Byte = &H26, BitN As Byte = &H68, FltN As Byte = &H6D, MoneyN As Byte = &H6E
    Public Const DateTimN As Byte = &H6F, DecimalN As Byte = &H6A, NumericN As Byte = &H6C, Decimal0 As Byte = &H37, Numeric0 As Byte = &H3F
    Public Const DateN As Byte = &H28, TimeN As Byte = &H29, DateTime2N As Byte = &H2A, DateTimeOffsetN As Byte = &H2B
    Public Const BigVarChar As Byte = &HA7, BigChar As Byte = &HAF, NVarChar As Byte = &HE7, NChar As Byte = &HEF
    Public Const BigVarBinary As Byte = &HA5, BigBinary As Byte = &HAD, Text As Byte = &H23, NText As Byte = &H63, Image As Byte = &H22
    Public Const Xml As Byte = &HF1, Tvp As Byte = &HF3, Variant0 As Byte = &H62, Udt As Byte = &HF0

    ''' <summary>SQL_Latin1_General_CP1_CI_AS.</summary>
    Public ReadOnly DefaultCollation As Byte() = {&H9, &H4, &HD0, &H0, &H34}

    Public Function FixedSize(t As Byte) As Integer
        Select Case t
            Case NullType : Return 0
            Case Int1, Bit : Return 1
            Case Int2 : Return 2
            Case Int4, DateTim4, Flt4, Money4 : Return 4
            Case Int8, Money, DateTime, Flt8 : Return 8
        End Select
        Return -1
    End Function

    Public Function TimeLength(scale As Integer) As Integer
        Return If(scale <= 2, 3, If(scale <= 4, 4, 5))
    End Function
End Module

''' <summary>A TYPE_INFO: the SQL Server type of a parameter, a column or a TVP column.</summary>
Friend Class TypeInfo
    Public Type As Byte
    Public Size As Integer
    Public Precision As Byte
    Public Scale As Byte
    Public Collation As Byte()
    Public Columns As List(Of TypeInfo)      ' TVP columns
    Public IsDefault As Boolean              ' TVP column sent without values
    Public TypeName As String                ' TVP type name

    Public Sub New(t As Byte, Optional size As Integer = 0, Optional precision As Byte = 0, Optional scale As Byte = 0)
        Type = t : Me.Size = size : Me.Precision = precision : Me.Scale = scale
        ' Every string type starts with this one fixed collation, whereas SQL Server describes
        ' each column or parameter with the collation it actually has.
        If IsString Then Collation = DefaultCollation
    End Sub

    Public ReadOnly Property IsUShortLen As Boolean
        Get
            Return Type = BigVarChar OrElse Type = BigChar OrElse Type = NVarChar OrElse Type = NChar OrElse
                   Type = BigVarBinary OrElse Type = BigBinary
        End Get
    End Property
    Public ReadOnly Property IsPlp As Boolean
        Get
            Return (IsUShortLen AndAlso Size = &HFFFF) OrElse Type = Xml OrElse Type = Udt
        End Get
    End Property
    Public ReadOnly Property IsString As Boolean
        Get
            Return Type = BigVarChar OrElse Type = BigChar OrElse Type = NVarChar OrElse Type = NChar OrElse
                   Type = Text OrElse Type = NText OrElse Type = Xml
        End Get
    End Property
    Public ReadOnly Property IsUnicode As Boolean
        Get
            Return Type = NVarChar OrElse Type = NChar OrElse Type = NText OrElse Type = Xml
        End Get
    End Property
    Public ReadOnly Property IsLongLen As Boolean
        Get
            Return Type = Text OrElse Type = NText OrElse Type = Image OrElse Type = Variant0
        End Get
    End Property
End Class

''' <summary>Reads the little-endian data of a request message.</summary>
Friend Class TdsReader
    Private ReadOnly b As Byte()
    Public Pos As Integer

    Public Sub New(data As Byte(), Optional start As Integer = 0)
        b = data : Pos = start
    End Sub

    Public ReadOnly Property Remaining As Integer
        Get
            Return b.Length - Pos
        End Get
    End Property
    Public Function U8() As Byte
        Pos += 1 : Return b(Pos - 1)
    End Function
    Public Function U16() As Integer
        Pos += 2 : Return b(Pos - 2) Or (CInt(b(Pos - 1)) << 8)
    End Function
    Public Function I32() As Integer
        Pos += 4 : Return BitConverter.ToInt32(b, Pos - 4)
    End Function
    Public Function I64() As Long
        Pos += 8 : Return BitConverter.ToInt64(b, Pos - 8)
    End Function
    Public Function Bytes(n As Integer) As Byte()
        Dim r(n - 1) As Byte
        Array.Copy(b, Pos, r, 0, n) : Pos += n
        Return r
    End Function
    Public Function Ucs2(chars As Integer) As String
        Pos += chars * 2 : Return Encoding.Unicode.GetString(b, Pos - chars * 2, chars * 2)
    End Function
    Public Function BVarChar() As String
        Return Ucs2(U8())
    End Function

    ''' <summary>Skips ALL_HEADERS and returns the transaction descriptor found in it (0 if none).</summary>
    Public Function AllHeaders() As Long
        ' Only the transaction descriptor header is read. Every other ALL_HEADERS entry, such as
        ' query notification or trace activity, is skipped unread, whereas SQL Server acts on
        ' those headers.
        Dim start = Pos, total = I32(), descriptor As Long = 0
        While Pos < start + total
            Dim hstart = Pos, hlen = I32(), htype = U16()
            If htype = 2 Then descriptor = I64()
            Pos = hstart + hlen
        End While
        Pos = start + total
        Return descriptor
    End Function

    Public Function ReadTypeInfo() As TypeInfo
        Dim t = U8()
        Dim ti As New TypeInfo(t)
        If FixedSize(t) >= 0 Then ti.Size = FixedSize(t) : Return ti
        Select Case t
            Case GuidN, IntN, BitN, FltN, MoneyN, DateTimN
                ti.Size = U8()
            Case DecimalN, NumericN, Decimal0, Numeric0
                ti.Size = U8() : ti.Precision = U8() : ti.Scale = U8()
            Case DateN
            Case TimeN, DateTime2N, DateTimeOffsetN
                ti.Scale = U8()
            Case BigVarChar, BigChar, NVarChar, NChar
                ti.Size = U16() : ti.Collation = Bytes(5)
            Case BigVarBinary, BigBinary
                ti.Size = U16()
            Case Text, NText
                ti.Size = I32() : ti.Collation = Bytes(5)
            Case Image, Variant0
                ti.Size = I32()
            Case Xml
                If U8() <> 0 Then BVarChar() : BVarChar() : Ucs2(U16())
            Case Udt
                ti.Size = U16() : BVarChar() : BVarChar() : BVarChar() : Ucs2(U16())
            Case Tvp
                BVarChar() : BVarChar() : ti.TypeName = BVarChar()
                ti.Columns = New List(Of TypeInfo)
                Dim count = U16()
                If count <> &HFFFF Then
                    For i = 1 To count
                        I32()
                        Dim flags = U16()
                        Dim col = ReadTypeInfo()
                        col.IsDefault = (flags And &H200) <> 0
                        BVarChar()
                        ti.Columns.Add(col)
                    Next
                End If
                Dim tok = U8()
                While tok <> 0              ' TVP_ORDER_UNIQUE / TVP_COLUMN_ORDERING
                    If tok = &H10 Then Pos += U16() * 3 Else Pos += U16() * 2
                    tok = U8()
                End While
            Case Else
                Throw New NotSupportedException("TDS type 0x" & t.ToString("X2") & " is not supported by the stand-in")
        End Select
        Return ti
    End Function

    Private Function ReadPlp() As Byte()
        Dim total = I64()
        If total = -1 Then Return Nothing
        Dim ms As New MemoryStream
        Dim chunk = I32()
        While chunk <> 0
            ms.Write(b, Pos, chunk) : Pos += chunk
            chunk = I32()
        End While
        Return ms.ToArray()
    End Function

    ''' <summary>Reads a value of the given type; Nothing for NULL. A TVP gives a list of rows.</summary>
    Public Function ReadValue(ti As TypeInfo) As Object
        Dim t = ti.Type
        Dim raw As Byte()
        If t = Tvp Then
            Dim rows As New List(Of Object())
            While U8() = 1
                Dim row(ti.Columns.Count - 1) As Object
                For i = 0 To ti.Columns.Count - 1
                    ' A TVP column flagged as default is left Nothing in the row here, whereas SQL
                    ' Server fills such a column from the table type's default, identity or
                    ' computed definition.
                    If Not ti.Columns(i).IsDefault Then row(i) = ReadValue(ti.Columns(i))
                Next
                rows.Add(row)
            End While
            Return rows
        End If
        If FixedSize(t) >= 0 Then
            raw = Bytes(FixedSize(t))
            If t = NullType Then Return Nothing
        ElseIf ti.IsPlp Then
            raw = ReadPlp()
        ElseIf ti.IsUShortLen Then
            Dim n = U16()
            If n = &HFFFF Then Return Nothing
            raw = Bytes(n)
        ElseIf ti.IsLongLen Then
            Dim n = I32()
            If n = -1 Then Return Nothing
            raw = Bytes(n)
        Else
            Dim n As Integer = U8()
            If n = 0 Then Return Nothing
            raw = Bytes(n)
        End If
        If raw Is Nothing Then Return Nothing
        Return Decode(ti, raw)
    End Function

    Private Shared Function Decode(ti As TypeInfo, raw As Byte()) As Object
        Select Case ti.Type
            Case Int1, Int2, Int4, Int8, IntN, Bit, BitN
                If ti.Type = Bit OrElse ti.Type = BitN Then Return raw(0) <> 0
                Select Case raw.Length
                    Case 1 : Return raw(0)
                    Case 2 : Return BitConverter.ToInt16(raw, 0)
                    Case 4 : Return BitConverter.ToInt32(raw, 0)
                    Case Else : Return BitConverter.ToInt64(raw, 0)
                End Select
            Case Flt4, Flt8, FltN
                If raw.Length = 4 Then Return BitConverter.ToSingle(raw, 0)
                Return BitConverter.ToDouble(raw, 0)
            Case Money, Money4, MoneyN
                If raw.Length = 4 Then Return BitConverter.ToInt32(raw, 0) / 10000D
                Dim v = (CLng(BitConverter.ToInt32(raw, 0)) << 32) Or BitConverter.ToUInt32(raw, 4)
                Return v / 10000D
            Case DateTime, DateTim4, DateTimN
                If raw.Length = 4 Then
                    Return New Date(1900, 1, 1).AddDays(BitConverter.ToUInt16(raw, 0)).AddMinutes(BitConverter.ToUInt16(raw, 2))
                End If
                Dim ticks = BitConverter.ToUInt32(raw, 4)
                Return New Date(1900, 1, 1).AddDays(BitConverter.ToInt32(raw, 0)).AddTicks(CLng(Math.Round(ticks * 100000D / 3)))
            Case DecimalN, NumericN, Decimal0, Numeric0
                Dim mag As New BigInteger(raw.Skip(1).Concat({CByte(0)}).ToArray())
                Return ToDecimal(If(raw(0) = 0, -mag, mag), ti.Scale)
            Case GuidN
                Return New Guid(raw)
            Case DateN
                Return Date.MinValue.AddDays(raw(0) Or (CInt(raw(1)) << 8) Or (CInt(raw(2)) << 16))
            Case TimeN
                Return New TimeSpan(TimeTicks(raw, 0, raw.Length, ti.Scale))
            Case DateTime2N, DateTimeOffsetN
                Dim tl = TimeLength(ti.Scale)
                Dim d = Date.MinValue.AddDays(raw(tl) Or (CInt(raw(tl + 1)) << 8) Or (CInt(raw(tl + 2)) << 16)).AddTicks(TimeTicks(raw, 0, tl, ti.Scale))
                If ti.Type = DateTime2N Then Return d
                Dim offset = TimeSpan.FromMinutes(BitConverter.ToInt16(raw, tl + 3))
                Return New DateTimeOffset(d.Add(offset).Ticks, offset)
            Case NVarChar, NChar, NText
                Return Encoding.Unicode.GetString(raw)
            Case BigVarChar, BigChar, Text
                Return Encoding.Latin1.GetString(raw)
            Case Xml
                Return Encoding.Unicode.GetString(raw).TrimStart(ChrW(&HFEFF))
        End Select
        Return raw
    End Function

    Private Shared Function TimeTicks(raw As Byte(), start As Integer, len As Integer, scale As Integer) As Long
        Dim v As Long = 0
        For i = len - 1 To 0 Step -1
            v = (v << 8) Or raw(start + i)
        Next
        For i = scale To 6
            v *= 10
        Next
        Return v
    End Function

    Public Shared Function ToDecimal(unscaled As BigInteger, scale As Integer) As Decimal
        ' Values whose magnitude exceeds Decimal.MaxValue lose their lowest digits by truncating
        ' division until they fit or the scale reaches 0, whereas SQL Server numeric keeps up to
        ' 38 digits exactly.
        While BigInteger.Abs(unscaled) > New BigInteger(Decimal.MaxValue) AndAlso scale > 0
            unscaled = BigInteger.Divide(unscaled, 10) : scale -= 1
        End While
        Dim neg = unscaled.Sign < 0
        Dim mag = BigInteger.Abs(unscaled).ToByteArray()
        Dim parts(2) As Integer
        For i = 0 To Math.Min(mag.Length, 12) - 1
            parts(i \ 4) = parts(i \ 4) Or (CInt(mag(i)) << (8 * (i Mod 4)))
        Next
        Return New Decimal(parts(0), parts(1), parts(2), neg, CByte(scale))
    End Function
End Class

''' <summary>Builds the tokens of a response message.</summary>
Friend Class TdsWriter
    Public ReadOnly Buf As New MemoryStream
    Public LastDone As Integer = -1

    Public Sub U8(v As Integer)
        Buf.WriteByte(CByte(v And &HFF))
    End Sub
    Public Sub U16(v As Integer)
        U8(v) : U8(v >> 8)
    End Sub
    Public Sub I32(v As Integer)
        Buf.Write(BitConverter.GetBytes(v), 0, 4)
    End Sub
    Public Sub I64(v As Long)
        Buf.Write(BitConverter.GetBytes(v), 0, 8)
    End Sub
    Public Sub Raw(bytes As Byte())
        Buf.Write(bytes, 0, bytes.Length)
    End Sub
    Public Sub Ucs2(s As String)
        Raw(Encoding.Unicode.GetBytes(s))
    End Sub
    Public Sub BVarChar(s As String)
        If s.Length > 255 Then s = s.Substring(0, 255)
        U8(s.Length) : Ucs2(s)
    End Sub
    Public Sub USVarChar(s As String)
        If s.Length > 65535 Then s = s.Substring(0, 65535)
        U16(s.Length) : Ucs2(s)
    End Sub

    ''' <summary>Writes a token with a 2-byte length: the body is built by the action.</summary>
    Public Sub LengthToken(token As Byte, body As Action(Of TdsWriter))
        Dim w As New TdsWriter
        body(w)
        U8(token) : U16(CInt(w.Buf.Length)) : Raw(w.Buf.ToArray())
    End Sub

    Public Sub EnvChange(type As Integer, newValue As String, oldValue As String)
        LengthToken(&HE3, Sub(w)
                              w.U8(type) : w.BVarChar(newValue) : w.BVarChar(oldValue)
                          End Sub)
    End Sub
    Public Sub EnvChangeBytes(type As Integer, newValue As Byte(), oldValue As Byte())
        LengthToken(&HE3, Sub(w)
                              w.U8(type) : w.U8(newValue.Length) : w.Raw(newValue) : w.U8(oldValue.Length) : w.Raw(oldValue)
                          End Sub)
    End Sub

    Public Sub Message(isError As Boolean, number As Integer, severity As Integer, text As String, proc As String)
        LengthToken(If(isError, &HAA, &HAB), Sub(w)
                                                   w.I32(number) : w.U8(1) : w.U8(severity) : w.USVarChar(text)
                                                   ' The state and line number are always 1 and the
                                                   ' server name is a fixed string, whereas SQL Server
                                                   ' reports the real state, its own server name and
                                                   ' the line of the failing statement.
                                                   w.BVarChar("calvatix") : w.BVarChar(If(proc, "")) : w.I32(1)
                                               End Sub)
    End Sub

    Public Const DoneMore = 1, DoneError = 2, DoneCount = &H10, DoneAttn = &H20

    ''' <summary>DONE (&HFD), DONEPROC (&HFE) or DONEINPROC (&HFF).</summary>
    Public Sub Done(token As Byte, status As Integer, curCmd As Integer, rows As Long)
        LastDone = CInt(Buf.Length)
        U8(token) : U16(status) : U16(curCmd) : I64(rows)
    End Sub

    ''' <summary>Clears the "more" bit of the last DONE token when it ends the message.</summary>
    Public Function Finish() As Byte()
        Dim data = Buf.ToArray()
        If LastDone >= 0 AndAlso LastDone + 13 = data.Length Then data(LastDone + 1) = CByte(data(LastDone + 1) And Not DoneMore)
        Return data
    End Function

    Public Sub WriteTypeInfo(ti As TypeInfo)
        U8(ti.Type)
        Select Case ti.Type
            Case GuidN, IntN, BitN, FltN, MoneyN, DateTimN
                U8(ti.Size)
            Case DecimalN, NumericN, Decimal0, Numeric0
                U8(ti.Size) : U8(ti.Precision) : U8(ti.Scale)
            Case TimeN, DateTime2N, DateTimeOffsetN
                U8(ti.Scale)
            Case BigVarChar, BigChar, NVarChar, NChar
                U16(ti.Size) : Raw(ti.Collation)
            Case BigVarBinary, BigBinary
                U16(ti.Size)
            Case Xml
                U8(0)
        End Select
    End Sub

    ''' <summary>Writes a value in the given type. With nbc a NULL is not written (it is in the NBCROW bitmap).</summary>
    Public Sub WriteValue(ti As TypeInfo, v As Object)
        If v Is Nothing OrElse TypeOf v Is DBNull Then
            If ti.IsPlp Then
                I64(-1)
            ElseIf ti.IsUShortLen Then
                U16(&HFFFF)
            ElseIf FixedSize(ti.Type) < 0 Then
                U8(0)
            End If
            Return
        End If
        Select Case ti.Type
            Case IntN
                U8(ti.Size)
                Dim l = Convert.ToInt64(v)
                Select Case ti.Size
                    Case 1 : U8(CInt(l))
                    Case 2 : U16(CInt(l))
                    Case 4 : I32(CInt(l))
                    Case Else : I64(l)
                End Select
            Case BitN
                U8(1) : U8(If(ToBool(v), 1, 0))
            Case FltN
                U8(ti.Size)
                If ti.Size = 4 Then Raw(BitConverter.GetBytes(Convert.ToSingle(v))) Else Raw(BitConverter.GetBytes(Convert.ToDouble(v)))
            Case MoneyN
                U8(ti.Size)
                Dim m = CLng(Math.Round(Convert.ToDecimal(v) * 10000D))
                If ti.Size = 4 Then I32(CInt(m)) Else I32(CInt(m >> 32)) : I32(CInt(m And &HFFFFFFFFL))
            Case DateTimN
                U8(ti.Size)
                Dim d = ToDate(v)
                If ti.Size = 4 Then
                    Dim days = CInt((d.Date - New Date(1900, 1, 1)).TotalDays)
                    Dim mins = CInt(Math.Round(d.TimeOfDay.TotalMinutes))
                    If mins >= 1440 Then days += 1 : mins = 0
                    U16(days) : U16(mins)
                Else
                    Dim days = CInt((d.Date - New Date(1900, 1, 1)).TotalDays)
                    Dim ticks = CLng(Math.Round(d.TimeOfDay.Ticks * 3D / 100000D))
                    If ticks >= 25920000L Then days += 1 : ticks = 0
                    I32(days) : I32(CInt(CUInt(ticks)))
                End If
            Case DecimalN, NumericN
                U8(ti.Size)
                Dim dv = Convert.ToDecimal(v)
                Dim bits = Decimal.GetBits(dv)
                Dim ownScale = (bits(3) >> 16) And &HFF
                Dim mag = New BigInteger(CUInt(bits(0) And &HFFFFFFFFL)) + (New BigInteger(CUInt(bits(1) And &HFFFFFFFFL)) << 32) + (New BigInteger(CUInt(bits(2) And &HFFFFFFFFL)) << 64)
                If ti.Scale >= ownScale Then
                    mag *= BigInteger.Pow(10, ti.Scale - ownScale)
                Else
                    mag = BigInteger.Divide(mag + BigInteger.Pow(10, ownScale - ti.Scale) / 2, BigInteger.Pow(10, ownScale - ti.Scale))
                End If
                U8(If(dv < 0, 0, 1))
                Dim mb = mag.ToByteArray()
                For i = 0 To ti.Size - 2
                    U8(If(i < mb.Length, mb(i), 0))
                Next
            Case GuidN
                U8(16)
                Raw(If(TypeOf v Is Guid, DirectCast(v, Guid), Guid.Parse(v.ToString())).ToByteArray())
            Case DateN
                U8(3) : WriteDays(ToDate(v))
            Case TimeN
                Dim ts = If(TypeOf v Is TimeSpan, DirectCast(v, TimeSpan), ToDate(v).TimeOfDay)
                U8(TimeLength(ti.Scale)) : WriteTime(ts.Ticks, ti.Scale)
            Case DateTime2N
                Dim d = ToDate(v)
                U8(TimeLength(ti.Scale) + 3) : WriteTime(d.TimeOfDay.Ticks, ti.Scale) : WriteDays(d)
            Case DateTimeOffsetN
                Dim dto = If(TypeOf v Is DateTimeOffset, DirectCast(v, DateTimeOffset), New DateTimeOffset(ToDate(v)))
                U8(TimeLength(ti.Scale) + 5) : WriteTime(dto.UtcDateTime.TimeOfDay.Ticks, ti.Scale) : WriteDays(dto.UtcDateTime)
                U16(CInt(dto.Offset.TotalMinutes))
            Case Else
                Dim data As Byte()
                If TypeOf v Is Byte() Then
                    data = DirectCast(v, Byte())
                ElseIf ti.IsUnicode Then
                    data = Encoding.Unicode.GetBytes(ToText(v))
                Else
                    data = Encoding.Latin1.GetBytes(ToText(v))
                End If
                If ti.IsPlp Then
                    I64(data.Length)
                    If data.Length > 0 Then I32(data.Length) : Raw(data)
                    I32(0)
                Else
                    If data.Length > ti.Size Then Array.Resize(data, ti.Size)
                    U16(data.Length) : Raw(data)
                End If
        End Select
    End Sub

    Private Sub WriteDays(d As Date)
        Dim days = CInt((d.Date - Date.MinValue).TotalDays)
        U8(days) : U8(days >> 8) : U8(days >> 16)
    End Sub
    Private Sub WriteTime(ticks As Long, scale As Integer)
        For i = scale To 6
            ticks \= 10
        Next
        For i = 1 To TimeLength(scale)
            U8(CInt(ticks And &HFF)) : ticks >>= 8
        Next
    End Sub

    Public Shared Function ToBool(v As Object) As Boolean
        If TypeOf v Is Boolean Then Return CBool(v)
        If TypeOf v Is String Then
            Dim s = CStr(v).Trim().ToLowerInvariant()
            Return s = "1" OrElse s = "true" OrElse s = "t" OrElse s = "y" OrElse s = "yes"
        End If
        Return Convert.ToDecimal(v) <> 0
    End Function
    Public Shared Function ToDate(v As Object) As Date
        If TypeOf v Is Date Then
            Dim d = DirectCast(v, Date)
            Return If(d.Kind = DateTimeKind.Utc, d.ToLocalTime(), d)
        End If
        If TypeOf v Is DateTimeOffset Then Return DirectCast(v, DateTimeOffset).LocalDateTime
        If TypeOf v Is DateOnly Then Return DirectCast(v, DateOnly).ToDateTime(TimeOnly.MinValue)
        Return Date.Parse(v.ToString(), Globalization.CultureInfo.InvariantCulture)
    End Function
    Public Shared Function ToText(v As Object) As String
        If TypeOf v Is Date Then Return DirectCast(v, Date).ToString("yyyy-MM-dd HH:mm:ss.FFFFFFF").TrimEnd("."c)
        If TypeOf v Is Boolean Then Return If(CBool(v), "1", "0")
        Return Convert.ToString(v, Globalization.CultureInfo.InvariantCulture)
    End Function
End Class
