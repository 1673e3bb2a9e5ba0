Imports StorURL.net

Public Class StartTests
    <Fact>
    Public Sub StartsWithNoProfileAndBrowsesCategoriesAndSites()
        TestProfile.Reset()
        Directory.Delete(TestProfile.ProfilePath, True)
        Dim f = TestProfile.OpenForm()
        Assert.True(Directory.Exists(TestProfile.ProfilePath))
        Assert.Equal(0, f.tvwMain.Nodes.Count)
        f.Close()

        TestProfile.AddSiteFile("Work", "Docs", "http://docs.example/", "Manuals")
        TestProfile.AddSiteFile("Work\Tools", "Compiler", "http://cc.example/")
        TestProfile.AddSiteFile("News", "Paper", "http://paper.example/")
        f = TestProfile.OpenForm()
        Assert.Equal({"News", "Work"}, f.tvwMain.Nodes.Cast(Of TreeNode).Select(Function(n) n.Text).OrderBy(Function(s) s))
        Dim work = TestProfile.NodeByText(f.tvwMain.Nodes, "Work")
        Assert.Equal("Tools", work.Nodes(0).Text)
        f.tvwMain.SelectedNode = work
        Assert.Equal("Docs", f.lstMain.Items(0).Text)
        f.lstMain.Items(0).Selected = True
        f.lstMain_Click(f.lstMain, EventArgs.Empty)
        Assert.Equal("http://docs.example/", f.lblInfoURL.Text)
        Assert.Equal("Manuals", f.lblInfoDescription.Text)
        f.Close()
    End Sub
End Class
