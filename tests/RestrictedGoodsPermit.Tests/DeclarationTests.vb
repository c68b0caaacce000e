Imports System.Reflection

''' <summary>The permit declaration jobs: mainscreen's permit tab, frmDeclEX and its dialogs.</summary>
Public Class DeclarationTests
    Implements IDisposable

    ''' <summary>Each test closes the screens it opened and leaves no messages behind.</summary>
    Public Sub Dispose() Implements IDisposable.Dispose
        ' Closing every child form keeps one test's frmDeclEX from being picked up by the next
        ' test's DeclForm, which takes the last one.
        Ui.Run(Sub() Ui.Start().CloseAllChildForm())
        Ui.ClearMessages()
    End Sub

    ''' <summary>
    ''' The counter starts at a random value from 100 to 799, so separate runs are unlikely to share
    ''' numbers; NewProfile adds one each time, and CopyRef's expected reference relies on it having
    ''' three digits, which holds until it reaches 1000.
    ''' </summary>
    Private Shared counter As Integer = New Random().Next(100, 800)

    ''' <summary>Keys of one test: its company tax number, carrier code and agency.</summary>
    Private Class Profile
        ''' <summary>
        ''' Tax is 77, the stamp and the counter; Carrier is Z and the counter; Gov is the agency's
        ''' short name; Inv is the invoice number.
        ''' </summary>
        Public Tax, Carrier, Gov, Inv As String
    End Class

    ''' <summary>
    ''' The rows other areas' screens make: a sending profile (Config, running number 41), its customer
    ''' (Master_Customer), the agency (Master_Govtax), licence type, country and informant codes.
    ''' </summary>
    Private Shared Function NewProfile(Optional ByVal gov As String = Nothing) As Profile
        counter += 1
        Dim k = DateTime.Now.ToString("HHmmssfff")
        ' With counter 438 and stamp 143005123 this gives tax 77143005123438, carrier Z438, agency
        ' G143005123 unless one is passed in, and invoice INV143005123.
        Dim p As New Profile With {.Tax = "77" & k & counter, .Carrier = "Z" & counter, .Gov = If(gov, "G" & k), .Inv = "INV" & k}
        ' The ID is the highest existing ID plus one, worked out inside the insert; running 41
        ' means the first declaration saved under this carrier gets number 42.
        Ui.Db("insert into tblConfig(ID, TaxNo, Branch, AttorIDCard, Name, XMLUserID, CarrierCode, PreArrivalRunning, active) select coalesce(max(ID), 0) + 1, '" & p.Tax & "', '000000', '', 'Decl', 'XU" & k & "', '" & p.Carrier & "', 41, '1' from tblConfig")
        Ui.Db("insert into tblCustomer(CustomerCode, CustomerName, Company_tax_no, Company_branch, PersonalID) values('C" & k & "', 'Decl Co " & k & "', '" & p.Tax & "', '000000', '')")
        ' Agency rows are inserted only when the short name is new, so a named agency such as FDA
        ' is shared by every test that asks for it.
        Ui.Db("insert into tblGOVTax(TaxID, SName, FNameTH) select '099400000" & counter & "', '" & p.Gov & "', 'Agency " & p.Gov & "' where not exists (select 1 from tblGOVTax where SName = '" & p.Gov & "')")
        ' Licence type, country and port rows are common to all profiles and inserted only once.
        Ui.Db("insert into tblLicenseType(LicenseTypeID, LicenseType) select '1', 'Import' where not exists (select 1 from tblLicenseType where LicenseTypeID = '1')")
        Ui.Db("insert into tblCountry(CountryCode, CountryName) select 'JP', 'Japan' where not exists (select 1 from tblCountry where CountryCode = 'JP')")
        Ui.Db("insert into port_lodgement(lodgement_code, lodgement_name) select 'THBK', 'Bangkok Port' where not exists (select 1 from port_lodgement where lodgement_code = 'THBK')")
        Return p
    End Function

    ''' <summary>MainMenu → mainscreen (permit tab).</summary>
    Private Shared Function OpenMainscreen() As Form
        ' Closing the child forms first leaves this mainscreen as the only one open.
        Ui.Run(Sub() Ui.Start().CloseAllChildForm())
        Return Ui.OpenScreen("mainscreen")
    End Function

    Private Shared Function DeclForm() As RestrictedGoodsPermit.frmDeclEX
        ' The last frmDeclEX among the child forms is the one opened most recently.
        Return Ui.Run(Function() Ui.Start().MdiChildren.OfType(Of RestrictedGoodsPermit.frmDeclEX)().Last())
    End Function

    ''' <summary>mainscreen's New Reference: a blank frmDeclEX.</summary>
    Private Shared Function NewDeclaration() As RestrictedGoodsPermit.frmDeclEX
        Ui.Click(OpenMainscreen(), "btNewRef")
        Return DeclForm()
    End Function

    ''' <summary>Fills the header as the user types it (company, agency, licence type, invoice, dates, countries, informant).</summary>
    Private Shared Sub FillHeader(ByVal frm As Form, ByVal p As Profile)
        ' Each date picker's OnDropDown is raised before its value is set, as when the user opens
        ' the calendar; later searches and lot rows are checked against these invoice and arrival
        ' dates.
        Ui.Run(Sub()
                   Ui.Ctl(Of ComboBox)(frm, "txComTax").Text = p.Tax
                   Ui.Ctl(Of TextBox)(frm, "txComBranch").Text = "000000"
                   Ui.Ctl(Of ComboBox)(frm, "cbGov").Text = p.Gov
                   Ui.Ctl(Of ComboBox)(frm, "cbLicenseType").Text = "1"
                   Ui.Ctl(Of TextBox)(frm, "txInvoiceNo").Text = p.Inv
                   Dim inv = Ui.Ctl(Of DateTimePicker)(frm, "dtpInvoiceDate")
                   Ui.Raise(inv, "OnDropDown", EventArgs.Empty)
                   inv.Value = New Date(2024, 3, 5)
                   Dim arr = Ui.Ctl(Of DateTimePicker)(frm, "dtpArrival")
                   Ui.Raise(arr, "OnDropDown", EventArgs.Empty)
                   arr.Value = New Date(2024, 3, 9)
                   Ui.Ctl(Of ComboBox)(frm, "cbPurchaseCountry").Text = "JP"
                   Ui.Ctl(Of ComboBox)(frm, "cbDestinationCountry").Text = "JP"
                   Ui.Ctl(Of ComboBox)(frm, "cbLoading").Text = "THBK"
                   Ui.Ctl(Of ComboBox)(frm, "cbDischarge").Text = "THBK"
                   Ui.Ctl(Of TextBox)(frm, "txInformId").Text = "3100000000001"
                   Ui.Ctl(Of ComboBox)(frm, "txInformName").Text = "Somchai"
                   Ui.Ctl(Of ComboBox)(frm, "txReqFactName").Text = "Factory"
               End Sub)
    End Sub

    ''' <summary>A saved declaration header of a new profile, left open in frmDeclEX.</summary>
    Private Shared Function SavedDeclaration(ByVal p As Profile) As RestrictedGoodsPermit.frmDeclEX
        Dim frm = NewDeclaration()
        FillHeader(frm, p)
        Ui.ClearMessages()
        Ui.Click(frm, "btSave")
        ' Every test built on this helper starts from a header whose save reported success.
        Assert.Equal({"Save Control Completed"}, Ui.Messages)
        Return frm
    End Function

    ''' <summary>Brings up the tab of frmDeclEX that holds the button (0 header, 1 detail), then clicks it.</summary>
    Private Shared Sub ClickOnTab(ByVal frm As Form, ByVal tab As Integer, ByVal name As String)
        ' The button sits on that tab page, so the page is brought forward before the click.
        Ui.Run(Sub() Ui.Ctl(Of TabControl)(frm, "TabCDetail").SelectedIndex = tab)
        Ui.Click(frm, name)
    End Sub

    Private Shared Function Text(ByVal frm As Form, ByVal name As String) As String
        Return Ui.Run(Function() Ui.Ctl(Of Control)(frm, name).Text)
    End Function

    ''' <summary>Fills an item (non-FDA agency) and clicks its Save.</summary>
    Private Shared Sub SaveItem(ByVal frm As Form, ByVal invItem As String, ByVal desc As String)
        ' The item is started with btAddD and every box is filled before a single btSaveD; the
        ' amounts agree (100 USD at 35 makes 3500 baht), and the weight of 2.5 KGM is what
        ' auto-added lots copy.
        Ui.Run(Sub()
                   Ui.Ctl(Of TabControl)(frm, "TabCDetail").SelectedIndex = 1
                   Ui.Ctl(Of Button)(frm, "btAddD").PerformClick()
                   Ui.Ctl(Of TextBox)(frm, "txInvItem_Inv").Text = invItem
                   Ui.Ctl(Of TextBox)(frm, "txtGoodsDescriptionThai_Inv").Text = desc & " TH"
                   Ui.Ctl(Of TextBox)(frm, "txtGoodsDescriptionEnglish_Inv").Text = desc
                   Ui.Ctl(Of TextBox)(frm, "txInvoiceQuantity_Inv").Text = "10"
                   Ui.Ctl(Of ComboBox)(frm, "cbInvoiceQuantityUnit_Inv").Text = "PCE"
                   Ui.Ctl(Of TextBox)(frm, "txTariff_Inv").Text = "29420000"
                   Ui.Ctl(Of TextBox)(frm, "txStatCode_Inv").Text = "000"
                   Ui.Ctl(Of TextBox)(frm, "txWeight_Inv").Text = "2.5"
                   Ui.Ctl(Of ComboBox)(frm, "cbWeightUnit").Text = "KGM"
                   Ui.Ctl(Of TextBox)(frm, "txPackage_Inv").Text = "1"
                   Ui.Ctl(Of ComboBox)(frm, "cbPackageUnit_Inv").Text = "CT"
                   Ui.Ctl(Of TextBox)(frm, "txFOBForeign_Inv").Text = "100"
                   Ui.Ctl(Of ComboBox)(frm, "cbCurr_Inv").Text = "USD"
                   Ui.Ctl(Of TextBox)(frm, "txRate_Inv").Text = "35"
                   Ui.Ctl(Of TextBox)(frm, "txFOBBath_Inv").Text = "3500"
                   Ui.Ctl(Of TextBox)(frm, "txBrand_Inv").Text = "SAFE"
                   Ui.Ctl(Of TextBox)(frm, "txCharacteristic_Inv").Text = "Powder"
                   Ui.Ctl(Of ComboBox)(frm, "cbOriginCountry_Inv").Text = "JP"
               End Sub)
        Ui.Click(frm, "btSaveD")
    End Sub

    ''' <summary>A saved header with items of these descriptions (invoice items 1, 2, ...).</summary>
    Private Shared Function DeclarationWithItems(ByVal ParamArray descs As String()) As RestrictedGoodsPermit.frmDeclEX
        Return AgencyDeclarationWithItems(Nothing, descs)
    End Function

    Private Shared Function AgencyDeclarationWithItems(ByVal gov As String, ByVal ParamArray descs As String()) As RestrictedGoodsPermit.frmDeclEX
        ' A Nothing agency gives the profile its own fresh agency, while FDA or OAEP picks the
        ' agency whose items take lots or sources.
        Dim frm = SavedDeclaration(NewProfile(gov))
        For i = 0 To descs.Length - 1
            ' Invoice item numbers are 1, 2 and so on, in the order of the descriptions.
            SaveItem(frm, CStr(i + 1), descs(i))
        Next
        Return frm
    End Function

    ''' <summary>Clicks an item of the list (selects it), which loads it into the item boxes.</summary>
    Private Shared Sub SelectItem(ByVal frm As Form, ByVal itemNo As String)
        Ui.Run(Sub()
                   Dim lv = Ui.Ctl(Of ListView)(frm, "lvInvDet")
                   ' Clearing first leaves only the wanted item selected; no click is raised, so
                   ' the selection alone must load the item, as the item tests check.
                   lv.SelectedItems.Clear()
                   lv.Items.Cast(Of ListViewItem)().First(Function(i) i.SubItems(2).Text = itemNo).Selected = True
               End Sub)
    End Sub

    Private Shared Function ItemNos(ByVal frm As Form) As List(Of String)
        ' Column 2 is the item number and column 6 the English description, giving entries such as
        ' 1:Gloves.
        Return Ui.Run(Function() Ui.Ctl(Of ListView)(frm, "lvInvDet").Items.Cast(Of ListViewItem)().Select(Function(i) i.SubItems(2).Text & ":" & i.SubItems(6).Text).ToList())
    End Function

    <Fact>
    Public Sub SaveNewHeaderTakesTheProfilesNextReferenceNumber()
        Dim p = NewProfile()
        Dim frm = SavedDeclaration(p)
        ' The reference is the carrier followed by the running number 41+1 padded to nine digits,
        ' for example Z438000000042.
        Dim ref = p.Carrier & "000000042"
        Assert.Equal(ref, Text(frm, "txRefNo"))
        Dim row = Ui.Db("select * from tblResGoodsControl where RefNo = '" & ref & "'").Rows(0)
        Assert.Equal(p.Inv, row("INVNO"))
        Assert.Equal(p.Gov, row("GOVCode"))
        Assert.Equal("THBK", row("DischargePort"))
        Assert.Equal(New Date(2024, 3, 5), CDate(row("INVDate")).Date)
        ' Saving a new header also raises the profile's running number to 42 and logs Create
        ' Header.
        Assert.Equal(42, CInt(Ui.Db("select PreArrivalRunning from tblConfig where CarrierCode = '" & p.Carrier & "'").Rows(0)(0)))
        Assert.Equal("Create Header", Ui.Db("select DESCRIPT from tblActivityLog where REFNO = '" & ref & "'").Rows(0)(0))
    End Sub

    <Fact>
    Public Sub SaveWithoutInvoiceNumberIsRefused()
        Dim p = NewProfile()
        Dim frm = NewDeclaration()
        FillHeader(frm, p)
        ' Only the invoice number is cleared, so the refusal comes from it alone, and no header
        ' may be stored under the company tax number.
        Ui.Run(Sub() Ui.Ctl(Of TextBox)(frm, "txInvoiceNo").Text = "")
        Ui.ClearMessages()
        Ui.Click(frm, "btSave")
        Assert.Equal({"Please Input Invoice No. Before Save !!!!"}, Ui.Messages)
        Assert.Equal(0, Ui.Db("select * from tblResGoodsControl where CompanyTaxNo = '" & p.Tax & "'").Rows.Count)
    End Sub

    <Fact>
    Public Sub OpenFromMainscreenLoadsAndUpdateKeepsTheHeader()
        Dim p = NewProfile()
        Dim ref = Text(SavedDeclaration(p), "txRefNo")
        Dim screen = OpenMainscreen()
        Ui.Run(Sub()
                   Dim lv = Ui.Ctl(Of ListView)(screen, "lsIMHeader")
                   Dim row = lv.Items.Cast(Of ListViewItem)().First(Function(i) i.SubItems(2).Text = ref)
                   row.Selected = True
                   ' Double-clicking the row whose column 2 holds the reference opens it in a new
                   ' frmDeclEX.
                   Ui.Raise(lv, "OnDoubleClick", EventArgs.Empty)
               End Sub)
        Dim frm = DeclForm()
        Assert.Equal(p.Inv, Text(frm, "txInvoiceNo"))
        Assert.Equal("JP", Text(frm, "cbPurchaseCountry"))
        ' Codes load together with their looked-up names: JP as Japan, and the agency as Agency
        ' followed by its code.
        Assert.Equal("Japan", Text(frm, "txPurchaseCountry"))
        Assert.Equal("Agency " & p.Gov, Text(frm, "txGov"))
        Assert.Equal("THBK", Text(frm, "cbDischarge"))
        Ui.Run(Sub() Ui.Ctl(Of ComboBox)(frm, "txVesselName").Text = "SEA STAR")
        Ui.ClearMessages()
        Ui.Click(frm, "btSave")
        Assert.Equal({"Save Control Completed"}, Ui.Messages)
        Dim hdr = Ui.Db("select * from tblResGoodsControl where RefNo = '" & ref & "'").Rows(0)
        Assert.Equal("SEA STAR", hdr("VesselName"))
        ' The update changes only the vessel and keeps the discharge port saved before.
        Assert.Equal("THBK", hdr("DischargePort"))
    End Sub

    <Fact>
    Public Sub SaveItemsListsThemOnTheDetailTab()
        Dim p = NewProfile()
        Dim frm = SavedDeclaration(p)
        Dim ref = Text(frm, "txRefNo")
        Ui.ClearMessages()
        SaveItem(frm, "1", "Gloves")
        SaveItem(frm, "2", "Masks")
        Assert.Equal({"Save Detail Completed", "Save Detail Completed"}, Ui.Messages)
        Assert.Equal({"1:Gloves", "2:Masks"}, ItemNos(frm))
        Dim det = Ui.Db("select * from tblResGoodsDetail where RefNo = '" & ref & "' order by ItemNo")
        Assert.Equal(2, det.Rows.Count)
        ' The eight-digit tariff 29420000 is stored with four leading zeros, as twelve digits.
        Assert.Equal("000029420000", det.Rows(0)("TariffCode"))
        ' Each detail row takes the header's invoice number.
        Assert.Equal(p.Inv, det.Rows(1)("InvNo"))
    End Sub

    ''' <summary>The user types the weight unit KGM in capitals (Shift held): the code stays whole and passes when the box is left.</summary>
    <Fact>
    Public Sub WeightUnitTypedWithShiftKeepsTheWholeCode()
        Dim frm = SavedDeclaration(NewProfile())
        Ui.ClearMessages()
        Ui.Run(Sub()
                   Ui.Ctl(Of TabControl)(frm, "TabCDetail").SelectedIndex = 1
                   Dim cb = Ui.Ctl(Of ComboBox)(frm, "cbWeightUnit")
                   cb.Focus()
                   ' For each letter: Shift pressed alone, then the letter key with the Shift
                   ' modifier, then the letter typed at the caret; AscW of K is 75, the value of
                   ' Keys.K.
                   For Each c In "KGM"
                       Ui.Raise(cb, "OnKeyDown", New KeyEventArgs(Keys.ShiftKey Or Keys.Shift))
                       Ui.Raise(cb, "OnKeyDown", New KeyEventArgs(CType(AscW(c), Keys) Or Keys.Shift))
                       cb.SelectedText = c
                   Next
                   ' The code is checked when the box is left, so no message means that KGM
                   ' passed.
                   Ui.Raise(cb, "OnLeave", EventArgs.Empty)
               End Sub)
        Assert.Equal("KGM", Text(frm, "cbWeightUnit"))
        Assert.Empty(Ui.Messages)
    End Sub

    <Fact>
    Public Sub DeleteItemRenumbersTheRest()
        Dim frm = DeclarationWithItems("Gloves", "Masks", "Gowns")
        SelectItem(frm, "2")
        ' Selecting item 2 has loaded it into the item boxes.
        Assert.Equal("Masks", Text(frm, "txtGoodsDescriptionEnglish_Inv"))
        Ui.AnswerYes()
        Ui.Click(frm, "btDeleteD")
        ' Deleting item 2 of three moves Gowns from 3 to 2, both in the list and in
        ' tblResGoodsDetail.
        Assert.Equal({"1:Gloves", "2:Gowns"}, ItemNos(frm))
        Assert.Equal(1, Ui.Db("select * from tblResGoodsDetail where RefNo = '" & Text(frm, "txRefNo") & "' and ItemNo = 2 and DescEN = 'Gowns'").Rows.Count)
    End Sub

    <Fact>
    Public Sub CopyItemAddsItUnderTheNextNumbers()
        Dim frm = DeclarationWithItems("Gloves", "Masks")
        SelectItem(frm, "1")
        Ui.ClearMessages()
        Ui.Click(frm, "btDCopy")
        Assert.Equal({"Copy Detail To Item No. : 3 Completed"}, Ui.Messages)
        ' The copy of item 1 takes the next free number, 3, both as item number and as invoice
        ' item number.
        Assert.Equal({"1:Gloves", "2:Masks", "3:Gloves"}, ItemNos(frm))
        Assert.Equal(3, CInt(Ui.Db("select InvItem from tblResGoodsDetail where RefNo = '" & Text(frm, "txRefNo") & "' and ItemNo = 3").Rows(0)(0)))
    End Sub

    ''' <summary>PopupInsert answered with a position.</summary>
    Private Shared Sub InsertAt(ByVal frm As Form, ByVal position As String)
        Ui.OnDialog("PopupInsert", Sub(f)
                                       Ui.Ctl(Of TextBox)(f, "txItem").Text = position
                                       Ui.Ctl(Of Button)(f, "btUpdate").PerformClick()
                                   End Sub)
        Ui.Click(frm, "btInsert")
    End Sub

    <Fact>
    Public Sub InsertNewItemAtAPositionShiftsTheOthersDown()
        Dim frm = DeclarationWithItems("Gloves", "Masks")
        Ui.Run(Sub()
                   ' The new item is filled but never saved with btSaveD; btInsert saves it at the
                   ' given position, and its invoice item 3 does not decide where it goes.
                   Ui.Ctl(Of Button)(frm, "btAddD").PerformClick()
                   Ui.Ctl(Of TextBox)(frm, "txInvItem_Inv").Text = "3"
                   Ui.Ctl(Of TextBox)(frm, "txtGoodsDescriptionThai_Inv").Text = "Caps TH"
                   Ui.Ctl(Of TextBox)(frm, "txtGoodsDescriptionEnglish_Inv").Text = "Caps"
                   Ui.Ctl(Of TextBox)(frm, "txInvoiceQuantity_Inv").Text = "1"
                   Ui.Ctl(Of ComboBox)(frm, "cbInvoiceQuantityUnit_Inv").Text = "PCE"
                   Ui.Ctl(Of TextBox)(frm, "txTariff_Inv").Text = "29420000"
                   Ui.Ctl(Of TextBox)(frm, "txStatCode_Inv").Text = "000"
                   For Each n In {"txWeight_Inv", "txPackage_Inv", "txFOBForeign_Inv", "txRate_Inv", "txFOBBath_Inv"}
                       Ui.Ctl(Of TextBox)(frm, n).Text = "1"
                   Next
               End Sub)
        ' Inserted at 1, the new item pushes Gloves and Masks down to 2 and 3.
        InsertAt(frm, "1")
        Assert.Equal({"1:Caps", "2:Gloves", "3:Masks"}, ItemNos(frm))
    End Sub

    <Fact>
    Public Sub MoveItemToAnEarlierPosition()
        Dim frm = DeclarationWithItems("Gloves", "Masks", "Gowns")
        ' With an existing item selected, btInsert moves it: item 3 goes to position 1 and the
        ' others move down by one.
        SelectItem(frm, "3")
        InsertAt(frm, "1")
        Assert.Equal({"1:Gowns", "2:Gloves", "3:Masks"}, ItemNos(frm))
    End Sub

    <Fact>
    Public Sub SearchSelectsTheItemOrSaysItIsNotThere()
        Dim frm = DeclarationWithItems("Gloves", "Masks", "Gowns")
        ' The selection is cleared first, so SelectedItems(0) can only come from the search.
        Ui.Run(Sub() Ui.Ctl(Of ListView)(frm, "lvInvDet").SelectedItems.Clear())
        Ui.Run(Sub() Ui.Ctl(Of TextBox)(frm, "txSearch").Text = "1")
        Ui.Click(frm, "btSearch")
        Assert.Equal("1", Ui.Run(Function() Ui.Ctl(Of ListView)(frm, "lvInvDet").SelectedItems(0).SubItems(2).Text))
        Ui.Run(Sub() Ui.Ctl(Of TextBox)(frm, "txSearch").Text = "2")
        Ui.Click(frm, "btSearch")
        Assert.Equal("2", Ui.Run(Function() Ui.Ctl(Of ListView)(frm, "lvInvDet").SelectedItems(0).SubItems(2).Text))
        ' 00 matches no item number, and the search then shows its not-found message.
        Ui.Run(Sub() Ui.Ctl(Of TextBox)(frm, "txSearch").Text = "00")
        Ui.ClearMessages()
        Ui.Click(frm, "btSearch")
        Assert.Equal({"ไม่พบข้อมูลที่ค้นหา"}, Ui.Messages)
    End Sub

    ''' <summary>Edit Authority, issue and licence typed, Save Item.</summary>
    Private Shared Sub SaveLicence(ByVal frm As Form, ByVal issue As String, ByVal licence As String)
        ' btEditAuth opens the authority edit, and each save there adds a licence row for the
        ' selected item.
        Ui.Click(frm, "btEditAuth")
        Ui.Run(Sub()
                   Ui.Ctl(Of ComboBox)(frm, "txIssue").Text = issue
                   Ui.Ctl(Of TextBox)(frm, "txLicenseNo").Text = licence
               End Sub)
        Ui.Click(frm, "btn_saveDetail")
    End Sub

    <Fact>
    Public Sub LicenceRowsOfAnItemSaveAndDelete()
        Dim frm = DeclarationWithItems("Gloves")
        Dim ref = Text(frm, "txRefNo")
        SelectItem(frm, "1")
        Ui.ClearMessages()
        SaveLicence(frm, "0994000000001", "LIC-A")
        SaveLicence(frm, "0994000000002", "LIC-B")
        Assert.Equal({"Update Authority Success", "Update Authority Success"}, Ui.Messages)
        ' Two saves with different issuers give two authority rows for item 1.
        Assert.Equal(2, Ui.Db("select * from tblResGoodsAuthority where RefNo = '" & ref & "' and ItemNo = 1").Rows.Count)
        Ui.Click(frm, "btEditAuth")
        Ui.Run(Sub()
                   Dim lv = Ui.Ctl(Of ListView)(frm, "lst_detail")
                   ' The first licence row, LIC-A, is selected, and Button1, confirmed with yes,
                   ' deletes it from the list and from the table.
                   lv.Items(0).Selected = True
                   Ui.Raise(lv, "OnClick", EventArgs.Empty)
               End Sub)
        Ui.AnswerYes()
        Ui.Click(frm, "Button1")
        Assert.Equal({"LIC-B"}, Ui.Run(Function() Ui.Ctl(Of ListView)(frm, "lst_detail").Items.Cast(Of ListViewItem)().Select(Function(i) i.SubItems(4).Text).ToArray()))
        Assert.Equal(1, Ui.Db("select * from tblResGoodsAuthority where RefNo = '" & ref & "' and ItemNo = 1").Rows.Count)
    End Sub

    <Fact>
    Public Sub ValidateAllDetailNamesTheItemWithoutLicence()
        Dim frm = DeclarationWithItems("Gloves", "Masks")
        SelectItem(frm, "1")
        SaveLicence(frm, "0994000000001", "LIC-A")
        Ui.ClearMessages()
        Ui.Click(frm, "btValid")
        ' There must be one message, naming item 2, the only item without a licence, and not item
        ' 1.
        Assert.Single(Ui.Messages)
        Assert.Contains("Item : 2", Ui.Messages(0))
        Assert.DoesNotContain("Item : 1", Ui.Messages(0))
        SelectItem(frm, "2")
        SaveLicence(frm, "0994000000001", "LIC-A")
        Ui.ClearMessages()
        Ui.Click(frm, "btValid")
        ' Once every item has a licence, the check passes.
        Assert.Equal({"Validate Data Detail is Completed"}, Ui.Messages)
    End Sub

    <Fact>
    Public Sub ValidateAllDetailChecksEveryLotOfAnFdaItem()
        Dim frm = AgencyDeclarationWithItems("FDA", "Gloves")
        Dim ref = Text(frm, "txRefNo")
        SelectItem(frm, "1")
        SaveLicence(frm, "0994000000001", "LIC-A")
        ' Lot 1 has no quantity; lot 2, read last, is complete.
        For lot = 1 To 2
            ' Lot 1 gets quantity 0 and lot 2 quantity 1, and seqSort follows the lot number.
            Ui.Db("insert into tblResGoodsProductDetail(RefNo, ItemNo, LotNo, Measurement, MeasurementUnit, Qty, QtyUnit, seqSort, NoLot) values('" & ref & "', 1, 'L" & lot & "', 1, 'KGM', " & (lot - 1) & ", 'C62', " & lot & ", 'N')")
        Next
        Ui.ClearMessages()
        Ui.Click(frm, "btValid")
        ' The message must name lot 1 even though lot 2 is read after it, so a later complete lot
        ' does not hide an earlier missing quantity.
        Assert.Contains("Qty ที่ Item : 1 Lot ลำดับที่ : 1 ", Assert.Single(Ui.Messages))
    End Sub

    ''' <summary>mainscreen's Search with these filters; the references listed.</summary>
    Private Shared Function ListReferences(ByVal screen As Form, ByVal fromDate As Date, ByVal toDate As Date, ByVal ref As String, ByVal inv As String) As String()
        ' All four filters are set and the list is refreshed in one step; column 2 of each listed
        ' row is its reference.
        Return Ui.Run(Function()
                          Ui.Ctl(Of DateTimePicker)(screen, "txt_sdate").Value = fromDate
                          Ui.Ctl(Of DateTimePicker)(screen, "txt_edate").Value = toDate
                          Ui.Ctl(Of TextBox)(screen, "txRef").Text = ref
                          Ui.Ctl(Of TextBox)(screen, "txInv").Text = inv
                          Ui.Ctl(Of Button)(screen, "btn_list").PerformClick()
                          Return Ui.Ctl(Of ListView)(screen, "lsIMHeader").Items.Cast(Of ListViewItem)().Select(Function(i) i.SubItems(2).Text).ToArray()
                      End Function)
    End Function

    <Fact>
    Public Sub MainscreenSearchesByArrivalDateReferenceAndInvoice()
        Dim p1 = NewProfile(), p2 = NewProfile()
        Dim ref1 = Text(SavedDeclaration(p1), "txRefNo"), ref2 = Text(SavedDeclaration(p2), "txRefNo")
        Dim screen = OpenMainscreen()
        ' Both declarations share one arrival date, so only the invoice number tells them apart.
        Assert.Equal({ref2}, ListReferences(screen, New Date(2024, 3, 9), New Date(2024, 3, 9), "", p2.Inv))
        Assert.Equal({ref1}, ListReferences(screen, New Date(2024, 3, 1), New Date(2024, 3, 31), ref1, ""))
        ' A range that starts after the arrival date lists nothing, even with the reference given.
        Assert.Empty(ListReferences(screen, New Date(2024, 3, 10), New Date(2024, 3, 31), ref1, ""))
    End Sub

    <Fact>
    Public Sub MainscreenSearchesByTheChosenGovernment()
        Dim p1 = NewProfile(), p2 = NewProfile()
        Dim ref1 = Text(SavedDeclaration(p1), "txRefNo"), ref2 = Text(SavedDeclaration(p2), "txRefNo")
        Dim screen = OpenMainscreen()
        Dim gov = Ui.Run(Function() Ui.Ctl(Of ComboBox)(screen, "cbGov"))
        Ui.Run(Sub()
                   Ui.Raise(gov, "OnDropDown")
                   ' Agency entries read as code | name.
                   gov.SelectedIndex = gov.FindStringExact(p1.Gov & " | Agency " & p1.Gov)
               End Sub)
        Assert.Equal({ref1}, ListReferences(screen, New Date(2024, 3, 1), New Date(2024, 3, 31), "", ""))
        ' With the government cleared, every government's references are listed.
        Ui.Run(Sub() gov.Text = "")
        ' Only Contains is checked, since other tests' declarations fall in the same date range.
        Assert.Contains(ref2, ListReferences(screen, New Date(2024, 3, 1), New Date(2024, 3, 31), "", ""))
    End Sub

    <Fact>
    Public Sub MainscreenShowsTheItemsAndResponsesOfTheSelectedReference()
        Dim ref = Text(DeclarationWithItems("Gloves", "Masks"), "txRefNo")
        ' A response row for the reference; its Message column is expected in column 7 of the
        ' response list.
        Ui.Db("insert into tblResponse(RefNo, Senddate, rcvdate, Status, InvoiceNo, InvoiceItem, LicenseIssue, Message) values('" & ref & "', '2024-03-10 08:00:00', '2024-03-10 09:30:00', 'A', 'INV', '1', '0994000000001', 'Accepted')")
        Dim screen = OpenMainscreen()
        ListReferences(screen, New Date(2024, 3, 9), New Date(2024, 3, 9), ref, "")
        Ui.Run(Sub()
                   Dim lv = Ui.Ctl(Of ListView)(screen, "lsIMHeader")
                   lv.Items(0).Selected = True
                   Ui.Raise(lv, "OnClick", EventArgs.Empty)
               End Sub)
        ' Column 6 of the detail list holds the Thai description.
        Assert.Equal({"Gloves TH", "Masks TH"}, Ui.Run(Function() Ui.Ctl(Of ListView)(screen, "lstIMDecDetail").Items.Cast(Of ListViewItem)().Select(Function(i) i.SubItems(6).Text).ToArray()))
        Assert.Equal("Accepted", Ui.Run(Function() Ui.Ctl(Of ListView)(screen, "lsIMResponse").Items(0).SubItems(7).Text))
    End Sub

    <Fact>
    Public Sub ResendMarksTheReferenceAndItsItems()
        Dim ref = Text(DeclarationWithItems("Gloves"), "txRefNo")
        Dim screen = OpenMainscreen()
        ListReferences(screen, New Date(2024, 3, 9), New Date(2024, 3, 9), ref, "")
        ' The row is only selected, not clicked, so resend works on the selection.
        Ui.Run(Sub() Ui.Ctl(Of ListView)(screen, "lsIMHeader").Items(0).Selected = True)
        Ui.AnswerYes()
        Ui.ClearMessages()
        Ui.Click(screen, "btn_resend")
        Assert.Equal({"Resend Status Completed"}, Ui.Messages)
        ' Resend sets Status Y on the header and on its detail rows.
        Assert.Equal("Y", Ui.Db("select Status from tblResGoodsControl where RefNo = '" & ref & "'").Rows(0)(0))
        Assert.Equal("Y", Ui.Db("select Status from tblResGoodsDetail where RefNo = '" & ref & "'").Rows(0)(0))
    End Sub

    <Fact>
    Public Sub AddStartsABlankDeclarationThatSavesUnderTheNextNumber()
        ' This profile is made before the one DeclarationWithItems makes, so its own running is
        ' still 41 and the new header gets 42 under its carrier.
        Dim p = NewProfile()
        Dim frm = DeclarationWithItems("Gloves")
        ClickOnTab(frm, 0, "btAdd")
        ' Add empties the reference and the item list.
        Assert.Equal("", Text(frm, "txRefNo"))
        Assert.Equal(0, Ui.Run(Function() Ui.Ctl(Of ListView)(frm, "lvInvDet").Items.Count))
        FillHeader(frm, p)
        Ui.ClearMessages()
        Ui.Click(frm, "btSave")
        Assert.Equal({"Save Control Completed"}, Ui.Messages)
        Assert.Equal(p.Carrier & "000000042", Text(frm, "txRefNo"))
    End Sub

    <Fact>
    Public Sub CopyRefCopiesTheHeaderItemsAndLicencesToTheNextNumber()
        Dim frm = DeclarationWithItems("Gloves", "Masks")
        Dim ref = Text(frm, "txRefNo")
        SelectItem(frm, "2")
        SaveLicence(frm, "0994000000001", "LIC-A")
        ' The copy takes the same carrier's next number: the first four characters (Z and three
        ' counter digits), then 43, as the original used 42.
        Dim newRef = ref.Substring(0, 4) & "000000043"
        Ui.ClearMessages()
        ClickOnTab(frm, 0, "btRef")
        Assert.Equal({"Copy Data To Reference No. : " & newRef & " Completed"}, Ui.Messages)
        Assert.Equal(newRef, Text(frm, "txRefNo"))
        Assert.Equal({"1:Gloves", "2:Masks"}, ItemNos(frm))
        Assert.Equal(Ui.Db("select INVNO from tblResGoodsControl where RefNo = '" & ref & "'").Rows(0)(0), Ui.Db("select INVNO from tblResGoodsControl where RefNo = '" & newRef & "'").Rows(0)(0))
        ' Licences are copied along with their items.
        Assert.Equal("LIC-A", Ui.Db("select LicenseNo from tblResGoodsAuthority where RefNo = '" & newRef & "' and ItemNo = 2").Rows(0)(0))
    End Sub

    ''' <summary>Opens a combo's list, picks the entry that starts with the text, and leaves the combo.</summary>
    Private Shared Sub Pick(ByVal frm As Form, ByVal name As String, ByVal entry As String)
        Ui.Run(Sub()
                   Dim cb = Ui.Ctl(Of ComboBox)(frm, name)
                   Ui.Raise(cb, "OnDropDown", EventArgs.Empty)
                   ' First throws when no entry starts with the text; SelectionChangeCommitted,
                   ' Leave and LostFocus are all raised, so whichever of them the combo reacts to
                   ' fills its name box.
                   cb.SelectedIndex = Enumerable.Range(0, cb.Items.Count).First(Function(i) cb.GetItemText(cb.Items(i)).StartsWith(entry))
                   Ui.Raise(cb, "OnSelectionChangeCommitted", EventArgs.Empty)
                   Ui.Raise(cb, "OnLeave", EventArgs.Empty)
                   Ui.Raise(cb, "OnLostFocus", EventArgs.Empty)
               End Sub)
    End Sub

    <Fact>
    Public Sub HeaderLookupsTurnPickedCodesIntoNames()
        Dim p = NewProfile()
        ' Office, requesting factory and informant rows tied to this test's agency and tax number.
        Ui.Db("insert into tblCtrlAgentPort(GOVCode, Portcode, FName) values('" & p.Gov & "', 'CO1', 'Office One')")
        Ui.Db("insert into tblReqFactName(GOVCode, ReqFactName) values('" & p.Gov & "', 'Factory " & p.Gov & "')")
        Ui.Db("insert into tblPersonal(PersonalID, PersonalName, FlagInform) values('" & p.Tax & "', 'Inform " & p.Gov & "', 'Y')")
        Dim frm = NewDeclaration()
        Pick(frm, "cbGov", p.Gov & " |")
        Pick(frm, "cbCtrlOfficeCode", "CO1 |")
        Pick(frm, "cbLicenseType", "1 |")
        Pick(frm, "cbPurchaseCountry", "JP |")
        Pick(frm, "cbLoading", "THBK |")
        Pick(frm, "txReqFactName", "Factory " & p.Gov)
        Pick(frm, "txInformName", "Inform " & p.Gov)
        ' Picking fills each code's name box; the informant, picked by name, fills txInformId with
        ' its PersonalID, which here is the profile's tax number.
        Assert.Equal({p.Gov, "Agency " & p.Gov, "CO1", "Office One", "1", "Import", "JP", "Japan", "THBK", "Bangkok Port", "Factory " & p.Gov, p.Tax},
                     {"cbGov", "txGov", "cbCtrlOfficeCode", "txCtrlOfficeCode", "cbLicenseType", "txLicenseType", "cbPurchaseCountry", "txPurchaseCountry", "cbLoading", "txLoading", "txReqFactName", "txInformId"}.Select(Function(n) Text(frm, n)).ToArray())
        Ui.ClearMessages()
        Ui.Run(Sub()
                   Dim cb = Ui.Ctl(Of ComboBox)(frm, "cbDestinationCountry")
                   cb.Text = "QQ"
                   Ui.Raise(cb, "OnLeave", EventArgs.Empty)
               End Sub)
        ' A country code that is not in tblCountry gives a message when the box is left.
        Assert.Equal({"ไม่พบประเทศนี้ในระบบกรุณาป้อนใหม่"}, Ui.Messages)
    End Sub

    <Fact>
    Public Sub ItemLookupsFillProductTariffLocationAndBahtAmount()
        Dim p = NewProfile()
        Dim k = p.Carrier
        Ui.Db("insert into tblProduct(TaxNo, ProductID, DescTH, DescEN, BrandName, TariffCode, StatisticalCode) values('" & p.Tax & "', 'A" & k & "', 'Caps TH', 'Caps', 'TOP', '65050000', '000')")
        Ui.Db("insert into tblProduct(TaxNo, ProductID, DescTH, DescEN, BrandName, TariffCode, StatisticalCode) values('" & p.Tax & "', 'P" & k & "', 'Gloves TH', 'Nitrile gloves', 'SAFE', '40151900', '001')")
        ' The tariff table is read through the second connection string, StrEzyConn.
        Ui.Db("insert into REFTRS(TAR_CL, TAR_ST, THAIDESCR, ENGDESCR) values('9" & k & "123', '002', 'Tariff TH', 'Tariff " & k & "')", RestrictedGoodsPermit.modGParam.StrEzyConn)
        Ui.Db("insert into tblLocationGoods(LocationCode, LocationName, Adress, Province) values('L" & k & "', 'Warehouse " & k & "', '1 Port Rd', 'Bangkok')")
        ' JPZ is priced per 100 units at 30.5 baht; the row is inserted once and then kept.
        Ui.Db("insert into tblCurrency(CurrencyCountryCode, BaseCurrency, BathCurrency, StartDate, EndDate) select 'JPZ', 100, 30.5, '2024-01-01', '2024-12-31' where not exists (select 1 from tblCurrency where CurrencyCountryCode = 'JPZ')")
        Dim frm = SavedDeclaration(p)
        Ui.Run(Sub() Ui.Ctl(Of TabControl)(frm, "TabCDetail").SelectedIndex = 1)
        ' Picking product P plus the carrier fills the brand and the English description from
        ' tblProduct.
        Pick(frm, "cbProduct", "P" & k)
        Assert.Equal({"SAFE", "Nitrile gloves"}, {Text(frm, "txBrand_Inv"), Text(frm, "txtGoodsDescriptionEnglish_Inv")})
        Ui.OnDialog("select_tariff", Sub(f)
                                      ' Searching by 9 plus the carrier, for example 9Z438, finds
                                      ' the tariff inserted above.
                                      Ui.Ctl(Of TextBox)(f, "txtTarrCode").Text = "9" & k
                                      Ui.Ctl(Of TextBox)(f, "txtDESCR").Text = ""
                                      Ui.Ctl(Of Button)(f, "btnSearch").PerformClick()
                                      Ui.Ctl(Of ListView)(f, "lst_tariff").Items(0).Selected = True
                                      Ui.Ctl(Of Button)(f, "btn_ok").PerformClick()
                                  End Sub)
        Ui.Click(frm, "bttariff")
        Assert.Equal({"9" & k & "123", "002"}, {Text(frm, "txTariff_Inv"), Text(frm, "txStatCode_Inv")})
        Ui.OnDialog("Master_GoodsLocation", Sub(f)
                                             Dim lv = Ui.Ctl(Of ListView)(f, "lst_Customer")
                                             lv.Items.Cast(Of ListViewItem)().First(Function(i) i.SubItems.Cast(Of ListViewItem.ListViewSubItem)().Any(Function(x) x.Text = "L" & k)).Selected = True
                                             Ui.Raise(lv, "OnClick", EventArgs.Empty)
                                             Ui.Ctl(Of Button)(f, "btn_select").PerformClick()
                                         End Sub)
        Ui.Click(frm, "btLocation")
        ' The picked location fills the code, the name and the province.
        Assert.Equal({"L" & k, "Warehouse " & k, "Bangkok"}, {Text(frm, "txLocattionCode_Inv"), Text(frm, "txLocationName_Inv"), Text(frm, "txt_province")})
        Pick(frm, "cbCurr_Inv", "JPZ |")
        Ui.Run(Sub()
                   Dim fob = Ui.Ctl(Of TextBox)(frm, "txFOBForeign_Inv")
                   fob.Text = "200"
                   Ui.Raise(fob, "OnLostFocus", EventArgs.Empty)
               End Sub)
        ' 200 JPZ at 30.5 baht per 100 gives 200 × 30.5 / 100 = 61, shown with two decimals once
        ' the FOB box loses focus.
        Assert.Equal({"JPZ", "61.00"}, {Text(frm, "cbCurr_Inv").Trim(), Text(frm, "txFOBBath_Inv")})
    End Sub

    <Fact>
    Public Sub FdaItemLotsAreEnteredInEntryProductDetail()
        Dim frm = AgencyDeclarationWithItems("FDA", "Gloves")
        SelectItem(frm, "1")
        Ui.ClearMessages()
        Ui.OnDialog("Entry_ProductDetail", Sub(f)
                                            Ui.Ctl(Of Button)(f, "btn_addH").PerformClick()
                                            Ui.Ctl(Of TextBox)(f, "txLicenseNo").Text = "LOT1"
                                            Ui.Ctl(Of TextBox)(f, "txMesure").Text = "2.5"
                                            Ui.Ctl(Of ComboBox)(f, "txMUnit").Text = "KGM"
                                            Ui.Ctl(Of TextBox)(f, "txQty").Text = "10"
                                            Ui.Ctl(Of ComboBox)(f, "txQUnit").Text = "PCE"
                                            ' With the expiry box checked, the lot is stored with
                                            ' the far-future expiry value asserted below.
                                            Ui.Ctl(Of CheckBox)(f, "chkExpire").Checked = True
                                            Ui.Ctl(Of Button)(f, "btn_saveDetail").PerformClick()
                                            Ui.Ctl(Of Button)(f, "btn_close").PerformClick()
                                        End Sub)
        ClickOnTab(frm, 1, "btFDA")
        Assert.Equal({"Update Success"}, Ui.Messages)
        ' The item's lot count box reads 1 after the single lot is saved.
        Assert.Equal("1", Text(frm, "txPD_cnt"))
        Dim lot = Ui.Db("select * from tblResGoodsProductDetail where RefNo = '" & Text(frm, "txRefNo") & "' and ItemNo = 1").Rows(0)
        Assert.Equal({"LOT1", "99991231", "1"}, {lot("LotNo"), lot("ExpiryDate"), lot("seqSort").ToString()})
    End Sub

    <Fact>
    Public Sub OaepItemSourcesAreEnteredInEntrySource()
        Dim frm = AgencyDeclarationWithItems("OAEP", "Cobalt")
        SelectItem(frm, "1")
        Ui.ClearMessages()
        Ui.OnDialog("Entry_Source", Sub(f)
                                     Ui.Ctl(Of TextBox)(f, "txLicenseNo").Text = "SRC-1"
                                     Ui.Ctl(Of TextBox)(f, "txSRef").Text = "S1"
                                     Ui.Ctl(Of TextBox)(f, "txName").Text = "Cobalt-60"
                                     Ui.Ctl(Of TextBox)(f, "txQty").Text = "3"
                                     Ui.Ctl(Of TextBox)(f, "txUnit").Text = "GBQ"
                                     Ui.Ctl(Of Button)(f, "btn_saveDetail").PerformClick()
                                     Ui.Ctl(Of Button)(f, "btn_close").PerformClick()
                                 End Sub)
        ClickOnTab(frm, 1, "btSource")
        Assert.Equal({"Update Success"}, Ui.Messages)
        Assert.Equal("1", Text(frm, "txSD_cnt"))
        ' The txName box is stored as MaterialName.
        Assert.Equal("Cobalt-60", Ui.Db("select MaterialName from tblResGoodsSource where RefNo = '" & Text(frm, "txRefNo") & "' and ItemNo = 1 and LicenseNo = 'SRC-1'").Rows(0)(0))
    End Sub

    <Fact>
    Public Sub AutoAddProductDetailGivesItemsWithoutLotsANoLotRow()
        Dim frm = DeclarationWithItems("Gloves", "Masks")
        Dim listed As Integer = 0
        Ui.OnDialog("frmUpdateSDetail", Sub(f)
                                         ' Both items lack lots, so both are expected to be listed
                                         ' as checked.
                                         listed = Ui.Ctl(Of ListView)(f, "lsUpdate").CheckedItems.Count
                                         Ui.Ctl(Of Button)(f, "btUpdate").PerformClick()
                                         Ui.Ctl(Of Button)(f, "Button2").PerformClick()
                                     End Sub)
        ClickOnTab(frm, 1, "btUpPD")
        Assert.Equal(2, listed)
        Dim lots = Ui.Db("select * from tblResGoodsProductDetail where RefNo = '" & Text(frm, "txRefNo") & "' order by ItemNo")
        ' Each item gets one lot, N/A, flagged NoLot Y, with the invoice date as yyyyMMdd for its
        ' manufacture date and the item weight, 2.5 KGM, as its measurement; 0.### prints the
        ' measurement without trailing zeros.
        Assert.Equal({"N/A:Y:20240305:2.5:KGM", "N/A:Y:20240305:2.5:KGM"}, lots.Rows.Cast(Of DataRow)().Select(Function(r) r("LotNo") & ":" & r("NoLot") & ":" & r("ManufactureDate") & ":" & CDec(r("Measurement")).ToString("0.###") & ":" & r("MeasurementUnit")).ToArray())
        ' The auto insert logs the number of rows it added.
        Assert.Equal(1, Ui.Db("select * from tblActivityLog where REFNO = '" & Text(frm, "txRefNo") & "' and DESCRIPT = 'Auto Insert Product Detail Success : 2 Record'").Rows.Count)
    End Sub

    <Fact>
    Public Sub ChangeLogListsTheReferencesActivity()
        Dim frm = DeclarationWithItems("Gloves")
        Dim log As String() = Nothing
        Ui.OnDialog("frmChangeData", Sub(f)
                                      log = Ui.Ctl(Of ListView)(f, "lsData").Items.Cast(Of ListViewItem)().Select(Function(i) i.SubItems(1).Text).ToArray()
                                      Ui.Ctl(Of Button)(f, "btClose").PerformClick()
                                  End Sub)
        ClickOnTab(frm, 1, "btLog")
        ' The log lists the activity in order: the header save, then the item save.
        Assert.Equal({"Create Header", "Insert Detail"}, log)
    End Sub

    <Fact>
    Public Sub PrintExportAndImportOpenTheirScreens()
        Dim frm = AgencyDeclarationWithItems("FDA", "Gloves")
        Dim opened As New List(Of String)
        Ui.OnDialog("Frm_ImportReport", Sub(f)
                                         opened.Add(f.Name)
                                         f.Close()
                                     End Sub)
        ' Export opens Frm_ImportReport and Import opens Import_Detail, and each is answered by
        ' closing it.
        ClickOnTab(frm, 0, "btExport")
        Ui.OnDialog("Import_Detail", Sub(f)
                                      opened.Add(f.Name)
                                      f.Close()
                                  End Sub)
        ClickOnTab(frm, 1, "btImport")
        ClickOnTab(frm, 0, "btPrint")
        Ui.Run(Sub()
                   ' Print's Frm_Report is looked up among Application.OpenForms and closed here.
                   Dim report = Application.OpenForms.Cast(Of Form)().First(Function(f) f.Name = "Frm_Report")
                   opened.Add(report.Name)
                   report.Close()
               End Sub)
        Assert.Equal({"Frm_ImportReport", "Import_Detail", "Frm_Report"}, opened)
    End Sub

    <Fact>
    Public Sub CloseGoesBackToMainscreen()
        Dim frm = NewDeclaration()
        ClickOnTab(frm, 0, "btClose")
        ' Only mainscreen may remain visible among the child forms.
        Assert.Equal({"mainscreen"}, Ui.Run(Function() Ui.Start().MdiChildren.Where(Function(f) f.Visible).Select(Function(f) f.Name).ToArray()))
    End Sub

    <Fact>
    Public Sub CopyRefOfAnFdaDeclarationCopiesTheLots()
        Dim frm = AgencyDeclarationWithItems("FDA", "Gloves")
        Dim ref = Text(frm, "txRefNo")
        SelectItem(frm, "1")
        SaveLicence(frm, "0994000000001", "LIC-A")
        Ui.OnDialog("frmUpdateSDetail", Sub(f)
                                         Ui.Ctl(Of Button)(f, "btUpdate").PerformClick()
                                         Ui.Ctl(Of Button)(f, "Button2").PerformClick()
                                     End Sub)
        ClickOnTab(frm, 1, "btUpPD")
        ClickOnTab(frm, 0, "btRef")
        Dim newRef = Text(frm, "txRefNo")
        Assert.NotEqual(ref, newRef)
        ' The copied reference gets the auto-added N/A lot of item 1.
        Assert.Equal("N/A", Ui.Db("select LotNo from tblResGoodsProductDetail where RefNo = '" & newRef & "' and ItemNo = 1").Rows(0)(0))
    End Sub

    <Fact>
    Public Sub MoveItemTakesItsOaepSourcesAlong()
        Dim frm = AgencyDeclarationWithItems("OAEP", "Cobalt", "Cesium")
        SelectItem(frm, "2")
        Ui.OnDialog("Entry_Source", Sub(f)
                                     Ui.Ctl(Of TextBox)(f, "txLicenseNo").Text = "SRC-CS"
                                     Ui.Ctl(Of TextBox)(f, "txSRef").Text = "S2"
                                     Ui.Ctl(Of Button)(f, "btn_saveDetail").PerformClick()
                                     Ui.Ctl(Of Button)(f, "btn_close").PerformClick()
                                 End Sub)
        ClickOnTab(frm, 1, "btSource")
        SelectItem(frm, "2")
        InsertAt(frm, "1")
        Assert.Equal({"1:Cesium", "2:Cobalt"}, ItemNos(frm))
        ' Moving Cesium from 2 to 1 moves its source, SRC-CS, to item 1 as well.
        Assert.Equal(1, CInt(Ui.Db("select ItemNo from tblResGoodsSource where RefNo = '" & Text(frm, "txRefNo") & "' and LicenseNo = 'SRC-CS'").Rows(0)(0)))
    End Sub

End Class
