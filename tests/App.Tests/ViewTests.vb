Imports StorURL.net

''' <summary>
''' Checks the main form's view features on a fresh profile: the preview pane and its address box,
''' quick search, always on top with expand and collapse, the floating toolbar and its menu, and
''' restoring the window from the tray icon. Each test resets the profile, writes site files, opens
''' the form with TestProfile.OpenForm, drives menu items and handlers, and asserts on controls,
''' PublicStuff and stored settings.
''' </summary>
Public Class ViewTests
    ''' <summary>
    ''' Sorted titles of the list rows, so the asserts do not depend on the list's order.
    ''' </summary>
    Private Shared Function Titles(ByVal f As StorURL.net.StorURL) As String()
        Return f.lstMain.Items.Cast(Of ListViewItem).Select(Function(i) i.Text).OrderBy(Function(s) s).ToArray
    End Function

    <Fact>
    Public Sub PreviewWindowShowsTheSiteAndGoesOnlyToValidAddresses()
        TestProfile.Reset()
        TestProfile.AddSiteFile("Work", "Docs", "http://docs.example/")
        Dim f = TestProfile.OpenForm()
        ' The first click shows the pane, pushes the toolbar button and checks the menu item; the
        ' second click turns all three off.
        f.mnuViewPreview.PerformClick()
        Assert.True(f.panBrowser.Visible And f.btnBrowser.Pushed And f.mnuViewPreview.Checked)
        f.mnuViewPreview.PerformClick()
        Assert.False(f.panBrowser.Visible Or f.btnBrowser.Pushed)
        f.lstMain.Items(0).Selected = True
        f.lstMain_Click(f.lstMain, EventArgs.Empty)
        f.mnuPreviewWindow2.PerformClick()
        Assert.True(f.panBrowser.Visible)
        Assert.Equal("http://docs.example/", f.cboGoBox.Text)
        ' Text with a space is not taken as an address: Go is disabled, and Enter leaves the
        ' history at its one entry.
        f.cboGoBox.Text = "docs example"
        Assert.False(f.cmdWBGo.Enabled)
        Raise(f.cboGoBox, "OnKeyDown", New KeyEventArgs(Keys.Enter))
        Assert.Equal(1, f.cboGoBox.Items.Count)
        f.cboGoBox.Text = "http://wiki.example/"
        f.cmdWBGo.PerformClick()
        ' The newer address is listed before the earlier one.
        Assert.Equal({"http://wiki.example/", "http://docs.example/"}, f.cboGoBox.Items.Cast(Of String))
        f.Close()
    End Sub

    <Fact>
    Public Sub QuickSearchListsAndMarksTheMatchesAndIgnoresAnEmptyQuery()
        TestProfile.Reset()
        TestProfile.AddSiteFile("Work", "Docs", "http://docs.example/", "Manuals")
        TestProfile.AddSiteFile("Work", "Wiki", "http://wiki.example/")
        Dim f = TestProfile.OpenForm()
        Raise(f.txtQuickSearch, "OnGotFocus", EventArgs.Empty)
        Assert.Equal("", f.txtQuickSearch.Text)
        ' A blank query leaves both sites listed and the clear button hidden.
        f.QuickSearch(" ")
        Assert.Equal({"Docs", "Wiki"}, Titles(f))
        Assert.False(f.btnQSClear.Visible)
        ' Upper-case MANUAL finds Docs through its description "Manuals", so the match ignores
        ' case and includes descriptions.
        f.txtQuickSearch.Text = "MANUAL"
        Raise(f.cmdQSGo, "OnClick", EventArgs.Empty)
        Assert.Equal({"Docs"}, Titles(f))
        Assert.Equal(PublicStuff.QSBackColor, f.lstMain.Items(0).BackColor)
        Assert.Equal("1 found", f.lSearchResultsStatus.Text)
        Assert.True(f.btnQSClear.Visible)
        ' Focusing the description label passes the focus on to the list.
        Raise(f.lblInfoDescription, "OnGotFocus", EventArgs.Empty)
        Assert.True(f.lstMain.Focused)
        f.Close()
    End Sub

    <Fact>
    Public Sub AlwaysOnTopExpandAllAndCollapseAll()
        TestProfile.Reset()
        ' The nested folder gives Work a child node, so Work can expand and collapse.
        TestProfile.AddSiteFile("Work\Tools", "Compiler", "http://cc.example/")
        Dim f = TestProfile.OpenForm()
        f.mnuOnTop.PerformClick()
        Assert.True(f.TopMost And PublicStuff.KeepOnTop And f.mnuOnTop.Checked)
        f.mnuOnTop.PerformClick()
        Assert.False(f.TopMost Or PublicStuff.KeepOnTop)
        f.mnuExpandAll.PerformClick()
        Assert.True(f.tvwMain.Nodes(0).IsExpanded)
        f.mnuCollapseAll.PerformClick()
        Assert.False(f.tvwMain.Nodes(0).IsExpanded)
        f.Close()
    End Sub

    <Fact>
    Public Sub FloatingToolbarShowsWhereItWasLeftWithTheCategoriesAndSites()
        TestProfile.Reset()
        TestProfile.AddSiteFile("Work", "Docs", "http://docs.example/")
        TestProfile.AddSiteFile("Work\Tools", "Compiler", "http://cc.example/")
        ' Saved before the form opens, so the toolbar appears at this place.
        SaveSetting("StorURL", Environment.UserName & "\General", "ToolbarLeft", "300")
        SaveSetting("StorURL", Environment.UserName & "\General", "ToolbarTop", "200")
        Dim f = TestProfile.OpenForm()
        f.mnuFloatingToolbar.PerformClick()
        Assert.True(f.floatingtoolbar.Visible)
        Assert.Equal(New Point(300, 200), f.floatingtoolbar.Location)
        f.favmenu.Show(f.floatingtoolbar.cmdBtn, 0, 20)
        Dim work = DirectCast(f.favmenu.Items(0), ToolStripMenuItem)
        ' The subcategory Tools comes before the site Docs, and the site item keeps its URL in
        ' Tag.
        Assert.Equal({"Tools", "Docs"}, work.DropDownItems.Cast(Of ToolStripItem).Select(Function(i) i.Text))
        Assert.Equal("http://docs.example/", work.DropDownItems(1).Tag)
        f.favmenu.Close()
        f.floatingtoolbar.cmdClose.PerformClick()
        Assert.False(f.mnuFloatingToolbar.Checked Or f.floatingtoolbar.Visible)
        ' Turned back on before closing, so ShowToolbar is saved as True.
        f.mnuFloatingToolbar.PerformClick()
        f.Close()
        Assert.Equal("True", GetSetting("StorURL", Environment.UserName & "\General", "ShowToolbar"))
    End Sub

    ''' <summary>
    ''' Minimizing needs a window manager, which Xvfb lacks: the window is hidden with its tray icon
    ''' shown as minimizing leaves it, and the icon's click must bring it back.
    ''' </summary>
    <Fact>
    Public Sub TheTrayIconBringsTheHiddenWindowBack()
        TestProfile.Reset()
        Dim f = TestProfile.OpenForm()
        f.Hide()
        f.tray.Visible = True
        Raise(f.tray, "OnClick", EventArgs.Empty)
        Assert.True(f.Visible)
        Assert.Equal(FormWindowState.Normal, f.WindowState)
        ' Once the window is back, the tray icon is hidden again.
        Assert.False(f.tray.Visible)
        f.Close()
    End Sub
End Class
