Imports System.IO

''' <summary>
''' frmImportXML ("Import File Invoice"): customs declaration files (.xml, or a .zip package with a
''' TEMS_Exchange file) fill the invoice and item lists, and Save stores them under a new reference.
''' </summary>
Public Class ImportXmlTests

    ''' <summary>An import declaration in the customs layout, one invoice with two items.</summary>
    Private Shared Function ImportDeclaration(ByVal inv As String) As String
        ' Both items share the invoice, weight 12.5 KGM, amounts 3550 baht and 100 foreign, and
        ' rate 35.5. They differ in product code (PX1, PX2), English description and quantity,
        ' which is item × 10, so 10 and 20.
        Dim items = ""
        For item = 1 To 2
            items &= "    <Detail>" & vbCrLf &
                     "      <ProductCode>PX" & item & "</ProductCode>" & vbCrLf &
                     "      <Invoice><Number>" & inv & "</Number><Item>" & item & "</Item></Invoice>" & vbCrLf &
                     "      <TariffInfo><Code>29011000</Code><Statistical>000</Statistical></TariffInfo>" & vbCrLf &
                     "      <GoodsDescription><Thai>ตัวทำละลาย</Thai><English>Solvent " & item & "</English></GoodsDescription>" & vbCrLf &
                     "      <ProductInfo><CurrencyCode>USD</CurrencyCode><ExchangeRate>35.5</ExchangeRate><BrandName>ACME</BrandName><OriginCountryCode>CN</OriginCountryCode>" &
                     "<NetWeight><Weight>12.5</Weight><UnitCode>KGM</UnitCode></NetWeight><Quantity><Quantity>" & (item * 10) & "</Quantity><UnitCode>C62</UnitCode></Quantity></ProductInfo>" & vbCrLf &
                     "      <InvoiceAmount><Baht>3550</Baht><Foreign>100</Foreign></InvoiceAmount>" & vbCrLf &
                     "    </Detail>" & vbCrLf
        Next
        ' The header gives the importer's tax number and branch, arrival date, vessel, discharge
        ' and release ports, and both country codes, which the screen's header list shows.
        Return "<?xml version=""1.0"" encoding=""UTF-8""?>" & vbCrLf &
               "<CustomsImportDeclaration xmlns=""http://ebxml.customs.go.th/XMLSchema/CustomsImportDeclaration_4_00"">" & vbCrLf &
               "  <DocumentControl>" & vbCrLf &
               "    <DocumentType>0</DocumentType><ReferenceNumber>A0011234</ReferenceNumber>" & vbCrLf &
               "    <Importer><TaxNumber>0105555000123</TaxNumber><Branch>0</Branch><ThaiName>บริษัท ทดสอบ จำกัด</ThaiName><EnglishName>Test Co</EnglishName></Importer>" & vbCrLf &
               "    <BorderTransportMeans><ArrivalDate>2031-03-14</ArrivalDate><VesselName>OCEAN STAR</VesselName></BorderTransportMeans>" & vbCrLf &
               "    <DischargePort>2801</DischargePort><ReleasePort>2802</ReleasePort><OriginCountryCode>CN</OriginCountryCode><ConsignmentCountryCode>HK</ConsignmentCountryCode>" & vbCrLf &
               "  </DocumentControl>" & vbCrLf &
               "  <GoodsShipment>" & vbCrLf &
               "    <Invoice><Number>" & inv & "</Number><Date>2031-03-10</Date></Invoice>" & vbCrLf &
               items &
               "  </GoodsShipment>" & vbCrLf &
               "</CustomsImportDeclaration>" & vbCrLf
    End Function

    ''' <summary>An export declaration in the customs layout, one invoice with one item.</summary>
    Private Shared Function ExportDeclaration(ByVal inv As String) As String
        ' Unlike the import layout, the exporter has branch 2, the rate is in RateofExchange, the
        ' item number sits directly under Detail, and there is no InvoiceAmount.
        Return "<?xml version=""1.0"" encoding=""UTF-8""?>" & vbCrLf &
               "<CustomsExportDeclaration xmlns=""http://ebxml.customs.go.th/XMLSchema/CustomsExportDeclaration_4_00"">" & vbCrLf &
               "  <DocumentControl>" & vbCrLf &
               "    <DocumentType>D</DocumentType><ReferenceNumber>B0019876</ReferenceNumber><ExportTaxIncentivesID></ExportTaxIncentivesID>" & vbCrLf &
               "    <Exporter><TaxNumber>0105555000456</TaxNumber><Branch>2</Branch><ThaiName>บริษัท ส่งออก จำกัด</ThaiName></Exporter>" & vbCrLf &
               "    <BorderTransportMeans><DepartureDate>2031-04-02</DepartureDate><VesselName>SEA QUEEN</VesselName></BorderTransportMeans>" & vbCrLf &
               "    <ReleasePort>2801</ReleasePort><LoadPort>2803</LoadPort><PurchaseCountryCode>JP</PurchaseCountryCode><DestinationCountryCode>JP</DestinationCountryCode>" & vbCrLf &
               "  </DocumentControl>" & vbCrLf &
               "  <GoodsShipment>" & vbCrLf &
               "    <Invoice><Number>" & inv & "</Number><Date>2031-04-01</Date></Invoice>" & vbCrLf &
               "    <Detail><ProductCode>PE1</ProductCode><PurchaseCountryCode>JP</PurchaseCountryCode><Item>1</Item>" &
               "<Invoice><Number>" & inv & "</Number></Invoice><GoodsDescription><English>Resin</English></GoodsDescription>" &
               "<ProductInfo><CurrencyCode>JPY</CurrencyCode><RateofExchange>0.25</RateofExchange><BrandName>RX</BrandName><OriginCountryCode>TH</OriginCountryCode>" &
               "<Quantity><Quantity>7</Quantity><UnitCode>C62</UnitCode></Quantity></ProductInfo></Detail>" & vbCrLf &
               "  </GoodsShipment>" & vbCrLf &
               "</CustomsExportDeclaration>" & vbCrLf
    End Function

    ''' <summary>A fresh folder under the data folder, named with the program's "\" separators.</summary>
    Private Shared Function NewFolder(ByVal k As String) As String
        ' RGP_DATA must be set here: Path.Combine throws on a null part, and there is no
        ' temp-folder fallback as in ExcelImportTests. CreateDirectory does nothing if the folder
        ' exists.
        Dim dir = Path.Combine(Environment.GetEnvironmentVariable("RGP_DATA"), "xml" & k)
        Directory.CreateDirectory(dir)
        Return dir
    End Function

    ''' <summary>Opens the screen from MainMenu, puts the path in the box and clicks Import.</summary>
    Private Shared Function Import(ByVal file As String) As Form
        Dim frm = Ui.OpenScreen("frmImportXML")
        ' Messages are cleared after the screen opens, so callers asserting Ui.Messages empty see
        ' only what the import raises.
        Ui.ClearMessages()
        Ui.Run(Sub() Ui.Ctl(Of TextBox)(frm, "txPathSource").Text = file)
        Ui.Click(frm, "btImport")
        Return frm
    End Function

    Private Shared Function Rows(ByVal frm As Form, ByVal list As String) As List(Of String())
        ' Each list row becomes an array of every subitem's text, with the row's own text at index
        ' 0.
        Return Ui.Run(Function() Ui.Ctl(Of ListView)(frm, list).Items.Cast(Of ListViewItem)().Select(Function(i) i.SubItems.Cast(Of ListViewItem.ListViewSubItem)().Select(Function(s) s.Text).ToArray()).ToList())
    End Function

    <Fact>
    Public Sub XmlImportAndExportDeclarationsFillTheInvoiceAndItemLists()
        Dim k = DateTime.Now.ToString("HHmmssfff")
        Dim dir = NewFolder(k)
        File.WriteAllText(Path.Combine(dir, "IMP_A" & k & ".xml"), ImportDeclaration("INV-" & k))
        Dim frm = Import(dir & "\IMP_A" & k & ".xml")
        Assert.Empty(Ui.Messages)
        Dim hdr = Assert.Single(Rows(frm, "lsDeclControl"))
        ' Column 0 is empty. Then come invoice, invoice date, tax number, branch, Thai name,
        ' arrival date, vessel, origin and consignment countries, then ReleasePort 2802 before
        ' DischargePort 2801.
        Assert.Equal({"", "INV-" & k, "2031-03-10", "0105555000123", "0", "บริษัท ทดสอบ จำกัด", "2031-03-14", "OCEAN STAR", "CN", "HK", "2802", "2801"}, hdr)
        Dim det = Rows(frm, "lsDeclDetail")
        Assert.Equal(2, det.Count)
        ' For the second item, quantity 20 is 2 × 10; then come weight, amounts 3550 and 100,
        ' currency, and rate 35.5 in the last column.
        Assert.Equal({"", "INV-" & k, "2031-03-10", "2", "PX2", "Solvent 2", "ตัวทำละลาย", "29011000", "000", "ACME", "CN", "TH", "20", "C62", "12.5", "KGM", "0", "", "3550", "100", "USD", "35.5"}, det(1))
        ' After the import, the source file is found in a Back subfolder of its own folder.
        Assert.True(File.Exists(Path.Combine(dir, "Back", "IMP_A" & k & ".xml")))

        ' The same form imports again; Assert.Single below shows the lists are replaced, not
        ' appended to.
        File.WriteAllText(Path.Combine(dir, "EXP_B" & k & ".xml"), ExportDeclaration("EXI-" & k))
        Ui.Run(Sub() Ui.Ctl(Of TextBox)(frm, "txPathSource").Text = dir & "\EXP_B" & k & ".xml")
        Ui.Click(frm, "btImport")
        Assert.Empty(Ui.Messages)
        ' For an export the columns take DepartureDate, purchase and destination countries,
        ' LoadPort 2803 where the import had ReleasePort, and ReleasePort 2801 last.
        Assert.Equal({"", "EXI-" & k, "2031-04-01", "0105555000456", "2", "บริษัท ส่งออก จำกัด", "2031-04-02", "SEA QUEEN", "JP", "JP", "2803", "2801"}, Assert.Single(Rows(frm, "lsDeclControl")))
        Dim item = Assert.Single(Rows(frm, "lsDeclDetail"))
        Assert.Equal({"EXI-" & k, "2031-04-01", "1", "PE1", "Resin"}, item.Skip(1).Take(5).ToArray())
        ' Column 21, the rate, comes from RateofExchange in the export layout.
        Assert.Equal("0.25", item(21))

        ' A name in upper case and a blank last line: the declaration is still read.
        File.WriteAllText(Path.Combine(dir, "IMP_C" & k & ".XML"), ImportDeclaration("INC-" & k) & vbCrLf)
        Ui.Run(Sub() Ui.Ctl(Of TextBox)(frm, "txPathSource").Text = dir & "\IMP_C" & k & ".XML")
        Ui.Click(frm, "btImport")
        Assert.Empty(Ui.Messages)
        Assert.Equal("INC-" & k, Assert.Single(Rows(frm, "lsDeclControl"))(1))

        ' An empty path does nothing.
        Ui.Run(Sub() Ui.Ctl(Of TextBox)(frm, "txPathSource").Text = "")
        ' The header list held the previous declaration before this click and is empty after it.
        Ui.Click(frm, "btImport")
        Assert.Empty(Rows(frm, "lsDeclControl"))
        Ui.Click(frm, "btClose")
        ' btClose disposes the form, not only hides it.
        Assert.True(Ui.Run(Function() frm.IsDisposed))
        ' The recursive delete also removes the Back folder.
        Directory.Delete(dir, True)
    End Sub

    ''' <summary>Package T&lt;k&gt;.zip in the folder, made from its "pkg" folder: a TEMS_Exchange file and the declaration of invoice ZIP-&lt;k&gt;.</summary>
    Private Shared Function Package(ByVal dir As String, ByVal k As String) As String
        Dim pkg = Path.Combine(dir, "pkg")
        ' The pkg folder stays beside the zip after packing; the zip test relies on it being the
        ' only other folder.
        Directory.CreateDirectory(pkg)
        ' The TEMS_Exchange file carries a declaration number built from the key, beside the
        ' declaration itself.
        File.WriteAllText(Path.Combine(pkg, "TEM_" & k & ".xml"), "<?xml version=""1.0""?>" & vbCrLf & "<TEMS_Exchange xmlns=""urn:tems:exchange""><DeclarationNumber>A001" & k & "</DeclarationNumber></TEMS_Exchange>" & vbCrLf)
        File.WriteAllText(Path.Combine(pkg, "IMP_" & k & ".xml"), ImportDeclaration("ZIP-" & k))
        ' System.IO.Compression.FileSystem is not referenced by the tests, so ZipFile is reached late bound.
        Type.GetType("System.IO.Compression.ZipFile, System.IO.Compression.FileSystem, Version=4.0.0.0, Culture=neutral, PublicKeyToken=b77a5c561934e089").
            GetMethod("CreateFromDirectory", {GetType(String), GetType(String)}).Invoke(Nothing, {pkg, Path.Combine(dir, "T" & k & ".zip")})
        ' The zip is named "T" plus the key, in the same folder as pkg.
        Return Path.Combine(dir, "T" & k & ".zip")
    End Function

    <Fact>
    Public Sub ZipPackageWithTemsFileFillsTheListsFromItsDeclaration()
        Dim k = DateTime.Now.ToString("HHmmssfff")
        Dim dir = NewFolder(k)
        Dim pkg = Path.Combine(dir, "pkg")
        Package(dir, k)

        Dim frm = Import(dir & "\T" & k & ".zip")
        Assert.Empty(Ui.Messages)
        Assert.Equal("ZIP-" & k, Assert.Single(Rows(frm, "lsDeclControl"))(1))
        ' Both items of the packed declaration are listed, with the product code at column 4.
        Assert.Equal({"PX1", "PX2"}, Rows(frm, "lsDeclDetail").Select(Function(r) r(4)).ToArray())
        ' The zip itself, not its entries, is found in Back.
        Assert.True(File.Exists(Path.Combine(dir, "Back", "T" & k & ".zip")))
        ' Apart from Back, pkg is still the only folder, so reading the package leaves no
        ' extracted folder in dir.
        Assert.Equal({pkg}, Directory.GetDirectories(dir).Where(Function(d) Not d.EndsWith("Back")).ToArray())
        Ui.Run(Sub() frm.Close())
        Directory.Delete(dir, True)
    End Sub

    <Fact>
    Public Sub BrowsePicksTheFileToImportAsTheDialogGivesIt()
        Dim k = DateTime.Now.ToString("HHmmssfff")
        Dim dir = NewFolder(k)
        File.WriteAllText(Path.Combine(dir, "IMP_B" & k & ".xml"), ImportDeclaration("BRW-" & k))
        Dim frm = Ui.OpenScreen("frmImportXML")
        Ui.ClearMessages()
        ' Package runs while the array is built, before the first pass, so the zip exists from the
        ' start; the XML file is picked first and the zip second.
        For Each picked In {Path.Combine(dir, "IMP_B" & k & ".xml"), Package(dir, k)}
            ' The file dialog is answered with the file's full name typed in and Open pressed.
            Ui.OnDialog("DialogForm", Sub(d)
                                          ' The file name box is found as a plain ComboBox with
                                          ' DropDown style; the exact type test leaves out combo
                                          ' boxes of derived types.
                                          d.Controls.OfType(Of ComboBox)().First(Function(c) c.GetType() Is GetType(ComboBox) AndAlso c.DropDownStyle = ComboBoxStyle.DropDown).Text = picked
                                          ' The button is matched with its "&" mnemonic marker
                                          ' removed.
                                          d.Controls.OfType(Of Button)().First(Function(b) b.Text.Replace("&", "") = "Open").PerformClick()
                                      End Sub)
            ' The handler registered above answers the file dialog that Button1 opens.
            Ui.Click(frm, "Button1")
            Ui.Click(frm, "btImport")
            ' The box holds exactly the path the dialog returned.
            Assert.Equal(picked, Ui.Run(Function() Ui.Ctl(Of TextBox)(frm, "txPathSource").Text))
            Assert.True(File.Exists(Path.Combine(dir, "Back", Path.GetFileName(picked))))
        Next
        Assert.Empty(Ui.Messages)
        ' The lists show the zip's declaration, the last one imported.
        Assert.Equal("ZIP-" & k, Assert.Single(Rows(frm, "lsDeclControl"))(1))
        Ui.Run(Sub() frm.Close())
        Directory.Delete(dir, True)
    End Sub

    <Fact>
    Public Sub SaveStoresThePreviewAsANewReference()
        Dim k = DateTime.Now.ToString("HHmmssfff")
        Dim dir = NewFolder(k)
        File.WriteAllText(Path.Combine(dir, "IMP_S" & k & ".xml"), ImportDeclaration("SAV-" & k))
        Ui.Start()
        ' The counter row is replaced so its value is known: running 7, with CR_Code "X" plus the
        ' key's last three digits.
        Ui.Db("delete from tblRunning where MessageName = 'CGOODSRPT'")
        Ui.Db("insert into tblRunning(MessageName, flag, active, running, CR_Code) values('CGOODSRPT', '1', '1', 7, 'X" & k.Substring(6) & "')")
        Dim frm = Import(dir & "\IMP_S" & k & ".xml")
        Ui.Click(frm, "btSave")
        ' The new reference is CR_Code followed by the counter plus one, padded to nine digits:
        ' "X125" and 7 + 1 give "X125000000008".
        Dim ref = "X" & k.Substring(6) & "000000008"
        Assert.Empty(Ui.Messages)
        Assert.Equal(ref, Ui.Run(Function() Ui.Ctl(Of Label)(frm, "lbRefno").Text))
        ' After one save, the counter is stored as 8.
        Assert.Equal(8, Ui.Db("select running from tblRunning where MessageName = 'CGOODSRPT'").Rows(0)(0))
        Dim hdr = Ui.Db("select * from tblResGoodsControl where RefNo = '" & ref & "'").Rows(0)
        Assert.Equal("SAV-" & k, hdr("INVNO"))
        Assert.Equal("0105555000123", hdr("CompanyTaxNo"))
        ' ArrivalDate is read from the declaration's text into a date column.
        Assert.Equal(#3/14/2031#, hdr("ArrivalDate"))
        Assert.Equal("2801", hdr("DischargePort"))
        ' A saved reference starts with Status "N".
        Assert.Equal("N", hdr("Status"))
        Dim det = Ui.Db("select * from tblResGoodsDetail where RefNo = '" & ref & "' order by ItemNo")
        Assert.Equal(2, det.Rows.Count)
        Assert.Equal("PX2", det.Rows(1)("ProductID"))
        ' Quantity 20 is the second item's 2 × 10; its InvDate comes from the invoice's own date,
        ' not from the arrival date.
        Assert.Equal(20D, CDec(det.Rows(1)("Qty")))
        Assert.Equal(#3/10/2031#, det.Rows(1)("InvDate"))
        Assert.Equal(35.5D, CDec(det.Rows(1)("ExchangeRate")))
        Ui.Run(Sub() frm.Close())

        ' mainscreen lists the new reference, and frmDeclEX opens it.
        Dim screen = Ui.OpenScreen("mainscreen")
        ' The new reference must appear in mainscreen's permit list for OpenInDeclEX to find it.
        Dim decl = InvoiceTests.OpenInDeclEX(screen, ref)
        Assert.Equal(ref, Ui.Run(Function() Ui.Ctl(Of TextBox)(decl, "txRefNo").Text))
        ' Saved without a government, it still loads its header and items.
        Assert.Equal({"บริษัท ทดสอบ จำกัด", "OCEAN STAR"}, Ui.Run(Function() {"txComName", "txVesselName"}.Select(Function(n) Ui.Ctl(Of Control)(decl, n).Text).ToArray()))
        Assert.Equal(2, Ui.Run(Function() Ui.Ctl(Of ListView)(decl, "lvInvDet").Items.Count))
        Ui.Run(Sub() decl.Close())
        Directory.Delete(dir, True)
    End Sub

End Class
