Imports System.IO
Imports NPOI.HSSF.UserModel
Imports NPOI.SS.UserModel
Imports NPOI.XSSF.UserModel

''' <summary>The four Excel imports, each opened from its screen, on workbooks made here as a user's sheet would be.</summary>
Public Class ExcelImportTests
    Implements IDisposable

    ''' <summary>Leaves no message of these tests for the next test to see.</summary>
    Public Sub Dispose() Implements IDisposable.Dispose
        ' xUnit makes a new instance of this class for every test and disposes it afterwards, so
        ' the message list is cleared after each of the four tests, pass or fail.
        Ui.ClearMessages()
    End Sub

    ''' <summary>
    ''' Appends the time of day to the millisecond, so each run writes codes the shared database has
    ''' not seen before. For example, "IP" at 14:03:07.125 gives "IP140307125", eleven characters.
    ''' Two calls within one millisecond give the same code.
    ''' </summary>
    Private Shared Function Key(ByVal prefix As String) As String
        Return prefix & DateTime.Now.ToString("HHmmssfff")
    End Function

    ''' <summary>
    ''' Writes sheet 1 with the header row and the rows: a String is a text cell, a Double a number,
    ''' a Date a date cell as Excel keeps a typed date (built-in format 14, the machine's short
    ''' date). The extension (.xls or .xlsx) picks the format.
    ''' </summary>
    Private Shared Function Sheet(ByVal name As String, ByVal headers() As String, ByVal ParamArray rows()() As Object) As String
        ' The file goes to the folder in RGP_DATA, or to the temp folder when that variable is not
        ' set.
        Dim file = Path.Combine(If(Environment.GetEnvironmentVariable("RGP_DATA"), Path.GetTempPath()), name)
        ' Only a name ending in lower-case ".xlsx" gets an XSSF (Open XML) workbook. Every other
        ' name, ".XLSX" included, is written in the older binary HSSF format.
        Dim book As IWorkbook = If(name.EndsWith(".xlsx"), CType(New XSSFWorkbook(), IWorkbook), New HSSFWorkbook())
        Dim sh = book.CreateSheet("Sheet1")
        Dim dateStyle = book.CreateCellStyle()
        dateStyle.DataFormat = 14
        Dim all = New List(Of Object()) From {headers.Cast(Of Object)().ToArray()}
        all.AddRange(rows)
        For r = 0 To all.Count - 1
            Dim row = sh.CreateRow(r)
            ' A row may be shorter than the header: {tax, Nothing, "Skipped"} fills columns 0 and
            ' 2 only, and the columns after it have no cell at all.
            For c = 0 To all(r).Length - 1
                Dim v = all(r)(c)
                ' Only a Double makes a numeric cell. An Integer or Decimal fails both type tests
                ' and is written as text by the last branch.
                If TypeOf v Is Double Then
                    row.CreateCell(c).SetCellValue(CDbl(v))
                ElseIf TypeOf v Is Date Then
                    ' SetCellValue(Date) stores the date as a number; without the shared format-14
                    ' style the cell would read as a plain number. GetCell returns the cell just
                    ' created.
                    row.CreateCell(c).SetCellValue(CDate(v))
                    row.GetCell(c).CellStyle = dateStyle
                ElseIf v IsNot Nothing Then
                    row.CreateCell(c).SetCellValue(CStr(v))
                End If
            Next
        Next
        ' FileMode.Create overwrites a file of the same name left by an earlier run.
        Using fs As New FileStream(file, FileMode.Create)
            book.Write(fs)
        End Using
        Return file
    End Function

    ''' <summary>
    ''' The next import dialog gets the file, reads it (Import) and saves it, as a user does.
    ''' </summary>
    Private Shared Sub ImportWith(ByVal dialog As String, ByVal file As String)
        ' The handler is registered before the screen's button is clicked, so callers must call
        ' this first. btn_list comes before btn_save so the rows are read into the dialog before
        ' they are saved.
        Ui.OnDialog(dialog, Sub(f)
                                Ui.Ctl(Of TextBox)(f, "txPathSource").Text = file
                                Ui.Ctl(Of Button)(f, "btn_list").PerformClick()
                                Ui.Ctl(Of Button)(f, "btn_save").PerformClick()
                            End Sub)
    End Sub

    <Fact>
    Public Sub ImportProductWritesTheSheetsProducts()
        ' tax is "0108" plus the key's nine digits, thirteen characters: "IP140307125" gives
        ' "0108140307125".
        Dim code = Key("IP"), tax = "0108" & code.Substring(2)
        Dim file = Sheet(code & ".xlsx", {"TaxNo", "PRODUCT_ID", "BRANDNAME", "TARIFFCODE", "STATISTICALCODE", "DESCTH", "DESCEN", "ORIGINCN", "SEQ", "PermitNo"},
                         {tax, code, "Brand", 30049099.0, "001", "ยาเม็ด", "Tablets", "TH", 1.0, "P-1"},
                         {tax, Nothing, "Skipped"},
                         {tax, code & "B", "Brand B", "300490990001", "002", "ยาน้ำ", "Syrup", "JP", 2.0})
        Dim frm = Ui.OpenScreen("Master_Product")
        ImportWith("Import_Product", file)
        ' Messages are cleared between ImportWith and the click, so the assertion below sees only
        ' what the import itself raises.
        Ui.ClearMessages()
        Ui.Click(frm, "btImport")
        Assert.Equal({"Import Master Product Completed"}, Ui.Messages.ToArray())
        Dim dt = Ui.Db("select ProductID, TariffCode, StatisticalCode, DescTH, OriginCN, seqProduct, PermitNo from tblProduct where TaxNo = '" & tax & "' order by ProductID")
        ' The numeric tariff 30049099 comes back left-padded with zeros to twelve characters,
        ' while the twelve-character text "300490990001" is kept as written. SEQ 1.0 is stored as
        ' "1".
        Assert.Equal({code, "000030049099", "001", "ยาเม็ด", "TH", "1", "P-1"}, dt.Rows(0).ItemArray.Select(Function(v) v.ToString()).ToArray())
        ' This row has no PermitNo cell. ToString of a database null also gives "", so an empty or
        ' a null PermitNo both pass.
        Assert.Equal({code & "B", "300490990001", "002", "ยาน้ำ", "JP", "2", ""}, dt.Rows(1).ItemArray.Select(Function(v) v.ToString()).ToArray())
        ' Two rows, not three: the sheet row with no PRODUCT_ID is not stored.
        Assert.Equal(2, dt.Rows.Count)
        ' The screen's list is read after the import, so the new product must already be shown
        ' there; column 2 holds the product ID.
        Assert.Contains(code & "B", Ui.Run(Function() Ui.Ctl(Of ListView)(frm, "lst_Customer").Items.Cast(Of ListViewItem)().Select(Function(i) i.SubItems(2).Text).ToList()))
        Ui.Run(Sub() frm.Close())
    End Sub

    <Fact>
    Public Sub ImportAutherityWritesTheSheetsLicences()
        ' code.Substring(2, 9) is the key's nine digits, so issuer is "09", those digits and "01",
        ' thirteen characters; gov is "G" and the digits.
        Dim code = Key("IA"), issuer = "09" & code.Substring(2, 9) & "01", gov = "G" & code.Substring(2)
        ' Only issuer is registered as an agency, so the first sheet row resolves to gov and the
        ' second row's issuer resolves to nothing.
        Ui.Db("insert into tblGOVTax(TaxID, SName, FNameTH) values('" & issuer & "', '" & gov & "', 'หน่วยงาน')")
        ' The issuer's leading zero is lost as it is in a sheet; the import puts it back.
        Dim file = Sheet(code & ".xls", {"Company Tax No", "License Issue", "License No"},
                         {"0105" & code.Substring(2), issuer.Substring(1), "L1-" & code},
                         {"0105" & code.Substring(2), "0000000000001", "L2-" & code},
                         {"", issuer, "L3-" & code})
        Dim frm = Ui.OpenScreen("Master_Autherity")
        ImportWith("Import_Autherity", file)
        Ui.ClearMessages()
        Ui.Click(frm, "btImport")
        Assert.Equal({"Import Master Autherity Completed"}, Ui.Messages.ToArray())
        ' The pattern matches all three licence numbers of this run and no other run's; ordering
        ' by LicenseNo puts L1 before L2.
        Dim dt = Ui.Db("select LicenseNo, GOVCode, TaxNo, LicenseIssue from tblAuthority where LicenseNo like '%-" & code & "' order by LicenseNo")
        ' Two rows, not three: the third sheet row, with an empty company tax number, is not
        ' stored.
        Assert.Equal(2, dt.Rows.Count)
        ' The first row's issuer was written to the sheet with twelve characters and is stored as
        ' the full thirteen-character issuer. Its agency, gov, comes from the row inserted above.
        Assert.Equal({"L1-" & code, gov, "0105" & code.Substring(2), issuer}, dt.Rows(0).ItemArray.Select(Function(v) v.ToString()).ToArray())
        ' An issuer not in tblGOVTax has no agency: it must not take the row before's.
        Assert.Equal({"L2-" & code, ""}, dt.Rows(1).ItemArray.Take(2).Select(Function(v) v.ToString()).ToArray())
        Ui.Run(Sub() frm.Close())
    End Sub

    <Fact>
    Public Sub ImportDetailWritesADeclarationsItems()
        ' Key already gives eleven characters, so Substring(0, 11) keeps the whole key; code is
        ' the declaration's RefNo.
        Dim code = Key("ID").Substring(0, 11), tax = "0109" & code.Substring(2), inv = "INV-" & code
        ' The currency code is "U" and the key's last two digits, for example "U25" for
        ' "ID140307125". The rate is 22.5 baht per 100 units, over a range that holds the invoice
        ' day.
        Ui.Db("insert into tblCurrency(CurrencyCountryCode, BaseCurrency, BathCurrency, StartDate, EndDate) values('U" & code.Substring(9) & "', 100, 22.5, '2026-03-01', '2026-03-31')")
        ' WEIGHT and AMOUNT are text with a thousands separator, to be read as 1234.5 and 2000.
        ' The lot dates are day-first text, while INVDATE is a typed date cell.
        Dim file = Sheet(code & ".xls", {"INVNO", "INVDATE", "INVITEM", "PRODUCT_ID", "BRAND", "TARCL", "TARST", "THDES1", "DES1", "NUMPKG", "UNITPKG", "WEIGHT", "WEIGHTU", "QTY", "QTYU", "AMOUNT", "INVCURR", "ORICTRY", "AUTHORITY_ISSUE", "AUTHORITY_LICENSENO", "PLOTNO", "PMANUFACTUREDATE", "PEXPIRYDATE", "PQTY", "PQTYUNIT"},
                         {inv, #3/5/2026#, 1.0, "P-" & code, "Brand", "30049099", "001", "ยา", "Medicine", 2.0, "CT", "1,234.5", "KGM", 10.0, "C62", "2,000.00", "U" & code.Substring(9), "TH", "0994000158378", "LIC-" & code, "LOT-" & code, "1/2/2026", "31/1/2028", 10.0, "C62"})
        Dim decl = ProductCustomerTests.OpenDeclaration(code, inv, "2026-03-05", tax)
        ProductCustomerTests.ShowTabOf(decl, "btImport")
        ImportWith("Import_Detail", file)
        Ui.ClearMessages()
        Ui.Click(decl, "btImport")
        ' Last is used rather than the whole list, so messages raised before the completion
        ' message do not fail the test.
        Assert.Equal("Import Transaction Detail Completed", Ui.Messages.Last())
        Dim item = Ui.Db("select ItemNo, InvNo, InvItem, ProductID, TariffCode, DescEN, Qty, NetWt, InvAmtForeign, ExchangeRate, InvAmtBaht, InvDate from tblResGoodsDetail where RefNo = '" & code & "'")
        Assert.Equal(1, item.Rows.Count)
        Dim r = item.Rows(0)
        Assert.Equal({"1", inv, "1", "P-" & code, "000030049099", "Medicine"}, r.ItemArray.Take(6).Select(Function(v) v.ToString()).ToArray())
        ' A rate of 22.5 baht per 100 units: 2,000 units are 450 baht.
        Assert.Equal({10D, 1234.5D, 2000D, 22.5D, 450D}, r.ItemArray.Skip(6).Take(5).Select(Function(v) CDec(v)).ToArray())
        Assert.Equal(#3/5/2026#, CDate(r("InvDate")))
        Assert.Equal("LIC-" & code, Ui.Db("select LicenseNo from tblResGoodsAuthority where RefNo = '" & code & "' and ItemNo = 1").Rows(0)(0))
        ' Both day-first text dates are stored as eight-digit year-month-day text.
        Assert.Equal({"LOT-" & code, "20260201", "20280131"}, Ui.Db("select LotNo, ManufactureDate, ExpiryDate from tblResGoodsProductDetail where RefNo = '" & code & "' and ItemNo = 1").Rows(0).ItemArray.Select(Function(v) v.ToString()).ToArray())
        ' The import writes the item's English description into the product master under the
        ' declaration's tax number.
        Assert.Equal("Medicine", Ui.Db("select DescEN from tblProduct where ProductID = 'P-" & code & "' and TaxNo = '" & tax & "'").Rows(0)(0))
        Assert.Equal({"1"}, Ui.Run(Function() Ui.Ctl(Of ListView)(decl, "lvInvDet").Items.Cast(Of ListViewItem)().Select(Function(i) i.SubItems(2).Text).ToArray()))
        Assert.Equal("Import Data Success : 1 Record", Ui.Db("select DESCRIPT from tblActivityLog where REFNO = '" & code & "' and INDICATOR = 'IMP'").Rows(0)(0))
        Ui.Run(Sub() decl.Close())
    End Sub

    <Fact>
    Public Sub ImportProductDetailWritesAnItemsLots()
        Dim code = Key("PD").Substring(0, 11)
        ' A lot is already stored with seqSort 1, so the imported lots must follow it as seqSort 2
        ' and 3 while it stays, giving three rows.
        Ui.Db("insert into tblResGoodsProductDetail(RefNo, ItemNo, LotNo, seqSort) values('" & code & "', 1, 'OLD', 1)")
        ' Each date column mixes a typed cell and day-first text, and "1,500" is text with a
        ' separator, so both readings are covered.
        Dim file = Sheet(code & ".xlsx", {"LOT NO", "MANUFACTURE DATE", "EXPIRY DATE", "MEASUREMENT", "MEASUREMENT UNIT", "QTY", "QTY UNIT"},
                         {"A-" & code, #2/1/2026#, "31/1/2028", 5.0, "MLT", 12.0, "C62"},
                         {"B-" & code, "15/12/2025", #12/14/2027#, "1,500", "GRM", 8.0, "C62"})
        Dim decl = ProductCustomerTests.OpenDeclaration(code, "INV-" & code, "2026-03-05", itemSql:="insert into tblResGoodsDetail(RefNo, ItemNo, InvNo, InvDate, InvItem, DescEN, Qty) values('" & code & "', 1, 'INV-" & code & "', '2026-03-05', 1, 'Item one', 20)")
        ProductCustomerTests.ShowTabOf(decl, "btFDA")
        ' The first item is selected before btFDA is clicked, so the lots go to ItemNo 1.
        Ui.Run(Sub() Ui.Ctl(Of ListView)(decl, "lvInvDet").Items(0).Selected = True)
        ImportWith("Import_ProductDetail", file)
        ' Both handlers are registered before btFDA is clicked. The entry dialog clicks its own
        ' btImport, which brings up the import dialog answered by ImportWith, and the entry dialog
        ' is then closed.
        Ui.OnDialog("Entry_ProductDetail", Sub(f)
                                               Ui.Ctl(Of Button)(f, "btImport").PerformClick()
                                               f.Close()
                                           End Sub)
        Ui.ClearMessages()
        Ui.Click(decl, "btFDA")
        Assert.Equal({"Import Product Detail Completed"}, Ui.Messages.ToArray())
        Dim dt = Ui.Db("select LotNo, ManufactureDate, ExpiryDate, Measurement, MeasurementUnit, Qty, seqSort from tblResGoodsProductDetail where RefNo = '" & code & "' and ItemNo = 1 order by seqSort")
        Assert.Equal(3, dt.Rows.Count)
        ' Decimals are formatted with "0.###" so that 5, 12 and 1500 compare without trailing
        ' zeros, whatever the column's scale.
        Assert.Equal({"A-" & code, "20260201", "20280131", "5", "MLT", "12", "2"}, dt.Rows(1).ItemArray.Select(Function(v) If(TypeOf v Is Decimal, CDec(v).ToString("0.###"), v.ToString())).ToArray())
        Assert.Equal({"B-" & code, "20251215", "20271214", "1500", "GRM", "8", "3"}, dt.Rows(2).ItemArray.Select(Function(v) If(TypeOf v Is Decimal, CDec(v).ToString("0.###"), v.ToString())).ToArray())
        ' The lot count includes the old lot, giving 3.
        Assert.Equal("3", Ui.Run(Function() Ui.Ctl(Of TextBox)(decl, "txPD_cnt").Text))
        Ui.Run(Sub() decl.Close())
    End Sub

End Class
