Imports StorURL.net

Public Class StartTests
    Private Shared Function Setting(ByVal key As String) As String
        ' Reads a stored option from the StorURL settings under "<user>\General", giving "" if it
        ' is missing.
        Return GetSetting("StorURL", Environment.UserName & "\General", key, "")
    End Function

    <Fact>
    Public Sub StartsWithNoProfileThenBrowsesCategoriesAndSites()
        TestProfile.Reset()
        ' Deleting the profile folder makes the first start create it, with an empty tree.
        Directory.Delete(TestProfile.ProfilePath, True)
        Dim f = TestProfile.OpenForm()
        Assert.True(Directory.Exists(TestProfile.ProfilePath))
        Assert.Equal(0, f.tvwMain.Nodes.Count)
        f.Close()

        TestProfile.AddSiteFile("Work", "Docs", "http://docs.example/", "Manuals")
        TestProfile.AddSiteFile("Work\Tools", "Compiler", "http://cc.example/")
        TestProfile.AddSiteFile("News", "Paper", "http://paper.example/")
        ' A second start must read the site files added since the first.
        f = TestProfile.OpenForm()
        Assert.Equal({"News", "Work"}, f.tvwMain.Nodes.Cast(Of TreeNode).Select(Function(n) n.Text).OrderBy(Function(s) s))
        Dim work = TestProfile.NodeByText(f.tvwMain.Nodes, "Work")
        ' Work's first child node is its subfolder Tools.
        Assert.Equal("Tools", work.Nodes(0).Text)
        f.tvwMain.SelectedNode = work
        ' Selecting Work lists its site Docs; Tools' Compiler is not listed here.
        Assert.Equal("Docs", f.lstMain.Items(0).Text)
        f.lstMain.Items(0).Selected = True
        ' Selected does not raise Click, so lstMain_Click is called to fill the info labels.
        f.lstMain_Click(f.lstMain, EventArgs.Empty)
        Assert.Equal("http://docs.example/", f.lblInfoURL.Text)
        Assert.Equal("Manuals", f.lblInfoDescription.Text)
        f.Close()
    End Sub

    <Fact>
    Public Sub WrongPasswordEndsTheStartAndTheRightOneOpens()
        TestProfile.Reset()
        Dim f = TestProfile.OpenForm()
        SaveSetting("StorURL", Environment.UserName & "\General", "FontBold", "True")
        ' The value saved is what f.Encrypt gives for "secret", so the next starts ask for that
        ' password.
        SaveSetting("StorURL", Environment.UserName & "\General", "CSSPath", f.Encrypt("secret"))
        ' The first form served only to call Encrypt, so it is disposed unshown.
        f.Dispose()
        ' Two answers queue up: "wrong" typed into the password prompt, then OK for the message
        ' that follows.
        TestProfile.AnswerMessageBox(DialogResult.OK, "wrong")
        TestProfile.AnswerMessageBox(DialogResult.OK)
        f = TestProfile.OpenForm()
        ' Lets the queued messages run, so the start ended by the wrong password has disposed its
        ' form.
        Application.DoEvents()
        Assert.True(f.IsDisposed)
        ' With the right password the start goes on and the window shows.
        TestProfile.AnswerMessageBox(DialogResult.OK, "secret")
        f = TestProfile.OpenForm()
        Assert.True(f.Visible)
        f.Close()
    End Sub

    <Fact>
    Public Sub OptionsShowEachPanelAndOkSavesWhatTheNextStartReads()
        TestProfile.Reset()
        Dim f = TestProfile.OpenForm()
        Dim panels As New List(Of String)
        TestProfile.OnDialog(Of Options)(Sub(o)
                                             ' Each index must show exactly one visible panel;
                                             ' Single throws if none or several are visible.
                                             For i As Integer = 0 To o.lstIndex.Items.Count - 1
                                                 o.lstIndex.SelectedIndex = i
                                                 panels.Add(o.Controls.OfType(Of Panel).Single(Function(p) p.Visible).Name)
                                             Next
                                             o.chkMinToTray.Checked = True
                                             o.cboTransparency.Text = "80%"
                                             o.numScanTimeout.Value = 1234
                                             o.DialogResult = DialogResult.OK
                                         End Sub)
        f.mnuOptions.PerformClick()
        Assert.Equal({"panGeneral", "panBrowser", "panHTML", "panPrivacy", "panLinkScanning"}, panels)
        Assert.Equal("True", Setting("MinToTray"))
        f.Close()
        ' Reset here, so True after the next start proves it was read back from the settings.
        PublicStuff.MinimizeToTray = False
        f = TestProfile.OpenForm()
        Assert.True(PublicStuff.MinimizeToTray)
        ' "80%" becomes 0.8 opacity, compared to 2 decimal places.
        Assert.Equal(0.8, f.Opacity, 2)
        Assert.Equal(1234, PublicStuff.ScanTimeout)
        f.Close()
    End Sub

    <Fact>
    Public Sub FindSearchesTheSelectedOrAllCategories()
        TestProfile.Reset()
        TestProfile.AddSiteFile("Work", "Docs", "http://docs.example/", "Manuals")
        TestProfile.AddSiteFile("News", "Daily docs", "http://paper.example/")
        Dim f = TestProfile.OpenForm()
        f.tvwMain.SelectedNode = TestProfile.NodeByText(f.tvwMain.Nodes, "Work")
        Dim found As New List(Of String)
        ' The same query runs twice, first in the selected category only and then in all.
        For Each selectedOnly In {True, False}
            TestProfile.OnDialog(Of Find)(Sub(d)
                                              d.txtQuery.Text = "docs"
                                              d.chkSelectedCat.Checked = selectedOnly
                                              d.cmdSearch.PerformClick()
                                              ' SubItems(2) is the URL column; the URLs are sorted
                                              ' and joined into one entry per search.
                                              found.Add(String.Join(",", d.lstResults.Items.Cast(Of ListViewItem).Select(Function(i) i.SubItems(2).Text).OrderBy(Function(s) s)))
                                              ' The URL label's popup menu with no row selected does nothing.
                                              Try
                                                  ' Any message thrown here lands in found and breaks
                                                  ' the expected list.
                                                  d.mnuCopy.PerformClick()
                                                  d.mnuOpenDefault.PerformClick()
                                              Catch ex As Exception
                                                  found.Add(ex.Message)
                                              End Try
                                              d.lstResults.Items(0).Selected = True
                                              ' Records "shown" when the URL label shows the
                                              ' selected row's URL, or else the label's text.
                                              found.Add(If(d.lbl_URL.Text = d.lstResults.Items(0).SubItems(2).Text, "shown", d.lbl_URL.Text))
                                              d.Close()
                                          End Sub)
            f.mnuFind.PerformClick()
        Next
        ' "docs" matches "Docs" in Work and "Daily docs" in News regardless of case, giving one
        ' URL for Work alone and two for all.
        Assert.Equal({"http://docs.example/", "shown", "http://docs.example/,http://paper.example/", "shown"}, found)
        f.Close()
    End Sub

    <Fact>
    Public Sub AboutLogViewerLanguageAndTransparency()
        TestProfile.Reset()
        ' The log viewer reads scanlog.txt from the profile folder.
        File.WriteAllText(Path.Combine(TestProfile.ProfilePath, "scanlog.txt"), "404 Not Found" & vbTab & "Docs")
        Dim f = TestProfile.OpenForm()
        Dim seen As String = ""
        TestProfile.OnDialog(Of About)(Sub(a)
                                           seen = a.lblVersion.Text
                                           a.Close()
                                       End Sub)
        f.mnuAbout.PerformClick()
        Assert.StartsWith("v1.0", seen)
        TestProfile.OnDialog(Of LogViewer)(Sub(l)
                                               seen = l.txtLog.Text
                                               l.Close()
                                           End Sub)
        f.mnuLogViewer.PerformClick()
        Assert.Contains("404 Not Found", seen)
        ' Switching language retitles the menus at once, and switching back restores them.
        f.mnuSpanish.PerformClick()
        Assert.Equal("Archivo", f.mnuFile.Text)
        f.mnuEnglish.PerformClick()
        Assert.Equal("File", f.mnuFile.Text)
        ' The 60% item sets opacity 0.6 and takes the check mark from 100%.
        f.mnuTrans60.PerformClick()
        Assert.Equal(0.6, f.Opacity, 2)
        Assert.True(f.mnuTrans60.Checked)
        Assert.False(f.mnuTrans100.Checked)
        f.Close()
    End Sub

    <Fact>
    Public Sub DefaultCategoryThenMoveTo()
        TestProfile.Reset()
        TestProfile.AddSiteFile("Work", "Docs", "http://docs.example/")
        TestProfile.AddSiteFile("Inbox", "Paper", "http://paper.example/")
        Dim f = TestProfile.OpenForm()
        f.tvwMain.SelectedNode = TestProfile.NodeByText(f.tvwMain.Nodes, "Work")
        ' Setting the default category names it in the text of the Move to item.
        f.mnuSetDefaultCat.PerformClick()
        Assert.Equal("Move to Work", f.mnuMoveTo.Text)
        f.tvwMain.SelectedNode = TestProfile.NodeByText(f.tvwMain.Nodes, "Inbox")
        f.lstMain.Items(0).Selected = True
        ' The selected Inbox site moves to Work and leaves the list.
        f.mnuMoveTo.PerformClick()
        Assert.True(File.Exists(Path.Combine(TestProfile.ProfilePath, "Work", "Paper")))
        Assert.Equal(0, f.lstMain.Items.Count)
        f.Close()
    End Sub

    <Fact>
    Public Sub ImportsSingleUrlFileAndFolders()
        TestProfile.Reset()
        Directory.CreateDirectory(Path.Combine(TestProfile.ProfilePath, "Inbox"))
        Dim src As String = Path.Combine(Path.GetTempPath(), "su-import")
        If Directory.Exists(src) Then Directory.Delete(src, True)
        Directory.CreateDirectory(Path.Combine(src, "Sub"))
        File.WriteAllText(Path.Combine(src, "One.url"), "[InternetShortcut]" & vbCrLf & "URL=http://one.example/" & vbCrLf)
        File.WriteAllText(Path.Combine(src, "Sub", "Two.url"), "[InternetShortcut]" & vbCrLf & "URL=http://two.example/" & vbCrLf)
        Dim f = TestProfile.OpenForm()
        f.tvwMain.SelectedNode = TestProfile.NodeByText(f.tvwMain.Nodes, "Inbox")
        ' First a single .url file, then the folder without recursion, both into the selected
        ' Inbox.
        For Each p In {Path.Combine(src, "One.url"), src}
            TestProfile.OnDialog(Of ImportSingle)(Sub(d)
                                                      d.Path = p
                                                      d.DialogResult = DialogResult.OK
                                                  End Sub)
            f.mnuImportSingle.PerformClick()
        Next
        ' Distinct URLs are only One's: the folder import took no file from Sub, and repeating One
        ' makes no new URL.
        Assert.Equal({"http://one.example/"}, f.lstMain.Items.Cast(Of ListViewItem).Select(Function(i) i.SubItems(1).Text).Distinct())
        ' A .url file becomes a site file named without its extension, with its URL on the second
        ' line.
        Assert.Equal(":http://one.example/", File.ReadAllLines(Path.Combine(TestProfile.ProfilePath, "Inbox", "One"))(1))
        TestProfile.OnDialog(Of ImportSingle)(Sub(d)
                                                  d.Path = src
                                                  ' Recursive import turns Sub into a category; the
                                                  ' assert below finds it under IE Favorites, not
                                                  ' Inbox.
                                                  d.Recursive = True
                                                  d.DialogResult = DialogResult.OK
                                              End Sub)
        f.mnuImportSingle.PerformClick()
        Assert.NotNull(TestProfile.NodeByText(f.tvwMain.Nodes, "Sub"))
        Assert.True(File.Exists(Path.Combine(TestProfile.ProfilePath, "IE Favorites", "Sub", "Two")))
        f.Close()
    End Sub

    <Fact>
    Public Sub RefreshAndQuickSearchClearBringTheFullListBack()
        TestProfile.Reset()
        TestProfile.AddSiteFile("Work", "Docs", "http://docs.example/")
        Dim f = TestProfile.OpenForm()
        ' Written after the window opened, so the list still holds one site until the refresh.
        TestProfile.AddSiteFile("Work", "Wiki", "http://wiki.example/")
        Assert.Equal(1, f.lstMain.Items.Count)
        f.mnuRefreshCat.PerformClick()
        Assert.Equal(2, f.lstMain.Items.Count)
        ' Removing a row mimics a list narrowed by a quick search.
        f.lstMain.Items.RemoveAt(0)
        f.btnQSClear.Visible = True
        ' Control.OnClick is protected; invoking it through reflection still runs the Button's
        ' override and its handlers, so the clear button acts as if clicked.
        GetType(Control).GetMethod("OnClick", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(f.btnQSClear, {EventArgs.Empty})
        Assert.Equal(2, f.lstMain.Items.Count)
        ' Clearing restores the full list and hides the clear button.
        Assert.False(f.btnQSClear.Visible)
        f.Close()
    End Sub

    <Fact>
    Public Sub ExportsTheDatabaseToFavoritesAndClosingSavesOptionsAndBounds()
        TestProfile.Reset()
        TestProfile.AddSiteFile("Work", "Docs", "http://docs.example/", "Manuals")
        Dim fav As String = PublicStuff.FavoritesFolder()
        Dim target As String = Path.Combine(fav, "Work", "Docs.url")
        If File.Exists(target) Then File.Delete(target)
        Dim f = TestProfile.OpenForm()
        ' The export's question is answered No, and the .url file must still be written under
        ' Favorites\Work.
        TestProfile.AnswerMessageBox(DialogResult.No)
        f.mnuExportDB.PerformClick()
        Assert.Equal("http://docs.example/", PublicStuff.ReadINI("InternetShortcut", "URL", target))
        ' Bounds and options changed here must be saved by Close, as "42" and "4321".
        f.Left = 42
        PublicStuff.ScanTimeout = 4321
        f.Close()
        Assert.Equal("42", Setting("Left"))
        Assert.Equal("4321", Setting("ScanTimeout"))
    End Sub
End Class
