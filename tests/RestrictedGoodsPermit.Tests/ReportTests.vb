Imports System.IO
Imports System.Reflection
Imports NPOI.HSSF.UserModel
Imports NPOI.SS.UserModel

Public Class ReportTests

    ''' <summary>
    ''' A declaration as frmDeclEX writes it: control row, one item with its licence and one lot. The
    ''' item's Thai description must reach the exports as typed, whatever the machine's locale.
    ''' </summary>
    Private Shared Function NewDeclaration(ByVal prefix As String) As String
        ' A leading letter plus the clock time to milliseconds gives a reference no earlier run
        ' left behind, e.g. "P140307123".
        Dim refNo = prefix & DateTime.Now.ToString("HHmmssfff")
        ' The insert runs only when ZQ is absent. It gives the item's origin a name, which the
        ' printed report shows as Originname.
        Ui.Db("insert into tblCountry(CountryCode, CountryName) select 'ZQ', 'Zqland' where not exists (select 1 from tblCountry where CountryCode = 'ZQ')")
        ' The header carries a permit number "P-" & refNo, a permit date and an expiry date. The
        ' reports below check these values.
        Ui.Db("insert into tblResGoodsControl(RefNo, INVNO, INVDate, CompanyTaxNo, CompanyBranch, CompanyName, Status, ArrivalDate, VesselName, ConsignmentCN, DestinationCN, DischargePort, LoadPort, GOVCode, RestrictedgoodspermitNo, RestrictedgoodspermitDate, RestrictedgoodsExpiredDate) " &
              "values('" & refNo & "', 'INV-" & refNo & "', '2024-03-05', '0105555000123', '000000', 'Report Co', 'A', '2024-03-06', 'Vessel', 'JP', 'TH', 'JPTYO', 'THBKK', 'FDA', 'P-" & refNo & "', '2024-03-07', '2025-03-07')")
        ' The item holds odd decimals (12.5, 10.25, 100.5) so the formatting of each export can be
        ' checked, and a Thai description that must come through unchanged.
        Ui.Db("insert into tblResGoodsDetail(RefNo, ItemNo, InvNo, InvDate, InvItem, DescTH, DescEN, BrandName, TariffCode, StatisticalCode, Qty, QtyUnit, NetWt, NetWtUnit, Origin, Manufacture, ProductID, Characteristic, PackNo, PackUnit, InvAmtForeign, Currency, Status) " &
              "values('" & refNo & "', 1, 'INV-" & refNo & "', '2024-03-05', 1, 'ยาเม็ดสีขาว', 'Eng desc', 'Brandy', '29362100', '000', 12.5, 'KGM', 10.25, 'KGM', 'ZQ', 'Maker Ltd', 'PRD1', 'Powder', 2, 'BX', 100.5, 'USD', 'N')")
        Ui.Db("insert into tblResGoodsAuthority(RefNo, ItemNo, LicenseIssue, LicenseNo) values('" & refNo & "', 1, 'FDA', 'LIC-" & refNo & "')")
        ' The lot dates are stored as yyyyMMdd text. The restricted report shows them as
        ' dd/MM/yyyy, while the status report keeps them as stored.
        Ui.Db("insert into tblResGoodsProductDetail(RefNo, ItemNo, LotNo, ManufactureDate, ExpiryDate, Measurement, MeasurementUnit, Qty, QtyUnit, seqSort, NoLot) " &
              "values('" & refNo & "', 1, 'LOT-A', '20240101', '20260101', 5, 'KGM', 3, 'BX', 1, 'N')")
        Return refNo
    End Function

    ''' <summary>Selects the declaration in mainscreen's list, as a user does; returns the list.</summary>
    Private Shared Function SelectDeclaration(ByVal refNo As String) As ListView
        Dim main = Ui.Start()
        Return Ui.Run(Function()
                          ' Child forms are closed first, so the mainscreen opened by the menu is
                          ' the only MDI child.
                          main.CloseAllChildForm()
                          main.mnuMainscreen.PerformClick()
                          Dim list = Ui.Ctl(Of ListView)(main.MdiChildren.Single(), "lsIMHeader")
                          ' Column 2 of lsIMHeader holds the RefNo. The row stays selected for the
                          ' screens that act on the current selection.
                          list.Items.Cast(Of ListViewItem)().First(Function(i) i.SubItems(2).Text = refNo).Selected = True
                          Return list
                      End Function)
    End Function

    ''' <summary>Opens the declaration from mainscreen's list with a double click.</summary>
    Private Shared Function OpenDeclaration(ByVal refNo As String) As Form
        Dim list = SelectDeclaration(refNo)
        Return Ui.Run(Function()
                          ' OnDoubleClick is protected on Control, so it is looked up there and
                          ' invoked through reflection on the list.
                          GetType(Control).GetMethod("OnDoubleClick", BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(list, New Object() {EventArgs.Empty})
                          Return Ui.Start().MdiChildren.Single(Function(f) f.GetType().Name = "frmDeclEX")
                      End Function)
    End Function

    ''' <summary>An empty folder of its own for one export, in the data folder.</summary>
    Private Shared Function NewFolder() As String
        ' The folder is named with a 32-digit Guid under RGP_DATA, or under the temp folder when
        ' that variable is unset. Each export then has a folder to itself, and a single file can
        ' be picked out later.
        Dim folder = Path.Combine(If(Environment.GetEnvironmentVariable("RGP_DATA"), Path.GetTempPath()), "reports", Guid.NewGuid().ToString("N"))
        Directory.CreateDirectory(folder)
        Return folder
    End Function

    ''' <summary>The cells of the one .xls in the folder, row by row, as NPOI reads the file.</summary>
    Private Shared Function XlsRows(ByVal folder As String) As List(Of String())
        Dim rows As New List(Of String())
        ' Single fails the test when the export wrote no .xls or wrote more than one.
        Using fs As New FileStream(Directory.GetFiles(folder, "*.xls").Single(), FileMode.Open, FileAccess.Read)
            Dim sheet = New HSSFWorkbook(fs).GetSheetAt(0)
            ' Invariant culture keeps numbers such as 12.5 with a dot, whatever the machine's
            ' locale.
            Dim fmt As New DataFormatter(Globalization.CultureInfo.InvariantCulture)
            ' LastRowNum is the zero-based index of the last row, so the loop includes it.
            For r = 0 To sheet.LastRowNum
                Dim row = sheet.GetRow(r)
                ' Missing rows become empty arrays, so list indexes match sheet rows. LastCellNum
                ' is one past the last cell index and is negative for a row without cells, which
                ' Math.Max turns into zero.
                rows.Add(If(row Is Nothing, New String() {}, Enumerable.Range(0, Math.Max(0, CInt(row.LastCellNum))).Select(Function(c) fmt.FormatCellValue(row.GetCell(c))).ToArray()))
            Next
        End Using
        Return rows
    End Function

    Private Shared Function ViewerText(ByVal frm As Form) As String
        ' The viewer's first inner control carries the rendered page as text, and the tests search
        ' that text.
        Return Ui.Run(Function() Ui.Ctl(Of Control)(frm, "crvDisplay").Controls(0).Text)
    End Function

    <Fact>
    Public Sub PrintShowsTheDeclarationsPermitRows()
        Dim refNo = NewDeclaration("P")
        Dim decl = OpenDeclaration(refNo)
        Ui.ClearMessages()
        Ui.Click(decl, "btPrint")
        ' The report opens as its own form outside the MDI children, so it is looked for among
        ' Application.OpenForms.
        Dim report = Ui.Run(Function() Application.OpenForms.Cast(Of Form)().Single(Function(f) f.GetType().Name = "Frm_Report"))
        Dim text = ViewerText(report)
        ' Both forms are closed before any assert, so a failing assert leaves no window open for
        ' the next test.
        Ui.Run(Sub()
                   report.Close()
                   Ui.Start().CloseAllChildForm()
               End Sub)
        Assert.Empty(Ui.Messages)
        Assert.Contains("Permit_no: P-" & refNo, text)
        ' The permit date stored as 2024-03-07 must print as dd/MM/yyyy.
        Assert.Contains("Permit_date: 07/03/2024", text)
        Assert.Contains("InvoiceDate: 05/03/2024", text)
        Assert.Contains("License_no: LIC-" & refNo, text)
        Assert.Contains("Originname: Zqland", text)
        ' Quantities print with three decimals, so 12.5 shows as 12.500.
        Assert.Contains("Qty: 12.500", text)
        Assert.Contains("Item_no_sub: 1.1", text)
        Assert.Contains("PManuDate: 01/01/2024", text)
        Assert.Contains("PQty: 3.000", text)
    End Sub

    <Fact>
    Public Sub PrintWhileTheReportIsOpenShowsTheNewDeclaration()
        Dim first = NewDeclaration("P")
        Dim second = NewDeclaration("P")
        ' The second print runs while the first report is still open.
        Ui.Click(OpenDeclaration(first), "btPrint")
        Ui.Click(OpenDeclaration(second), "btPrint")
        ' Single shows that only one Frm_Report exists after both prints.
        Dim report = Ui.Run(Function() Application.OpenForms.Cast(Of Form)().Single(Function(f) f.GetType().Name = "Frm_Report"))
        Dim text = ViewerText(report)
        Ui.Run(Sub()
                   report.Close()
                   Ui.Start().CloseAllChildForm()
               End Sub)
        Assert.Contains("Permit_no: P-" & second, text)
        ' Nothing of the first declaration may remain in the reused report.
        Assert.DoesNotContain(first, text)
    End Sub

    <Fact>
    Public Sub PrintOfANewUnsavedDeclarationShowsAnEmptyReportThatPagesWithoutError()
        Dim main = Ui.Start()
        Dim decl = Ui.Run(Function()
                              main.CloseAllChildForm()
                              main.mnuMainscreen.PerformClick()
                              ' btNewRef opens a declaration that was never saved, so the print
                              ' has no rows to show.
                              Ui.Ctl(Of Button)(main.MdiChildren.Single(), "btNewRef").PerformClick()
                              Return main.MdiChildren.Single(Function(f) f.GetType().Name = "frmDeclEX")
                          End Function)
        Ui.ClearMessages()
        Ui.Click(decl, "btPrint")
        Dim report = Ui.Run(Function() Application.OpenForms.Cast(Of Form)().Single(Function(f) f.GetType().Name = "Frm_Report"))
        ' Next, Last and a go-to page beyond the end are all tried on a report with one page.
        Ui.Click(report, "cmdMoveNext")
        Ui.Click(report, "cmdMoveLast")
        Ui.Run(Sub() Ui.Ctl(Of TextBox)(report, "txtPage").Text = "3")
        Ui.Click(report, "cmdGoTo")
        Dim text = ViewerText(report)
        Dim page = Ui.Run(Function() Ui.Ctl(Of Label)(report, "lblPage").Text)
        Ui.Run(Sub()
                   report.Close()
                   main.CloseAllChildForm()
               End Sub)
        Assert.Empty(Ui.Messages)
        Assert.StartsWith("Page 1 of 1", text)
        Assert.Contains("[RestrictedGoodsPermit_ResGoodsControl_Row] no rows", text)
        ' After asking for page 3, the page label must still read page 1.
        Assert.EndsWith(": 1", page)
    End Sub

    <Fact>
    Public Sub ImportReportExportLeavesAnXlsWithTheDeclarationsRows()
        Dim refNo = NewDeclaration("I")
        Dim folder = NewFolder()
        Dim decl = OpenDeclaration(refNo)
        ' The dialog handler sets the target folder, presses Button1 to export and closes the
        ' dialog.
        Ui.OnDialog("Frm_ImportReport", Sub(f)
                                                Ui.Ctl(Of TextBox)(f, "txPath").Text = folder
                                                Ui.Ctl(Of Button)(f, "Button1").PerformClick()
                                                f.Close()
                                            End Sub)
        Ui.ClearMessages()
        Ui.Click(decl, "btExport")
        Ui.Run(Sub() Ui.Start().CloseAllChildForm())
        ' The message adds a backslash after the folder path.
        Assert.Equal({"Export Excel Report to Path : " & folder & "\ Completed"}, Ui.Messages)
        ' Only an .xls is wanted, and no .csv may be written beside it.
        Assert.Empty(Directory.GetFiles(folder, "*.csv"))
        Dim rows = XlsRows(folder)
        Assert.Equal(2, rows.Count)
        Assert.Equal("Company Tax", rows(0)(0))
        ' Values that must stay text, such as the tax number, branch, tariff and permit, are
        ' written with a leading apostrophe.
        Assert.Equal({"'0105555000123", "'000000", "INV-" & refNo, "2024-03-05", "1", "'29362100", "'000", "12.5", "KGM", "10.25", "KGM", "'P-" & refNo, "2024-03-07", "'FDA"}, rows(1))
    End Sub

    <Fact>
    Public Sub ImportReportOfAReferenceWithoutPermitPreviewsAndExportsItsRowsWithABlankPermitDate()
        Dim refNo = NewDeclaration("I")
        ' The permit number and date are cleared, so the reference now has no permit.
        Ui.Db("update tblResGoodsControl set RestrictedgoodspermitNo = null, RestrictedgoodspermitDate = null where RefNo = '" & refNo & "'")
        Dim folder = NewFolder()
        Dim decl = OpenDeclaration(refNo)
        Dim preview As String() = Nothing
        Ui.OnDialog("Frm_ImportReport", Sub(f)
                                                ' The preview rows are read before the export, as
                                                ' RefNo and the permit date from column 14, joined
                                                ' by "|".
                                                preview = Ui.Ctl(Of ListView)(f, "ListView1").Items.Cast(Of ListViewItem)().Select(Function(i) i.SubItems(1).Text & "|" & i.SubItems(14).Text).ToArray()
                                                Ui.Ctl(Of TextBox)(f, "txPath").Text = folder
                                                Ui.Ctl(Of Button)(f, "Button1").PerformClick()
                                                f.Close()
                                            End Sub)
        Ui.Click(decl, "btExport")
        Ui.Run(Sub() Ui.Start().CloseAllChildForm())
        ' One preview row with the permit date blank.
        Assert.Equal({refNo & "|"}, preview)
        Dim rows = XlsRows(folder)
        Assert.Equal(2, rows.Count)
        ' From column 11 on, the permit number is a bare apostrophe, the permit date is empty and
        ' the agency is 'FDA.
        Assert.Equal({"'", "", "'FDA"}, rows(1).Skip(11).ToArray())
    End Sub

    <Fact>
    Public Sub RestrictedReportExportLeavesAnXlsWithTheSelectedDeclarationsSections()
        Dim refNo = NewDeclaration("R")
        Dim folder = NewFolder()
        ' The mainscreen selection is made before the report screen opens. The export acts on that
        ' selected declaration.
        SelectDeclaration(refNo)
        Dim frm = Ui.OpenScreen("Frm_RestrictedReport")
        Ui.Run(Sub() Ui.Ctl(Of TextBox)(frm, "txPath").Text = folder)
        Ui.ClearMessages()
        Ui.Click(frm, "Button1")
        Ui.Run(Sub() Ui.Start().CloseAllChildForm())
        Assert.Equal({"Export Excel Report to Path : " & folder & "\ Completed"}, Ui.Messages)
        Assert.Empty(Directory.GetFiles(folder, "*.csv"))
        Dim rows = XlsRows(folder)
        ' The sheet has 13 rows in sections. Row 3 holds the header values, row 8 the item and row
        ' 11 the lot.
        Assert.Equal(13, rows.Count)
        Assert.Equal({refNo, "'0105555000123", "'000000", "Report Co", "'INV-" & refNo, "'05/03/2024", "Vessel", "JP", "TH", "JPTYO", "THBKK", "FDA", "'P-" & refNo, "'07/03/2024"}, rows(3))
        Assert.Equal({"1", "'PRD1", "ยาเม็ดสีขาว", "Eng desc", "'29362100", "'000", "ZQ", "Powder", "12.5", "KGM", "10.25", "KGM", "LIC-" & refNo}, rows(8))
        Assert.Equal({"LOT-A", "'01/01/2024", "'01/01/2026", "5", "KGM", "3", "BX"}, rows(11))
    End Sub

    <Fact>
    Public Sub TransReportExportCountsTheMailboxsSendsOfTheDay()
        Dim refNo = NewDeclaration("M")
        ' The first four characters of the reference, e.g. "M140" from "M140307123", are the
        ' mailbox picked on the screen and used in the file name.
        Dim mailbox = refNo.Substring(0, 4)
        Dim folder = NewFolder()
        ' Two identical sends of the same reference at the same time, at a rate of 12.5 each.
        For i = 1 To 2
            Ui.Db("insert into tblTrans_Cnt(RefNo, SendDate, SendTime, INVNO, CompanyTaxNo, RATE, USERNAME, GOVCODE, Mailbox, SendFlg) values('" & refNo & "', '2031-01-15 10:20:30', '10:20:30', 'INV-" & refNo & "', '0105555000123', 12.5, 'tester', 'FDA', 'MBX1', '1')")
        Next
        ' A third send under RefNo & "2" with rate 7.25 forms a group of its own.
        Ui.Db("insert into tblTrans_Cnt(RefNo, SendDate, SendTime, INVNO, CompanyTaxNo, RATE, USERNAME, GOVCODE, Mailbox, SendFlg) values('" & refNo & "2', '2031-01-15 11:00:00', '11:00:00', 'INV-" & refNo & "', '0105555000123', 7.25, 'tester', 'FDA', 'MBX1', '1')")
        ' The screen opened on the mailbox and day of the sends, exporting into the folder.
        Dim openOnTheDay = Function(dir As String) As Form
                               Dim f = Ui.OpenScreen("Frm_TransReport")
                               Ui.Run(Sub()
                                          Ui.Ctl(Of ComboBox)(f, "cbMailbox").SelectedItem = mailbox
                                          Ui.Ctl(Of DateTimePicker)(f, "dtpFrom").Value = New Date(2031, 1, 15)
                                          Ui.Ctl(Of DateTimePicker)(f, "dtpTo").Value = New Date(2031, 1, 15)
                                          Ui.Ctl(Of TextBox)(f, "txPath").Text = dir
                                      End Sub)
                               Return f
                           End Function
        Dim frm = openOnTheDay(folder)
        Ui.Click(frm, "btPreview")
        ' Column 8 shows one line per reference. The two sends of refNo add up to 25 (2 × 12.5),
        ' and the other shows 7.25.
        Assert.Equal({"25", "7.25"}, Ui.Run(Function() Ui.Ctl(Of ListView)(frm, "ListView1").Items.Cast(Of ListViewItem)().Select(Function(i) i.SubItems(8).Text).ToArray()))
        Ui.ClearMessages()
        Ui.Click(frm, "Button1")
        Ui.Run(Sub() frm.Close())
        Assert.Equal({"Export Excel Report to Path : " & folder & "\ Completed"}, Ui.Messages)
        Assert.Empty(Directory.GetFiles(folder, "*.csv"))
        ' The file name holds the mailbox and both dates as ddMMyyyy.
        Assert.EndsWith("TransactionReport_" & mailbox & "_15012031To15012031.xls", Directory.GetFiles(folder).Single())
        Dim rows = XlsRows(folder)
        Assert.Equal(3, rows.Count)
        ' The first data row carries the send count 2 and the total 25 after the rate 12.5.
        Assert.Equal({refNo, "'15/01/2031", "10:20:30", "INV-" & refNo, "'0105555000123", "12.5", "2", "25", "'P-" & refNo, "tester", "MBX1", "FDA"}, rows(1))
        Assert.Equal("7.25", rows(2)(7))
        ' Under the Thai culture, whose calendar counts Buddhist-era years, the list and the export hold the same sends.
        ' The test thread's culture flows into the steps it runs on the forms' thread.
        Dim culture = Threading.Thread.CurrentThread.CurrentCulture
        Dim thai As New Globalization.CultureInfo("th-TH")
        ' With the Buddhist calendar, 2031 is counted as year 2574, so any date text built under
        ' this culture differs from the Gregorian one.
        thai.DateTimeFormat.Calendar = New Globalization.ThaiBuddhistCalendar()
        folder = NewFolder()
        frm = openOnTheDay(folder)
        ' The culture is switched only after the screen was opened and its dates set, so the
        ' pickers hold the same day as before.
        Threading.Thread.CurrentThread.CurrentCulture = thai
        Try
            Ui.Click(frm, "btPreview")
            Assert.Equal(2, Ui.Run(Function() Ui.Ctl(Of ListView)(frm, "ListView1").Items.Count))
            Ui.Click(frm, "Button1")
        Finally
            ' The test thread's culture is restored even if the preview or export fails.
            Threading.Thread.CurrentThread.CurrentCulture = culture
        End Try
        Ui.Run(Sub() frm.Close())
        ' The export made under the Thai culture must still have the header and both rows.
        Assert.Equal(3, XlsRows(folder).Count)
    End Sub

    <Fact>
    Public Sub TransReportExportOfADayWithoutSendsLeavesTheHeaderOnly()
        Dim folder = NewFolder()
        Dim frm = Ui.OpenScreen("Frm_TransReport")
        Ui.Run(Sub()
                   Ui.Ctl(Of DateTimePicker)(frm, "dtpFrom").Value = New Date(2031, 2, 20)
                   Ui.Ctl(Of DateTimePicker)(frm, "dtpTo").Value = New Date(2031, 2, 20)
                   Ui.Ctl(Of TextBox)(frm, "txPath").Text = folder
               End Sub)
        Ui.ClearMessages()
        Ui.Click(frm, "Button1")
        Ui.Run(Sub() frm.Close())
        Assert.Equal({"Export Excel Report to Path : " & folder & "\ Completed"}, Ui.Messages)
        ' With no mailbox chosen, the file name uses ALL in its place.
        Assert.EndsWith("TransactionReport_ALL_20022031To20022031.xls", Directory.GetFiles(folder).Single())
        Dim rows = XlsRows(folder)
        ' A day without sends still gives the header row, beginning with RefNo.
        Assert.Equal(1, rows.Count)
        Assert.Equal("RefNo", rows(0)(0))
    End Sub

    <Fact>
    Public Sub TransStatusReportExportListsTheReferencesDetailLines()
        Dim refNo = NewDeclaration("S")
        Dim folder = NewFolder()
        Dim frm = Ui.OpenScreen("Frm_TransStatusReport")
        Ui.Run(Sub()
                   Ui.Ctl(Of ComboBox)(frm, "cbStatus").SelectedItem = "ACCEPT"
                   ' Only the From reference is set. To stays empty, which gives the file name
                   ' ACCEPT_ + reference + To.xls.
                   Ui.Ctl(Of ComboBox)(frm, "cbRefFrom").Text = refNo
                   Ui.Ctl(Of TextBox)(frm, "txPath").Text = folder
               End Sub)
        Ui.ClearMessages()
        Ui.Click(frm, "btExport")
        Ui.Run(Sub() frm.Close())
        Assert.Equal({"Export Excel Report to Path : " & folder & "\ Completed"}, Ui.Messages)
        Assert.Empty(Directory.GetFiles(folder, "*.csv"))
        Assert.EndsWith("ACCEPT_" & refNo & "To.xls", Directory.GetFiles(folder).Single())
        Dim rows = XlsRows(folder)
        Assert.Equal(2, rows.Count)
        ' One detail line of 30 cells joins the header, item, licence and lot. The lot dates stay
        ' in their stored yyyyMMdd form.
        Assert.Equal({refNo, "INV-" & refNo, "'05/03/2024", "1", "PRD1", "Brandy", "Eng desc", "ยาเม็ดสีขาว", "'29362100", "'000", "JP", "TH", "2", "BX", "10.25", "KGM", "12.5", "KGM", "100.5", "Powder", "USD", "'FDA", "LIC-" & refNo, "LOT-A", "20240101", "20260101", "5", "KGM", "3", "BX"}, rows(1))
    End Sub

    <Fact>
    Public Sub CancelReportShowsTheTickedReferencesWithTodayAsCancelDate()
        ' The three references are created one after another, so their timestamps sort in creation
        ' order: refs(0) first and refs(2) last.
        Dim refs = {NewDeclaration("C"), NewDeclaration("C"), NewDeclaration("C")}
        Dim frm = Ui.OpenScreen("Frm_CanReport")
        Ui.Run(Sub()
                   Ui.Ctl(Of TextBox)(frm, "txReason").Text = "Wrong goods"
                   Ui.Ctl(Of ComboBox)(frm, "cbRefFrom").Text = refs(0)
                   Ui.Ctl(Of ComboBox)(frm, "cbRefTo").Text = refs(2)
               End Sub)
        Dim listed As New List(Of String)
        Ui.OnDialog("PopupRef", Sub(f)
                                        For Each item As ListViewItem In Ui.Ctl(Of ListView)(f, "lsRef").Items
                                            listed.Add(item.SubItems(1).Text)
                                            ' Every reference in the list is ticked except
                                            ' refs(1), which must then be missing from the report.
                                            item.Checked = item.SubItems(1).Text <> refs(1)
                                        Next
                                        Ui.Ctl(Of Button)(f, "Button1").PerformClick()
                                    End Sub)
        Ui.ClearMessages()
        Ui.Click(frm, "btPre")
        Dim pages = ViewerText(frm)
        Ui.Click(frm, "cmdMoveNext")
        ' Text from both pages is collected, one page per ticked reference.
        pages &= ViewerText(frm)
        Ui.Run(Sub() frm.Close())
        Assert.Empty(Ui.Messages)
        ' The list is sorted before comparing, so the order it was shown in does not matter.
        Assert.Equal(refs, listed.OrderBy(Function(r) r).ToArray())
        Assert.Contains("Page 2 of 2", pages)
        Assert.Contains("reference_no: " & refs(0), pages)
        Assert.Contains("Permit_no: P-" & refs(2), pages)
        Assert.DoesNotContain(refs(1), pages)
        ' The cancel date printed is today's date as dd/MM/yyyy.
        Assert.Contains("CanDate: " & DateTime.Today.ToString("dd/MM/yyyy"), pages)
        Assert.Contains("Reason: Wrong goods", pages)
    End Sub

    <Fact>
    Public Sub CancelReportWantsAReasonAnOrderedRangeAndATickedReference()
        Dim refNo = NewDeclaration("C")
        Dim frm = Ui.OpenScreen("Frm_CanReport")
        Ui.ClearMessages()
        ' The first preview runs with no reason entered.
        Ui.Click(frm, "btPre")
        Ui.Run(Sub()
                   Ui.Ctl(Of TextBox)(frm, "txReason").Text = "Wrong goods"
                   ' From "B" to "A" with chkUpcase unticked gives the second message.
                   Ui.Ctl(Of ComboBox)(frm, "cbRefFrom").Text = "B"
                   Ui.Ctl(Of ComboBox)(frm, "cbRefTo").Text = "A"
               End Sub)
        Ui.Click(frm, "btPre")
        Ui.Run(Sub()
                   ' With chkUpcase ticked the order check is reversed, so "A" to "B" gives the
                   ' third message.
                   Ui.Ctl(Of CheckBox)(frm, "chkUpcase").Checked = True
                   Ui.Ctl(Of ComboBox)(frm, "cbRefFrom").Text = "A"
                   Ui.Ctl(Of ComboBox)(frm, "cbRefTo").Text = "B"
               End Sub)
        Ui.Click(frm, "btPre")
        Ui.Run(Sub()
                   Ui.Ctl(Of CheckBox)(frm, "chkUpcase").Checked = False
                   ' A valid reference with an empty To, which gets the pick list to open.
                   Ui.Ctl(Of ComboBox)(frm, "cbRefFrom").Text = refNo
                   Ui.Ctl(Of ComboBox)(frm, "cbRefTo").Text = ""
               End Sub)
        ' Preview with nothing ticked keeps the list open; Cancel then closes it with no report.
        Ui.OnDialog("PopupRef", Sub(f)
                                        ' Button1 with nothing ticked gives the fourth message and
                                        ' keeps the list open. Button2 then closes it.
                                        Ui.Ctl(Of Button)(f, "Button1").PerformClick()
                                        Ui.Ctl(Of Button)(f, "Button2").PerformClick()
                                    End Sub)
        Ui.Click(frm, "btPre")
        Dim text = ViewerText(frm)
        Ui.Run(Sub() frm.Close())
        ' The four messages must arrive in this order, one for each failed preview.
        Assert.Equal({"ยังไม่ได้ป้อน สาเหตุการยกเลิก กรุณาป้อนก่อน  Preview รายงาน",
                      "ไม่ได้เลือกค้นหาแบบ มากไปน้อย ค่า ตั้งแต่ Refno จะต้องน้อยกว่า ถึง RefNo.",
                      "เลือกค้นหาแบบ มากไปน้อย ค่าตั้งแต่ Refno จะต้องมากกว่า ถึง RefNo.",
                      "ยังไม่ได้เลือก Reference ที่ต้องการ ยกเลิกเพื่อออกรายงาน กรุณาเลือกก่อน"}, Ui.Messages)
        ' No report was drawn, so the viewer text stays empty.
        Assert.Equal("", text)
    End Sub

End Class
