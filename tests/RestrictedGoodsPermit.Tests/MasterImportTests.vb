Imports System.IO
Imports System.IO.Compression
Imports RestrictedGoodsPermit

''' <summary>
''' The master-data imports from the reference files (issue 6): from a chosen file, or downloaded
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

    ''' <summary>
    ''' Under the xunit runner My.Settings reads xunit.console.exe.config, so MainMenu finds no DownloadURL:
    ''' sURL is taken from the program's own config file beside it, as the program itself reads it.
    ''' </summary>
    Private Shared Sub StartWithDownloadUrl()
        Ui.Start()
        If modGParam.sURL = "" Then
            Dim cfg = Xml.Linq.XDocument.Load(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "RestrictedGoodsPermit.exe.config"))
            modGParam.sURL = cfg.Descendants("setting").First(Function(x) x.Attribute("name").Value = "DownloadURL").Element("value").Value
        End If
    End Sub

    Private Shared Function GridCodes(ByVal frm As Form) As List(Of String)
        Return Ui.Run(Function()
                          Dim g = frm.Controls.Cast(Of Control)().SelectMany(Function(c) c.Controls.Cast(Of Control)().Concat({c})).OfType(Of DataGridView)().First()
                          Return g.Rows.Cast(Of DataGridViewRow)().Where(Function(r) Not r.IsNewRow).Select(Function(r) CStr(r.Cells(0).Value)).ToList()
                      End Function)
    End Function

    ''' <summary>
    ''' Import from a chosen file and then with none chosen (downloaded): each time the grid shows the
    ''' file's rows and Save leaves them in the table.
    ''' </summary>
    <Theory>
    <MemberData(NameOf(TextImports))>
    Public Sub TextFileImportListsAndSavesTheRows(ByVal screen As String, ByVal table As String, ByVal key As String, ByVal fileName As String, ByVal width As Integer, ByVal line As Func(Of String, String))
        StartWithDownloadUrl()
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
        Ui.Run(Sub() frm.Close())
    End Sub

End Class
