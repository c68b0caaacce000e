' A stand-in for SQL Server written for this project: one client connection. Answers PRELOGIN and LOGIN7,
' runs SQL batches, sp_executesql RPCs and transaction requests on the database's SQLite file, and sends results
' and errors as TDS tokens.
Imports System.Data
Imports System.Net.Sockets
Imports System.Text
Imports Microsoft.Data.Sqlite

Public Class Param
    Public Value As Object
    Public IsText As Boolean
End Class

Public Class Session
    Private ReadOnly client As TcpClient
    Private ReadOnly tds As TdsStream
    Private db As Db
    Private conn As SqliteConnection
    Private fmtOnly, browse, inTransaction As Boolean

    Public Sub New(c As TcpClient)
        client = c
        tds = New TdsStream(c.GetStream())
    End Sub

    Public Sub Run()
        Try
            Do
                Dim type As Byte
                Dim msg As Byte() = tds.Read(type)
                If msg Is Nothing Then Exit Do
                If (tds.Status And 8) <> 0 Then   ' pooled connection reset: a transaction left open is rolled back
                    fmtOnly = False : browse = False
                    If inTransaction Then Transaction(8, New TdsWriter())
                End If
                Dim w As New TdsWriter()
                Select Case type
                    Case &H12 : PreLogin(w)
                    Case &H10 : Login(msg) : Continue Do
                    Case &H1 : Batch(msg, w)
                    Case &H3 : Rpc(msg, w)
                    Case &H6 : w.Done(&HFD, TdsWriter.DONE_ATTN, 0, 0)
                    Case &HE : Dim r As New TdsReader(msg) : r.SkipAllHeaders() : Transaction(r.U16(), w)
                    Case Else : w.Done(&HFD, 0, 0, 0)
                End Select
                tds.Send(4, w.Buf.ToArray())
            Loop
        Catch ex As Exception When TypeOf ex Is IO.IOException OrElse TypeOf ex Is SocketException OrElse TypeOf ex Is ObjectDisposedException
        Catch ex As Exception
            Console.Error.WriteLine("session: " & ex.ToString())
        Finally
            If conn IsNot Nothing Then conn.Dispose()
            client.Close()
        End Try
    End Sub

    Private Sub PreLogin(w As TdsWriter)
        ' VERSION, ENCRYPTION (not supported), INSTOPT, THREADID, MARS (off)
        Dim data As Byte()() = {New Byte() {11, 0, 8, &H34, 0, 0}, New Byte() {2}, New Byte() {0}, New Byte() {0, 0, 0, 0}, New Byte() {0}}
        Dim offset As Integer = data.Length * 5 + 1
        For i As Integer = 0 To data.Length - 1
            w.U8(i) : w.U8(offset >> 8) : w.U8(offset And &HFF) : w.U8(0) : w.U8(data(i).Length)
            offset += data(i).Length
        Next
        w.U8(&HFF)
        For Each d In data : w.Bytes(d) : Next
    End Sub

    ' Sends its own answer: the packet size changes after it.
    Private Sub Login(msg As Byte())
        Dim w As New TdsWriter()
        Dim r As New TdsReader(msg)
        r.Pos = 8 : Dim packetSize As Integer = r.I32()
        ' Only the packet size and database name are read from LOGIN7, so user name and password
        ' are never checked. An empty database name fails here, where SQL Server would use the
        ' login's default database.
        r.Pos = 68 : Dim dbOff As Integer = r.U16(), dbLen As Integer = r.U16()
        r.Pos = dbOff
        Dim name As String = r.Ucs2(dbLen)
        db = If(name = "", Nothing, Db.Open(name))
        If db Is Nothing Then
            w.Message(&HAA, 4060, 1, 11, "Cannot open database """ & name & """ requested by the login. The login failed.")
            w.Done(&HFD, TdsWriter.DONE_ERROR, 0, 0)
            tds.Send(4, w.Buf.ToArray())
            Return
        End If
        conn = db.Connect()
        If packetSize < 512 OrElse packetSize > 32767 Then packetSize = 4096
        w.EnvChange(1, db.Name, "master")
        w.EnvCollation()
        w.LoginAck()
        w.EnvChange(4, packetSize.ToString(), "4096")
        w.Done(&HFD, 0, 0, 0)
        tds.Send(4, w.Buf.ToArray())
        tds.PacketSize = packetSize
    End Sub

    Private Sub Batch(msg As Byte(), w As TdsWriter)
        Dim r As New TdsReader(msg)
        r.SkipAllHeaders()
        Dim sql As String = r.Ucs2((msg.Length - r.Pos) \ 2)
        Dim failed As Boolean = Execute(sql, New Dictionary(Of String, Param)(), w, &HFD)
        w.Done(&HFD, If(failed, TdsWriter.DONE_ERROR, 0), 0, 0)
    End Sub

    Private Sub Rpc(msg As Byte(), w As TdsWriter)
        Dim r As New TdsReader(msg)
        r.SkipAllHeaders()
        Dim nameLen As Integer = r.U16()
        Dim proc As String = If(nameLen = &HFFFF, If(r.U16() = 10, "sp_executesql", "?"), r.Ucs2(nameLen))
        r.U16()
        Dim values As New List(Of Object)
        Dim names As New List(Of String)
        Dim texts As New List(Of Boolean)
        Try
            While Not r.AtEnd
                names.Add(r.Ucs2(r.U8()).ToLowerInvariant())
                r.U8()
                Dim isText As Boolean
                values.Add(ReadValue(r, isText))
                texts.Add(isText)
            End While
        Catch ex As NotSupportedException
            w.Message(&HAA, 50000, 1, 16, ex.Message)
            w.Done(&HFE, TdsWriter.DONE_ERROR, 0, 0)
            Return
        End Try
        ' Only sp_executesql runs. Any other procedure, which SQL Server would execute, gets error
        ' 2812.
        If Not proc.EndsWith("sp_executesql", StringComparison.OrdinalIgnoreCase) OrElse values.Count = 0 Then
            w.Message(&HAA, 2812, 62, 16, "Could not find stored procedure '" & proc & "'.")
            w.Done(&HFE, TdsWriter.DONE_ERROR, 0, 0)
            Return
        End If
        Dim ps As New Dictionary(Of String, Param)
        ' Parameters start at index 2, since value 0 is the statement. The declaration list in
        ' value 1 is not read, so declared types are neither checked nor applied as in SQL Server.
        For i As Integer = 2 To values.Count - 1
            ps(names(i)) = New Param() With {.Value = values(i), .IsText = texts(i)}
        Next
        Dim failed As Boolean = Execute(CStr(values(0)), ps, w, &HFF)
        w.U8(&H79) : w.I32(0)
        w.Done(&HFE, If(failed, TdsWriter.DONE_ERROR, 0), 0, 0)
    End Sub

    ' A transaction manager request (5 begin, 7 commit, 8 rollback: SqlConnection.BeginTransaction,
    ' SqlTransaction.Commit and Rollback) runs on the SQLite connection and answers with the ENVCHANGE
    ' that names the transaction (8 begin, 9 commit, 10 rollback).
    Private Sub Transaction(request As Integer, w As TdsWriter)
        SyncLock db.Lock
            NonQuery(If(request = 5, "BEGIN", If(request = 7, "COMMIT", "ROLLBACK")), New Dictionary(Of String, Param)())
        End SyncLock
        inTransaction = (request = 5)
        ' Every transaction gets descriptor 1, where SQL Server hands out a distinct one per
        ' transaction.
        Dim id As Byte() = BitConverter.GetBytes(1L)
        w.Token(&HE3, Sub(t)
                          t.U8(If(request = 5, 8, If(request = 7, 9, 10)))
                          If request = 5 Then t.U8(8) : t.Bytes(id) : t.U8(0) Else t.U8(0) : t.U8(8) : t.Bytes(id)
                      End Sub)
        w.Done(&HFD, 0, 0, 0)
    End Sub

    ' Runs the statements of a batch and writes their results; True when one failed. A key, NULL or length
    ' violation ends only its statement, as in SQL Server; any other error ends the batch.
    Private Function Execute(sql As String, ps As Dictionary(Of String, Param), w As TdsWriter, doneToken As Integer) As Boolean
        Dim statements As List(Of Statement) = Split(Tokenize(sql))
        Dim failed As Boolean = False
        ' One lock per database runs every session's statements one at a time. SQL Server runs
        ' sessions side by side under its own row and page locks.
        SyncLock db.Lock
            For Each st In statements
                Dim verb As String = st.Verb
                Try
                    ' Only FMTONLY and NO_BROWSETABLE are kept. Any other SET statement is
                    ' answered as done and changes nothing.
                    If verb = "SET" Then
                        If st.Tokens.Count >= 3 Then
                            Dim onOff As Boolean = st.Tokens(2).Is_("ON")
                            If st.Tokens(1).Is_("FMTONLY") Then fmtOnly = onOff
                            If st.Tokens(1).Is_("NO_BROWSETABLE") Then browse = onOff
                        End If
                        w.Done(doneToken, TdsWriter.DONE_MORE, 0, 0)
                        Continue For
                    End If
                    If fmtOnly AndAlso verb <> "SELECT" Then
                        w.Done(doneToken, TdsWriter.DONE_MORE, 0, 0)
                        Continue For
                    End If
                    Dim named As New List(Of String)
                    For Each t In st.Tokens
                        If t.IsIdent AndAlso db.Tables.ContainsKey(t.Text) Then named.Add(t.Text)
                    Next
                    Dim kindOf As Func(Of String, Char) =
                        Function(n)
                            If n.StartsWith("@") Then
                                Dim p As Param = Nothing
                                If Not ps.TryGetValue(n.ToLowerInvariant(), p) OrElse p.Value Is Nothing Then Return "?"c
                                Return If(p.IsText, "T"c, "N"c)
                            End If
                            Dim c As ColumnDef = db.FindColumn(n, named)
                            Return If(c Is Nothing, "?"c, If(c.IsText, "T"c, "N"c))
                        End Function
                    If verb = "SELECT" Then
                        Using cmd As SqliteCommand = Command(ToSqlite(st, kindOf), ps)
                            RunSelect(cmd, st, w, doneToken)
                        End Using
                    Else
                        Dim n As Integer
                        Try
                            n = NonQuery(ToSqlite(st, kindOf), ps)
                        Catch ex As SqliteException When verb = "UPDATE" AndAlso ex.Message.Contains("UNIQUE constraint failed")
                            n = UpdateByMove(st, ps, kindOf)
                        End Try
                        Dim curCmd As Integer = If(verb = "INSERT", &HC3, If(verb = "DELETE", &HC4, If(verb = "UPDATE", &HC5, 0)))
                        w.Done(doneToken, TdsWriter.DONE_MORE Or If(curCmd <> 0, TdsWriter.DONE_COUNT, 0), curCmd, Math.Max(n, 0))
                    End If
                Catch ex As Exception
                    Dim terminated As Boolean = False
                    If TypeOf ex Is SqliteException Then
                        terminated = WriteError(CType(ex, SqliteException), verb, w)
                    ElseIf ex.Message.StartsWith("Must add values for the following parameters") Then
                        Dim missing As Token = st.Tokens.Find(Function(t) t.Kind = TokKind.Param AndAlso Not ps.ContainsKey(t.Text.ToLowerInvariant()))
                        w.Message(&HAA, 137, 2, 15, "Must declare the scalar variable """ & If(missing Is Nothing, "", missing.Text) & """.")
                    Else
                        w.Message(&HAA, 50000, 1, 16, ex.Message)
                    End If
                    w.Done(doneToken, TdsWriter.DONE_MORE Or TdsWriter.DONE_ERROR, 0, 0)
                    failed = True
                    If Not terminated Then Exit For
                End Try
            Next
        End SyncLock
        Return failed
    End Function

    Private Function Command(text As String, ps As Dictionary(Of String, Param)) As SqliteCommand
        Dim cmd As SqliteCommand = conn.CreateCommand()
        cmd.CommandText = text
        For Each kv In ps
            If text.Contains(kv.Key) Then cmd.Parameters.AddWithValue(kv.Key, If(kv.Value.Value, DBNull.Value))
        Next
        Return cmd
    End Function

    Private Function NonQuery(text As String, ps As Dictionary(Of String, Param)) As Integer
        Using cmd As SqliteCommand = Command(text, ps)
            Return cmd.ExecuteNonQuery()
        End Using
    End Function

    ' SQL Server checks keys once the whole UPDATE is done (ItemNo = ItemNo + 1 over a range of items),
    ' SQLite row by row. So the rows are taken out, updated in a copy and put back.
    Private Function UpdateByMove(st As Statement, ps As Dictionary(Of String, Param), kindOf As Func(Of String, Char)) As Integer
        Dim tk As List(Of Token) = st.Tokens
        Dim setAt As Integer = -1, whereAt As Integer = tk.Count, depth As Integer = 0
        For i As Integer = 0 To tk.Count - 1
            If tk(i).Kind = TokKind.Op AndAlso tk(i).Text = "(" Then depth += 1
            If tk(i).Kind = TokKind.Op AndAlso tk(i).Text = ")" Then depth -= 1
            If depth = 0 AndAlso setAt < 0 AndAlso tk(i).Is_("SET") Then setAt = i
            If depth = 0 AndAlso tk(i).Is_("WHERE") Then whereAt = i
        Next
        Dim table As List(Of Token) = tk.GetRange(1, setAt - 1)
        Dim where As List(Of Token) = tk.GetRange(whereAt, tk.Count - whereAt)
        Dim moved As New Token(TokKind.Name, "_moved")
        NonQuery("DROP TABLE IF EXISTS temp._moved", ps)
        NonQuery("SAVEPOINT moving", ps)
        Try
            NonQuery(Compose(kindOf, "CREATE TEMP TABLE", moved, "AS SELECT * FROM", table, where), ps)
            Dim n As Integer = NonQuery(Compose(kindOf, "DELETE FROM", table, where), ps)
            NonQuery(Compose(kindOf, "UPDATE", moved, tk.GetRange(setAt, whereAt - setAt)), ps)
            NonQuery(Compose(kindOf, "INSERT INTO", table, "SELECT * FROM", moved), ps)
            NonQuery("RELEASE moving", ps)
            Return n
        Catch
            NonQuery("ROLLBACK TO moving", ps)
            NonQuery("RELEASE moving", ps)
            Throw
        Finally
            NonQuery("DROP TABLE IF EXISTS temp._moved", ps)
        End Try
    End Function

    ' SQLite text from pieces: SQL text, tokens and token lists.
    Private Shared Function Compose(kindOf As Func(Of String, Char), ParamArray parts As Object()) As String
        Dim s As New Statement()
        For Each p In parts
            If TypeOf p Is String Then
                s.Tokens.AddRange(Tokenize(CStr(p)))
            ElseIf TypeOf p Is Token Then
                s.Tokens.Add(CType(p, Token))
            Else
                s.Tokens.AddRange(CType(p, List(Of Token)))
            End If
        Next
        Return ToSqlite(s, kindOf)
    End Function

    ' Writes the result set only once it is whole, so a failure leaves no half-written tokens.
    Private Sub RunSelect(cmd As SqliteCommand, st As Statement, target As TdsWriter, doneToken As Integer)
        Dim w As New TdsWriter()
        Dim cols As New List(Of ResultColumn)
        Dim rows As New List(Of Object())
        Dim bases As New List(Of (TableDef, ColumnDef))
        Using r As SqliteDataReader = cmd.ExecuteReader()
            Dim schema As DataTable = r.GetSchemaTable()
            For i As Integer = 0 To r.FieldCount - 1
                Dim tn As String = Convert.ToString(schema.Rows(i)("BaseTableName"))
                Dim cn As String = Convert.ToString(schema.Rows(i)("BaseColumnName"))
                Dim t As TableDef = Nothing
                If tn <> "" AndAlso db.Tables.TryGetValue(tn, t) AndAlso t.Column(cn) IsNot Nothing Then
                    bases.Add((t, t.Column(cn)))
                Else
                    bases.Add((Nothing, Nothing))
                End If
            Next
            While Not fmtOnly AndAlso r.Read()
                Dim v(r.FieldCount - 1) As Object
                r.GetValues(v)
                rows.Add(v)
            End While
            For i As Integer = 0 To r.FieldCount - 1
                Dim name As String = r.GetName(i)
                If bases(i).Item1 IsNot Nothing Then
                    Dim c As ResultColumn = ResultColumn.FromBase(name, bases(i).Item1, bases(i).Item2)
                    ' an outer join can give NULL in a NOT NULL column
                    If rows.Exists(Function(x) TypeOf x(i) Is DBNull) Then c.Nullable = True
                    cols.Add(c)
                Else
                    ' SQL Server gives an expression without an alias no name
                    Dim given As String = name
                    If Not st.Tokens.Exists(Function(t) t.IsIdent AndAlso Not t.Is_("NULL") AndAlso String.Equals(t.Text, given, StringComparison.OrdinalIgnoreCase)) Then name = ""
                    cols.Add(ResultColumn.FromValues(name, rows, i))
                End If
            Next
        End Using
        ' COLMETADATA
        w.U8(&H81) : w.U16(cols.Count)
        For Each c In cols : c.WriteMeta(w, browse) : Next
        If browse Then
            Dim tables As New List(Of TableDef)
            For Each c In cols
                If c.Table IsNot Nothing AndAlso Not tables.Contains(c.Table) Then tables.Add(c.Table)
            Next
            w.Token(&HA4, Sub(x)
                              For Each t In tables
                                  x.U8(1) : x.UsVarchar(t.Name)
                              Next
                          End Sub)
            w.Token(&HA5, Sub(x)
                              For i As Integer = 0 To cols.Count - 1
                                  Dim c As ResultColumn = cols(i)
                                  x.U8(i + 1)
                                  If c.Table Is Nothing Then
                                      x.U8(0) : x.U8(4)
                                  Else
                                      x.U8(tables.IndexOf(c.Table) + 1)
                                      Dim different As Boolean = Not String.Equals(c.Name, c.Base.Name, StringComparison.Ordinal)
                                      x.U8(If(c.Base.IsKey, 8, 0) Or If(different, &H20, 0))
                                      If different Then x.BVarchar(c.Base.Name)
                                  End If
                              Next
                          End Sub)
        End If
        For Each row In rows
            w.U8(&HD1)
            For i As Integer = 0 To cols.Count - 1
                cols(i).WriteValue(w, row(i))
            Next
        Next
        w.Done(doneToken, TdsWriter.DONE_MORE Or TdsWriter.DONE_COUNT, &HC1, rows.Count)
        target.Bytes(w.Buf.ToArray())
    End Sub

    ' SQLite's refusal as the SQL Server error the program looks for.
    Private Function WriteError(ex As SqliteException, verb As String, w As TdsWriter) As Boolean
        Dim m As String = ex.Message
        Dim inner As String = m
        Dim q As Integer = m.IndexOf("'"c)
        If q >= 0 AndAlso m.EndsWith("'.") Then inner = m.Substring(q + 1, m.Length - q - 3)
        Dim terminated As Boolean = True
        If inner.StartsWith("UNIQUE constraint failed: ") Then
            Dim tn As String = inner.Substring(26).Split("."c)(0)
            Dim t As TableDef = Nothing
            Dim pk As String = If(db.Tables.TryGetValue(tn, t), t.PkName, "PK_" & tn)
            ' Every UNIQUE failure is reported as a violation of the table's primary key,
            ' including a key kept as UNIQUE beside an identity column. SQL Server names the
            ' constraint that actually failed.
            w.Message(&HAA, 2627, 1, 14, "Violation of PRIMARY KEY constraint '" & pk & "'. Cannot insert duplicate key in object 'dbo." & If(t IsNot Nothing, t.Name, tn) & "'.")
        ElseIf inner.StartsWith("NOT NULL constraint failed: ") Then
            Dim parts As String() = inner.Substring(28).Split("."c)
            w.Message(&HAA, 515, 2, 16, "Cannot insert the value NULL into column '" & parts(parts.Length - 1) & "', table '" & db.Name & ".dbo." & parts(0) &
                      "'; column does not allow nulls. " & If(verb = "UPDATE", "UPDATE", "INSERT") & " fails.")
        ElseIf inner.StartsWith("CHECK constraint failed: ") Then
            w.Message(&HAA, 8152, 14, 16, "String or binary data would be truncated.")
        ElseIf inner.StartsWith("no such table: ") Then
            w.Message(&HAA, 208, 1, 16, "Invalid object name '" & inner.Substring(15) & "'.")
            terminated = False
        ElseIf inner.StartsWith("no such column: ") Then
            Dim c As String = inner.Substring(16)
            w.Message(&HAA, 207, 1, 16, "Invalid column name '" & c.Substring(c.LastIndexOf("."c) + 1) & "'.")
            terminated = False
        ElseIf inner.StartsWith("near """) Then
            Dim e As Integer = inner.IndexOf(""":", 6)
            w.Message(&HAA, 102, 1, 15, "Incorrect syntax near '" & inner.Substring(6, Math.Max(e - 6, 0)) & "'.")
            terminated = False
        Else
            ' Any other SQLite refusal is sent as error 102 with SQLite's own text, where SQL
            ' Server would raise its own error number.
            w.Message(&HAA, 102, 1, 15, "Incorrect syntax: " & inner)
            terminated = False
        End If
        If terminated Then w.Message(&HAB, 3621, 0, 0, "The statement has been terminated.")
        Return terminated
    End Function

    ' One RPC parameter value (TYPE_INFO then the value), as the value SQLite binds.
    Private Function ReadValue(r As TdsReader, ByRef isText As Boolean) As Object
        Dim t As Integer = r.U8()
        isText = False
        Select Case t
            Case &H1F : Return Nothing
            Case &H30, &H32 : Return CLng(r.U8())
            Case &H34 : Return CLng(BitConverter.ToInt16(r.Take(2), 0))
            Case &H38 : Return CLng(r.I32())
            Case &H7F : Return r.I64()
            Case &H3B : Return CDbl(BitConverter.ToSingle(r.Take(4), 0))
            Case &H3E : Return BitConverter.ToDouble(r.Take(8), 0)
            Case &H3D, &H3A, &H3C, &H7A : Return Fixed(t, r, If(t = &H3D OrElse t = &H3C, 8, 4))
            Case &H26, &H68, &H6D, &H6E, &H6F, &H24
                r.U8()
                Dim len As Integer = r.U8()
                If len = 0 Then Return Nothing
                Select Case t
                    Case &H26, &H68
                        Dim b As Byte() = r.Take(len)
                        Return If(len = 1, CLng(b(0)), If(len = 2, CLng(BitConverter.ToInt16(b, 0)), If(len = 4, CLng(BitConverter.ToInt32(b, 0)), BitConverter.ToInt64(b, 0))))
                    Case &H6D : Return If(len = 4, CDbl(BitConverter.ToSingle(r.Take(4), 0)), BitConverter.ToDouble(r.Take(8), 0))
                    Case &H24 : Return New Guid(r.Take(16)).ToString()
                    Case Else : Return Fixed(If(t = &H6F, If(len = 8, &H3D, &H3A), If(len = 8, &H3C, &H7A)), r, len)
                End Select
            Case &H6A, &H6C
                r.U8() : r.U8()
                Dim scale As Integer = r.U8()
                Dim len As Integer = r.U8()
                If len = 0 Then Return Nothing
                Dim sign As Integer = r.U8()
                Dim b(15) As Byte
                Buffer.BlockCopy(r.Take(len - 1), 0, b, 0, len - 1)
                Dim d As New Decimal(BitConverter.ToInt32(b, 0), BitConverter.ToInt32(b, 4), BitConverter.ToInt32(b, 8), sign = 0, CByte(scale))
                ' A decimal parameter is bound as Double, so digits beyond a double's precision
                ' are lost. SQL Server keeps the value exact.
                Return CDbl(d)
            Case &H28, &H29, &H2A, &H2B
                Dim scale As Integer = If(t = &H28, 0, r.U8())
                Dim len As Integer = r.U8()
                If len = 0 Then Return Nothing
                Dim b As Byte() = r.Take(len)
                Dim timeLen As Integer = If(t = &H28, 0, If(t = &H29, len, len - If(t = &H2B, 5, 3)))
                Dim ticks As Long = 0
                For k As Integer = timeLen - 1 To 0 Step -1 : ticks = ticks * 256 + b(k) : Next
                ticks *= CLng(Math.Pow(10, 7 - scale))
                Dim days As Integer = 0
                If t <> &H29 Then days = b(timeLen) Or (CInt(b(timeLen + 1)) << 8) Or (CInt(b(timeLen + 2)) << 16)
                Return Db.FormatDate(New DateTime(1, 1, 1).AddDays(If(t = &H29, 693594, days)).AddTicks(ticks))
            Case &HA7, &HAF, &HE7, &HEF, &HA5, &HAD
                Dim max As Integer = r.U16()
                ' The five collation bytes are skipped. varchar and char text is always decoded as
                ' code page 874, and nvarchar as UTF-16, whatever collation the client sent.
                If t <> &HA5 AndAlso t <> &HAD Then r.Take(5)
                Dim b As Byte()
                If max = &HFFFF Then
                    b = ReadPlp(r)
                Else
                    Dim len As Integer = r.U16()
                    b = If(len = &HFFFF, Nothing, r.Take(len))
                End If
                If b Is Nothing Then Return Nothing
                If t = &HA5 OrElse t = &HAD Then Return b
                isText = True
                Return If(t = &HE7 OrElse t = &HEF, Encoding.Unicode.GetString(b), ResultColumn.Thai.GetString(b))
            Case &H23, &H63, &H22
                r.I32()
                If t <> &H22 Then r.Take(5)
                Dim len As Integer = r.I32()
                If len = -1 Then Return Nothing
                Dim b As Byte() = r.Take(len)
                If t = &H22 Then Return b
                isText = True
                Return If(t = &H63, Encoding.Unicode.GetString(b), ResultColumn.Thai.GetString(b))
        End Select
        ' Types not handled above, such as xml, sql_variant or table-valued parameters, are
        ' refused here, though SQL Server would accept them.
        Throw New NotSupportedException("parameter type 0x" & t.ToString("X2"))
    End Function

    Private Shared Function Fixed(t As Integer, r As TdsReader, len As Integer) As Object
        Select Case t
            Case &H3D
                Dim days As Integer = r.I32()
                Dim ticks As Long = CLng(CUInt(r.I32() And &HFFFFFFFFL))
                Return Db.FormatDate(New DateTime(1900, 1, 1).AddDays(days).AddMilliseconds(Math.Round(ticks * 10 / 3.0)))
            Case &H3A
                Dim days As Integer = r.U16(), mins As Integer = r.U16()
                Return Db.FormatDate(New DateTime(1900, 1, 1).AddDays(days).AddMinutes(mins))
            Case &H3C
                Dim hi As Long = r.I32(), lo As Long = CLng(CUInt(r.I32() And &HFFFFFFFFL))
                Return CDbl((hi << 32) Or lo) / 10000.0
            Case Else
                Return r.I32() / 10000.0
        End Select
    End Function

    Private Shared Function ReadPlp(r As TdsReader) As Byte()
        Dim total As Long = r.I64()
        If total = -1 Then Return Nothing
        Dim ms As New IO.MemoryStream()
        Do
            Dim n As Integer = r.I32()
            If n = 0 Then Exit Do
            ms.Write(r.Take(n), 0, n)
        Loop
        Return ms.ToArray()
    End Function

End Class
