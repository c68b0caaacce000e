' A stand-in for SQL Server written for this project: one database, its tables and column types read
' from src/Database/<Name>.sql, kept in the SQLite file <data>/<Name>.db (created from the script when missing).
Imports System.Globalization
Imports System.IO
Imports System.Text
Imports Microsoft.Data.Sqlite

Public Class ColumnDef
    Public Name As String
    Public Type As String          ' int, bigint, bit, float, decimal, numeric, datetime, varchar, nvarchar, char, nchar
    Public Length As Integer       ' characters for strings, precision for decimal
    Public Scale As Integer
    Public Nullable As Boolean = True
    Public IsKey As Boolean
    Public IsIdentity As Boolean
    Public ReadOnly Property IsText As Boolean
        Get
            Return Type.EndsWith("char")
        End Get
    End Property
End Class

Public Class TableDef
    Public Name As String
    Public PkName As String
    Public Columns As New List(Of ColumnDef)
    Public Function Column(name As String) As ColumnDef
        Return Columns.Find(Function(c) String.Equals(c.Name, name, StringComparison.OrdinalIgnoreCase))
    End Function
End Class

Public Class Db
    Public Name As String
    Public FilePath As String
    Public Tables As New Dictionary(Of String, TableDef)(StringComparer.OrdinalIgnoreCase)
    Public ReadOnly Lock As New Object()

    Private Shared ReadOnly Opened As New Dictionary(Of String, Db)(StringComparer.OrdinalIgnoreCase)
    Public Shared DataDir As String
    Public Shared SchemaDir As String

    ' Finds the database by name (case-insensitively); Nothing when there is no schema script for it.
    Public Shared Function Open(name As String) As Db
        SyncLock Opened
            Dim db As Db = Nothing
            If Opened.TryGetValue(name, db) Then Return db
            Dim script As String = Nothing
            If Directory.Exists(SchemaDir) Then
                For Each f In Directory.GetFiles(SchemaDir, "*.sql")
                    If String.Equals(Path.GetFileNameWithoutExtension(f), name, StringComparison.OrdinalIgnoreCase) Then script = f
                Next
            End If
            If script Is Nothing Then Return Nothing
            db = New Db()
            db.Name = Path.GetFileNameWithoutExtension(script)
            db.FilePath = Path.Combine(DataDir, db.Name & ".db")
            Dim ddl As List(Of String) = db.ReadScript(File.ReadAllText(script))
            If Not File.Exists(db.FilePath) Then
                Directory.CreateDirectory(DataDir)
                Try
                    Using c = db.Connect(), tr = c.BeginTransaction()
                        For Each s In ddl
                            Using cmd = c.CreateCommand()
                                cmd.Transaction = tr
                                cmd.CommandText = s
                                cmd.ExecuteNonQuery()
                            End Using
                        Next
                        tr.Commit()
                    End Using
                Catch
                    SqliteConnection.ClearAllPools()
                    File.Delete(db.FilePath)
                    Throw
                End Try
                Console.WriteLine("created " & db.FilePath & " from " & script)
            End If
            Opened(name) = db
            Return db
        End SyncLock
    End Function

    ' Reads the CREATE TABLE statements into Tables and returns the SQLite DDL for them.
    Private Function ReadScript(text As String) As List(Of String)
        Dim ddl As New List(Of String)
        Dim tk As List(Of Token) = Tokenize(text)
        Dim i As Integer = 0
        While i < tk.Count - 2
            ' Only CREATE TABLE statements are taken from the script. Views, procedures, indexes
            ' and other statements in it are not created, as SQL Server would create them.
            If Not (tk(i).Is_("CREATE") AndAlso tk(i + 1).Is_("TABLE")) Then i += 1 : Continue While
            i += 2
            Dim tname As String = tk(i).Text
            While i + 2 < tk.Count AndAlso tk(i + 1).Text = "." AndAlso tk(i + 1).Kind = TokKind.Op
                i += 2 : tname = tk(i).Text
            End While
            i += 1
            If tk(i).Text <> "(" Then Continue While
            ' items between the outer parentheses, split on commas at depth 1
            Dim items As New List(Of List(Of Token))
            Dim cur As New List(Of Token)
            Dim depth As Integer = 1
            i += 1
            While i < tk.Count
                Dim t As Token = tk(i)
                If t.Kind = TokKind.Op AndAlso t.Text = "(" Then depth += 1
                If t.Kind = TokKind.Op AndAlso t.Text = ")" Then
                    depth -= 1
                    If depth = 0 Then Exit While
                End If
                If depth = 1 AndAlso t.Kind = TokKind.Op AndAlso t.Text = "," Then
                    items.Add(cur) : cur = New List(Of Token)
                Else
                    cur.Add(t)
                End If
                i += 1
            End While
            If cur.Count > 0 Then items.Add(cur)
            ddl.AddRange(TableDdl(tname, items))
        End While
        Return ddl
    End Function

    Private Function TableDdl(tname As String, items As List(Of List(Of Token))) As List(Of String)
        Dim td As New TableDef() With {.Name = tname, .PkName = "PK_" & tname}
        Dim pk As New List(Of String)
        Dim cols As New List(Of String)
        For Each it In items
            Dim p As Integer = 0
            Dim cname As String = Nothing
            If it(0).Is_("CONSTRAINT") Then cname = it(1).Text : p = 2
            If it(p).Is_("PRIMARY") Then
                td.PkName = If(cname, td.PkName)
                For Each t In it.Skip(p + 2)
                    If t.IsIdent AndAlso Not (t.Is_("ASC") OrElse t.Is_("DESC") OrElse t.Is_("CLUSTERED") OrElse t.Is_("NONCLUSTERED")) Then pk.Add(t.Text)
                Next
                Continue For
            End If
            Dim c As New ColumnDef() With {.Name = it(0).Text, .Type = it(1).Text.ToLowerInvariant()}
            Dim k As Integer = 2
            If k < it.Count AndAlso it(k).Text = "(" Then
                ' A (max) length counts as 4000 characters. The length check below therefore
                ' refuses longer text that SQL Server's max types would take.
                c.Length = If(it(k + 1).Is_("max"), 4000, CInt(it(k + 1).Text))
                k += 2
                If it(k).Text = "," Then c.Scale = CInt(it(k + 1).Text) : k += 2
                k += 1
            End If
            If c.Type = "decimal" OrElse c.Type = "numeric" Then
                If c.Length = 0 Then c.Length = 18
            ElseIf c.IsText AndAlso c.Length = 0 Then
                c.Length = 1
            End If
            Dim def As New StringBuilder()
            While k < it.Count
                If it(k).Is_("NOT") AndAlso k + 1 < it.Count AndAlso it(k + 1).Is_("NULL") Then
                    c.Nullable = False : k += 2
                ElseIf it(k).Is_("PRIMARY") Then
                    If cname IsNot Nothing Then td.PkName = cname
                    pk.Add(c.Name) : k += 2
                ElseIf it(k).Is_("IDENTITY") Then
                    ' The seed and increment after IDENTITY are passed over. SQLite's
                    ' AUTOINCREMENT steps by one past the largest key used, whatever the script
                    ' states.
                    c.IsIdentity = True : k += 1
                ElseIf it(k).Is_("CONSTRAINT") Then
                    cname = it(k + 1).Text : k += 2
                ElseIf it(k).Is_("DEFAULT") Then
                    k += 1
                    Dim d As Integer = 0
                    Do
                        Dim t As Token = it(k)
                        If t.Text = "(" AndAlso t.Kind = TokKind.Op Then d += 1
                        If t.Text = ")" AndAlso t.Kind = TokKind.Op Then d -= 1
                        If t.Is_("getdate") Then
                            ' getdate() in a default gives local time in whole seconds, and so
                            ' does the getdate function registered in Connect. SQL Server's
                            ' datetime also keeps fractions of a second.
                            def.Append("strftime('%Y-%m-%d %H:%M:%S','now','localtime')") : k += 2
                        Else
                            def.Append(If(t.Kind = TokKind.Str, "'" & t.Text.Replace("'", "''") & "'", t.Text))
                        End If
                        k += 1
                    Loop While k < it.Count AndAlso (d > 0 OrElse it(k - 1).Text = "-" OrElse it(k - 1).Text = "+")
                Else
                    k += 1
                End If
            End While
            td.Columns.Add(c)
            Dim sb As New StringBuilder()
            sb.Append(Quote(c.Name)).Append(" "c)
            Select Case c.Type
                Case "int", "bigint", "bit", "smallint", "tinyint" : sb.Append(If(c.IsIdentity, "INTEGER", "INT"))
                Case "decimal", "numeric", "money" : sb.Append("NUMERIC")
                Case "float", "real" : sb.Append("REAL")
                Case "datetime", "date", "smalldatetime" : sb.Append("TEXT COLLATE SQLDT")
                Case Else : sb.Append("TEXT COLLATE SQLCI")
            End Select
            If def.Length > 0 Then sb.Append(" DEFAULT (").Append(def).Append(")"c)
            If c.IsText Then sb.Append(" CONSTRAINT ").Append(Quote("len_" & c.Name)).Append(" CHECK (length(rtrim(").Append(Quote(c.Name)).Append(", ' ')) <= ").Append(c.Length).Append(")"c)
            cols.Add(sb.ToString())
        Next
        ' an IDENTITY column numbers itself as SQLite's INTEGER PRIMARY KEY; a primary key on other
        ' columns is then kept as a UNIQUE constraint
        Dim ident As ColumnDef = td.Columns.Find(Function(x) x.IsIdentity)
        Dim pkKind As String = "PRIMARY KEY"
        If ident IsNot Nothing Then
            If pk.Count = 1 AndAlso td.Column(pk(0)) Is ident Then pk.Clear()
            If pk.Count = 0 Then ident.IsKey = True Else pkKind = "UNIQUE"
            ident.Nullable = False
            cols(td.Columns.IndexOf(ident)) &= " PRIMARY KEY AUTOINCREMENT"
        End If
        For Each k In pk
            Dim c As ColumnDef = td.Column(k)
            c.IsKey = True : c.Nullable = False
        Next
        For i As Integer = 0 To td.Columns.Count - 1
            If Not td.Columns(i).Nullable AndAlso Not td.Columns(i).IsIdentity Then cols(i) &= " NOT NULL"
        Next
        If pk.Count > 0 Then cols.Add("CONSTRAINT " & Quote(td.PkName) & " " & pkKind & " (" & String.Join(", ", pk.Select(Function(x) Quote(td.Column(x).Name))) & ")")
        Tables(td.Name) = td
        Dim result As New List(Of String) From {"CREATE TABLE " & Quote(td.Name) & " (" & String.Join(", ", cols) & ")"}
        ' datetime values are kept as 'yyyy-MM-dd HH:mm:ss', decimals rounded to their scale
        Dim fix As New List(Of String)
        For Each c In td.Columns
            If c.Type = "datetime" OrElse c.Type = "date" OrElse c.Type = "smalldatetime" Then fix.Add(Quote(c.Name) & " = dtnorm(" & Quote(c.Name) & ")")
            If c.Type = "decimal" OrElse c.Type = "numeric" Then fix.Add(Quote(c.Name) & " = CASE WHEN typeof(" & Quote(c.Name) & ") IN ('integer','real') THEN round(" & Quote(c.Name) & ", " & c.Scale & ") ELSE " & Quote(c.Name) & " END")
        Next
        If fix.Count > 0 Then
            For Each ev In {"INSERT", "UPDATE"}
                result.Add("CREATE TRIGGER " & Quote(td.Name & "_fix_" & ev.ToLowerInvariant()) & " AFTER " & ev & " ON " & Quote(td.Name) &
                           " BEGIN UPDATE " & Quote(td.Name) & " SET " & String.Join(", ", fix) & " WHERE rowid = NEW.rowid; END")
            Next
        End If
        Return result
    End Function

    Public Shared Function Quote(name As String) As String
        Return """" & name.Replace("""", """""") & """"
    End Function

    ' Finds a column by name: first in the tables the statement names, then in any table.
    Public Function FindColumn(name As String, tablesNamed As IEnumerable(Of String)) As ColumnDef
        For Each tn In tablesNamed
            Dim t As TableDef = Nothing
            If Tables.TryGetValue(tn, t) AndAlso t.Column(name) IsNot Nothing Then Return t.Column(name)
        Next
        For Each t In Tables.Values
            If t.Column(name) IsNot Nothing Then Return t.Column(name)
        Next
        Return Nothing
    End Function

    ' An open SQLite connection with SQL Server's collations and the functions the rewritten SQL uses.
    Public Function Connect() As SqliteConnection
        Dim c As New SqliteConnection("Data Source=" & FilePath)
        c.Open()
        ' Text compares case-insensitively by code point, with trailing spaces ignored, not by the
        ' linguistic order of a SQL Server collation. Sorting of accented or Thai text can
        ' therefore differ.
        c.CreateCollation("SQLCI", Function(a As String, b As String) String.Compare(a.TrimEnd(" "c), b.TrimEnd(" "c), StringComparison.OrdinalIgnoreCase))
        c.CreateCollation("SQLDT", Function(a As String, b As String) String.CompareOrdinal(If(NormDate(a), a), If(NormDate(b), b)))
        c.CreateFunction("getdate", Function() DateTime.Now.ToString("yyyy-MM-dd HH:mm:ss", CultureInfo.InvariantCulture), False)
        c.CreateFunction("dtnorm", Function(x As Object) As Object
                                       If x Is Nothing OrElse TypeOf x Is DBNull Then Return DBNull.Value
                                       Return If(NormDate(Convert.ToString(x, CultureInfo.InvariantCulture)), x)
                                   End Function, True)
        c.CreateFunction("dtdate", Function(x As Object) As Object
                                       If x Is Nothing OrElse TypeOf x Is DBNull Then Return DBNull.Value
                                       Dim s As String = NormDate(Convert.ToString(x, CultureInfo.InvariantCulture))
                                       Return If(s Is Nothing, DBNull.Value, CObj(s.Substring(0, 10) & " 00:00:00"))
                                   End Function, True)
        c.CreateFunction("len", Function(x As Object) As Object
                                    If x Is Nothing OrElse TypeOf x Is DBNull Then Return DBNull.Value
                                    Return CLng(Convert.ToString(x, CultureInfo.InvariantCulture).TrimEnd(" "c).Length)
                                End Function, True)
        Return c
    End Function

    Private Shared ReadOnly DateForms As String() = {"yyyy-MM-dd HH:mm:ss", "yyyy-MM-dd HH:mm:ss.FFFFFFF", "yyyy-MM-dd", "yyyyMMdd", "yyyyMMdd HH:mm:ss",
        "yyyy-MM-ddTHH:mm:ss", "yyyy-MM-ddTHH:mm:ss.FFFFFFF", "yyyy-MM-dd HH:mm", "yyyy/MM/dd", "yyyy/MM/dd HH:mm:ss", "HH:mm:ss", "HH:mm"}

    ' SQL Server's reading of a string as datetime: '' is 1900-01-01; Nothing when it is no date.
    Public Shared Function ParseDate(s As String, ByRef d As DateTime) As Boolean
        s = s.Trim()
        If s = "" Then d = New DateTime(1900, 1, 1) : Return True
        ' Only the forms in DateForms are read, plus the invariant culture's parse for text with
        ' slashes. SQL Server also takes other forms, such as '20 Jan 2020'.
        If DateTime.TryParseExact(s, DateForms, CultureInfo.InvariantCulture, DateTimeStyles.NoCurrentDateDefault, d) Then
            If d.Year = 1 Then d = New DateTime(1900, 1, 1).Add(d.TimeOfDay)
            Return True
        End If
        ' us_english: month/day/year
        Return s.Contains("/") AndAlso DateTime.TryParse(s, CultureInfo.InvariantCulture, DateTimeStyles.None, d)
    End Function

    Public Shared Function FormatDate(d As DateTime) As String
        Return d.ToString(If(d.Millisecond = 0, "yyyy-MM-dd HH:mm:ss", "yyyy-MM-dd HH:mm:ss.fff"), CultureInfo.InvariantCulture)
    End Function

    Public Shared Function NormDate(s As String) As String
        If s Is Nothing Then Return Nothing
        Dim d As DateTime
        Return If(ParseDate(s, d), FormatDate(d), Nothing)
    End Function

End Class
