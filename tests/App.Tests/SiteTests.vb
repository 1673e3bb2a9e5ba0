Imports StorURL.net

''' <summary>Raises a control's event through its protected On... method, as user input does.</summary>
Friend Module Events
    Sub Raise(ByVal target As Object, ByVal method As String, ByVal e As EventArgs)
        ' With NonPublic and Instance, GetMethod also finds protected methods inherited from base
        ' controls, so an On... method runs its handlers as real input would; an exception inside
        ' arrives wrapped in TargetInvocationException.
        target.GetType().GetMethod(method, Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(target, {e})
    End Sub
End Module

Public Class SiteTests
    ''' <summary>
    ''' Selecting the category node fills lstMain with that category's sites before the test uses
    ''' the list.
    ''' </summary>
    Private Shared Function Open(ByVal category As String) As StorURL.net.StorURL
        Dim f = TestProfile.OpenForm()
        f.tvwMain.SelectedNode = TestProfile.NodeByText(f.tvwMain.Nodes, category)
        Return f
    End Function

    Private Shared Function Titles(ByVal f As StorURL.net.StorURL) As String()
        ' Titles are sorted, so the asserts do not depend on the list's order.
        Return f.lstMain.Items.Cast(Of ListViewItem).Select(Function(i) i.Text).OrderBy(Function(s) s).ToArray
    End Function

    Private Shared Function SitePath(ByVal ParamArray parts As String()) As String
        ' Path.Combine over an array places the parts under the profile folder, e.g. ("Work",
        ' "Docs") gives ProfilePath/Work/Docs.
        Return Path.Combine({TestProfile.ProfilePath}.Concat(parts).ToArray)
    End Function

    <Fact>
    Public Sub NewSiteIsListedAtOnceAndEnterSavesOnlyWithATitle()
        TestProfile.Reset()
        TestProfile.AddSiteFile("Work", "Docs", "http://docs.example/")
        Dim f = Open("Work")
        TestProfile.OnDialog(Of AddSite)(Sub(d)
                                             d.txtTitle.Text = "Wiki"
                                             d.txtURL.Text = "http://wiki.example/"
                                             d.txtDescription.Text = "Team"
                                             d.cmdOK.PerformClick()
                                         End Sub)
        f.mnuNewSite.PerformClick()
        ' The new site must show in the list at once, with no refresh.
        Assert.Equal({"Docs", "Wiki"}, Titles(f))
        Assert.Equal({":Wiki", ":http://wiki.example/", ":Team"}, File.ReadAllLines(SitePath("Work", "Wiki")))
        ' Starts as OK, so reading None after the first Enter proves that Enter with an empty
        ' title did not close the dialog.
        Dim enterWithoutTitle As DialogResult = DialogResult.OK
        TestProfile.OnDialog(Of AddSite)(Sub(d)
                                             d.txtURL.Text = "http://blank.example/"
                                             ' The first Enter comes with a URL but no title and
                                             ' must not accept; after the title is set, the second
                                             ' Enter accepts and saves.
                                             Raise(d.txtURL, "OnKeyDown", New KeyEventArgs(Keys.Enter))
                                             enterWithoutTitle = d.DialogResult
                                             d.txtTitle.Text = "Blank"
                                             Raise(d.txtURL, "OnKeyDown", New KeyEventArgs(Keys.Enter))
                                         End Sub)
        ' The toolbar's New button takes the same path as mnuNewSite.
        Raise(f.ToolBar1, "OnButtonClick", New ToolBarButtonClickEventArgs(f.btnNew))
        Assert.Equal(DialogResult.None, enterWithoutTitle)
        Assert.Equal({"Blank", "Docs", "Wiki"}, Titles(f))
        f.Close()
    End Sub

    <Fact>
    Public Sub NewMainAndSubCategoryMakeFoldersAndNodes()
        TestProfile.Reset()
        Dim f = TestProfile.OpenForm()
        ' Starts True, so False proves OK is disabled while the title is still empty.
        Dim okEnabled As Boolean = True
        TestProfile.OnDialog(Of AddCategory)(Sub(d)
                                                 okEnabled = d.cmdOK.Enabled
                                                 d.txtTitle.Text = "Work"
                                                 d.cmdOK.PerformClick()
                                             End Sub)
        f.mnuNewMain.PerformClick()
        Assert.False(okEnabled)
        Assert.True(Directory.Exists(SitePath("Work")))
        Assert.Equal("Work", f.tvwMain.Nodes(0).Text)
        TestProfile.OnDialog(Of AddCategory)(Sub(d)
                                                 d.txtTitle.Text = "Tools"
                                                 d.cmdOK.PerformClick()
                                             End Sub)
        ' The assert shows the new subcategory going under Work, the category made just before.
        f.mnuNewSub.PerformClick()
        Assert.True(Directory.Exists(SitePath("Work", "Tools")))
        Assert.Equal("Work", TestProfile.NodeByText(f.tvwMain.Nodes, "Tools").Parent.Text)
        f.Close()
    End Sub

    <Fact>
    Public Sub EditPropertiesShowsTheSiteAndSaveRewritesIt()
        TestProfile.Reset()
        TestProfile.AddSiteFile("Work", "Docs", "http://docs.example/", "Manuals")
        Dim f = Open("Work")
        ' A site must be selected for mnuProperties to know which file to edit.
        f.lstMain.Items(0).Selected = True
        Dim shown As String = ""
        TestProfile.OnDialog(Of AddSite)(Sub(d)
                                             ' Records what the dialog was filled with before
                                             ' changing it, showing the URL and description are
                                             ' loaded from the file.
                                             shown = d.txtURL.Text & "|" & d.txtDescription.Text
                                             d.txtTitle.Text = "Manual"
                                             d.txtURL.Text = "http://manual.example/"
                                             d.cmdOK.PerformClick()
                                         End Sub)
        f.mnuProperties.PerformClick()
        Assert.Equal("http://docs.example/|Manuals", shown)
        ' Renaming the title renames the file: the old name disappears and the new one keeps the
        ' description.
        Assert.False(File.Exists(SitePath("Work", "Docs")))
        Assert.Equal({":Manual", ":http://manual.example/", ":Manuals"}, File.ReadAllLines(SitePath("Work", "Manual")))
        Assert.Equal({"Manual"}, Titles(f))
        ' The info panel shows the new URL without reselecting.
        Assert.Equal("http://manual.example/", f.lblInfoURL.Text)
        f.Close()
    End Sub

    <Fact>
    Public Sub DeleteAsksAndNoKeepsTheSiteOrCategory()
        TestProfile.Reset()
        Dim site = TestProfile.AddSiteFile("Work", "Docs", "http://docs.example/")
        TestProfile.AddSiteFile("Work\Tools", "Compiler", "http://cc.example/")
        Dim f = Open("Work")
        f.lstMain.Items(0).Selected = True
        ' No must leave the file; the same command answered Yes then deletes it.
        TestProfile.AnswerMessageBox(DialogResult.No)
        f.mnuDelete.PerformClick()
        Assert.True(File.Exists(site))
        TestProfile.AnswerMessageBox(DialogResult.Yes)
        f.mnuDelete.PerformClick()
        Assert.False(File.Exists(site))
        Assert.Empty(f.lstMain.Items)
        TestProfile.AnswerMessageBox(DialogResult.No)
        ' tvwPopUpDel deletes the selected category, here Work with its Tools subcategory, only
        ' after a Yes.
        f.tvwPopUpDel.PerformClick()
        Assert.True(Directory.Exists(SitePath("Work")))
        TestProfile.AnswerMessageBox(DialogResult.Yes)
        f.tvwPopUpDel.PerformClick()
        Assert.False(Directory.Exists(SitePath("Work")))
        Assert.Null(TestProfile.NodeByText(f.tvwMain.Nodes, "Work"))
        f.Close()
    End Sub

    <Fact>
    Public Sub CopyThenPasteIntoAnotherCategory()
        TestProfile.Reset()
        TestProfile.AddSiteFile("Work", "Docs", "http://docs.example/")
        Directory.CreateDirectory(SitePath("News"))
        Dim f = Open("Work")
        ' Paste stays disabled until something has been copied.
        Assert.False(f.mnuPaste.Enabled)
        f.lstMain.Items(0).Selected = True
        f.mnuCopy.PerformClick()
        Assert.True(f.mnuPaste.Enabled And f.btnPaste.Enabled)
        f.tvwMain.SelectedNode = TestProfile.NodeByText(f.tvwMain.Nodes, "News")
        f.mnuPaste.PerformClick()
        Assert.Equal({"Docs"}, Titles(f))
        ' Paste copies: the site exists in both categories afterwards.
        Assert.True(File.Exists(SitePath("News", "Docs")) And File.Exists(SitePath("Work", "Docs")))
        f.Close()
    End Sub

    <Fact>
    Public Sub RenameCategoryMovesTheFolderAndItsNodes()
        TestProfile.Reset()
        TestProfile.AddSiteFile("Work\Tools", "Compiler", "http://cc.example/")
        Dim f = Open("Work")
        TestProfile.OnDialog(Of AddCategory)(Sub(d)
                                                 d.txtTitle.Text = "Jobs"
                                                 d.cmdOK.PerformClick()
                                             End Sub)
        f.mnuRenameCategory.PerformClick()
        ' The folder moves whole, so the subcategory and its site follow it to Jobs.
        Assert.True(File.Exists(SitePath("Jobs", "Tools", "Compiler")))
        Assert.False(Directory.Exists(SitePath("Work")))
        Assert.Equal("Jobs", f.tvwMain.SelectedNode.Text)
        ' The Tools node is looked up again by text because renaming may have rebuilt the nodes
        ' under Jobs.
        f.tvwMain.SelectedNode = TestProfile.NodeByText(f.tvwMain.Nodes, "Tools")
        Assert.Equal({"Compiler"}, Titles(f))
        f.Close()
    End Sub

    <Fact>
    Public Sub NewOrRenamedCategoryTakingANameInUseIsRefused()
        TestProfile.Reset()
        TestProfile.AddSiteFile("Work", "Docs", "http://docs.example/")
        Directory.CreateDirectory(SitePath("News"))
        Dim f = Open("Work")
        ' New main category and rename both get "News", a name in use, and each must show a
        ' message naming it.
        For Each command As MenuItem In {f.mnuNewMain, f.mnuRenameCategory}
            Dim seen As String = ""
            TestProfile.OnDialog(Of AddCategory)(Sub(d)
                                                     d.txtTitle.Text = "News"
                                                     d.cmdOK.PerformClick()
                                                 End Sub)
            AnswerMessage(DialogResult.OK, Sub(s) seen = s)
            command.PerformClick()
            Assert.Contains("News", seen)
        Next
        ' The tree and the folders still hold exactly News and Work, so neither command changed
        ' anything.
        Assert.Equal({"News", "Work"}, f.tvwMain.Nodes.Cast(Of TreeNode).Select(Function(n) n.Text).OrderBy(Function(s) s))
        Assert.Equal({"News", "Work"}, Directory.GetDirectories(TestProfile.ProfilePath).Select(Function(d) Path.GetFileName(d)).OrderBy(Function(s) s))
        Assert.True(File.Exists(SitePath("Work", "Docs")))
        f.Close()
    End Sub

    <Fact>
    Public Sub SelectingASiteEnablesItsCommandsDoubleClickPreviewsAndDragMovesIt()
        TestProfile.Reset()
        TestProfile.AddSiteFile("Work", "Docs", "http://docs.example/")
        Directory.CreateDirectory(SitePath("News"))
        Dim f = Open("Work")
        Assert.False(f.btnOpenSite.Enabled)
        f.lstMain.Items(0).Selected = True
        ' Selecting a row enables the site commands on toolbar and menus alike.
        Assert.True(f.btnOpenSite.Enabled And f.btnCopy.Enabled And f.btnExport.Enabled And f.mnuExportIE.Enabled And f.mnuScanSelected.Enabled)
        ' Setting Selected does not raise Click, so lstMain_Click is called directly to update the
        ' state that depends on the selection.
        f.lstMain_Click(f.lstMain, EventArgs.Empty)
        f.mnuViewPreview.PerformClick()
        ' With preview on, a double click puts the site's URL into the go box.
        Raise(f.lstMain, "OnDoubleClick", EventArgs.Empty)
        Assert.Equal("http://docs.example/", f.cboGoBox.Text)
        ' The drag is made through the X server, as the mouse makes it; Mono hands what a control
        ' throws meanwhile to ThreadException.
        Dim thrown As Exception = Nothing
        Dim onThrow As Threading.ThreadExceptionEventHandler = Sub(s, e) thrown = e.Exception
        AddHandler Application.ThreadException, onThrow
        Dim news = TestProfile.NodeByText(f.tvwMain.Nodes, "News")
        ' The drop point lies 2 pixels inside the News node; the drag start lies 5 pixels inside
        ' the first row.
        Dim pt = f.tvwMain.PointToScreen(New Point(news.Bounds.X + 2, news.Bounds.Y + 2))
        Dim row = f.lstMain.PointToScreen(New Point(f.lstMain.Items(0).Bounds.X + 5, f.lstMain.Items(0).Bounds.Y + 5))
        ' Presses on the row, stops halfway and then on the node before releasing; the midpoint of
        ' (100, 200) and (20, 60) is (60, 130), and the pauses give the drag time to begin and the
        ' drop time to land.
        Using drag = Process.Start("xdotool", String.Format("mousemove {0} {1} mousedown 1 sleep 0.2 mousemove {2} {3} sleep 0.2 mousemove {4} {5} sleep 0.5 mouseup 1", row.X, row.Y, (row.X + pt.X) \ 2, (row.Y + pt.Y) \ 2, pt.X, pt.Y))
            ' Pumping messages while xdotool runs lets the list and tree handle the drag, which
            ' happens on this thread.
            While Not drag.HasExited
                Application.DoEvents()
            End While
        End Using
        ' One more pump handles any message still queued after xdotool exits.
        Application.DoEvents()
        RemoveHandler Application.ThreadException, onThrow
        Assert.Null(thrown)
        Assert.True(File.Exists(SitePath("News", "Docs")))
        Assert.False(File.Exists(SitePath("Work", "Docs")))
        ' The moved site leaves the Work list at once.
        Assert.Empty(f.lstMain.Items)
        f.Close()
    End Sub

    <Fact>
    Public Sub ExportSelectedWritesAUrlFile()
        TestProfile.Reset()
        TestProfile.AddSiteFile("Work", "Docs", "http://docs.example/", "Manuals")
        Dim target As String = Path.Combine(Path.GetTempPath(), "su-export.url")
        ' File.Delete does nothing when the file is missing.
        File.Delete(target)
        Dim f = Open("Work")
        f.lstMain.Items(0).Selected = True
        f.lstMain_Click(f.lstMain, EventArgs.Empty)
        ' Matches the save dialog by its combo box holding the site's title, types the target path
        ' there and presses Save.
        TestProfile.OnDialog(Of Form)(Sub(d)
                                          d.Controls.OfType(Of ComboBox).Single(Function(c) c.Text = "Docs").Text = target
                                          d.Controls.OfType(Of Button).Single(Function(b) b.Text = "Save").PerformClick()
                                      End Sub)
        Raise(f.ToolBar1, "OnButtonClick", New ToolBarButtonClickEventArgs(f.btnExport))
        ' The .url file is INI-style: URL and Description sit in the InternetShortcut section.
        Assert.Equal("http://docs.example/", PublicStuff.ReadINI("InternetShortcut", "URL", target))
        Assert.Equal("Manuals", PublicStuff.ReadINI("InternetShortcut", "Description", target))
        f.Close()
    End Sub
End Class
