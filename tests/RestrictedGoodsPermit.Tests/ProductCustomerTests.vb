Imports RestrictedGoodsPermit.modGParam

''' <summary>Master_Product, Master_Customer and Master_GoodsLocation, opened from MainMenu.</summary>
Public Class ProductCustomerTests
    Implements IDisposable

    ''' <summary>Leaves no message of these tests for the next test to see.</summary>
    Public Sub Dispose() Implements IDisposable.Dispose
        ' Runs after each test, so a test that fails before closing its form still leaves the
        ' message list empty for the next test.
        Ui.ClearMessages()
    End Sub

    ''' <summary>
    ''' Appends the clock time down to milliseconds, so prefix "PR" at 14:03:07.123 gives
    ''' "PR140307123". Each run then writes codes that earlier runs did not leave in the tables, and
    ''' a two-letter prefix always gives eleven characters.
    ''' </summary>
    Private Shared Function Key(ByVal prefix As String) As String
        Return prefix & DateTime.Now.ToString("HHmmssfff")
    End Function

    ''' <summary>
    ''' The product, customer and goods-location screens all name their list lst_Customer. The
    ''' product code is read from column 2, while customer and location codes are read from column
    ''' 1.
    ''' </summary>
    Private Shared Function ListTexts(ByVal frm As Form, ByVal col As Integer) As List(Of String)
        Return Ui.Run(Function() Ui.Ctl(Of ListView)(frm, "lst_Customer").Items.Cast(Of ListViewItem)().Select(Function(i) i.SubItems(col).Text).ToList())
    End Function

    ''' <summary>Selects the list row whose column col reads text, as a click on it does.</summary>
    Private Shared Sub ClickRow(ByVal frm As Form, ByVal col As Integer, ByVal text As String)
        Ui.Run(Sub()
                   Dim lst = Ui.Ctl(Of ListView)(frm, "lst_Customer")
                   ' Clearing the selection first leaves exactly one selected item, so the click
                   ' handler works on this row only.
                   lst.SelectedItems.Clear()
                   ' First throws when no row reads text, which fails the test at this point
                   ' rather than on a later field check.
                   lst.Items.Cast(Of ListViewItem)().First(Function(i) i.SubItems(col).Text = text).Selected = True
                   ' OnClick is protected, so it is called through reflection to raise Click as a
                   ' mouse click would. The tests then read the fields the screen filled from this
                   ' row.
                   lst.GetType().GetMethod("OnClick", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).Invoke(lst, New Object() {EventArgs.Empty})
               End Sub)
    End Sub

    ''' <summary>Brings forward the tab page that holds the control, as a user does before clicking it.</summary>
    Friend Shared Sub ShowTabOf(ByVal frm As Form, ByVal name As String)
        Ui.Run(Sub()
                   Dim c As Control = Ui.Ctl(Of Control)(frm, name)
                   ' Walks from the control up through its parents and selects every enclosing
                   ' TabPage on its TabControl, so a control inside nested tabs is brought forward
                   ' at each level.
                   Do While c IsNot Nothing
                       If TypeOf c Is TabPage Then CType(c.Parent, TabControl).SelectedTab = CType(c, TabPage)
                       c = c.Parent
                   Loop
               End Sub)
    End Sub

    ''' <summary>
    ''' A declaration header put in the table and opened from mainscreen's list as a user does
    ''' (double-click). itemSql puts its items in first. The agency must be in tblGOVTax, or the form
    ''' stops loading the declaration at that lookup.
    ''' </summary>
    Friend Shared Function OpenDeclaration(ByVal refNo As String, ByVal invNo As String, ByVal invDate As String, Optional ByVal taxNo As String = "0105555000123", Optional ByVal itemSql As String = Nothing, Optional ByVal gov As String = "FDA") As Form
        ' Items go in before the header row, so they are already present when the declaration is
        ' opened.
        If itemSql IsNot Nothing Then Ui.Db(itemSql)
        ' The agency row is added only when no tblGOVTax row has that SName, so repeated calls
        ' with the same gov add no duplicates.
        If Ui.Db("select * from tblGOVTax where SName = '" & gov & "'").Rows.Count = 0 Then Ui.Db("insert into tblGOVTax(TaxID, SName, FNameTH) values('0994000158378', '" & gov & "', 'Agency " & gov & "')")
        ' The header uses invDate as its ArrivalDate too. Status 'N' is the value the mainscreen
        ' list is expected to show for this reference.
        Ui.Db("insert into tblResGoodsControl(RefNo, INVNO, INVDate, CompanyTaxNo, CompanyName, GOVCode, LicenseType, Status, ArrivalDate) values('" & refNo & "', '" & invNo & "', '" & invDate & "', '" & taxNo & "', 'Decl Co', '" & gov & "', '1', 'N', '" & invDate & "')")
        Dim main = Ui.Start()
        Return Ui.Run(Function()
                          ' All child forms are closed first, so after the menu click
                          ' MdiChildren.Single finds only the mainscreen.
                          main.CloseAllChildForm()
                          main.mnuMainscreen.PerformClick()
                          Dim lst = Ui.Ctl(Of ListView)(main.MdiChildren.Single(), "lsIMHeader")
                          ' Column 2 of lsIMHeader holds the RefNo. First throws if the new header
                          ' is not listed.
                          lst.Items.Cast(Of ListViewItem)().First(Function(i) i.SubItems(2).Text = refNo).Selected = True
                          lst.GetType().GetMethod("OnDoubleClick", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).Invoke(lst, New Object() {EventArgs.Empty})
                          ' Single fails if the double-click opened no frmDeclEX or opened more
                          ' than one.
                          Return main.MdiChildren.Single(Function(f) f.GetType().Name = "frmDeclEX")
                      End Function)
    End Function

    <Fact>
    Public Sub ProductAddSaveUpdateDelete()
        ' The tax number is built from the code, so the key pair (ProductID, TaxNo) is new on
        ' every run.
        Dim code = Key("PR"), tax = "0105" & code
        Dim frm = Ui.OpenScreen("Master_Product")
        Ui.Click(frm, "btn_add")
        Ui.SetText(frm, New Dictionary(Of String, String) From {{"txt_taxno", tax}, {"txt_code", code}, {"txtGoodsDescriptionThai_Inv", "สินค้า"}, {"txtGoodsDescriptionEnglish_Inv", "Goods one"}, {"txBrand_Inv", "BR"}})
        ' Messages are cleared right before the save, so the check that follows sees only what the
        ' save reported.
        Ui.ClearMessages()
        Ui.Click(frm, "btn_save")
        Assert.Equal({"Update Success"}, Ui.Messages.ToArray())
        ' The stored row is checked by both ProductID and TaxNo, the two values typed on the form.
        Assert.Equal("Goods one", Ui.Db("select DescEN from tblProduct where ProductID = '" & code & "' and TaxNo = '" & tax & "'").Rows(0)(0))
        Assert.Contains(code, ListTexts(frm, 2))

        ' Only the English description changes. The second save must update the same row, and the
        ' check below reads that row by ProductID alone.
        Ui.SetText(frm, New Dictionary(Of String, String) From {{"txtGoodsDescriptionEnglish_Inv", "Goods two"}})
        Ui.ClearMessages()
        Ui.Click(frm, "btn_save")
        Assert.Equal({"Update Success"}, Ui.Messages.ToArray())
        Assert.Equal("Goods two", Ui.Db("select DescEN from tblProduct where ProductID = '" & code & "'").Rows(0)(0))

        Ui.ClearMessages()
        ' AnswerYes is set before btn_del, so any question the delete asks is answered yes.
        Ui.AnswerYes()
        Ui.Click(frm, "btn_del")
        Assert.Equal({"Delete Success"}, Ui.Messages.ToArray())
        Assert.Equal(0, Ui.Db("select * from tblProduct where ProductID = '" & code & "'").Rows.Count)
        ' The list is checked after the delete, which shows the screen refreshes it as well as the
        ' table.
        Assert.DoesNotContain(code, ListTexts(frm, 2))
        Ui.Run(Sub() frm.Close())
    End Sub

    <Fact>
    Public Sub ProductSearchAndShow()
        Dim code = Key("PS"), tax = "0106" & code
        ' The product is seeded straight into the table, so this test checks search and display
        ' without going through the save path.
        Ui.Db("insert into tblProduct(TaxNo, ProductID, DescTH, DescEN, TariffCode, LicenseNo) values('" & tax & "', '" & code & "', 'ไทย', 'Searched goods', '300490', 'LIC-" & code & "')")
        Dim frm = Ui.OpenScreen("Master_Product")
        Ui.SetText(frm, New Dictionary(Of String, String) From {{"txt_carCode", code}})
        Ui.Click(frm, "btn_list")
        ' Exactly one row is expected, because the filter code is unique to this run.
        Assert.Equal({code}, ListTexts(frm, 2).ToArray())
        ClickRow(frm, 2, code)
        Assert.Equal("Searched goods", Ui.Run(Function() Ui.Ctl(Of TextBox)(frm, "txtGoodsDescriptionEnglish_Inv").Text))
        Assert.Equal("LIC-" & code, Ui.Run(Function() Ui.Ctl(Of TextBox)(frm, "txLicenseNo").Text))
        Ui.Run(Sub() frm.Close())
    End Sub

    <Fact>
    Public Sub ProductTariffAndLicencePickersFillTheFields()
        ' The tariff is the timestamp digits left-padded with zeros to 12 characters, e.g.
        ' "PT140307123" gives "000140307123".
        Dim code = Key("PT"), tax = "0107" & code, tariff = code.Substring(2).PadLeft(12, "0"c)
        ' REFTRS is written through StrEzyConn, a separate connection from the one the other
        ' inserts use.
        Ui.Db("insert into REFTRS(TAR_CL, TAR_ST, THAIDESCR, ENGDESCR) values('" & tariff & "', '099', 'ยา', 'Medicine " & code & "')", StrEzyConn)
        ' The authority row carries the same TaxNo that is typed below, and the picker's first row
        ' is then taken as this row.
        Ui.Db("insert into tblAuthority(GOVCode, LicenseIssue, LicenseNo, TaxNo) values('FDA', '0994000158378', 'L-" & code & "', '" & tax & "')")
        Dim frm = Ui.OpenScreen("Master_Product")
        Ui.Click(frm, "btn_add")
        Ui.SetText(frm, New Dictionary(Of String, String) From {{"txt_taxno", tax}})
        ' The dialog handler is registered before the click that opens select_tariff.
        Ui.OnDialog("select_tariff", Sub(f)
                                         ' The code box is emptied so the search runs on the
                                         ' unique description alone, and Items(0) is then the
                                         ' seeded tariff.
                                         Ui.Ctl(Of TextBox)(f, "txtTarrCode").Text = ""
                                         Ui.Ctl(Of TextBox)(f, "txtDESCR").Text = "Medicine " & code
                                         Ui.Ctl(Of Button)(f, "btnSearch").PerformClick()
                                         Ui.Ctl(Of ListView)(f, "lst_tariff").Items(0).Selected = True
                                         Ui.Ctl(Of Button)(f, "btn_ok").PerformClick()
                                     End Sub)
        Ui.Click(frm, "bttariff")
        Ui.OnDialog("Search_Authority", Sub(f)
                                            Ui.Ctl(Of ListView)(f, "lst_Customer").Items(0).Selected = True
                                            Ui.Ctl(Of Button)(f, "btOk").PerformClick()
                                        End Sub)
        Ui.Click(frm, "btAut")
        ' The two pickers must fill the tariff, the stat code from TAR_ST, the issuer and the
        ' licence number.
        Assert.Equal({tariff, "099", "0994000158378", "L-" & code},
                     Ui.Run(Function() {"txTariff_Inv", "txStatCode_Inv", "txIssue", "txLicenseNo"}.Select(Function(n) Ui.Ctl(Of Control)(frm, n).Text).ToArray()))
        Ui.Run(Sub() frm.Close())
    End Sub

    <Fact>
    Public Sub SaveWithTheCodeLeftEmptyGivesItsMessage()
        ' The same check runs on all three screens, reopening and closing each one in turn.
        For Each screen In {"Master_Product", "Master_Customer", "Master_GoodsLocation"}
            Dim frm = Ui.OpenScreen(screen)
            Ui.Click(frm, "btn_add")
            ' Only the name is filled (both descriptions on the product screen), so the code is
            ' the one required field left empty.
            Ui.SetText(frm, New Dictionary(Of String, String) From {{If(screen = "Master_Product", "txtGoodsDescriptionThai_Inv", "txt_name"), "Name"}})
            If screen = "Master_Product" Then Ui.SetText(frm, New Dictionary(Of String, String) From {{"txtGoodsDescriptionEnglish_Inv", "Name"}})
            Ui.ClearMessages()
            Ui.Click(frm, "btn_save")
            Assert.Single(Ui.Messages)
            ' The spaces around "Code" keep the match to the word itself inside the single
            ' message.
            Assert.Contains(" Code ", Ui.Messages(0))
            Ui.Run(Sub() frm.Close())
        Next
    End Sub

    <Fact>
    Public Sub CustomerAddSaveUpdateDelete()
        Dim code = Key("CU")
        Dim frm = Ui.OpenScreen("Master_Customer")
        Ui.Click(frm, "btn_add")
        ' The tax number reuses the timestamp digits, e.g. "CU140307123" gives "0105140307123".
        Ui.SetText(frm, New Dictionary(Of String, String) From {{"txt_code", code}, {"txt_name", "บริษัท " & code}, {"txt_taxno", "0105" & code.Substring(2)}, {"txt_branch", "000000"}})
        Ui.ClearMessages()
        Ui.Click(frm, "btn_save")
        Assert.Equal({"Update Success"}, Ui.Messages.ToArray())
        Assert.Equal("บริษัท " & code, Ui.Db("select CustomerName from tblCustomer where CustomerCode = '" & code & "'").Rows(0)(0))
        Assert.Contains(code, ListTexts(frm, 1))

        ' The row is selected before the edit, so the save works on the stored customer that the
        ' list shows.
        ClickRow(frm, 1, code)
        Ui.SetText(frm, New Dictionary(Of String, String) From {{"txt_address", "1 Road"}})
        Ui.ClearMessages()
        Ui.Click(frm, "btn_save")
        Assert.Equal({"Update Success"}, Ui.Messages.ToArray())
        ' The address column is spelt Adress in tblCustomer.
        Assert.Equal("1 Road", Ui.Db("select Adress from tblCustomer where CustomerCode = '" & code & "'").Rows(0)(0))

        ' The row is selected again before deleting. Unlike the product test, no AnswerYes is set
        ' before btn_del here.
        ClickRow(frm, 1, code)
        Ui.ClearMessages()
        Ui.Click(frm, "btn_del")
        Assert.Equal({"Delete Success"}, Ui.Messages.ToArray())
        Assert.Equal(0, Ui.Db("select * from tblCustomer where CustomerCode = '" & code & "'").Rows.Count)
        Ui.Run(Sub() frm.Close())
    End Sub

    <Fact>
    Public Sub CustomerSearchAndShow()
        Dim code = Key("CS")
        Ui.Db("insert into tblCustomer(CustomerCode, CustomerName, Adress, Company_tax_no) values('" & code & "', 'Found " & code & "', '9 Lane', '0999" & code.Substring(2) & "')")
        Dim frm = Ui.OpenScreen("Master_Customer")
        ' The search here is by name, not by code.
        Ui.SetText(frm, New Dictionary(Of String, String) From {{"txt_carName", "Found " & code}})
        Ui.Click(frm, "btn_list")
        Assert.Equal({code}, ListTexts(frm, 1).ToArray())
        ClickRow(frm, 1, code)
        ' The click must copy the code, address and tax number from the stored row into the form.
        Assert.Equal({code, "9 Lane", "0999" & code.Substring(2)},
                     Ui.Run(Function() {"txt_code", "txt_address", "txt_taxno"}.Select(Function(n) Ui.Ctl(Of Control)(frm, n).Text).ToArray()))
        Ui.Run(Sub() frm.Close())
    End Sub

    <Fact>
    Public Sub GoodsLocationAddSaveUpdateDelete()
        Dim code = Key("GL")
        Dim frm = Ui.OpenScreen("Master_GoodsLocation")
        Ui.Click(frm, "btn_add")
        Ui.SetText(frm, New Dictionary(Of String, String) From {{"txt_code", code}, {"txt_name", "คลัง " & code}, {"txt_Tel", "021234567"}})
        Ui.ClearMessages()
        Ui.Click(frm, "btn_save")
        Assert.Equal({"Update Success"}, Ui.Messages.ToArray())
        ' Tel is checked, so the save is shown to store more than the key and the name.
        Assert.Equal("021234567", Ui.Db("select Tel from tblLocationGoods where LocationCode = '" & code & "'").Rows(0)(0))

        ClickRow(frm, 1, code)
        Ui.SetText(frm, New Dictionary(Of String, String) From {{"txt_province", "Bangkok"}})
        Ui.ClearMessages()
        Ui.Click(frm, "btn_save")
        Assert.Equal({"Update Success"}, Ui.Messages.ToArray())
        Assert.Equal("Bangkok", Ui.Db("select Province from tblLocationGoods where LocationCode = '" & code & "'").Rows(0)(0))

        ClickRow(frm, 1, code)
        Ui.ClearMessages()
        Ui.Click(frm, "btn_del")
        Assert.Equal({"Delete Success"}, Ui.Messages.ToArray())
        Assert.Equal(0, Ui.Db("select * from tblLocationGoods where LocationCode = '" & code & "'").Rows.Count)
        Ui.Run(Sub() frm.Close())
    End Sub

    <Fact>
    Public Sub GoodsLocationSearchShowAndPickForADeclaration()
        ' Substring(0, 11) keeps the whole 11-character key for a two-letter prefix. That key is
        ' used as the declaration's RefNo as well as the location code.
        Dim code = Key("GP").Substring(0, 11)
        Ui.Db("insert into tblLocationGoods(LocationCode, LocationName, Adress, PostCode, Fax) values('" & code & "', 'Picked " & code & "', '5 Soi', '10110', '029999999')")
        ' The agency OAEP is used, and OpenDeclaration adds it to tblGOVTax if it is missing.
        Dim decl = OpenDeclaration(code, "INV-" & code, "2026-03-05", gov:="OAEP")
        ' Inside the declaration, Master_GoodsLocation opens as a picker. The handler searches by
        ' code, selects and clicks the single row, and then returns it with btn_select.
        Ui.OnDialog("Master_GoodsLocation", Sub(f)
                                                Ui.Ctl(Of TextBox)(f, "txt_carCode").Text = code
                                                Ui.Ctl(Of Button)(f, "btn_list").PerformClick()
                                                Dim lst = Ui.Ctl(Of ListView)(f, "lst_Customer")
                                                lst.Items(0).Selected = True
                                                lst.GetType().GetMethod("OnClick", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).Invoke(lst, New Object() {EventArgs.Empty})
                                                Ui.Ctl(Of Button)(f, "btn_select").PerformClick()
                                            End Sub)
        ' btLocation lies on a tab page, which is brought forward before the click, as a user
        ' would do.
        ShowTabOf(decl, "btLocation")
        Ui.Click(decl, "btLocation")
        ' The declaration's location fields must show the picked row's code, name, address, post
        ' code and fax.
        Assert.Equal({code, "Picked " & code, "5 Soi", "10110", "029999999"},
                     Ui.Run(Function() {"txLocattionCode_Inv", "txLocationName_Inv", "txt_address", "txt_postcode", "txt_Fax"}.Select(Function(n) Ui.Ctl(Of Control)(decl, n).Text).ToArray()))
        Ui.Run(Sub() decl.Close())
    End Sub

End Class
