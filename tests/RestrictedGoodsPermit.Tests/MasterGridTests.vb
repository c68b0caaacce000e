Imports RestrictedGoodsPermit

''' <summary>
''' The master grid screens: list a table in a DataGridView, add, change and delete rows,
''' Save through SqlCommandBuilder, Close back to mainscreen.
''' </summary>
Public Class MasterGridTests

    Private Shared ReadOnly Rnd As New Random()

    ''' <summary>A code of n characters unique enough for one test run (letters only).</summary>
    Private Shared Function Code(ByVal n As Integer) As String
        SyncLock Rnd
            Return "Z" & New String(Enumerable.Range(1, n - 1).Select(Function(i) ChrW(AscW("A"c) + Rnd.Next(26))).ToArray())
        End SyncLock
    End Function

    ''' <summary>A two-letter country code that tblCountry does not hold yet (other tests add countries too).</summary>
    Private Shared Function FreeCountry() As String
        Dim c As String
        Do
            SyncLock Rnd
                c = ChrW(AscW("A"c) + Rnd.Next(26)) & ChrW(AscW("A"c) + Rnd.Next(26))
            End SyncLock
        Loop While Ui.Db("select * from tblCountry where CountryCode = '" & c & "'").Rows.Count > 0
        Return c
    End Function

    Private Shared Function Grid(ByVal frm As Control) As DataGridView
        Dim g = frm.Controls.OfType(Of DataGridView)().FirstOrDefault()
        If g IsNot Nothing Then Return g
        Return frm.Controls.Cast(Of Control)().Select(Function(c) Grid(c)).FirstOrDefault(Function(c) c IsNot Nothing)
    End Function

    ''' <summary>The grid row whose cell bound to col holds value, or Nothing.</summary>
    Private Shared Function FindRow(ByVal g As DataGridView, ByVal col As String, ByVal value As String) As DataGridViewRow
        Dim c = g.Columns.Cast(Of DataGridViewColumn)().First(Function(x) x.DataPropertyName = col OrElse x.Name = col)
        Return g.Rows.Cast(Of DataGridViewRow)().FirstOrDefault(Function(r) Not r.IsNewRow AndAlso Trim(CStr(If(IsDBNull(r.Cells(c.Index).Value), "", r.Cells(c.Index).Value))) = value)
    End Function

    ''' <summary>Types a value into a cell of the grid as a user does, leaving the cell in edit.</summary>
    Private Shared Sub SetCell(ByVal g As DataGridView, ByVal row As DataGridViewRow, ByVal col As String, ByVal value As Object)
        Dim c = g.Columns.Cast(Of DataGridViewColumn)().First(Function(x) x.DataPropertyName = col AndAlso x.Visible)
        g.Focus()
        g.CurrentCell = row.Cells(c.Index)
        g.BeginEdit(True)
        g.EditingControl.Text = CStr(value)
    End Sub

    ''' <summary>
    ''' Enters the grid's new-row line and types the values, given in the order of the grid's table
    ''' columns, into its cells as a user does; a DBNull cell is left as it is.
    ''' </summary>
    Private Shared Sub AddRow(ByVal g As DataGridView, ByVal values As Object())
        Dim dt As DataTable = g.DataSource
        Dim cols = g.Columns.Cast(Of DataGridViewColumn)().Where(Function(c) c.Visible AndAlso dt.Columns.Contains(c.DataPropertyName)).ToList()
        g.Focus()
        g.CurrentCell = g.Rows(g.NewRowIndex).Cells(cols(0).Index)
        Dim row = g.CurrentRow
        For Each c In cols
            Dim v = values(dt.Columns(c.DataPropertyName).Ordinal)
            If IsDBNull(v) Then Continue For
            g.CurrentCell = row.Cells(c.Index)
            If TypeOf v Is String AndAlso TypeOf c Is DataGridViewTextBoxColumn Then
                g.BeginEdit(True)
                g.EditingControl.Text = v
            ElseIf TypeOf c Is DataGridViewComboBoxColumn Then
                ' The list entry of that value is picked, as the user's click on the open list does.
                Dim combo = CType(c, DataGridViewComboBoxColumn)
                Dim list As DataTable = combo.DataSource
                g.BeginEdit(True)
                CType(g.EditingControl, ComboBox).SelectedIndex = list.Rows.IndexOf(list.Select(combo.ValueMember & " = '" & CStr(v) & "'")(0))
            Else
                g.CurrentCell.Value = v
            End If
            g.EndEdit()
        Next
    End Sub

    ''' <summary>Each column of the grid's table shows once.</summary>
    Private Shared Sub ColumnsShowOnce(ByVal g As DataGridView)
        Dim shown = g.Columns.Cast(Of DataGridViewColumn)().Where(Function(c) c.Visible).Select(Function(c) c.DataPropertyName).ToList()
        Assert.Equal(shown.Distinct().Count(), shown.Count)
    End Sub

    Private Shared Sub SelectRow(ByVal g As DataGridView, ByVal row As DataGridViewRow)
        g.ClearSelection()
        g.CurrentCell = row.Cells(g.Columns.Cast(Of DataGridViewColumn)().First(Function(c) c.Visible).Index)
        row.Selected = True
    End Sub

    Private Shared Function Sql(ByVal v As Object) As String
        If TypeOf v Is Date Then Return "'" & CDate(v).ToString("yyyy-MM-dd HH:mm:ss") & "'"
        If TypeOf v Is Decimal Then Return CDec(v).ToString(Globalization.CultureInfo.InvariantCulture)
        Return "'" & CStr(v) & "'"
    End Function

    ' screen, reference database?, table, columns in table order, key column count,
    ' function giving a fresh row from the agency code, the column to change and its new value
    Public Shared ReadOnly Property Screens As IEnumerable(Of Object())
        Get
            Dim d1 = New Date(2024, 1, 1), d2 = New Date(2024, 6, 30)
            Return {
                New Object() {"Master_Unit", False, "tblUnit", "UnitCode,UnitName", 1, New Func(Of String, Object())(Function(g) {Code(3), "Unit " & g}), "UnitName", "Changed"},
                New Object() {"Master_Autherity", False, "tblAuthority", "GOVCode,LicenseIssue,LicenseNo,TaxNo,GroupName", 0, New Func(Of String, Object())(Function(g) {g, "T" & g, "L" & Code(8), "C" & g, "Group " & g}), "GroupName", "Changed"},
                New Object() {"Master_Broker", False, "tblBroker", "Broker_tax_no,Broker_branch,BrokerName", 0, New Func(Of String, Object())(Function(g) {Code(13), "00000", "Broker " & g}), "BrokerName", "Changed"},
                New Object() {"Master_country", False, "tblCountry", "CountryCode,CountryName", 1, New Func(Of String, Object())(Function(g) {FreeCountry(), "Land " & g}), "CountryName", "Changed"},
                New Object() {"Master_Currency", False, "tblCurrency", "CurrencyCountryCode,BaseCurrency,BathCurrency,StartDate,EndDate", 0, New Func(Of String, Object())(Function(g) {Code(3), 1D, 35.5D, d1, d2}), "BathCurrency", 36.25D},
                New Object() {"Master_Currency_IM", False, "tblCurrencyIM", "CurrencyCountryCode,BaseCurrency,BathCurrency,StartDate,EndDate", 0, New Func(Of String, Object())(Function(g) {Code(3), 1D, 35.5D, d1, d2}), "BathCurrency", 36.25D},
                New Object() {"Master_Govtax", False, "tblGOVTax", "TaxID,SName,FNameTH,FNameEN", 0, New Func(Of String, Object())(Function(g) {"T" & g, Code(10), "Gov " & g, "Gov EN " & g}), "FNameEN", "Changed"},
                New Object() {"Master_Manager", False, "tblPersonal", "PersonalID,PersonalName,FlagInform", 1, New Func(Of String, Object())(Function(g) {Code(13), "Person " & g, "N"}), "PersonalName", "Changed"},
                New Object() {"Master_Measurement", False, "tblMeasurement", "ProductID,Volumn,VolumnUnit", 1, New Func(Of String, Object())(Function(g) {Code(12), 2.5D, "LTR"}), "VolumnUnit", "KGM"},
                New Object() {"Master_PackUnit", False, "tblPackUnit", "UnitCode,UnitName", 1, New Func(Of String, Object())(Function(g) {Code(3), "Pack " & g}), "UnitName", "Changed"},
                New Object() {"Master_Port", False, "tblCtrlAgentPort", "GOVCode,Portcode,FName", 0, New Func(Of String, Object())(Function(g) {g, Code(4), "Port " & g}), "FName", "Changed"},
                New Object() {"Master_ReqFactName", False, "tblReqFactName", "GOVCode,ReqFactName", 0, New Func(Of String, Object())(Function(g) {g, "Fact " & Code(6)}), Nothing, Nothing},
                New Object() {"Master_ResGoods", False, "tblRestrictedGoods", "GOVCode,RestrictedGoodsCode,RestrictedGoodsDesc", 0, New Func(Of String, Object())(Function(g) {g, Code(8), "Goods " & g}), "RestrictedGoodsDesc", "Changed"},
                New Object() {"Master_Shedno", False, "port_lodgement", "lodgement_code,lodgement_name", 1, New Func(Of String, Object())(Function(g) {Code(4), "Shed " & g}), "lodgement_name", "Changed"},
                New Object() {"Master_Statistic", True, "REFTRS", "TAR_CL,TAR_ST,THAIDESCR,ENGDESCR,G_UNIT", 0, New Func(Of String, Object())(Function(g) {Code(12), "001", "Stat " & g, "Stat EN " & g, "KGM"}), "ENGDESCR", "Changed"},
                New Object() {"Master_Tariff", True, "REFTRC", "TAR_CL,THAIDESCR,ENGDESCR", 1, New Func(Of String, Object())(Function(g) {Code(12), "Tariff " & g, "Tariff EN " & g}), "ENGDESCR", "Changed"}
            }
        End Get
    End Property

    ''' <summary>
    ''' Every screen lists its table; a row added, a row changed and a row deleted in the grid are so
    ''' in the table after Save.
    ''' </summary>
    <Theory>
    <MemberData(NameOf(Screens))>
    Public Sub ScreenListsAndSavesAddChangeDelete(ByVal screen As String, ByVal ref As Boolean, ByVal table As String, ByVal cols As String, ByVal keys As Integer, ByVal newRow As Func(Of String, Object()), ByVal changeCol As String, ByVal changeVal As Object)
        Ui.Start()
        Dim cs = If(ref, modGParam.StrEzyConn, Nothing)
        ' The government agency and company the combo columns of Authority, Port and Restricted goods offer.
        Dim gov = Code(10)
        Ui.Db("insert into tblGOVTax(TaxID, SName, FNameTH) values('T" & gov & "', '" & gov & "', 'Agency " & gov & "')")
        Ui.Db("insert into tblCustomer(CustomerCode, CustomerName, Company_tax_no) values('C" & gov & "', 'Company " & gov & "', 'C" & gov & "')")
        Dim colList = cols.Split(","c)
        ' Each row is made after the ones before it are stored, so that a fresh code is really free.
        Dim insert = Function(r As Object()) Ui.Db("insert into " & table & "(" & cols & ") values(" & String.Join(",", r.Select(Function(v) Sql(v))) & ")", cs)
        Dim a = newRow(gov)
        insert(a)
        Dim b = newRow(gov)
        insert(b)
        Dim n = newRow(gov)
        ' The key column that tells the rows apart.
        Dim k = Enumerable.Range(0, colList.Length).First(Function(i) Not Equals(a(i), b(i)))
        Dim frm = Ui.OpenScreen(screen)
        Assert.Equal(ConnectionState.Closed, modGParam.SqlConn.State)
        ' An import of a file that is not there changes nothing: the edits below are saved.
        If Ui.Run(Function() frm.Controls.Find("btn_Import", True).Any(Function(c) c.Visible)) Then
            Ui.Run(Sub() Ui.Ctl(Of TextBox)(frm, "txt_filename").Text = IO.Path.Combine(Environment.GetEnvironmentVariable("RGP_DATA"), "none.txt"))
            Ui.Click(frm, "btn_Import")
        End If
        Ui.ClearMessages()
        Ui.Run(Sub()
                   Dim g = Grid(frm)
                   Assert.NotNull(FindRow(g, colList(k), CStr(a(k))))
                   ColumnsShowOnce(g)
                   AddRow(g, ToTableRow(g, colList, n))
                   If changeCol IsNot Nothing Then SetCell(g, FindRow(g, colList(k), CStr(a(k))), changeCol, changeVal)
                   SelectRow(g, FindRow(g, colList(k), CStr(b(k))))
               End Sub)
        Ui.Click(frm, "btn_Cdel")
        Ui.Click(frm, "btn_Csave")
        Assert.Equal({"Update Success"}, Ui.Messages)
        ' The grid, loaded again after Save, shows the saved rows.
        Ui.Run(Sub()
                   Assert.NotNull(FindRow(Grid(frm), colList(k), CStr(n(k))))
                   Assert.NotNull(FindRow(Grid(frm), colList(k), CStr(a(k))))
                   ColumnsShowOnce(Grid(frm))
               End Sub)
        Dim where = Function(r As Object()) " where " & colList(k) & " = " & Sql(r(k))
        ' The added row is stored with the values typed and picked (the codes, for the combo columns).
        Assert.Equal(1, Ui.Db("select * from " & table & where(n) & String.Concat(Enumerable.Range(0, colList.Length).Where(Function(i) TypeOf n(i) Is String).Select(Function(i) " and " & colList(i) & " = " & Sql(n(i)))), cs).Rows.Count)
        Assert.Equal(0, Ui.Db("select * from " & table & where(b), cs).Rows.Count)
        If changeCol IsNot Nothing Then Assert.Equal(changeVal, (Ui.Db("select " & changeCol & " from " & table & where(a), cs).Rows(0)(0)))
        ' Close goes back to mainscreen; the screen opened again lists the saved rows.
        Ui.Click(frm, "btn_close")
        Assert.True(Ui.Run(Function() frm.IsDisposed))
        frm = Ui.OpenScreen(screen)
        Ui.Run(Sub()
                   Assert.NotNull(FindRow(Grid(frm), colList(k), CStr(n(k))))
                   Assert.Null(FindRow(Grid(frm), colList(k), CStr(b(k))))
               End Sub)
        ' The first row is typed over and Save clicked at once, with the cell still in edit (the click
        ' moves the focus to the button first): it is stored. It is typed back the same way.
        If changeCol IsNot Nothing Then
            Dim cell = Function() Ui.Run(Function() Grid(frm).Rows(0).Cells(Grid(frm).Columns.Cast(Of DataGridViewColumn)().First(Function(x) x.DataPropertyName = changeCol AndAlso x.Visible).Index).Value)
            Dim old = cell()
            For Each v In {changeVal, If(IsDBNull(old), "", old)}
                Ui.Run(Sub()
                           SetCell(Grid(frm), Grid(frm).Rows(0), changeCol, v)
                           Ui.Ctl(Of Button)(frm, "btn_Csave").Focus()
                       End Sub)
                Ui.ClearMessages()
                Ui.Click(frm, "btn_Csave")
                Assert.Equal({"Update Success"}, Ui.Messages)
                Assert.Equal(v, Convert.ChangeType(cell(), v.GetType()))
            Next
            ' A row another user deleted meanwhile, changed and saved, gives a message.
            Ui.Db("delete from " & table & where(a), cs)
            Ui.Run(Sub()
                       SetCell(Grid(frm), FindRow(Grid(frm), colList(k), CStr(a(k))), changeCol, a(Array.IndexOf(colList, changeCol)))
                       Ui.Ctl(Of Button)(frm, "btn_Csave").Focus()
                   End Sub)
            Ui.ClearMessages()
            Ui.Click(frm, "btn_Csave")
            Assert.NotEqual("Update Success", Ui.Messages.Single())
        End If
        Ui.Run(Sub() frm.Close())
        Ui.ClearMessages()
    End Sub

    ''' <summary>The new row's values in the order of the grid's table columns.</summary>
    Private Shared Function ToTableRow(ByVal g As DataGridView, ByVal colList As String(), ByVal values As Object()) As Object()
        Dim dt As DataTable = g.DataSource
        Return dt.Columns.Cast(Of DataColumn)().Select(Function(c) If(Array.IndexOf(colList, c.ColumnName) >= 0, values(Array.IndexOf(colList, c.ColumnName)), DBNull.Value)).ToArray()
    End Function

    ''' <summary>
    ''' Master_Unit: a row added and saved is there when the screen is opened again; the same code
    ''' again, a missing code and a name too long each give their message, save nothing and stay in
    ''' the grid.
    ''' </summary>
    <Fact>
    Public Sub UnitSaveErrorsGiveTheirMessages()
        Ui.Start()
        Dim unit = Code(3)
        Dim frm = Ui.OpenScreen("Master_Unit")
        Ui.ClearMessages()
        Ui.Run(Sub() AddRow(Grid(frm), {unit, "Unit " & unit}))
        Ui.Click(frm, "btn_Csave")
        Ui.Click(frm, "btn_close")
        frm = Ui.OpenScreen("Master_Unit")
        Ui.Run(Sub() Assert.NotNull(FindRow(Grid(frm), "UnitCode", unit)))
        ' The rejected row stays in the grid to be corrected; here it is deleted.
        For Each bad In {New Object() {unit, "Again"}, New Object() {DBNull.Value, "No code"}, New Object() {Code(3), New String("X"c, 36)}}
            Ui.Run(Sub() AddRow(Grid(frm), bad))
            Ui.Click(frm, "btn_Csave")
            Ui.Run(Sub() SelectRow(Grid(frm), FindRow(Grid(frm), "UnitName", CStr(bad(1)))))
            Ui.Click(frm, "btn_Cdel")
        Next
        ' Of two rows saved at once the second is rejected; given a free code, Save again stores it
        ' without sending the first again.
        Dim good = "W" & Code(3).Substring(1), fixd = good.Substring(0, 2) & If(good.EndsWith("A"), "B", "A") ' not the Z codes of the other tests
        Ui.Run(Sub() AddRow(Grid(frm), {good, "Good " & good}))
        Ui.Run(Sub() AddRow(Grid(frm), {unit, "Again"}))
        Ui.Click(frm, "btn_Csave")
        Ui.Run(Sub()
                   SetCell(Grid(frm), FindRow(Grid(frm), "UnitName", "Again"), "UnitCode", fixd)
                   Grid(frm).EndEdit()
               End Sub)
        Ui.Click(frm, "btn_Csave")
        Assert.Equal({"Update Success", "มีข้อมูล Duplicate ไม่สามารถบันทึกได้", "ป้อนข้อมูลไม่ครบ ไม่สามารถบันทึกได้", "Field ข้อมูลที่่ป้อน มีขนาดเกินกว่า ฐานข้อมูลกำหนด ไม่สามารถบันทึกได้", "มีข้อมูล Duplicate ไม่สามารถบันทึกได้", "Update Success"}, Ui.Messages)
        Assert.Equal("Unit " & unit, CStr(Ui.Db("select UnitName from tblUnit where UnitCode = '" & unit & "'").Rows(0)(0)))
        Assert.Equal(2, Ui.Db("select * from tblUnit where UnitCode in ('" & good & "', '" & fixd & "')").Rows.Count)
        Ui.Run(Sub() frm.Close())
        Ui.ClearMessages()
    End Sub

    ''' <summary>
    ''' Master_Unit: two rows typed one after the other into the grid's new-row line are both saved;
    ''' the new-row line entered and left again adds no empty row.
    ''' </summary>
    <Fact>
    Public Sub RowsTypedIntoTheNewRowLineAreSaved()
        Ui.Start()
        Dim u1 = Code(3), u2 = u1.Substring(0, 2) & If(u1.EndsWith("A"), "B", "A")
        Dim frm = Ui.OpenScreen("Master_Unit")
        Ui.ClearMessages()
        For Each r In {New Object() {u1, "Unit " & u1}, New Object() {u2, "Unit " & u2}, New Object() {DBNull.Value, DBNull.Value}}
            Ui.Run(Sub() AddRow(Grid(frm), r))
        Next
        Ui.Run(Sub() SelectRow(Grid(frm), FindRow(Grid(frm), "UnitCode", u1)))
        Ui.Click(frm, "btn_Csave")
        Assert.Equal({"Update Success"}, Ui.Messages)
        Assert.Equal(2, Ui.Db("select * from tblUnit where UnitCode in ('" & u1 & "', '" & u2 & "')").Rows.Count)
        Ui.Run(Sub() frm.Close())
        Ui.ClearMessages()
    End Sub

    ''' <summary>
    ''' A click on the row's header, scrolled into view, as the grid receives it from the mouse; with
    ''' ctrl, Ctrl is held down in Mono's X11 keyboard state, as the user's key press leaves it.
    ''' </summary>
    Private Shared Sub ClickRowHeader(ByVal g As DataGridView, ByVal row As DataGridViewRow, Optional ByVal ctrl As Boolean = False)
        g.FirstDisplayedScrollingRowIndex = row.Index
        Dim r = g.GetRowDisplayRectangle(row.Index, False)
        Dim e As New MouseEventArgs(MouseButtons.Left, 1, r.Left + g.RowHeadersWidth \ 2, r.Top + r.Height \ 2, 0)
        Dim x11 = GetType(Control).Assembly.GetType("System.Windows.Forms.XplatUIX11")
        Dim keyboard = x11.GetField("Keyboard", Reflection.BindingFlags.Static Or Reflection.BindingFlags.NonPublic).GetValue(Nothing)
        Dim keys As Byte() = keyboard.GetType().GetField("key_state_table", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).GetValue(keyboard)
        keys(Windows.Forms.Keys.ControlKey) = If(ctrl, &H80, 0)
        For Each m In {"OnMouseDown", "OnMouseClick", "OnMouseUp"}
            Ui.Raise(g, m, e)
        Next
        keys(Windows.Forms.Keys.ControlKey) = 0
    End Sub

    ''' <summary>
    ''' Master_Unit: with the first row current, a click on the second row's header, Delete and Save
    ''' remove the row clicked (Mono's grid only selects it, and Delete removes the current row).
    ''' Master_Autherity: two rows chosen by a header click and a Ctrl-click on another header are both
    ''' deleted, and no other (making the row clicked current must keep the first selected, and Mono's
    ''' grid clears the selection when the current row is deleted).
    ''' </summary>
    <Fact>
    Public Sub RowHeaderClickThenDeleteRemovesTheRowsClicked()
        Ui.Start()
        Dim u1 = Code(3), u2 = u1.Substring(0, 2) & If(u1.EndsWith("A"), "B", "A"), lic = Code(8)
        Ui.Db("insert into tblUnit(UnitCode, UnitName) values('" & u1 & "', 'First'), ('" & u2 & "', 'Second')")
        Ui.Db("insert into tblAuthority(LicenseIssue, LicenseNo) values('" & lic & "1', 'L'), ('" & lic & "2', 'L'), ('" & lic & "3', 'L')")
        For Each s In {"Master_Unit", "Master_Autherity"}
            Dim frm = Ui.OpenScreen(s)
            Ui.ClearMessages()
            Ui.Run(Sub()
                       Dim g = Grid(frm)
                       If s = "Master_Unit" Then
                           g.CurrentCell = FindRow(g, "UnitCode", u1).Cells(0)
                           ClickRowHeader(g, FindRow(g, "UnitCode", u2))
                       Else
                           ClickRowHeader(g, FindRow(g, "LicenseIssue", lic & "1"))
                           ClickRowHeader(g, FindRow(g, "LicenseIssue", lic & "3"), ctrl:=True)
                       End If
                   End Sub)
            Ui.Click(frm, "btn_Cdel")
            Ui.Click(frm, "btn_Csave")
            Assert.Equal({"Update Success"}, Ui.Messages)
            Ui.Run(Sub() frm.Close())
        Next
        Assert.Equal({u1}, Ui.Db("select UnitCode from tblUnit where UnitCode in ('" & u1 & "', '" & u2 & "')").Rows.Cast(Of DataRow)().Select(Function(x) CStr(x(0))))
        Assert.Equal({lic & "2"}, Ui.Db("select LicenseIssue from tblAuthority where LicenseIssue like '" & lic & "%'").Rows.Cast(Of DataRow)().Select(Function(x) CStr(x(0))))
        Ui.ClearMessages()
    End Sub

    ''' <summary>Master_Broker's Search button opens the search box, which finds a broker by name.</summary>
    <Fact>
    Public Sub BrokerSearchFindsByName()
        Ui.Start()
        Dim tax = Code(13)
        Ui.Db("insert into tblBroker(Broker_tax_no, Broker_branch, BrokerName) values('" & tax & "', '00000', 'Searched " & tax & "')")
        Dim frm = Ui.OpenScreen("Master_Broker")
        Ui.Click(frm, "btSearch")
        Ui.Run(Sub()
                   Assert.True(Ui.Ctl(Of GroupBox)(frm, "gbSearch").Visible)
                   Ui.Ctl(Of ComboBox)(frm, "cbSearch").Text = "BrokerName"
                   Ui.Ctl(Of TextBox)(frm, "txSearch").Text = "searched " & tax
               End Sub)
        Ui.Click(frm, "btSearchGB")
        Ui.Run(Sub()
                   Dim g = Grid(frm)
                   Assert.Equal(tax, CStr(g.Rows(g.CurrentCell.RowIndex).DataBoundItem("Broker_tax_no")))
                   frm.Close()
               End Sub)
        Ui.ClearMessages()
    End Sub

End Class
