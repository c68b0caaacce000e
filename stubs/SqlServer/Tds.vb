' A stand-in for SQL Server written for this project: TDS packets in and out, and the tokens the server writes.
Imports System.IO
Imports System.Text

Public Class TdsStream
    Private ReadOnly s As Stream
    Public PacketSize As Integer = 4096
    Public Status As Integer     ' status byte of the first packet of the last message read
    Private packetId As Byte

    Public Sub New(stream As Stream)
        s = stream
    End Sub

    Private Function ReadExact(buf As Byte(), count As Integer) As Boolean
        Dim got As Integer = 0
        While got < count
            Dim n As Integer = s.Read(buf, got, count - got)
            If n <= 0 Then Return False
            got += n
        End While
        Return True
    End Function

    ' Reads one message (all packets up to end-of-message); Nothing when the client has gone.
    Public Function Read(ByRef type As Byte) As Byte()
        Dim ms As New MemoryStream()
        Dim head(7) As Byte
        Dim first As Boolean = True
        Do
            If Not ReadExact(head, 8) Then Return Nothing
            type = head(0)
            If first Then Status = head(1) : first = False
            Dim len As Integer = (CInt(head(2)) << 8) Or head(3)
            Dim body(len - 9) As Byte
            If Not ReadExact(body, len - 8) Then Return Nothing
            ms.Write(body, 0, body.Length)
            If (head(1) And 1) <> 0 Then Return ms.ToArray()
        Loop
    End Function

    ' Sends one message as packets of at most PacketSize bytes.
    Public Sub Send(type As Byte, payload As Byte())
        Dim max As Integer = PacketSize - 8
        Dim pos As Integer = 0
        Do
            Dim n As Integer = Math.Min(max, payload.Length - pos)
            Dim last As Boolean = pos + n >= payload.Length
            Dim pkt(n + 7) As Byte
            pkt(0) = type
            pkt(1) = CByte(If(last, 1, 0))
            pkt(2) = CByte((n + 8) >> 8) : pkt(3) = CByte((n + 8) And &HFF)
            ' Bytes 4 and 5 carry the SPID, which this stub fixes at 51 in every packet it sends;
            ' SQL Server puts there the process id of the session that the packet belongs to.
            pkt(4) = 0 : pkt(5) = 51
            packetId = CByte((packetId + 1) And &HFF)
            pkt(6) = packetId
            Buffer.BlockCopy(payload, pos, pkt, 8, n)
            s.Write(pkt, 0, pkt.Length)
            pos += n
            If last Then Exit Do
        Loop
        s.Flush()
    End Sub
End Class

' Builds a token stream (little-endian, strings in UCS-2).
Public Class TdsWriter
    Public ReadOnly Buf As New MemoryStream()

    Public Const DONE_MORE As Integer = 1, DONE_ERROR As Integer = 2, DONE_COUNT As Integer = &H10, DONE_ATTN As Integer = &H20
    Public Shared ReadOnly Collation As Byte() = {&H1E, &H4, &HD0, &H0, &H0}   ' Thai_CI_AS: LCID 0x041E, code page 874

    Public Sub U8(v As Integer)
        Buf.WriteByte(CByte(v And &HFF))
    End Sub
    Public Sub U16(v As Integer)
        U8(v) : U8(v >> 8)
    End Sub
    Public Sub I32(v As Integer)
        Bytes(BitConverter.GetBytes(v))
    End Sub
    Public Sub I64(v As Long)
        Bytes(BitConverter.GetBytes(v))
    End Sub
    Public Sub Bytes(b As Byte())
        Buf.Write(b, 0, b.Length)
    End Sub
    Public Sub BVarchar(s As String)
        U8(s.Length) : Bytes(Encoding.Unicode.GetBytes(s))
    End Sub
    Public Sub UsVarchar(s As String)
        U16(s.Length) : Bytes(Encoding.Unicode.GetBytes(s))
    End Sub

    ' A token with a 2-byte length before its body.
    Public Sub Token(type As Integer, body As Action(Of TdsWriter))
        Dim inner As New TdsWriter()
        body(inner)
        U8(type) : U16(CInt(inner.Buf.Length)) : Bytes(inner.Buf.ToArray())
    End Sub

    Public Sub Done(kind As Integer, status As Integer, curCmd As Integer, count As Long)
        U8(kind) : U16(status) : U16(curCmd) : I64(count)
    End Sub

    ' ERROR (&HAA) or INFO (&HAB)
    Public Sub Message(kind As Integer, number As Integer, state As Integer, cls As Integer, text As String)
        Token(kind, Sub(w)
                         w.I32(number) : w.U8(state) : w.U8(cls)
                         ' Server name, procedure name and line number are fixed here, with the
                         ' procedure empty and the line always 1; SQL Server fills them with its
                         ' own server name and with the procedure and line that raised the
                         ' message.
                         w.UsVarchar(text) : w.BVarchar("SQLSTANDIN") : w.BVarchar("") : w.I32(1)
                     End Sub)
    End Sub

    Public Sub EnvChange(type As Integer, newValue As String, oldValue As String)
        Token(&HE3, Sub(w)
                        w.U8(type) : w.BVarchar(newValue) : w.BVarchar(oldValue)
                    End Sub)
    End Sub

    Public Sub EnvCollation()
        Token(&HE3, Sub(w)
                        w.U8(7) : w.U8(5) : w.Bytes(Collation) : w.U8(0)
                    End Sub)
    End Sub

    Public Sub LoginAck()
        Token(&HAD, Sub(w)
                        w.U8(1)
                        w.Bytes({&H74, 0, 0, 4})               ' TDS 7.4
                        w.BVarchar("Microsoft SQL Server")
                        w.Bytes({11, 0, 8, &H34})              ' 11.0.2100
                    End Sub)
    End Sub
End Class

' Reads the little-endian values of a request.
Public Class TdsReader
    Public ReadOnly B As Byte()
    Public Pos As Integer

    Public Sub New(data As Byte())
        B = data
    End Sub
    Public ReadOnly Property AtEnd As Boolean
        Get
            Return Pos >= B.Length
        End Get
    End Property
    Public Function U8() As Integer
        Pos += 1 : Return B(Pos - 1)
    End Function
    Public Function U16() As Integer
        Pos += 2 : Return BitConverter.ToUInt16(B, Pos - 2)
    End Function
    Public Function I32() As Integer
        Pos += 4 : Return BitConverter.ToInt32(B, Pos - 4)
    End Function
    Public Function I64() As Long
        Pos += 8 : Return BitConverter.ToInt64(B, Pos - 8)
    End Function
    Public Function Take(n As Integer) As Byte()
        Dim r(n - 1) As Byte
        Buffer.BlockCopy(B, Pos, r, 0, n)
        Pos += n
        Return r
    End Function
    Public Function Ucs2(chars As Integer) As String
        Pos += chars * 2 : Return Encoding.Unicode.GetString(B, Pos - chars * 2, chars * 2)
    End Function
    ' Skips ALL_HEADERS at the start of a SQL batch or RPC request.
    Public Sub SkipAllHeaders()
        If B.Length >= 4 Then
            Dim total As Integer = BitConverter.ToInt32(B, 0)
            If total >= 4 AndAlso total <= B.Length AndAlso total < 1024 Then Pos = total
        End If
    End Sub
End Class
