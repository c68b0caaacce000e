Imports RestrictedGoodsPermit.modGParam

''' <summary>
''' Invoice intake: frmImpDecl lists and imports EzyPlus declarations, and mainscreen's "Invoice Data"
''' tab processes an imported invoice into a permit reference.
''' </summary>
Public Class InvoiceTests

    ''' <summary>
    ''' One day is used for the declaration dates and for both date pickers in OpenImpDecl; CDate
    ''' reads it in this year-month-day form.
    ''' </summary>
    Private Const Day As String = "2031-03-14"

    ''' <summary>An import declaration (two items, the first with a permit) as EzyPlus writes it into EzyPlusIM.</summary>
    Private Shared Sub PutImportDeclaration(ByVal refno As String, ByVal invno As String, ByVal tax As String, ByVal issuer As String)
        ' ConStrIM, from modGParam, makes Ui.Db write to the import-side EzyPlus database instead
        ' of the default one.
        Ui.Start()
        ' LOAD_PORT on this import header is what comes back as tblINV_HDR.DISC_PORT.
        Ui.Db("insert into HDEC(Refno, DOCTYPE, DEPAR_DATE, LOAD_PORT) values('" & refno & "', '0', '" & Day & "', 'THBKK')", ConStrIM)
        ' CMCODE, "C" plus refno, joins the invoice to the COMPANY row below.
        Ui.Db("insert into INV_HDR(REFNO, INVNO, DATET, EXIMDATE, CMCODE, VESNAME1, DESCTRY) values('" & refno & "', '" & invno & "', '" & Day & "', '" & Day & " 10:00:00', 'C" & refno & "', 'OCEAN STAR', 'CN')", ConStrIM)
        For item = 1 To 2
            ' DES1 ends with a space, so DES1 and DES2 join as "Solvent grade 2". Quantity is item
            ' × 10, so 10 and 20.
            Ui.Db("insert into INV_DET(REFNO, INVNO, INVDATE, ITEM, PRODUCT_ID, DES1, DES2, THDES1, QTY, QTYU, WEIGHT, WEIGHTU, NUM_PACKITEM, UNIT_PACKITEM, AMTF, AMTB, PURCTY, INVCURR, INVEXCH, BRAND, TARCL, TARST) " &
                  "values('" & refno & "', '" & invno & "', '2031-03-10', " & item & ", 'P" & refno & item & "', 'Solvent ', 'grade " & item & "', 'ตัวทำละลาย', " & (item * 10) & ", 'C62', 12.5, 'KGM', 1, 'CT', 100, 3500, 'CN', 'USD', 35, 'ACME', '29011000', '000')", ConStrIM)
        Next
        ' PREFIX_TH and THAIDESCR join to form the company name, and BRANCH_NO "1" is stored
        ' padded as "000001".
        Ui.Db("insert into COMPANY(CMCODE, TAX_ID, BRANCH_NO, PREFIX_TH, THAIDESCR) values('C" & refno & "', '" & tax & "', '1', 'บริษัท ', 'ทดสอบ จำกัด')", ConStrIM)
        ' Only the first product has a characteristic and a permit, so these show on item 1 alone.
        Ui.Db("insert into PRODUCT(PRODUCT_ID, CMCODE, CHARACT) values('P" & refno & "1', 'C" & refno & "', 'liquid')", ConStrIM)
        Ui.Db("insert into PRODUCT_PERMIT2(PRODUCT_ID, CMCODE, PERMITISSUE, PERMITNO) values('P" & refno & "1', 'C" & refno & "', '" & issuer & "', 'LIC-" & refno & "')", ConStrIM)
    End Sub

    Private Shared Function OpenImpDecl(ByVal export As Boolean) As Form
        Dim frm = Ui.OpenScreen("frmImpDecl")
        ' Both pickers get Day, so the range covers exactly that day. On this screen btImport
        ' lists the declarations and btSave imports them.
        Ui.Run(Sub()
                   Ui.Ctl(Of DateTimePicker)(frm, "dtp_sDate").Value = CDate(Day)
                   Ui.Ctl(Of DateTimePicker)(frm, "dtp_eDate").Value = CDate(Day)
                   Ui.Ctl(Of RadioButton)(frm, If(export, "rbExport", "rbImport")).Checked = True
               End Sub)
        Ui.Click(frm, "btImport")
        Return frm
    End Function

    Private Shared Function Listed(ByVal frm As Form) As List(Of String)
        ' Column 1 holds the invoice number; Tick with column 5 matches the reference number
        ' instead.
        Return Ui.Run(Function() Ui.Ctl(Of ListView)(frm, "lsImDecl").Items.Cast(Of ListViewItem)().Select(Function(i) i.SubItems(1).Text).ToList())
    End Function

    ''' <summary>
    ''' Every row is set, so rows that do not match are unticked too; callers run it inside Ui.Run.
    ''' </summary>
    Private Shared Sub Tick(ByVal lv As ListView, ByVal text As String, ByVal column As Integer)
        For Each i As ListViewItem In lv.Items
            i.Checked = (i.SubItems(column).Text = text)
        Next
    End Sub

    ''' <summary>Double-clicks the reference in mainscreen's permit list, which opens it in frmDeclEX.</summary>
    Friend Shared Function OpenInDeclEX(ByVal screen As Form, ByVal ref As String) As Form
        Return Ui.Run(Function()
                          Dim lv = Ui.Ctl(Of ListView)(screen, "lsIMHeader")
                          ' First throws if the reference is not listed.
                          lv.Items.Cast(Of ListViewItem)().First(Function(i) i.SubItems(2).Text = ref).Selected = True
                          ' OnDoubleClick is protected, so it is reached by reflection; it raises
                          ' the list's DoubleClick event as a real double-click would.
                          GetType(Control).GetMethod("OnDoubleClick", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(lv, {EventArgs.Empty})
                          ' Single throws unless exactly one frmDeclEX is open among the MDI
                          ' children, so a previous one must be closed first.
                          Return Ui.Start().MdiChildren.Single(Function(f) f.GetType().Name = "frmDeclEX")
                      End Function)
    End Function

    <Fact>
    Public Sub ImpDeclListsTheUnprocessedDeclarationsOfTheChosenDatabase()
        Dim k = DateTime.Now.ToString("HHmmssfff")
        ' Both import declarations share one company. IB is then given a tblINV_HDR row with
        ' Act_TO set, which keeps it off the list as already processed.
        PutImportDeclaration("LA" & k, "IA" & k, "01055" & k.Substring(0, 8), "0994000000001")
        PutImportDeclaration("LB" & k, "IB" & k, "01055" & k.Substring(0, 8), "0994000000001")
        Ui.Db("insert into tblINV_HDR(INVNO, Act_TO) values('IB" & k & "', 'FDA')")
        ' LX goes to the export database through ConStrEX, so it must appear only when rbExport is
        ' chosen.
        Ui.Db("insert into HDEC(Refno, DEPAR_DATE) values('LX" & k & "', '" & Day & "')", ConStrEX)
        Ui.Db("insert into INV_HDR(REFNO, INVNO, DATET, EXIMDATE, DOCTYPE) values('LX" & k & "', 'IX" & k & "', '" & Day & "', '" & Day & "', 'D')", ConStrEX)
        Ui.Db("insert into INV_DET(REFNO, INVNO, ITEM) values('LX" & k & "', 'IX" & k & "', 1)", ConStrEX)

        Dim frm = OpenImpDecl(False)
        Dim imported = Listed(frm)
        Assert.Contains("IA" & k, imported)
        Assert.DoesNotContain("IB" & k, imported)
        Assert.DoesNotContain("IX" & k, imported)

        Ui.Run(Sub() Ui.Ctl(Of RadioButton)(frm, "rbExport").Checked = True)
        Ui.Click(frm, "btImport")
        Dim exports = Listed(frm)
        Assert.Contains("IX" & k, exports)
        Assert.DoesNotContain("IA" & k, exports)

        ' A range with no declarations empties the list.
        Ui.Run(Sub() Ui.Ctl(Of DateTimePicker)(frm, "dtp_sDate").Value = #1/1/2099#)
        Ui.Click(frm, "btImport")
        Assert.Empty(Listed(frm))
        Ui.Run(Sub() frm.Close())
    End Sub

    <Fact>
    Public Sub ImpDeclImportsTheTickedDeclarationsIntoTheInvoiceTables()
        Dim k = DateTime.Now.ToString("HHmmssfff")
        ' "01056" plus eight digits of the key make a thirteen-character tax number, distinct from
        ' the other tests' prefixes.
        Dim tax = "01056" & k.Substring(0, 8)
        PutImportDeclaration("LI" & k, "II" & k, tax, "0994000000002")
        PutImportDeclaration("LN" & k, "IN" & k, tax, "0994000000002")

        Dim frm = OpenImpDecl(False)
        Ui.ClearMessages()
        ' Only II is ticked; IN stays out of the invoice tables, as checked below.
        Ui.Run(Sub() Tick(Ui.Ctl(Of ListView)(frm, "lsImDecl"), "II" & k, 1))
        Ui.Click(frm, "btSave")
        Assert.Contains("Import Data From EzyPlus Completed", Ui.Messages)

        Dim hdr = Ui.Db("select * from tblINV_HDR where INVNO = 'II" & k & "'").Rows(0)
        Assert.Equal(tax, hdr("COMP_TAX"))
        Assert.Equal("000001", hdr("COMP_BRANC"))
        Assert.Equal("บริษัท ทดสอบ จำกัด", hdr("COMP_NAME"))
        Assert.Equal("THBKK", hdr("DISC_PORT"))
        Assert.Equal(#3/10/2031#, hdr("INVDATE"))
        Dim det = Ui.Db("select * from tblINV_DET where INVNO = 'II" & k & "' order by INVITEM")
        Assert.Equal(2, det.Rows.Count)
        Assert.Equal("Solvent grade 2", det.Rows(1)("ENDESC"))
        Assert.Equal(20D, CDec(det.Rows(1)("QTY")))
        Assert.Equal("liquid", det.Rows(0)("Characteristic"))
        Assert.Equal("LIC-LI" & k, Ui.Db("select LicenseNo from tblINV_ATH where INVOICE = 'II" & k & "' and PRODUCT_ID = 'PLI" & k & "1'").Rows(0)(0))
        ' The permit's issuer is also written into the product master under the company's tax
        ' number.
        Assert.Equal("0994000000002", Ui.Db("select LicenseIssue from tblProduct where TaxNo = '" & tax & "' and ProductID = 'PLI" & k & "1'").Rows(0)(0))
        Assert.Equal(0, Ui.Db("select * from tblINV_HDR where INVNO = 'IN" & k & "'").Rows.Count)

        ' An export declaration whose header names two invoices.
        Ui.Db("insert into HDEC(Refno, DEPAR_DATE) values('LE" & k & "', '" & Day & "')", ConStrEX)
        ' INVNO holds two invoice numbers separated by ", "; each becomes its own tblINV_HDR row,
        ' giving the two rows checked below.
        Ui.Db("insert into INV_HDR(REFNO, INVNO, DATET, EXIMDATE, DOCTYPE, CMCODE, VESNAME1, PURCTRY, DESCTRY, LOAD_PORT) values('LE" & k & "', 'EA" & k & ", EB" & k & "', '" & Day & "', '" & Day & "', 'D', 'CE" & k & "', 'SEA QUEEN', 'TH', 'JP', 'THLCH')", ConStrEX)
        For Each inv In {"EA", "EB"}
            Ui.Db("insert into INV_DET(REFNO, INVNO, INVDATE, ITEM, PRODUCT_ID, DES1, QTY, INVEXCH) values('LE" & k & "', '" & inv & k & "', '2031-03-12', 1, 'PE" & k & "', 'Resin', 7, 1)", ConStrEX)
        Next
        ' PREFIX_TH is empty here, and BRANCH_NO "2" comes back as "000002".
        Ui.Db("insert into COMPANY(CMCODE, TAX_ID, BRANCH_NO, PREFIX_TH, THAIDESCR) values('CE" & k & "', '" & tax & "', '2', '', 'Export Co')", ConStrEX)
        Ui.Run(Sub() Ui.Ctl(Of RadioButton)(frm, "rbExport").Checked = True)
        Ui.Click(frm, "btImport")
        Ui.Run(Sub() Tick(Ui.Ctl(Of ListView)(frm, "lsImDecl"), "LE" & k, 5))
        Ui.ClearMessages()
        Ui.Click(frm, "btSave")
        ' Exactly one message, so the export import raises nothing else.
        Assert.Equal({"Import Data From EzyPlus Completed"}, Ui.Messages)
        Dim exp = Ui.Db("select * from tblINV_HDR where INVNO in ('EA" & k & "', 'EB" & k & "') order by INVNO")
        Assert.Equal(2, exp.Rows.Count)
        ' DES_CO comes from DESCTRY and LOAD_PORT from the invoice header's LOAD_PORT.
        Assert.Equal({"000002", "JP", "THLCH"}, {exp.Rows(1)("COMP_BRANC"), exp.Rows(1)("DES_CO"), exp.Rows(1)("LOAD_PORT")})
        Assert.Equal("Resin", Ui.Db("select ENDESC from tblINV_DET where INVNO = 'EB" & k & "' and INVITEM = 1").Rows(0)(0))
        Ui.Run(Sub() frm.Close())
        ' The class has no Dispose, so messages are cleared here at the end.
        Ui.ClearMessages()
    End Sub

    <Fact>
    Public Sub ProcessTurnsAnImportedInvoiceIntoAPermitReference()
        Dim k = DateTime.Now.ToString("HHmmssfff")
        Dim tax = "01057" & k.Substring(0, 8)
        Dim inv = "IP" & k
        Dim agency = "AG" & k
        ' carrier is "Q" plus the key's last three digits. With PreArrivalRunning 41, the
        ' reference is carrier followed by 41 + 1 padded to nine digits: "Q125000000042".
        Dim carrier = "Q" & k.Substring(6, 3)
        PutImportDeclaration("LP" & k, inv, tax, "0994000000003")
        Ui.Db("insert into tblConfig(TaxNo, Branch, AttorIDCard, XMLUserID, CarrierCode, PreArrivalRunning, active) values('" & tax & "', '000001', '', 'XU1', '" & carrier & "', 41, '1')")
        ' The agency's TaxID is the issuer of the first product's permit, and its SName is what
        ' the government box is set to.
        Ui.Db("insert into tblGOVTax(TaxID, SName, FNameTH) values('0994000000003', '" & agency & "', 'หน่วยงานทดสอบ')")
        Dim imp = OpenImpDecl(False)
        Ui.Run(Sub() Tick(Ui.Ctl(Of ListView)(imp, "lsImDecl"), inv, 1))
        ' The invoice is imported into the invoice tables before mainscreen is opened.
        Ui.Click(imp, "btSave")
        Ui.Run(Sub() imp.Close())

        Dim screen = Ui.OpenScreen("mainscreen")
        ' Process reloads the lists, so the invoice is chosen again before each click.
        Dim process = Sub(untick As Boolean)
                          Ui.Run(Sub()
                                     ' The list row is found by column 2, the invoice number;
                                     ' unticking touches the item list's second row.
                                     Ui.Ctl(Of ListView)(screen, "lsEXHeader").Items.Cast(Of ListViewItem)().First(Function(i) i.SubItems(2).Text = inv).Selected = True
                                     If untick Then Ui.Ctl(Of ListView)(screen, "lstEXDecDetail").Items(1).Checked = False
                                 End Sub)
                          Ui.ClearMessages()
                          Ui.Click(screen, "btProcess")
                      End Sub
        ' The date range runs from the invoice date to Day, and bt_list2 fills the lists on
        ' TabPage4.
        Dim search = Sub()
                         Ui.Run(Sub()
                                    Ui.Ctl(Of TabControl)(screen, "TabControl1").SelectedTab = Ui.Ctl(Of TabPage)(screen, "TabPage4")
                                    Ui.Ctl(Of DateTimePicker)(screen, "dtp_sdate2").Value = #3/10/2031#
                                    Ui.Ctl(Of DateTimePicker)(screen, "dtp_edate2").Value = CDate(Day)
                                    Ui.Ctl(Of TextBox)(screen, "txInvoiceSR").Text = inv
                                    Ui.Ctl(Of Button)(screen, "bt_list2").PerformClick()
                                End Sub)
                     End Sub
        search()
        process(False)
        ' With no government chosen, the only message is the request to choose one.
        Assert.Equal({"Please Choose Goverment To Process !!!"}, Ui.Messages)

        Ui.Run(Sub() Ui.Ctl(Of ComboBox)(screen, "cbGOV_inv").Text = agency)
        process(False)
        Assert.Equal({"Process Invoice To RestrictedGoodsPermit is Completed !!!!"}, Ui.Messages)
        Dim ref = carrier & "000000042"
        Dim hdr = Ui.Db("select * from tblResGoodsControl where INVNO = '" & inv & "' and GOVCode = '" & agency & "'").Rows(0)
        Assert.Equal(ref, hdr("RefNo"))
        Assert.Equal("N", hdr("Status"))
        Assert.Equal("THBKK", hdr("DischargePort"))
        ' Both items are copied, and item 1 gets its licence from PRODUCT_PERMIT2.
        Assert.Equal(2, Ui.Db("select * from tblResGoodsDetail where RefNo = '" & ref & "'").Rows.Count)
        Assert.Equal("LIC-LP" & k, Ui.Db("select LicenseNo from tblResGoodsAuthority where RefNo = '" & ref & "' and ItemNo = 1").Rows(0)(0))
        ' Each item gets a placeholder lot row marked NoLot "Y" with LotNo "N/A".
        Assert.Equal(2, Ui.Db("select * from tblResGoodsProductDetail where RefNo = '" & ref & "' and NoLot = 'Y' and LotNo = 'N/A'").Rows.Count)
        ' The counter moves from 41 to 42 for the one new reference.
        Assert.Equal(42, Ui.Db("select PreArrivalRunning from tblConfig where TaxNo = '" & tax & "'").Rows(0)(0))
        ' Act_TO now holds the agency, the same field that kept IB off the frmImpDecl list.
        Assert.Equal(agency, Ui.Db("select Act_TO from tblINV_HDR where INVNO = '" & inv & "'").Rows(0)(0))

        ' Process again, with the second item unticked: after the confirmation the items are rebuilt.
        Ui.AnswerYes()
        process(True)
        Assert.Equal({"Process Invoice To RestrictedGoodsPermit is Completed !!!!"}, Ui.Messages)
        ' The rebuilt reference keeps only the ticked first item, and the counter is not advanced,
        ' so the same reference is reused.
        Assert.Equal(1, Ui.Db("select * from tblResGoodsDetail where RefNo = '" & ref & "'").Rows.Count)
        Assert.Equal(42, Ui.Db("select PreArrivalRunning from tblConfig where TaxNo = '" & tax & "'").Rows(0)(0))

        ' A reference already sent is refused.
        Ui.Db("update tblResGoodsControl set Status = 'S' where RefNo = '" & ref & "'")
        process(False)
        Assert.Contains("Accept หรือ Send", Assert.Single(Ui.Messages))
        Assert.Equal(1, Ui.Db("select * from tblResGoodsDetail where RefNo = '" & ref & "'").Rows.Count)

        ' An invoice of a company with no configuration gets the mailbox message, not the mailbox
        ' of the invoice processed before.
        PutImportDeclaration("LQ" & k, "IQ" & k, "01058" & k.Substring(0, 8), "0994000000003")
        imp = OpenImpDecl(False)
        Ui.Run(Sub() Tick(Ui.Ctl(Of ListView)(imp, "lsImDecl"), "IQ" & k, 1))
        Ui.Click(imp, "btSave")
        Ui.Run(Sub() imp.Close())
        ' The menu closed mainscreen to open frmImpDecl, so it is opened again.
        screen = Ui.OpenScreen("mainscreen")
        ' process and search capture the variables inv and screen, not their values, so
        ' reassigning them here redirects both lambdas.
        inv = "IQ" & k
        search()
        Ui.Run(Sub() Ui.Ctl(Of ComboBox)(screen, "cbGOV_inv").Text = agency)
        process(False)
        Assert.StartsWith("ไม่พบ Mailbox", Assert.Single(Ui.Messages))
        ' No control row is written for the invoice without a mailbox.
        Assert.Equal(0, Ui.Db("select * from tblResGoodsControl where INVNO = '" & inv & "'").Rows.Count)

        ' The permit tab lists the reference, and frmDeclEX opens it with its item.
        Dim decl = OpenInDeclEX(screen, ref)
        Assert.Equal({"Solvent grade 1"}, Ui.Run(Function() Ui.Ctl(Of ListView)(decl, "lvInvDet").Items.Cast(Of ListViewItem)().Select(Function(i) i.SubItems(6).Text).ToArray()))
        Ui.Run(Sub() decl.Close())
        Ui.ClearMessages()
    End Sub

End Class
