' A stand-in for SQL Server written for this project: result columns typed from the schema (or from the
' values when a column has no base column) and written as COLMETADATA, TABNAME, COLINFO and ROW tokens.
Imports System.Globalization
Imports System.Text
Imports System.Text.RegularExpressions

Public Class ResultColumn
    Public Name As String
    Public Type As String           ' as in ColumnDef.Type
    Public Length As Integer
    Public Scale As Integer
    Public Nullable As Boolean = True
    Public Table As TableDef        ' Nothing for an expression
    Public Base As ColumnDef

    Public Shared ReadOnly Thai As Encoding = GetThai()
    Private Shared ReadOnly DateText As New Regex("^\d{4}-\d\d-\d\d \d\d:\d\d:\d\d(\.\d{1,3})?$")

    Private Shared Function GetThai() As Encoding
        Encoding.RegisterProvider(CodePagesEncodingProvider.Instance)
        Return Encoding.GetEncoding(874)
    End Function

    Public Shared Function FromBase(name As String, t As TableDef, c As ColumnDef) As ResultColumn
        Return New ResultColumn() With {.Name = name, .Type = c.Type, .Length = c.Length, .Scale = c.Scale, .Nullable = c.Nullable, .Table = t, .Base = c}
    End Function

    ' An expression column: typed from the values it holds.
    Public Shared Function FromValues(name As String, rows As List(Of Object()), i As Integer) As ResultColumn
        Dim hasStr, hasReal, hasInt, big As Boolean
        Dim allDates As Boolean = True
        For Each r In rows
            Dim v As Object = r(i)
            If TypeOf v Is String Then
                hasStr = True
                If Not DateText.IsMatch(CStr(v)) Then allDates = False
            ElseIf TypeOf v Is Double Then
                hasReal = True
            ElseIf TypeOf v Is Long Then
                hasInt = True
                If CLng(v) > Integer.MaxValue OrElse CLng(v) < Integer.MinValue Then big = True
            ElseIf TypeOf v Is Byte() Then
                hasStr = True : allDates = False
            End If
        Next
        Dim c As New ResultColumn() With {.Name = name}
        ' SQL Server types an expression from the query itself. Here the type is guessed from the
        ' values returned, so a column with no rows, or with only NULLs, goes out as int.
        If hasStr AndAlso allDates AndAlso Not hasReal AndAlso Not hasInt Then
            c.Type = "datetime"
        ElseIf hasStr Then
            c.Type = "nvarchar" : c.Length = 4000
        ElseIf hasReal Then
            c.Type = "float"
        Else
            c.Type = If(big, "bigint", "int")
        End If
        Return c
    End Function

    Private Shared Function DecLen(precision As Integer) As Integer
        Return If(precision <= 9, 5, If(precision <= 19, 9, If(precision <= 28, 13, 17)))
    End Function

    Public Sub WriteMeta(w As TdsWriter, browse As Boolean)
        w.I32(0)
        ' updatable (SqlClient reads (flags And &HB) >> 2); identity
        Dim flags As Integer = If(Nullable, 1, 0) Or If(Base Is Nothing, 0, If(Base.IsIdentity, &H10, 8))
        If browse AndAlso Base IsNot Nothing AndAlso Base.IsKey Then flags = flags Or &H4000
        w.U16(flags)
        If Fixed Then
            w.U8(If(Type = "bigint", &H7F, If(Type = "bit", &H32, If(Type = "float", &H3E, If(Type = "datetime", &H3D, &H38)))))
        Else
            WriteType(w)
        End If
        w.BVarchar(Name)
    End Sub

    ' NOT NULL columns of fixed-size types go as SQL Server sends them: a fixed type, no length before values.
    Private ReadOnly Property Fixed As Boolean
        Get
            Return Not Nullable AndAlso (Type = "int" OrElse Type = "bigint" OrElse Type = "bit" OrElse Type = "float" OrElse Type = "datetime")
        End Get
    End Property

    Private Sub WriteType(w As TdsWriter)
        Select Case Type
            ' smallint and tinyint go out as a 4-byte int, real as an 8-byte float, money as
            ' decimal, and date or smalldatetime as an 8-byte datetime. SQL Server sends each of
            ' these in its own type and size.
            Case "int", "smallint", "tinyint" : w.U8(&H26) : w.U8(4)
            Case "bigint" : w.U8(&H26) : w.U8(8)
            Case "bit" : w.U8(&H68) : w.U8(1)
            Case "float", "real" : w.U8(&H6D) : w.U8(8)
            Case "decimal", "numeric", "money" : w.U8(If(Type = "numeric", &H6C, &H6A)) : w.U8(DecLen(Length)) : w.U8(Length) : w.U8(Scale)
            Case "datetime", "date", "smalldatetime" : w.U8(&H6F) : w.U8(8)
            Case "nvarchar" : w.U8(&HE7) : w.U16(Length * 2) : w.Bytes(TdsWriter.Collation)
            Case "nchar" : w.U8(&HEF) : w.U16(Length * 2) : w.Bytes(TdsWriter.Collation)
            Case "char" : w.U8(&HAF) : w.U16(Length) : w.Bytes(TdsWriter.Collation)
            Case Else : w.U8(&HA7) : w.U16(Math.Min(Length, 8000)) : w.Bytes(TdsWriter.Collation)
        End Select
    End Sub

    Public Sub WriteValue(w As TdsWriter, v As Object)
        If v Is Nothing OrElse TypeOf v Is DBNull Then
            WriteNull(w) : Return
        End If
        Dim inv As CultureInfo = CultureInfo.InvariantCulture
        Select Case Type
            Case "int", "smallint", "tinyint", "bigint", "bit"
                Dim n As Long
                If TypeOf v Is Long Then
                    n = CLng(v)
                ElseIf TypeOf v Is Double Then
                    n = CLng(Math.Truncate(CDbl(v)))
                Else
                    Dim d As Decimal
                    If Not Decimal.TryParse(Convert.ToString(v, inv).Trim(), NumberStyles.Float, inv, d) Then
                        ' Text that is not a number is sent as NULL, and a bit column also reads
                        ' 'true' as 1. SQL Server would not hold such text in a numeric column at
                        ' all.
                        If Type = "bit" AndAlso String.Equals(CStr(v).Trim(), "true", StringComparison.OrdinalIgnoreCase) Then d = 1 Else WriteNull(w) : Return
                    End If
                    n = CLng(Decimal.Truncate(d))
                End If
                If Type = "bit" Then
                    Len(w, 1) : w.U8(If(n <> 0, 1, 0))
                ElseIf Type = "bigint" Then
                    Len(w, 8) : w.I64(n)
                Else
                    Len(w, 4) : w.I32(CInt(n))
                End If
            Case "float", "real"
                Dim d As Double
                If TypeOf v Is String Then
                    If Not Double.TryParse(CStr(v).Trim(), NumberStyles.Float, inv, d) Then WriteNull(w) : Return
                Else
                    d = Convert.ToDouble(v, inv)
                End If
                Len(w, 8) : w.Bytes(BitConverter.GetBytes(d))
            Case "decimal", "numeric", "money"
                Dim d As Decimal
                Try
                    d = If(TypeOf v Is String, Decimal.Parse(CStr(v).Trim(), NumberStyles.Float, inv), Convert.ToDecimal(v, inv))
                Catch ex As Exception
                    WriteNull(w) : Return
                End Try
                d = Decimal.Round(d, Scale, MidpointRounding.AwayFromZero)
                Dim scaled As Decimal = Decimal.Truncate(Math.Abs(d) * CDec(Math.Pow(10, Scale)))
                Dim bits As Integer() = Decimal.GetBits(scaled)
                Dim len As Integer = DecLen(Length)
                w.U8(len) : w.U8(If(d < 0, 0, 1))
                For k As Integer = 0 To (len - 1) \ 4 - 1
                    w.I32(If(k < 3, bits(k), 0))
                Next
            Case "datetime", "date", "smalldatetime"
                Dim d As DateTime
                If Not Db.ParseDate(Convert.ToString(v, inv), d) Then WriteNull(w) : Return
                Dim days As Integer = CInt((d.Date - New DateTime(1900, 1, 1)).TotalDays)
                Dim ticks As Long = CLng(Math.Round(d.TimeOfDay.TotalMilliseconds * 0.3))
                Len(w, 8) : w.I32(days) : w.I32(CInt(ticks))
            Case Else
                Dim s As String = If(TypeOf v Is Double, CDbl(v).ToString("R", inv), If(TypeOf v Is Byte(), Encoding.UTF8.GetString(CType(v, Byte())), Convert.ToString(v, inv)))
                If (Type = "char" OrElse Type = "nchar") AndAlso s.Length < Length Then s = s.PadRight(Length)
                Dim b As Byte() = If(Type.StartsWith("n"), Encoding.Unicode.GetBytes(s), Thai.GetBytes(s))
                w.U16(b.Length) : w.Bytes(b)
        End Select
    End Sub

    Private Sub Len(w As TdsWriter, n As Integer)
        If Not Fixed Then w.U8(n)
    End Sub

    Private Sub WriteNull(w As TdsWriter)
        If Fixed Then
            w.Bytes(New Byte(If(Type = "int", 4, If(Type = "bit", 1, 8)) - 1) {})
        ElseIf Type.EndsWith("char") Then
            w.U16(&HFFFF)
        Else
            w.U8(0)
        End If
    End Sub
End Class
