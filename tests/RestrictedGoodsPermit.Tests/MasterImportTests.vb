Imports System.IO
Imports RestrictedGoodsPermit

''' <summary>
''' The master-data imports from the reference files: from a chosen file, or downloaded
''' from sURL (the file server stand-in serving $RGP_DATA/files) when none is chosen.
''' </summary>
Public Class MasterImportTests

    Private Shared ReadOnly Rnd As New Random()

    Private Shared Function Code(ByVal n As Integer) As String
        SyncLock Rnd
            Return "Y" & New String(Enumerable.Range(1, n - 1).Select(Function(i) ChrW(AscW("A"c) + Rnd.Next(26))).ToArray())
        End SyncLock
    End Function

    Private Shared ReadOnly Property Files As String
        Get
            Return Path.Combine(Environment.GetEnvironmentVariable("RGP_DATA"), "files")
        End Get
    End Property

    ' screen, table, file name on the server, width of the code field, the line for a code
    Public Shared ReadOnly Property TextImports As IEnumerable(Of Object())
        Get
            Return {
                New Object() {"Master_country", "tblCountry", "CountryCode", "RFICC.TXT", 2, New Func(Of String, String)(Function(c) c & "Land of " & c)},
                New Object() {"Master_Unit", "tblUnit", "UnitCode", "RFUNT.txt", 3, New Func(Of String, String)(Function(c) c & "Unit " & c)},
                New Object() {"Master_PackUnit", "tblPackUnit", "UnitCode", "REFPKG.txt", 2, New Func(Of String, String)(Function(c) c & "Pack " & c)},
                New Object() {"Master_Currency", "tblCurrency", "CurrencyCountryCode", "RFECU.TXT", 3, New Func(Of String, String)(Function(c) c & "01012567" & "30062567" & "35.1234".PadLeft(11))},
                New Object() {"Master_Currency_IM", "tblCurrencyIM", "CurrencyCountryCode", "RFICU.TXT", 3, New Func(Of String, String)(Function(c) c & "01012567" & "30062567" & "35.1234".PadLeft(11))}
            }
        End Get
    End Property

    Private Shared Function GridCodes(ByVal frm As Form) As List(Of String)
        Return Ui.Run(Function()
                          Dim g = frm.Controls.Cast(Of Control)().SelectMany(Function(c) c.Controls.Cast(Of Control)().Concat({c})).OfType(Of DataGridView)().First()
                          Return g.Rows.Cast(Of DataGridViewRow)().Where(Function(r) Not r.IsNewRow AndAlso Not IsDBNull(r.Cells(0).Value)).Select(Function(r) CStr(r.Cells(0).Value)).ToList() ' not the empty row Mono leaves on the new-row line
                      End Function)
    End Function

    ''' <summary>
    ''' Import from a chosen file and then with none chosen (downloaded): each time the grid shows the
    ''' file's rows and Save leaves them in the table. A file that fails to save leaves the table whole.
    ''' </summary>
    <Theory>
    <MemberData(NameOf(TextImports))>
    Public Sub TextFileImportListsAndSavesTheRows(ByVal screen As String, ByVal table As String, ByVal key As String, ByVal fileName As String, ByVal width As Integer, ByVal line As Func(Of String, String))
        Ui.Start()
        Dim codes = Enumerable.Range(0, 50).Select(Function(i) Code(width)).Distinct().Take(4).ToArray()
        Dim chosen = codes.Take(2).ToArray(), served = codes.Skip(2).ToArray()
        Dim local = Path.Combine(Environment.GetEnvironmentVariable("RGP_DATA"), screen & ".txt")
        File.WriteAllLines(local, chosen.Select(line))
        File.WriteAllLines(Path.Combine(Files, fileName), served.Select(line))
        Dim frm = Ui.OpenScreen(screen)
        For Each pass In {New With {.Path = local, .Codes = chosen}, New With {.Path = "", .Codes = served}}
            Ui.ClearMessages()
            Ui.Run(Sub() Ui.Ctl(Of TextBox)(frm, "txt_filename").Text = pass.Path)
            Ui.Click(frm, "btn_Import")
            Assert.Empty(Ui.Messages)
            Dim shown = GridCodes(frm)
            Assert.Subset(shown.ToHashSet(), pass.Codes.ToHashSet())
            Ui.Click(frm, "btn_Csave")
            Assert.Equal({"Update Success"}, Ui.Messages)
            For Each c In pass.Codes
                Assert.Equal(1, Ui.Db("select * from " & table & " where " & key & " = '" & c & "'").Rows.Count)
            Next
        Next
        ' A file whose rows can't all be inserted (the same code twice) gives the error and leaves the
        ' table as it was.
        Dim twice = Enumerable.Range(0, 50).Select(Function(i) Code(width)).First(Function(c) Not codes.Contains(c))
        File.WriteAllLines(local, {line(twice), line(twice)})
        Ui.Run(Sub() Ui.Ctl(Of TextBox)(frm, "txt_filename").Text = local)
        Ui.Click(frm, "btn_Import")
        Ui.ClearMessages()
        Ui.Click(frm, "btn_Csave")
        Assert.NotEqual({"Update Success"}, Ui.Messages)
        Assert.Single(Ui.Messages)
        Assert.Equal(2, Ui.Db("select * from " & table & " where " & key & " in ('" & String.Join("','", served) & "')").Rows.Count)
        Assert.Empty(Ui.Db("select * from " & table & " where " & key & " = '" & twice & "'").Rows)
        ' The rows stay in the grid: with the new-row line entered and left, and one copy deleted, Save
        ' stores the file.
        Ui.Run(Sub()
                   Dim g = frm.Controls.Cast(Of Control)().SelectMany(Function(c) c.Controls.Cast(Of Control)().Concat({c})).OfType(Of DataGridView)().First()
                   g.CurrentCell = g.Rows(g.NewRowIndex).Cells(0)
                   g.CurrentCell = g.Rows.Cast(Of DataGridViewRow)().Last(Function(r) Not r.IsNewRow AndAlso Equals(r.Cells(0).Value, twice)).Cells(0)
               End Sub)
        Ui.Click(frm, "btn_Cdel")
        Ui.ClearMessages()
        Ui.Click(frm, "btn_Csave")
        Assert.Equal({"Update Success"}, Ui.Messages)
        Assert.Equal(1, Ui.Db("select * from " & table & " where " & key & " = '" & twice & "'").Rows.Count)
        Ui.Run(Sub() frm.Close())
        Ui.ClearMessages()
    End Sub

    ''' <summary>An ordinary Save after an import saves the grid's change and keeps the imported rates.</summary>
    <Fact>
    Public Sub CurrencySaveAfterAnImportKeepsTheTable()
        Dim cur = Code(3)
        Dim local = Path.Combine(Environment.GetEnvironmentVariable("RGP_DATA"), "currency-" & cur & ".txt")
        File.WriteAllLines(local, {cur & "01012567" & "30062567" & "35.1234".PadLeft(11)})
        Dim frm = Ui.OpenScreen("Master_Currency")
        Ui.Run(Sub() Ui.Ctl(Of TextBox)(frm, "txt_filename").Text = local)
        Ui.Click(frm, "btn_Import")
        Ui.Click(frm, "btn_Csave")
        Ui.ClearMessages()
        Ui.Run(Sub() CType(Ui.Ctl(Of DataGridView)(frm, "DG_Currency").DataSource, DataTable).Select("CurrencyCountryCode = '" & cur & "'")(0)("BathCurrency") = 36.5)
        Ui.Click(frm, "btn_Csave")
        Assert.Equal({"Update Success"}, Ui.Messages)
        Assert.Equal(36.5D, CDec(Ui.Db("select BathCurrency from tblCurrency where CurrencyCountryCode = '" & cur & "'").Rows(0)(0)))
        Ui.Run(Sub() frm.Close())
        Ui.ClearMessages()
    End Sub

    ''' <summary>
    ''' An import keeps every rate the table held, the grid's first too, beside the file's; a second
    ''' import before Save keeps the first's. A file with a rate that is no number gives a message.
    ''' </summary>
    <Theory>
    <InlineData("Master_Currency", "tblCurrency")>
    <InlineData("Master_Currency_IM", "tblCurrencyIM")>
    Public Sub CurrencyImportKeepsEveryRateThatWasThere(ByVal screen As String, ByVal table As String)
        Dim latest = Code(3), cur = Code(3), cur2 = Code(3)
        Ui.Db("insert into " & table & "(CurrencyCountryCode, BaseCurrency, BathCurrency, StartDate, EndDate) values('" & latest & "', 1, 30, '2090-01-01', '2090-12-31')")
        Dim rates = Function() Ui.Db("select CurrencyCountryCode from " & table).Rows.Cast(Of DataRow)().Select(Function(r) CStr(r(0))).OrderBy(Function(c) c).ToList()
        Dim expected = rates().Concat({cur, cur2}).OrderBy(Function(c) c).ToList()
        Dim local = Path.Combine(Environment.GetEnvironmentVariable("RGP_DATA"), "rates-" & cur & ".txt")
        Dim frm = Ui.OpenScreen(screen)
        For Each line In {cur & "01012567" & "30062567" & "abc".PadLeft(11), cur & "01012567" & "30062567" & "35.1234".PadLeft(11), cur2 & "01012567" & "30062567" & "36.5".PadLeft(11)}
            File.WriteAllLines(local, {line})
            Ui.ClearMessages()
            Ui.Run(Sub() Ui.Ctl(Of TextBox)(frm, "txt_filename").Text = local)
            Ui.Click(frm, "btn_Import")
            Assert.Equal(If(line.EndsWith("abc"), 1, 0), Ui.Messages.Count)
        Next
        Ui.Click(frm, "btn_Csave")
        Ui.Run(Sub() frm.Close())
        Ui.ClearMessages()
        Assert.Equal(expected, rates())
    End Sub

    Private Shared Sub PutZip(ByVal name As String, ByVal lines As IEnumerable(Of String))
        Dim dir = Path.Combine(Environment.GetEnvironmentVariable("RGP_DATA"), name)
        Directory.CreateDirectory(dir)
        File.WriteAllLines(Path.Combine(dir, name & ".TXT"), lines)
        Dim zipPath = Path.Combine(Files, name & ".ZIP")
        If File.Exists(zipPath) Then File.Delete(zipPath)
        IO.Compression.ZipFile.CreateFromDirectory(dir, zipPath)
    End Sub

    ''' <summary>Imports with no file chosen; the grid then shows each row of the table once.</summary>
    Private Shared Sub ImportFromServer(ByVal screen As String, ByVal table As String)
        Dim frm = Ui.OpenScreen(screen)
        Ui.ClearMessages()
        Ui.Click(frm, "btn_Import")
        Assert.Equal({"Import Data Sucessful"}, Ui.Messages)
        Assert.Equal(Ui.Db("select * from " & table, modGParam.StrEzyConn).Rows.Count, GridCodes(frm).Count)
        Ui.Run(Sub() frm.Close())
        Ui.ClearMessages()
    End Sub

    ''' <summary>REFTRS.ZIP is downloaded, unzipped and loaded into REFTRS; select_tariff then finds the codes.</summary>
    <Fact>
    Public Sub StatisticImportLoadsREFTRSFromTheServerZip()
        Ui.Start()
        Dim tar = Code(12)
        PutZip("REFTRS", {tar & "001" & ("Thai " & tar).PadRight(256) & ("Stat of " & tar).PadRight(256) & "KGM" & "ANN1".PadRight(10) & "20240101" & "20240101" & "99999999",
                          tar & "002" & "Thai 2".PadRight(256) & ("Second of " & tar).PadRight(256) & "LTR" & "ANN2".PadRight(10) & "20240102" & "20240102" & "20251231"})
        ImportFromServer("Master_Statistic", "REFTRS")
        ImportFromServer("Master_Statistic", "REFTRS") ' again, the grid loaded with rows
        Dim rows = Ui.Db("select TAR_ST, ENGDESCR, G_UNIT, FIN_DATE from REFTRS where TAR_CL = '" & tar & "' order by TAR_ST", modGParam.StrEzyConn)
        Assert.Equal({"001", "002"}, rows.Rows.Cast(Of DataRow)().Select(Function(r) CStr(r("TAR_ST"))))
        Assert.Equal("Second of " & tar, CStr(rows.Rows(1)("ENGDESCR")))
        Assert.Equal(New Date(2025, 12, 31), CDate(rows.Rows(1)("FIN_DATE")))
        ' Master_Product's tariff button opens select_tariff, which lists REFTRS.
        Dim found As New List(Of String)
        Ui.OnDialog("select_tariff", Sub(dlg)
                                         Ui.Ctl(Of TextBox)(dlg, "txtTarrCode").Text = tar
                                         Ui.Ctl(Of TextBox)(dlg, "txtDESCR").Text = ""
                                         Ui.Ctl(Of Button)(dlg, "btnSearch").PerformClick()
                                         found.AddRange(Ui.Ctl(Of ListView)(dlg, "lst_tariff").Items.Cast(Of ListViewItem)().Select(Function(i) i.SubItems(1).Text & "/" & i.SubItems(2).Text))
                                         Ui.Ctl(Of Button)(dlg, "btn_cancel").PerformClick()
                                     End Sub)
        Dim product = Ui.OpenScreen("Master_Product")
        Ui.Click(product, "bttariff")
        Ui.Run(Sub() product.Close())
        Ui.ClearMessages()
        Assert.Equal({tar & "/001", tar & "/002"}, found)
    End Sub

    ''' <summary>REFTRC.ZIP is downloaded, unzipped and loaded into REFTRC.</summary>
    <Fact>
    Public Sub TariffImportLoadsREFTRCFromTheServerZip()
        Ui.Start()
        Dim tar = Code(12)
        PutZip("REFTRC", {tar & ("Thai " & tar).PadRight(3000) & ("Tariff of " & tar).PadRight(3000) & "20240101" & "99999999"})
        ImportFromServer("Master_Tariff", "REFTRC")
        Dim rows = Ui.Db("select ENGDESCR, STR_DATE, FIN_DATE from REFTRC where TAR_CL = '" & tar & "'", modGParam.StrEzyConn)
        Assert.Equal("Tariff of " & tar, CStr(rows.Rows.Cast(Of DataRow)().Single()("ENGDESCR")))
        Assert.Equal(New Date(2999, 12, 31), CDate(rows.Rows(0)("FIN_DATE")))
    End Sub

    ''' <summary>Three Tariff downloads in a row all import: each closes its response.</summary>
    <Fact>
    Public Sub ThreeTariffDownloadsInARowAllImport()
        Ui.Start()
        For i = 1 To 3
            PutZip("REFTRC", {Code(12) & "Thai".PadRight(3000) & "Tariff".PadRight(3000) & "20240101" & "99999999"})
            ImportFromServer("Master_Tariff", "REFTRC")
        Next
    End Sub

    ''' <summary>
    ''' A download into an empty table lists each row once with the new-row line after it, and Save
    ''' then gives no message and stores nothing more.
    ''' </summary>
    <Theory>
    <InlineData("Master_Statistic", "REFTRS")>
    <InlineData("Master_Tariff", "REFTRC")>
    Public Sub ImportIntoAnEmptyTableListsEachRowOnce(ByVal screen As String, ByVal table As String)
        Ui.Start()
        Dim tar = Code(12)
        Ui.Db("delete from " & table, modGParam.StrEzyConn)
        PutZip(table, {If(table = "REFTRS", tar & "001" & "Thai".PadRight(256) & "Stat".PadRight(256) & "KGM" & "ANN1".PadRight(10) & "20240101" & "20240101" & "99999999",
                                            tar & "Thai".PadRight(3000) & "Tariff".PadRight(3000) & "20240101" & "99999999")})
        Dim frm = Ui.OpenScreen(screen)
        Ui.ClearMessages()
        Ui.Click(frm, "btn_Import")
        Assert.Equal({"Import Data Sucessful"}, Ui.Messages)
        Assert.Equal({tar, Nothing}, Ui.Run(Function() Ui.Ctl(Of DataGridView)(frm, "DG_Country").Rows.Cast(Of DataGridViewRow)().Select(Function(r) If(r.IsNewRow, Nothing, CStr(r.Cells(0).Value))).ToArray()))
        Ui.Click(frm, "btn_Csave")
        Ui.Run(Sub() frm.Close())
        Assert.Equal({"Import Data Sucessful"}, Ui.Messages)
        Assert.Equal(1, Ui.Db("select * from " & table, modGParam.StrEzyConn).Rows.Count)
        Ui.ClearMessages()
    End Sub

    ''' <summary>With the zip missing on the server the download warns and the import ends, the wait popup closed.</summary>
    <Theory>
    <InlineData("Master_Statistic", "REFTRS")>
    <InlineData("Master_Tariff", "REFTRC")>
    Public Sub MissingZipWarnsAndEndsTheImport(ByVal screen As String, ByVal name As String)
        Ui.Start()
        File.Delete(Path.Combine(Files, name & ".ZIP"))
        Dim frm = Ui.OpenScreen(screen)
        Ui.ClearMessages()
        Ui.Click(frm, "btn_Import")
        Assert.Contains("404", Ui.Messages.Single())
        Assert.False(Ui.Run(Function() Application.OpenForms.OfType(Of PopupWait)().Any(Function(f) f.Visible)))
        Ui.Run(Sub() frm.Close())
        Ui.ClearMessages()
    End Sub

End Class
