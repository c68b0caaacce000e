''' <summary>
''' Drives the program's main MDI form through Ui, which runs each step on the forms' thread and
''' records message boxes. The tests check that the mainscreen menu item lists a freshly inserted
''' reference. They check that every dropdown item opens the form its Tag names. They check that
''' closing menu-opened screens leaves only mainscreen. Each test clears Ui.Messages before acting
''' so only that step's boxes count.
''' </summary>
Public Class StartTests

    <Fact>
    Public Sub MainMenuOpensWithMainscreenListingTheReferences()
        ' A time such as 14:03:07.123 gives "T140307123", so reruns insert distinct references.
        Dim refNo = "T" & DateTime.Now.ToString("HHmmssfff")
        Ui.Start()
        Ui.Db("insert into tblResGoodsControl(RefNo, INVNO, CompanyTaxNo, CompanyName, Status, ArrivalDate) values('" & refNo & "', 'INV-START', '0105555000123', 'Start Co', 'N', getdate())")
        Dim main = Ui.Start()
        Ui.ClearMessages()
        Dim screen = Ui.Run(Function()
                                main.CloseAllChildForm()
                                main.mnuMainscreen.PerformClick()
                                ' Single fails if more than one child remains after closing all
                                ' and clicking.
                                Return main.MdiChildren.Single()
                            End Function)
        Assert.IsType(Of RestrictedGoodsPermit.mainscreen)(screen)
        ' The reference is read from the third column (SubItems(2)).
        Dim refs = Ui.Run(Function() Ui.Ctl(Of ListView)(screen, "lsIMHeader").Items.Cast(Of ListViewItem)().Select(Function(i) i.SubItems(2).Text).ToList())
        Assert.Empty(Ui.Messages)
        Assert.Contains(refNo, refs)
    End Sub

    <Fact>
    Public Sub EveryMenuItemOpensItsScreen()
        Dim main = Ui.Start()
        Dim items = Ui.Run(Function() main.MainMenuStrip.Items.Cast(Of ToolStripMenuItem)().SelectMany(Function(m) m.DropDownItems.Cast(Of ToolStripItem)()).ToList())
        For Each item In items
            Ui.ClearMessages()
            Dim opened = Ui.Run(Function()
                                    main.CloseAllChildForm()
                                    item.PerformClick()
                                    Return main.MdiChildren.Select(Function(f) f.GetType().Name).ToList()
                                End Function)
            ' Contains rather than equality, since the children list may hold more forms than the
            ' one opened.
            Assert.Contains(CStr(item.Tag), opened)
            Assert.Empty(Ui.Messages)
        Next
        Ui.Run(Sub() main.CloseAllChildForm())
    End Sub

    <Fact>
    Public Sub ClosingAScreenOpenedFromTheMenuLeavesOneMainscreen()
        Ui.OpenScreen("mainscreen")
        For Each name In {"Master_Unit", "Master_Broker"}
            Ui.Click(Ui.OpenScreen(name), "btn_close")
        Next
        ' Start returns the same default MainMenu instance the screens were opened in.
        Assert.Equal({"mainscreen"}, Ui.Run(Function() Ui.Start().MdiChildren.Select(Function(f) f.GetType().Name).ToArray()))
    End Sub

End Class
