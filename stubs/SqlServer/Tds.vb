' Stand-in for Microsoft SQL Server (SQL Server can't run here). This file is its wire format:
' TDS 7.4 packets, the tokens the server sends and the typed values the client sends.
Imports System.IO
Imports System.Numerics
Imports System.Text

''' <summary>A column of a result set: its name, its TDS type and, in browse mode, where it comes from.</summary>
Public Class TdsColumn
    Public Name As String
    ''' <summary>int, bigint, bit, decimal, float, datetime, guid, binary or string.</summary>
    Public Kind As String
    Public Precision As Byte = 18
    Public Scale As Byte
    Public TableNum As Integer
    Public BaseName As String
    Public IsKey, IsIdentity As Boolean
End Class

''' <summary>Reads whole messages from and writes packets to one client connection.</summary>
Public Class TdsStream
    Private ReadOnly s As Stream
    Public PacketSize As Integer = 4096

    Public Sub New(stream As Stream)
        s = stream
    End Sub

    ''' <summary>One message (all packets up to end-of-message); Nothing when the client has gone.</summary>
    Public Function Read(ByRef type As Byte, ByRef reset As Boolean) As Byte()
        Dim ms As New MemoryStream, hdr(7) As Byte
        reset = False
        Do
            If Not Fill(hdr) Then Return Nothing
            type = hdr(0)
            If (hdr(1) And &H18) <> 0 Then reset = True
            Dim body(hdr(2) * 256 + hdr(3) - 9) As Byte
            If Not Fill(body) Then Return Nothing
            ms.Write(body, 0, body.Length)
            If (hdr(1) And 1) <> 0 Then Return ms.ToArray()
        Loop
    End Function

    Private Function Fill(buf As Byte()) As Boolean
        Dim n = 0
        While n < buf.Length
            Dim k = s.Read(buf, n, buf.Length - n)
            If k <= 0 Then Return False
            n += k
        End While
        Return True
    End Function

    Public Sub Send(data As Byte())
        Dim pos = 0, id = 1
        Do
            Dim n = Math.Min(PacketSize - 8, data.Length - pos)
            Dim last = pos + n >= data.Length
            ' Bytes 4 and 5 of each header carry the session id, which this stub always sends as
            ' 0. SQL Server puts the connection's SPID there.
            s.Write({4, CByte(If(last, 1, 0)), CByte((n + 8) >> 8), CByte((n + 8) And 255), 0, 0, CByte(id And 255), 0}, 0, 8)
            s.Write(data, pos, n)
            pos += n : id += 1
        Loop Until pos >= data.Length
        s.Flush()
    End Sub
End Class

''' <summary>Builds the token stream of one response.</summary>
Public Class TdsWriter
    Private ReadOnly ms As New MemoryStream
    Private ReadOnly w As New BinaryWriter(ms, Encoding.Unicode)
    ' Latin1_General_CI_AS: LCID 1033, code page 1252.
    Public Shared ReadOnly Collation As Byte() = {9, 4, &HD0, 0, &H34}
    Private Shared ReadOnly Day0 As New DateTime(1900, 1, 1)

    Public Function ToArray() As Byte()
        w.Flush()
        Return ms.ToArray()
    End Function

    Public Sub PreLogin()
        w.Write(New Byte() {0, 0, 21, 0, 6, 1, 0, 27, 0, 1, 2, 0, 28, 0, 1, 4, 0, 29, 0, 1, &HFF,
                            11, 0, 8, &H34, 0, 0, 2, 0, 0})   ' version 11.0.2100, ENCRYPT_NOT_SUP, no instance check, no MARS
    End Sub

    Private Sub Token(type As Byte, body As Byte())
        w.Write(type) : w.Write(CUShort(body.Length)) : w.Write(body)
    End Sub

    Private Shared Function Bytes(fill As Action(Of BinaryWriter)) As Byte()
        Dim m As New MemoryStream, b As New BinaryWriter(m, Encoding.Unicode)
        fill(b) : b.Flush()
        Return m.ToArray()
    End Function

    Private Shared Sub BStr(b As BinaryWriter, s As String)
        b.Write(CByte(s.Length)) : b.Write(Encoding.Unicode.GetBytes(s))
    End Sub

    Public Sub LoginAck()
        Token(&HAD, Bytes(Sub(b)
                              b.Write(CByte(1)) : b.Write(New Byte() {&H74, 0, 0, 4})
                              BStr(b, "Microsoft SQL Server") : b.Write(New Byte() {11, 0, 8, &H34})
                          End Sub))
    End Sub

    Public Sub EnvChange(type As Byte, newValue As String, oldValue As String)
        Token(&HE3, Bytes(Sub(b)
                              b.Write(type) : BStr(b, newValue) : BStr(b, oldValue)
                          End Sub))
    End Sub

    Public Sub EnvChange(type As Byte, newValue As Byte(), oldValue As Byte())
        Token(&HE3, Bytes(Sub(b)
                              b.Write(type) : b.Write(CByte(newValue.Length)) : b.Write(newValue)
                              b.Write(CByte(oldValue.Length)) : b.Write(oldValue)
                          End Sub))
    End Sub

    Public Sub [Error](number As Integer, message As String, Optional cls As Byte = 16)
        Token(&HAA, Bytes(Sub(b)
                              b.Write(number) : b.Write(CByte(1)) : b.Write(cls)
                              b.Write(CUShort(message.Length)) : b.Write(Encoding.Unicode.GetBytes(message))
                              BStr(b, "CYROFEN") : BStr(b, "") : b.Write(1)
                          End Sub))
    End Sub

    ''' <summary>DONE (&amp;HFD), DONEPROC (&amp;HFE) or DONEINPROC (&amp;HFF). Status: 1 more, 2 error, &amp;H10 count, &amp;H20 attention.</summary>
    Public Sub Done(token As Byte, status As Integer, curCmd As Integer, count As Long)
        w.Write(token) : w.Write(CUShort(status)) : w.Write(CUShort(curCmd)) : w.Write(count)
    End Sub

    Public Sub ReturnStatus()
        w.Write(CByte(&H79)) : w.Write(0)
    End Sub

    Public Sub Columns(cols As List(Of TdsColumn), browse As Boolean, tables As List(Of String))
        w.Write(CByte(&H81)) : w.Write(CUShort(cols.Count))
        For Each c In cols
            w.Write(0) : w.Write(CUShort(If(c.IsIdentity, &H19, 9)))   ' nullable, updatable unknown, identity
            Select Case c.Kind
                Case "int" : w.Write(New Byte() {&H26, 4})
                Case "bigint" : w.Write(New Byte() {&H26, 8})
                Case "bit" : w.Write(New Byte() {&H68, 1})
                Case "decimal" : w.Write(New Byte() {&H6A, 17, c.Precision, c.Scale})
                Case "float" : w.Write(New Byte() {&H6D, 8})
                Case "datetime" : w.Write(New Byte() {&H6F, 8})
                Case "guid" : w.Write(New Byte() {&H24, 16})
                Case "binary" : w.Write(New Byte() {&HA5, &HFF, &HFF})
                Case Else : w.Write(New Byte() {&HE7, &HFF, &HFF}) : w.Write(Collation)
            End Select
            BStr(w, c.Name)
        Next
        If Not browse Then Return
        Token(&HA4, Bytes(Sub(b)
                              For Each t In tables
                                  b.Write(CByte(1)) : b.Write(CUShort(t.Length)) : b.Write(Encoding.Unicode.GetBytes(t))
                              Next
                          End Sub))
        Token(&HA5, Bytes(Sub(b)
                              For i = 0 To cols.Count - 1
                                  Dim c = cols(i), diff = c.BaseName IsNot Nothing AndAlso c.BaseName <> c.Name
                                  b.Write(CByte(i + 1)) : b.Write(CByte(c.TableNum))
                                  b.Write(CByte(If(c.TableNum = 0, 4, 0) Or If(c.IsKey, 8, 0) Or If(diff, &H20, 0)))
                                  If diff Then BStr(b, c.BaseName)
                              Next
                          End Sub))
    End Sub

    ''' <summary>One ROW token; each value is already of the column's .NET type or DBNull.</summary>
    Public Sub Row(cols As List(Of TdsColumn), values As Object())
        w.Write(CByte(&HD1))
        For i = 0 To cols.Count - 1
            Dim v = values(i), isNull = v Is Nothing OrElse TypeOf v Is DBNull
            Select Case cols(i).Kind
                Case "int", "bigint", "bit", "float", "datetime", "guid", "decimal"
                    If isNull Then w.Write(CByte(0)) : Continue For
            End Select
            Select Case cols(i).Kind
                Case "int" : w.Write(CByte(4)) : w.Write(CInt(v))
                Case "bigint" : w.Write(CByte(8)) : w.Write(CLng(v))
                Case "bit" : w.Write(CByte(1)) : w.Write(CByte(If(CBool(v), 1, 0)))
                Case "float" : w.Write(CByte(8)) : w.Write(CDbl(v))
                Case "guid" : w.Write(CByte(16)) : w.Write(CType(v, Guid).ToByteArray())
                Case "datetime"
                    Dim d = CDate(v), ticks = CLng(Math.Round(d.TimeOfDay.Ticks * 300.0 / TimeSpan.TicksPerSecond)), days = (d.Date - Day0).Days
                    If ticks >= 300L * 86400 Then days += 1 : ticks = 0
                    w.Write(CByte(8)) : w.Write(days) : w.Write(CUInt(ticks))
                Case "decimal"
                    Dim d = Math.Round(CDec(v), cols(i).Scale)
                    Dim mag = New BigInteger(Math.Abs(d) * CDec(Math.Pow(10, cols(i).Scale))).ToByteArray()
                    Dim buf(15) As Byte
                    Array.Copy(mag, buf, Math.Min(16, mag.Length))
                    w.Write(CByte(17)) : w.Write(CByte(If(d < 0, 0, 1))) : w.Write(buf)
                Case Else
                    If isNull Then w.Write(ULong.MaxValue) : Continue For
                    Dim b = If(TypeOf v Is Byte(), CType(v, Byte()), Encoding.Unicode.GetBytes(CStr(v)))
                    w.Write(CULng(b.Length))
                    If b.Length > 0 Then w.Write(b.Length) : w.Write(b)
                    w.Write(0)
            End Select
        Next
    End Sub
End Class

''' <summary>Reads the fields of a client message.</summary>
Public Class TdsReader
    Private ReadOnly d As Byte()
    Public Pos As Integer
    Private Shared ReadOnly Latin1 As Encoding = Encoding.Latin1

    Public Sub New(data As Byte())
        d = data
    End Sub

    Public ReadOnly Property AtEnd As Boolean
        Get
            Return Pos >= d.Length
        End Get
    End Property

    Public Function U8() As Byte
        Pos += 1 : Return d(Pos - 1)
    End Function
    Public Function U16() As Integer
        Pos += 2 : Return BitConverter.ToUInt16(d, Pos - 2)
    End Function
    Public Function I32() As Integer
        Pos += 4 : Return BitConverter.ToInt32(d, Pos - 4)
    End Function
    Public Function Take(n As Integer) As Byte()
        Dim b(n - 1) As Byte
        Array.Copy(d, Pos, b, 0, n) : Pos += n
        Return b
    End Function
    Public Function Text(chars As Integer) As String
        Return Encoding.Unicode.GetString(Take(chars * 2))
    End Function
    ''' <summary>Skips ALL_HEADERS (a request's transaction descriptor and such).</summary>
    Public Sub SkipHeaders()
        Pos = BitConverter.ToInt32(d, 0)
    End Sub
    Public Function Rest() As String
        Return Encoding.Unicode.GetString(d, Pos, d.Length - Pos)
    End Function
    ''' <summary>A LOGIN7 string: its offset and length (in characters) stand at the given place.</summary>
    Public Function LoginString(at As Integer) As String
        Return Encoding.Unicode.GetString(d, BitConverter.ToUInt16(d, at), BitConverter.ToUInt16(d, at + 2) * 2)
    End Function

    ''' <summary>An RPC parameter's TYPE_INFO and value, as a .NET value or DBNull.</summary>
    Public Function Value() As Object
        Dim type = U8()
        Select Case type
            Case &H26, &H68, &H6D, &H6E, &H6F, &H24            ' INTN BITN FLTN MONEYN DATETIMN GUIDN
                U8()
                Dim len = U8()
                If len = 0 Then Return DBNull.Value
                Dim b = Take(len)
                Select Case type
                    Case &H26 : Return If(len = 8, BitConverter.ToInt64(b, 0), If(len = 4, BitConverter.ToInt32(b, 0), If(len = 2, CLng(BitConverter.ToInt16(b, 0)), CLng(b(0)))))
                    Case &H68 : Return b(0) <> 0
                    Case &H6D : Return If(len = 8, BitConverter.ToDouble(b, 0), CDbl(BitConverter.ToSingle(b, 0)))
                    Case &H6E : Return If(len = 8, (CLng(BitConverter.ToInt32(b, 0)) << 32 Or BitConverter.ToUInt32(b, 4)), BitConverter.ToInt32(b, 0)) / 10000D
                    Case &H24 : Return New Guid(b)
                    Case Else
                        If len = 4 Then Return New DateTime(1900, 1, 1).AddDays(BitConverter.ToUInt16(b, 0)).AddMinutes(BitConverter.ToUInt16(b, 2))
                        Return New DateTime(1900, 1, 1).AddDays(BitConverter.ToInt32(b, 0)).AddTicks(CLng(BitConverter.ToUInt32(b, 4)) * TimeSpan.TicksPerSecond \ 300)
                End Select
            Case &H6A, &H6C                                      ' DECIMALN NUMERICN
                U8() : U8()
                Dim scale = U8(), len = U8()
                If len = 0 Then Return DBNull.Value
                Dim sign = U8(), mag = Take(len - 1).Concat({CByte(0)}).ToArray()
                Dim v = CDec(New BigInteger(mag)) / CDec(Math.Pow(10, scale))
                Return If(sign = 0, -v, v)
            Case &H28, &H2A                                      ' DATE DATETIME2
                Dim scale = If(type = &H2A, U8(), 0), len = U8()
                If len = 0 Then Return DBNull.Value
                Dim b = Take(len).Concat(New Byte(7) {}).ToArray(), tlen = len - 3
                Dim t = If(tlen > 0, BitConverter.ToInt64(b, 0) And ((1L << (8 * tlen)) - 1), 0L)
                Dim days = b(tlen) Or (CInt(b(tlen + 1)) << 8) Or (CInt(b(tlen + 2)) << 16)
                Return New DateTime(1, 1, 1).AddDays(days).AddTicks(CLng(t * Math.Pow(10, 7 - scale)))
            Case &HA7, &HAF, &HE7, &HEF, &HA5, &HAD              ' (N)(VAR)CHAR, (VAR)BINARY
                Dim max = U16(), isText = type <> &HA5 AndAlso type <> &HAD
                If isText Then Take(5)
                Dim b As Byte()
                If max = &HFFFF Then
                    b = Plp()
                Else
                    Dim len = U16()
                    b = If(len = &HFFFF, Nothing, Take(len))
                End If
                If b Is Nothing Then Return DBNull.Value
                Return If(Not isText, b, If(type = &HE7 OrElse type = &HEF, Encoding.Unicode.GetString(b), CObj(Latin1.GetString(b))))
            Case &H22, &H23, &H63                                ' IMAGE TEXT NTEXT
                I32()
                If type <> &H22 Then Take(5)
                Dim len = I32()
                If len = -1 Then Return DBNull.Value
                Dim b = Take(len)
                Return If(type = &H22, b, If(type = &H63, Encoding.Unicode.GetString(b), CObj(Latin1.GetString(b))))
        End Select
        Throw New NotSupportedException("The TDS type 0x" & type.ToString("X2") & " is not supported by this stand-in.")
    End Function

    Private Function Plp() As Byte()
        Dim total = BitConverter.ToUInt64(d, Pos) : Pos += 8
        If total = ULong.MaxValue Then Return Nothing
        Dim ms As New MemoryStream
        Do
            Dim n = I32()
            If n = 0 Then Return ms.ToArray()
            ms.Write(d, Pos, n) : Pos += n
        Loop
    End Function
End Class
