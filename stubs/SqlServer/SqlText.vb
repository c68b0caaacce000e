' A stand-in for SQL Server written for this project: splits T-SQL text into tokens and statements
' and rewrites a statement into SQLite's dialect (brackets, dbo., N'', TOP, ISNULL, CAST, + joining strings).
Imports System.Text

''' <summary>
''' Turns T-SQL text into SQLite text in three steps: Tokenize makes a flat token list, Split groups
''' it into Statements, and ToSqlite rewrites one Statement at a time. ToSqlite drops dbo. prefixes,
''' turns TOP into LIMIT and ISNULL into ifnull, names plain select-list columns, rewrites CASTs,
''' and changes + to || where an operand is text. The kindOf callback the caller passes in decides
''' whether a column or parameter holds text or a number.
''' </summary>
Public Enum TokKind
    Word      ' keyword or plain identifier
    Name      ' [bracketed] or "quoted" identifier
    Str       ' 'text' or N'text'
    Num
    Param     ' @name
    Op
End Enum

Public Class Token
    Public Kind As TokKind
    Public Text As String   ' identifier / string content / operator / number
    Public Sub New(k As TokKind, t As String)
        Kind = k : Text = t
    End Sub
    Public Function Is_(word As String) As Boolean
        Return Kind = TokKind.Word AndAlso String.Equals(Text, word, StringComparison.OrdinalIgnoreCase)
    End Function
    Public ReadOnly Property IsIdent As Boolean
        Get
            Return Kind = TokKind.Word OrElse Kind = TokKind.Name
        End Get
    End Property
End Class

Public Class Statement
    Public Tokens As New List(Of Token)
    Public ReadOnly Property Verb As String
        Get
            Return If(Tokens.Count > 0 AndAlso Tokens(0).Kind = TokKind.Word, Tokens(0).Text.ToUpperInvariant(), "")
        End Get
    End Property
End Class

Public Module SqlText

    Public Function Tokenize(sql As String) As List(Of Token)
        Dim list As New List(Of Token)
        Dim i As Integer = 0, n As Integer = sql.Length
        While i < n
            Dim c As Char = sql(i)
            If Char.IsWhiteSpace(c) Then
                i += 1
            ElseIf c = "-"c AndAlso i + 1 < n AndAlso sql(i + 1) = "-"c Then
                While i < n AndAlso sql(i) <> vbLf : i += 1 : End While
            ElseIf c = "/"c AndAlso i + 1 < n AndAlso sql(i + 1) = "*"c Then
                Dim e As Integer = sql.IndexOf("*/", i + 2)
                i = If(e < 0, n, e + 2)
            ElseIf c = "'"c OrElse ((c = "N"c OrElse c = "n"c) AndAlso i + 1 < n AndAlso sql(i + 1) = "'"c) Then
                If c <> "'"c Then i += 1
                Dim sb As New StringBuilder()
                i += 1
                ' An unclosed string takes the rest of the text as its content instead of raising
                ' an error as SQL Server does.
                While i < n
                    If sql(i) = "'"c Then
                        If i + 1 < n AndAlso sql(i + 1) = "'"c Then
                            sb.Append("'"c) : i += 2
                        Else
                            i += 1 : Exit While
                        End If
                    Else
                        sb.Append(sql(i)) : i += 1
                    End If
                End While
                list.Add(New Token(TokKind.Str, sb.ToString()))
            ElseIf c = "["c OrElse c = """"c Then
                Dim close As Char = If(c = "["c, "]"c, """"c)
                Dim sb As New StringBuilder()
                i += 1
                While i < n
                    If sql(i) = close Then
                        If i + 1 < n AndAlso sql(i + 1) = close Then
                            sb.Append(close) : i += 2
                        Else
                            i += 1 : Exit While
                        End If
                    Else
                        sb.Append(sql(i)) : i += 1
                    End If
                End While
                list.Add(New Token(TokKind.Name, sb.ToString()))
            ElseIf Char.IsDigit(c) OrElse (c = "."c AndAlso i + 1 < n AndAlso Char.IsDigit(sql(i + 1))) Then
                Dim s As Integer = i
                While i < n AndAlso (Char.IsDigit(sql(i)) OrElse sql(i) = "."c) : i += 1 : End While
                If i < n AndAlso (sql(i) = "e"c OrElse sql(i) = "E"c) Then
                    i += 1
                    If i < n AndAlso (sql(i) = "+"c OrElse sql(i) = "-"c) Then i += 1
                    While i < n AndAlso Char.IsDigit(sql(i)) : i += 1 : End While
                End If
                list.Add(New Token(TokKind.Num, sql.Substring(s, i - s)))
            ElseIf Char.IsLetter(c) OrElse c = "_"c OrElse c = "@"c OrElse c = "#"c Then
                Dim s As Integer = i
                i += 1
                While i < n AndAlso (Char.IsLetterOrDigit(sql(i)) OrElse sql(i) = "_"c OrElse sql(i) = "@"c OrElse sql(i) = "#"c OrElse sql(i) = "$"c) : i += 1 : End While
                Dim w As String = sql.Substring(s, i - s)
                list.Add(New Token(If(c = "@"c, TokKind.Param, TokKind.Word), w))
            Else
                Dim two As String = If(i + 1 < n, sql.Substring(i, 2), "")
                If two = "<>" OrElse two = "<=" OrElse two = ">=" OrElse two = "!=" OrElse two = "||" Then
                    list.Add(New Token(TokKind.Op, two)) : i += 2
                Else
                    list.Add(New Token(TokKind.Op, c.ToString())) : i += 1
                End If
            End If
        End While
        Return list
    End Function

    ' T-SQL needs no ';' between statements: a new one starts at SELECT / INSERT / UPDATE / DELETE / SET
    ' on the outer level, unless it is the SELECT of an INSERT ... SELECT, a UNION's SELECT or an UPDATE's SET.
    Public Function Split(tokens As List(Of Token)) As List(Of Statement)
        Dim result As New List(Of Statement)
        Dim cur As New Statement()
        Dim depth As Integer = 0
        Dim sawSet As Boolean = False, sawValues As Boolean = False
        For Each t In tokens
            If t.Kind = TokKind.Op AndAlso t.Text = ";" AndAlso depth = 0 Then
                If cur.Tokens.Count > 0 Then result.Add(cur)
                cur = New Statement() : sawSet = False : sawValues = False
                Continue For
            End If
            If t.Kind = TokKind.Op AndAlso t.Text = "(" Then depth += 1
            If t.Kind = TokKind.Op AndAlso t.Text = ")" Then depth -= 1
            If depth = 0 AndAlso t.Kind = TokKind.Word AndAlso cur.Tokens.Count > 0 Then
                Dim k As String = t.Text.ToUpperInvariant()
                Dim prev As Token = cur.Tokens(cur.Tokens.Count - 1)
                Dim fresh As Boolean = False
                Select Case k
                    Case "INSERT", "UPDATE", "DELETE"
                        fresh = True
                    Case "SET"
                        fresh = Not (cur.Verb = "UPDATE" AndAlso Not sawSet)
                    Case "SELECT"
                        fresh = Not ((cur.Verb = "INSERT" AndAlso Not sawValues) OrElse prev.Is_("UNION") OrElse prev.Is_("ALL") OrElse prev.Is_("EXCEPT") OrElse prev.Is_("INTERSECT"))
                End Select
                If fresh Then
                    result.Add(cur)
                    cur = New Statement() : sawSet = False : sawValues = False
                End If
            End If
            If depth = 0 AndAlso t.Is_("SET") Then sawSet = True
            If t.Is_("VALUES") Then sawValues = True
            cur.Tokens.Add(t)
        Next
        If cur.Tokens.Count > 0 Then result.Add(cur)
        Return result
    End Function

    Private ReadOnly TextFunctions As String() = {"ISNULL", "IFNULL", "COALESCE", "SUBSTRING", "SUBSTR", "UPPER", "LOWER", "LTRIM", "RTRIM", "REPLACE", "LEFT", "RIGHT", "TRIM"}

    ' Rewrites one statement for SQLite. kindOf tells what a column or @parameter holds (see LeftKind).
    Public Function ToSqlite(st As Statement, kindOf As Func(Of String, Char)) As String
        Dim t As New List(Of Token)
        Dim src As List(Of Token) = st.Tokens
        Dim limit As String = Nothing
        Dim i As Integer = 0
        While i < src.Count
            Dim tk As Token = src(i)
            ' dbo. and [dbo]. prefixes
            If tk.IsIdent AndAlso String.Equals(tk.Text, "dbo", StringComparison.OrdinalIgnoreCase) AndAlso i + 1 < src.Count AndAlso src(i + 1).Text = "." AndAlso src(i + 1).Kind = TokKind.Op Then
                i += 2 : Continue While
            End If
            ' SELECT [DISTINCT] TOP n  ->  ... LIMIT n (outer level only)
            If tk.Is_("TOP") AndAlso t.Count > 0 AndAlso (t(t.Count - 1).Is_("SELECT") OrElse t(t.Count - 1).Is_("DISTINCT")) Then
                Dim j As Integer = i + 1
                Dim paren As Boolean = j < src.Count AndAlso src(j).Text = "("
                If paren Then j += 1
                If j < src.Count AndAlso src(j).Kind = TokKind.Num Then
                    ' TOP inside parentheses is removed with no LIMIT put in its place, so a
                    ' subquery returns all its rows, unlike SQL Server.
                    If Depth(t) = 0 Then limit = src(j).Text
                    j += 1
                    If paren Then j += 1
                    ' PERCENT is dropped and n becomes a row count: TOP 10 PERCENT gives LIMIT 10,
                    ' where SQL Server returns ten percent of the rows.
                    If j < src.Count AndAlso src(j).Is_("PERCENT") Then j += 1
                    i = j : Continue While
                End If
            End If
            If tk.Is_("ISNULL") AndAlso i + 1 < src.Count AndAlso src(i + 1).Text = "(" Then
                ' SQL Server's ISNULL gives the type of its first argument; ifnull does not, so a
                ' longer replacement is not cut to fit.
                t.Add(New Token(TokKind.Word, "ifnull")) : i += 1 : Continue While
            End If
            t.Add(tk)
            i += 1
        End While
        t = NameColumns(t)
        RewriteCasts(t)
        ' + joins strings when an operand is text and neither is a number (a number wins, as in SQL Server)
        For k As Integer = 1 To t.Count - 2
            If t(k).Kind = TokKind.Op AndAlso t(k).Text = "+" Then
                Dim l As Char = LeftKind(t, k - 1, kindOf), r As Char = RightKind(t, k + 1, kindOf)
                ' A + between a number and non-numeric text stays +, which SQLite evaluates with
                ' the text as a number, where SQL Server raises a conversion error.
                If (l = "T"c OrElse r = "T"c) AndAlso l <> "N"c AndAlso r <> "N"c Then t(k) = New Token(TokKind.Op, "||")
            End If
        Next
        Dim sb As New StringBuilder()
        For Each tk In t
            If sb.Length > 0 Then sb.Append(" "c)
            Select Case tk.Kind
                Case TokKind.Str : sb.Append("'"c).Append(tk.Text.Replace("'", "''")).Append("'"c)
                Case TokKind.Name : sb.Append(""""c).Append(tk.Text.Replace("""", """""")).Append(""""c)
                Case TokKind.Param : sb.Append(tk.Text.ToLowerInvariant())
                Case Else : sb.Append(tk.Text)
            End Select
        Next
        If limit IsNot Nothing Then sb.Append(" LIMIT ").Append(limit)
        Return sb.ToString()
    End Function

    ' A plain column in the outer select list is named as it is spelled there (SQL Server does; SQLite
    ' would give the table's spelling): refno, d.INVDATE -> AS "refno", AS "INVDATE".
    Private Function NameColumns(t As List(Of Token)) As List(Of Token)
        If t.Count < 2 OrElse Not t(0).Is_("SELECT") Then Return t
        Dim r As New List(Of Token) From {t(0)}
        Dim start As Integer = 1, depth As Integer = 0
        If t(1).Is_("DISTINCT") OrElse t(1).Is_("ALL") Then r.Add(t(1)) : start = 2
        For j As Integer = start To t.Count
            Dim ends As Boolean = j = t.Count OrElse (depth = 0 AndAlso ((t(j).Kind = TokKind.Op AndAlso t(j).Text = ",") OrElse t(j).Is_("FROM")))
            If Not ends Then
                If t(j).Kind = TokKind.Op AndAlso t(j).Text = "(" Then depth += 1
                If t(j).Kind = TokKind.Op AndAlso t(j).Text = ")" Then depth -= 1
                Continue For
            End If
            Dim item As List(Of Token) = t.GetRange(start, j - start)
            r.AddRange(item)
            Dim last As Token = If(item.Count > 0, item(item.Count - 1), Nothing)
            If (item.Count = 1 OrElse (item.Count = 3 AndAlso item(0).IsIdent AndAlso item(1).Text = ".")) AndAlso last.IsIdent AndAlso Not last.Is_("NULL") Then
                r.Add(New Token(TokKind.Word, "AS"))
                r.Add(New Token(TokKind.Name, last.Text))
            End If
            If j = t.Count OrElse t(j).Is_("FROM") Then
                r.AddRange(t.GetRange(j, t.Count - j))
                Exit For
            End If
            r.Add(t(j))
            start = j + 1
        Next
        Return r
    End Function

    Private Function Depth(t As List(Of Token)) As Integer
        Dim d As Integer = 0
        For Each x In t
            If x.Kind = TokKind.Op AndAlso x.Text = "(" Then d += 1
            If x.Kind = TokKind.Op AndAlso x.Text = ")" Then d -= 1
        Next
        Return d
    End Function

    ' CAST(x AS date) -> dtdate(x); AS datetime -> dtnorm(x); other types -> SQLite type names
    Private Sub RewriteCasts(t As List(Of Token))
        Dim i As Integer = -1
        While i < t.Count - 2
            i += 1
            If Not (t(i).Is_("CAST") AndAlso t(i + 1).Text = "(") Then Continue While
            Dim d As Integer = 0, asAt As Integer = -1, close As Integer = -1
            For j As Integer = i + 1 To t.Count - 1
                If t(j).Kind = TokKind.Op AndAlso t(j).Text = "(" Then d += 1
                If t(j).Kind = TokKind.Op AndAlso t(j).Text = ")" Then
                    d -= 1
                    If d = 0 Then close = j : Exit For
                End If
                If d = 1 AndAlso t(j).Is_("AS") Then asAt = j
            Next
            If close < 0 OrElse asAt < 0 Then Continue While
            Dim typ As String = t(asAt + 1).Text.ToLowerInvariant()
            Dim fn As String = Nothing, sqliteType As String = Nothing
            Select Case typ
                Case "date" : fn = "dtdate"
                Case "datetime", "smalldatetime", "datetime2" : fn = "dtnorm"
                Case "int", "bigint", "smallint", "tinyint", "bit" : sqliteType = "INTEGER"
                Case "decimal", "numeric", "float", "real", "money" : sqliteType = "REAL"
                Case Else : sqliteType = "TEXT"
            End Select
            t.RemoveRange(asAt, close - asAt)
            If fn IsNot Nothing Then
                t(i) = New Token(TokKind.Word, fn)
            Else
                t.Insert(asAt, New Token(TokKind.Word, "AS " & sqliteType))
            End If
        End While
    End Sub

    ' What an operand of + holds: "T"c text, "N"c a number, "?"c not known.
    Private Function LeftKind(t As List(Of Token), k As Integer, kindOf As Func(Of String, Char)) As Char
        Dim tk As Token = t(k)
        If tk.Kind = TokKind.Str Then Return "T"c
        If tk.Kind = TokKind.Num Then Return "N"c
        If tk.Kind = TokKind.Param OrElse tk.IsIdent Then Return kindOf(tk.Text)
        If tk.Kind = TokKind.Op AndAlso tk.Text = ")" Then
            Dim d As Integer = 0
            For j As Integer = k To 0 Step -1
                If t(j).Kind = TokKind.Op AndAlso t(j).Text = ")" Then d += 1
                If t(j).Kind = TokKind.Op AndAlso t(j).Text = "(" Then
                    d -= 1
                    If d > 0 Then Continue For
                    If j > 0 AndAlso t(j - 1).Is_("CAST") Then Return If(t(k - 1).Text = "AS TEXT", "T"c, "N"c)
                    Return If(j > 0 AndAlso t(j - 1).Kind = TokKind.Word AndAlso Array.IndexOf(TextFunctions, t(j - 1).Text.ToUpperInvariant()) >= 0, "T"c, "?"c)
                End If
            Next
        End If
        Return "?"c
    End Function

    Private Function RightKind(t As List(Of Token), k As Integer, kindOf As Func(Of String, Char)) As Char
        Dim tk As Token = t(k)
        If tk.Kind = TokKind.Str Then Return "T"c
        If tk.Kind = TokKind.Num Then Return "N"c
        If tk.Kind = TokKind.Param Then Return kindOf(tk.Text)
        If tk.IsIdent Then
            If k + 1 < t.Count AndAlso t(k + 1).Text = "(" Then Return If(Array.IndexOf(TextFunctions, tk.Text.ToUpperInvariant()) >= 0, "T"c, "?"c)
            If k + 2 < t.Count AndAlso t(k + 1).Text = "." AndAlso t(k + 2).IsIdent Then Return kindOf(t(k + 2).Text)
            Return kindOf(tk.Text)
        End If
        Return "?"c
    End Function

End Module
