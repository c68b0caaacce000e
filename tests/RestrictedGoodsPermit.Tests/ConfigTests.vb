Imports System.IO
Imports System.Reflection

Public Class ConfigTests

    ''' <summary>
    ''' Time of day to the millisecond as nine digits, so 14:30:05.123 gives 143005123; each test
    ''' builds all its keys from one stamp, so its rows differ from those made at any other moment.
    ''' </summary>
    Private Shared Function Stamp() As String
        Return DateTime.Now.ToString("HHmmssfff")
    End Function

    ''' <summary>Clicks the row of a list whose column holds the text.</summary>
    Private Shared Sub PickRow(ByVal list As ListView, ByVal column As Integer, ByVal text As String)
        ' Clearing first leaves only the wanted row selected when OnClick is raised; First throws
        ' when no row's column holds the text, and that fails the test.
        list.SelectedItems.Clear()
        list.Items.Cast(Of ListViewItem)().First(Function(i) i.SubItems(column).Text = text).Selected = True
        Ui.Raise(list, "OnClick")
    End Sub

    Private Shared Function Column(ByVal list As ListView, ByVal index As Integer) As List(Of String)
        ' Texts of the given column across all rows, in list order; the tests look for a key here
        ' after a save and check that it is gone after a delete.
        Return Ui.Run(Function() list.Items.Cast(Of ListViewItem)().Select(Function(i) i.SubItems(index).Text).ToList())
    End Function

    <Fact>
    Public Sub ConfigAddsPicksUpdatesAndDeletesAProfile()
        Dim s = Stamp()
        ' With stamp 143005123 the tax number is 0105143005123, thirteen characters, and the
        ' mailbox is C123, taken from the stamp's last three digits (the milliseconds).
        Dim tax = "0105" & s, mailbox = "C" & s.Substring(6)
        ' RGP_DATA must be set, because Path.Combine throws ArgumentNullException on a null part;
        ' each run gets its own folder under it.
        Dim folder = Path.Combine(Environment.GetEnvironmentVariable("RGP_DATA"), "cfg" & s)
        Directory.CreateDirectory(folder)
        ' The customer and attorney inserted here are what the company and attorney lists offer;
        ' their code, name, branch and id come back in the assertions below.
        Ui.Db("insert into tblCustomer(CustomerCode, CustomerNameEng, Company_tax_no, Company_branch) values('CU" & s & "', 'Config Co " & s & "', '" & tax & "', '000002')")
        Ui.Db("insert into tblPersonal(PersonalID, PersonalName) values('P" & s & "', 'Attorney " & s & "')")
        Dim frm = Ui.OpenScreen("Config")
        Dim list = Ui.Ctl(Of ListView)(frm, "lst_Customer")
        Ui.Click(frm, "btAdd")
        Ui.SetText(frm, New Dictionary(Of String, String) From {{"txt_userid", "XU" & s}, {"txMailbox", mailbox}, {"txRunning", "5"}})
        ' The company and the attorney are picked from their lists; the box is cleared first, as the
        ' list comes up with its first row already chosen.
        Ui.Run(Sub()
                   Dim cb = Ui.Ctl(Of ComboBox)(frm, "cbTaxNo")
                   Ui.Raise(cb, "OnDropDown")
                   cb.SelectedIndex = -1
                   ' The entry is found by customer code, yet the check below expects cbTaxNo to
                   ' read the tax number, so picking a company must replace the code with the
                   ' customer's Company_tax_no and fill name and branch.
                   cb.SelectedIndex = cb.FindStringExact("CU" & s)
                   Dim att = Ui.Ctl(Of ComboBox)(frm, "txInformName")
                   Ui.Raise(att, "OnDropDown")
                   att.SelectedIndex = -1
                   att.SelectedIndex = att.FindStringExact("Attorney " & s)
               End Sub)
        ' The attorney is picked by name, so its PersonalID is expected in txAttorneyIDCard.
        Assert.Equal({tax, "Config Co " & s, "000002", "P" & s}, Ui.Run(Function() {"cbTaxNo", "txt_company", "txBranch", "txAttorneyIDCard"}.Select(Function(n) Ui.Ctl(Of Control)(frm, n).Text).ToArray()))
        ' Each "..." button's folder dialog is answered with OK on the chosen folder.
        Dim fbd = DirectCast(frm, RestrictedGoodsPermit.Config).FBDFile
        For Each bt In {"btSend", "btRecv", "btAudit", "btProgram", "btSchema"}
            ' The path is set again before each button, so every one of the five dialogs opens on
            ' the test folder.
            Ui.Run(Sub() fbd.SelectedPath = folder)
            Ui.OnDialog("DialogForm", Sub(d) d.Controls.OfType(Of Button)().First(Function(b) b.Text = "OK").PerformClick())
            Ui.Click(frm, bt)
        Next
        ' Send and receive paths get the pattern \*.xml, the schema path gets \*.txt, and the
        ' audit and program paths get only a trailing backslash.
        Assert.Equal({folder & "\*.xml", folder & "\*.xml", folder & "\", folder & "\", folder & "\*.txt"}, Ui.Run(Function() {"txt_pathsend", "txt_pathrecv", "txt_audilog", "txt_pathprogram", "txt_pathErrschema"}.Select(Function(n) Ui.Ctl(Of TextBox)(frm, n).Text).ToArray()))

        Ui.ClearMessages()
        Ui.Click(frm, "btn_save")
        Assert.Equal({"Update Success"}, Ui.Messages)
        Dim row = Ui.Db("select * from tblConfig where TaxNo = '" & tax & "'").Rows.Cast(Of DataRow).Single()
        ' The mailbox box is stored as CarrierCode and the running box as PreArrivalRunning, and a
        ' new profile is stored with active '1'; Single fails if the save wrote more than one row
        ' for this tax number.
        Assert.Equal({"XU" & s, mailbox, "5", "Config Co " & s, "000002", "P" & s, folder & "\", "1"}, {"XMLUserID", "CarrierCode", "PreArrivalRunning", "Name", "Branch", "AttorIDCard", "PathAuditLogFile", "active"}.Select(Function(c) row(c).ToString()))
        Assert.Contains(tax, Column(list, 1))

        ' Picked from the list and saved again, the profile is updated in place.
        Ui.Run(Sub() PickRow(list, 1, tax))
        ' The mailbox box showing the saved value is the proof that the pick loaded the profile.
        Assert.Equal(mailbox, Ui.Run(Function() Ui.Ctl(Of TextBox)(frm, "txMailbox").Text))
        Ui.SetText(frm, New Dictionary(Of String, String) From {{"txRunning", "9"}})
        Ui.Click(frm, "btn_save")
        ' Only the running box changes; the second save must rewrite the one existing row to 9
        ' rather than add a row, which Single would reject.
        Assert.Equal("9", Ui.Db("select PreArrivalRunning from tblConfig where TaxNo = '" & tax & "'").Rows.Cast(Of DataRow).Single()(0).ToString())

        Ui.ClearMessages()
        Ui.Run(Sub() PickRow(list, 1, tax))
        ' A yes answer is arranged before the delete click; the deletion is then checked by its
        ' message, the empty table and the list.
        Ui.AnswerYes()
        Ui.Click(frm, "btn_del")
        Assert.Equal({"Delete Record Complete!!"}, Ui.Messages)
        Assert.Empty(Ui.Db("select * from tblConfig where TaxNo = '" & tax & "'").Rows)
        Assert.DoesNotContain(tax, Column(list, 1))
        Ui.Run(Sub() frm.Close())
    End Sub

    <Fact>
    Public Sub ConfigPickingTheFirstCompanyOfTheListFillsTaxNumberNameAndBranch()
        Dim s = Stamp()
        Ui.Db("insert into tblCustomer(CustomerCode, CustomerNameEng, Company_tax_no, Company_branch) values('CF" & s & "', 'First Co " & s & "', '0106" & s & "', '000003')")
        Dim frm = Ui.OpenScreen("Config")
        Ui.Click(frm, "btAdd")
        ' The list comes up with its first entry already chosen, so the user's click on it is no
        ' change of selection, only the committed pick.
        Dim code = Ui.Run(Function()
                              Dim cb = Ui.Ctl(Of ComboBox)(frm, "cbTaxNo")
                              Ui.Raise(cb, "OnDropDown")
                              ' Only SelectionChangeCommitted is raised, and SelectedIndex is left
                              ' as the list set it, so that event alone must fill the boxes.
                              Ui.Raise(cb, "OnSelectionChangeCommitted")
                              ' The first entry's text is used below as a CustomerCode, so the
                              ' list shows customer codes.
                              Return cb.GetItemText(cb.Items(0))
                          End Function)
        Dim row = Ui.Db("select * from tblCustomer where CustomerCode = '" & code & "'").Rows(0)
        ' The expected values come from whichever customer is first in the list, which need not be
        ' the one inserted above.
        Assert.Equal({row("Company_tax_no").ToString(), row("CustomerNameEng").ToString(), row("Company_branch").ToString()}, Ui.Run(Function() {"cbTaxNo", "txt_company", "txBranch"}.Select(Function(n) Ui.Ctl(Of Control)(frm, n).Text).ToArray()))
        Ui.Run(Sub() frm.Close())
    End Sub

    <Fact>
    Public Sub ConfigSavesANewProfileWithItsMailboxRunningNumberWhenRunningIsLeftBlank()
        Dim s = Stamp()
        Dim mailbox = "R" & s.Substring(6)
        ' An existing active profile with the same mailbox and running 7; the new profile, under
        ' another tax number and with the running box left empty, is expected to be saved with
        ' that 7.
        Ui.Db("insert into tblConfig(TaxNo, Branch, AttorIDCard, CarrierCode, PreArrivalRunning, active) values('0108" & s & "', '000000', '', '" & mailbox & "', 7, '1')")
        Dim frm = Ui.OpenScreen("Config")
        Ui.Click(frm, "btAdd")
        ' txRunning is not set, so the running box stays as btAdd left it.
        Ui.SetText(frm, New Dictionary(Of String, String) From {{"cbTaxNo", "0109" & s}, {"txBranch", "000000"}, {"txMailbox", mailbox}})
        Ui.ClearMessages()
        Ui.Click(frm, "btn_save")
        Assert.Equal({"Update Success"}, Ui.Messages)
        Assert.Equal("7", Ui.Db("select PreArrivalRunning from tblConfig where TaxNo = '0109" & s & "'").Rows(0)(0).ToString())
        ' Picked from the list, the profile without attorney leaves no connection open.
        Ui.Run(Sub() PickRow(Ui.Ctl(Of ListView)(frm, "lst_Customer"), 1, "0109" & s))
        Assert.Equal(ConnectionState.Closed, RestrictedGoodsPermit.modGParam.SqlConn.State)
        ' A tax number too long for its column is not stored, and the save says so.
        Ui.SetText(frm, New Dictionary(Of String, String) From {{"cbTaxNo", "0109" & s & "00000"}})
        Ui.ClearMessages()
        Ui.Click(frm, "btn_save")
        ' Single also requires the save to show exactly one message.
        Assert.NotEqual("Update Success", Ui.Messages.Single())
        Ui.Run(Sub() frm.Close())
    End Sub

    <Fact>
    Public Sub CompanyconfigSavesTheOwnerProfileAndRejectsARateThatIsNoNumber()
        Dim s = Stamp()
        Dim frm = Ui.OpenScreen("Companyconfig")
        ' A rate of abc is no number, so the save must report failure and leave no owner row for
        ' this tax number.
        Ui.SetText(frm, New Dictionary(Of String, String) From {{"txt_taxno", "0999" & s}, {"txt_branch", "000000"}, {"txt_comname", "Owner " & s}, {"txt_userid", "OU" & s}, {"txRate", "abc"}})
        Ui.ClearMessages()
        Ui.Click(frm, "btn_save")
        Assert.Equal({"Update Data Company Failed"}, Ui.Messages)
        Assert.Empty(Ui.Db("select * from tblOwnerFreeZone where Com_Tax_No = '0999" & s & "'").Rows)

        Ui.SetText(frm, New Dictionary(Of String, String) From {{"txRate", "12.50"}})
        Ui.ClearMessages()
        Ui.Click(frm, "btn_save")
        Assert.Equal({"Update Data Company Successful"}, Ui.Messages)
        ' Single over the whole table requires exactly one owner row after the save, whatever the
        ' table held before.
        Dim row = Ui.Db("select * from tblOwnerFreeZone").Rows.Cast(Of DataRow).Single()
        ' RATE is formatted as 0.0# in the invariant culture, so a stored 12.50 reads 12.5, while
        ' 12 would read 12.0.
        Assert.Equal({"0999" & s, "Owner " & s, "OU" & s, "12.5"}, {row("Com_Tax_No").ToString(), row("Com_name").ToString(), row("User_Id").ToString(), CDec(row("RATE")).ToString("0.0#", Globalization.CultureInfo.InvariantCulture)})
        Ui.Run(Sub() frm.Close())

        ' Opened again, the screen shows the saved profile.
        frm = Ui.OpenScreen("Companyconfig")
        Assert.Equal({"0999" & s, "Owner " & s, "12.50"}, Ui.Run(Function() {"txt_taxno", "txt_comname", "txRate"}.Select(Function(n) Ui.Ctl(Of TextBox)(frm, n).Text).ToArray()))
        Ui.Run(Sub() frm.Close())
    End Sub

    Private Shared Function PasswordIs(ByVal stored As String, ByVal password As String) As Boolean
        ' The stored value must be a salt and a hash in Base64, joined by one colon; any other
        ' number of colon-separated parts gives False.
        Dim parts = stored.Split(":"c)
        If parts.Length <> 2 Then Return False
        ' PBKDF2 with HMAC-SHA256 and 100000 iterations runs over the decoded salt; the first 16
        ' derived bytes, in Base64, must equal the stored hash text. A salt that is not valid
        ' Base64 makes FromBase64String throw FormatException.
        Using kdf As New Security.Cryptography.Rfc2898DeriveBytes(password, Convert.FromBase64String(parts(0)), 100000, Security.Cryptography.HashAlgorithmName.SHA256)
            Return Convert.ToBase64String(kdf.GetBytes(16)) = parts(1)
        End Using
    End Function

    <Fact>
    Public Sub FrmUserAddsUpdatesAndDeletesAUser()
        Dim user = "U" & Stamp()
        Dim frm = Ui.OpenScreen("FrmUser")
        Dim list = Ui.Ctl(Of ListView)(frm, "lst_user")
        Ui.Click(frm, "btn_add")
        ' The role entry user Authority is stored as role U, and admin, chosen later, as A.
        Ui.SetText(frm, New Dictionary(Of String, String) From {{"txt_user", user}, {"txt_password", "pw1"}, {"txt_name", "Name One"}, {"cb_role", "user Authority"}})
        Ui.ClearMessages()
        Ui.Click(frm, "btn_save")
        Assert.Equal({"Update Success"}, Ui.Messages)
        Dim row = Ui.Db("select * from tblUser where UserName = '" & user & "'").Rows.Cast(Of DataRow).Single()
        ' Only a salted hash of the password is stored.
        Dim stored = row("Password").ToString()
        Assert.True(PasswordIs(stored, "pw1"))
        Assert.Equal({"Name One", "U"}, {row("Name").ToString(), row("role").ToString()})
        Assert.Contains(user, Column(list, 1))

        ' Picked, the user shows a blank password box, and saved so the stored password stays.
        Ui.Run(Sub() PickRow(list, 1, user))
        ' A picked user shows an empty password box, and saving with it empty must leave the
        ' stored hash as it was, which the comparison with stored below checks.
        Assert.Equal("", Ui.Run(Function() Ui.Ctl(Of TextBox)(frm, "txt_password").Text))
        Ui.SetText(frm, New Dictionary(Of String, String) From {{"txt_name", "Name Two"}, {"cb_role", "admin"}})
        Ui.Click(frm, "btn_save")
        row = Ui.Db("select * from tblUser where UserName = '" & user & "'").Rows.Cast(Of DataRow).Single()
        Assert.Equal({stored, "Name Two", "A"}, {row("Password").ToString(), row("Name").ToString(), row("role").ToString()})

        Ui.ClearMessages()
        Ui.Run(Sub() PickRow(list, 1, user))
        ' No yes answer is arranged for this delete, and it reports Update Success rather than a
        ' delete message.
        Ui.Click(frm, "btn_del")
        Assert.Equal({"Update Success"}, Ui.Messages)
        Assert.Empty(Ui.Db("select * from tblUser where UserName = '" & user & "'").Rows)
        Assert.DoesNotContain(user, Column(list, 1))
        Ui.Run(Sub() frm.Close())
    End Sub

    <Fact>
    Public Sub FrmFactoryAddsUpdatesAndDeletesAFactoryUnderTheOwner()
        Dim tax = "0777" & Stamp()
        ' An owner is added only when the owner table is empty, so the new factory always has one
        ' to be filed under.
        If Ui.Db("select * from tblOwnerFreeZone").Rows.Count = 0 Then Ui.Db("insert into tblOwnerFreeZone(Com_Tax_No, Com_name) values('0105550000001', 'Owner')")
        ' The expected owner is the last row that this query, which has no order by, returns.
        Dim owner = Ui.Db("select Com_Tax_No from tblOwnerFreeZone").Rows.Cast(Of DataRow).Last()(0).ToString()
        Dim frm = Ui.OpenScreen("FrmFactory")
        Dim list = Ui.Ctl(Of ListView)(frm, "lst_user")
        Ui.Click(frm, "btn_add")
        Ui.SetText(frm, New Dictionary(Of String, String) From {{"txt_ComTax", tax}, {"txt_Branch", "000001"}, {"txt_name", "Factory One"}, {"txt_TaxIncentive", "BOI-1"}})
        Ui.ClearMessages()
        Ui.Click(frm, "btn_save")
        Assert.Equal({"Update Success"}, Ui.Messages)
        Dim row = Ui.Db("select * from tblFactoryFreeZone where Com_Tax_No = '" & tax & "'").Rows.Cast(Of DataRow).Single()
        ' The owner's tax number is expected in OwerFreeZone_Com_Tax, as the column is named.
        Assert.Equal({"000001", "Factory One", "BOI-1", owner}, {"Com_Branch", "Com_name", "Tax_Incentive_Id", "OwerFreeZone_Com_Tax"}.Select(Function(c) row(c).ToString()))
        Assert.Contains(tax, Column(list, 1))

        Ui.Run(Sub() PickRow(list, 1, tax))
        Ui.SetText(frm, New Dictionary(Of String, String) From {{"txt_name", "Factory Two"}})
        Ui.Click(frm, "btn_save")
        Assert.Equal("Factory Two", Ui.Db("select Com_name from tblFactoryFreeZone where Com_Tax_No = '" & tax & "'").Rows.Cast(Of DataRow).Single()(0).ToString())

        Ui.ClearMessages()
        Ui.Run(Sub() PickRow(list, 1, tax))
        Ui.Click(frm, "btn_del")
        Assert.Equal({"Update Success"}, Ui.Messages)
        Assert.Empty(Ui.Db("select * from tblFactoryFreeZone where Com_Tax_No = '" & tax & "'").Rows)
        Assert.DoesNotContain(tax, Column(list, 1))
        Ui.Run(Sub() frm.Close())
    End Sub

    <Fact>
    Public Sub AuditLogResetsFailedReferencesAndMarksSentOnes()
        Dim s = Stamp()
        Dim mailbox = "L" & s.Substring(6)
        ' With stamp 143005123 the mailbox is L123, and the references are L123253005123,
        ' L123263005123 and L123273005123: the mailbox, then 25, 26 or 27, then the stamp from its
        ' third digit.
        Dim failed = mailbox & "25" & s.Substring(2), sent = mailbox & "26" & s.Substring(2), other = mailbox & "27" & s.Substring(2)
        Dim folder = Path.Combine(Environment.GetEnvironmentVariable("RGP_DATA"), "audit" & s)
        ' This profile has running 1 and its audit folder with a trailing backslash; the log below
        ' is written into that folder.
        Ui.Db("insert into tblConfig(TaxNo, Branch, AttorIDCard, CarrierCode, PreArrivalRunning, active, PathAuditLogFile) values('0106" & s & "', '000000', '', '" & mailbox & "', 1, '1', '" & folder & "\')")
        ' A second profile listed after it must not hide its references.
        Ui.Db("insert into tblConfig(TaxNo, Branch, AttorIDCard, CarrierCode, active) values('0107" & s & "', '000000', '', 'M" & s.Substring(6) & "', '1')")
        ' Only the failed reference gets control, detail and response rows, all with status S, so
        ' that its reset can be seen below.
        Ui.Db("insert into tblResGoodsControl(RefNo, Status, SendDate, ArrivalDate) values('" & failed & "', 'S', getdate(), getdate())")
        Ui.Db("insert into tblResGoodsDetail(RefNo, ItemNo, status) values('" & failed & "', 1, 'S')")
        Ui.Db("insert into tblResponse(RefNo, Status) values('" & failed & "', 'S')")
        ' All three references start with SendFlg 0; the third one has no log line and must keep
        ' its 0.
        For Each ref In {failed, sent, other}
            Ui.Db("insert into tblTrans_Cnt(RefNo, SendFlg) values('" & ref & "', '0')")
        Next
        ' The program is started again, so that MainMenu takes the audit-log folder from the profiles.
        Dim main = Ui.Start()
        Ui.Run(Sub() main.Close())
        Ui.Start()
        ' As in a new process, no line of the log has been read yet (earlier tests' screens read others).
        RestrictedGoodsPermit.modGParam.c_lineAudilog = 0
        ' The log goes where the program looks: the folder of the first active profile.
        Dim logFile = Path.GetFullPath((RestrictedGoodsPermit.modGParam.pathaudilog & DateTime.Today.ToString("yyyyMMdd") & ".log").Replace("\", "/"))
        Directory.CreateDirectory(Path.GetDirectoryName(logFile))
        ' Each line holds a time, then the action and file, then the result, split by colons; the
        ' empty line must be skipped, as only three rows are expected.
        File.WriteAllLines(logFile, {
            "09:00:01:Sign file " & failed & ".xml:Success",
            "",
            "09:00:02:SendFile " & failed & ".xml:Failed",
            "09:00:03:SendFile " & sent & ".xml:Success"})

        Ui.ClearMessages()
        Dim frm = Ui.OpenScreen("dw_auditlog")
        ' The screen reads and applies the log as it opens, and no message may appear while it
        ' does.
        Assert.Empty(Ui.Messages)
        Dim rows = Function() Ui.Run(Function() Ui.Ctl(Of ListView)(frm, "ls_transaction").Items.Cast(Of ListViewItem)().Select(Function(i) i.SubItems(1).Text & " " & i.SubItems(2).Text & " " & i.SubItems(4).Text).ToList())
        ' Columns 1, 2 and 4 give action, reference and result: SendFile in the log is listed as
        ' Send File, and the .xml is dropped.
        Assert.Equal({"Sign file " & failed & " Success", "Send File " & failed & " Failed", "Send File " & sent & " Success"}, rows())
        Dim ctrl = Ui.Db("select Status, SendDate from tblResGoodsControl where RefNo = '" & failed & "'").Rows(0)
        ' The failed send resets the control row to N with SendDate cleared, resets its detail
        ' rows to N and deletes its responses.
        Assert.Equal({"N", ""}, {ctrl(0).ToString(), ctrl(1).ToString()})
        Assert.Equal("N", Ui.Db("select status from tblResGoodsDetail where RefNo = '" & failed & "'").Rows(0)(0).ToString())
        Assert.Empty(Ui.Db("select * from tblResponse where RefNo = '" & failed & "'").Rows)
        ' Ordered by reference, 26 comes before 27; the failed reference's tblTrans_Cnt row is
        ' expected to be gone, the sent one set to 1 and the other one left at 0.
        Assert.Equal({sent & "=1", other & "=0"}, Ui.Db("select RefNo, SendFlg from tblTrans_Cnt where RefNo in ('" & failed & "', '" & sent & "', '" & other & "') order by RefNo").Rows.Cast(Of DataRow).Select(Function(r) r(0).ToString() & "=" & r(1).ToString()))

        Ui.Click(frm, "btn_ok")
        Assert.IsType(Of RestrictedGoodsPermit.mainscreen)(Ui.Run(Function() Ui.Start().MdiChildren.Single()))

        ' Opened again after a resend and a new line, it applies only that line, and the resend stays.
        Ui.Db("update tblResGoodsControl set Status = 'Y' where RefNo = '" & failed & "'")
        ' The appended line follows the three already read, so only it is expected on the second
        ' opening.
        File.AppendAllLines(logFile, {"09:10:00:SendFile " & failed & ".xml:Success"})
        frm = Ui.OpenScreen("dw_auditlog")
        Assert.Equal({"Send File " & failed & " Success"}, rows())
        ' A successful send leaves the status Y, set by hand above, in place.
        Assert.Equal("Y", Ui.Db("select Status from tblResGoodsControl where RefNo = '" & failed & "'").Rows(0)(0))
    End Sub

End Class
