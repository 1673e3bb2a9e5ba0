Imports System.IO

Namespace StorURL.net
Partial Public Class StorURL
    Inherits System.Windows.Forms.Form

#Region "Preview window"
    ''' <summary>
    ''' The preview starts hidden, keeping the height ReadOptions gave it for when it is shown; the
    ''' floating toolbar starts as it was left.
    ''' </summary>
    Private Sub StorURL_Shown(ByVal sender As Object, ByVal e As EventArgs) Handles Me.Shown
        ShowHideBrowser(False)
        ShowFloatingToolbar()
    End Sub

    Private Sub mnuViewPreview_Click(ByVal sender As Object, ByVal e As EventArgs) Handles mnuViewPreview.Click
        ShowHideBrowser(Not mnuViewPreview.Checked)
        btnBrowser.Pushed = mnuViewPreview.Checked
    End Sub

    Private Sub mnuPreviewWindow_Click(ByVal sender As Object, ByVal e As EventArgs) Handles mnuPreviewWindow.Click, mnuPreviewWindow2.Click
        ShowHideBrowser(True)
        btnBrowser.Pushed = True
        PreviewURL(lblInfoURL.Text)
    End Sub

    ''' <summary>
    ''' Opens the address in the preview pane and keeps it in the address box and its list.
    ''' </summary>
    Private Sub PreviewURL(ByVal url As String)
        If Not IsValidUrl(url) Then Exit Sub
        cboGoBox.Text = url
        If Not cboGoBox.Items.Contains(url) Then cboGoBox.Items.Insert(0, url)
        wbPreview.Navigate(url)
    End Sub

    Private Sub cboGoBox_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles cboGoBox.KeyDown
        If e.KeyCode = Keys.Enter Then
            PreviewURL(cboGoBox.Text)
            e.SuppressKeyPress = True
        End If
    End Sub

    Private Sub cboGoBox_TextChanged(ByVal sender As Object, ByVal e As EventArgs) Handles cboGoBox.TextChanged
        cmdWBGo.Enabled = IsValidUrl(cboGoBox.Text)
    End Sub

    Private Sub cmdWBGo_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdWBGo.Click
        PreviewURL(cboGoBox.Text)
    End Sub

    Private Sub cmdWBBack_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdWBBack.Click
        wbPreview.GoBack()
    End Sub

    Private Sub cmdWBNext_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdWBNext.Click
        wbPreview.GoForward()
    End Sub

    Private Sub cmdWBRefresh_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdWBRefresh.Click
        wbPreview.Refresh()
    End Sub

    Private Sub cmdWBStop_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdWBStop.Click
        wbPreview.Stop()
    End Sub

    Private Sub wbPreview_Navigated(ByVal sender As Object, ByVal e As WebBrowserNavigatedEventArgs) Handles wbPreview.Navigated
        cboGoBox.Text = e.Url.ToString
        cmdWBBack.Enabled = wbPreview.CanGoBack
        cmdWBNext.Enabled = wbPreview.CanGoForward
    End Sub
#End Region

#Region "Quick search"
    Private Sub txtQuickSearch_GotFocus(ByVal sender As Object, ByVal e As EventArgs) Handles txtQuickSearch.GotFocus
        ' The prompt is "<Quick Search>" in the chosen language.
        If txtQuickSearch.Text.StartsWith("<") And txtQuickSearch.Text.EndsWith(">") Then txtQuickSearch.Text = ""
    End Sub

    Private Sub txtQuickSearch_TextChanged(ByVal sender As Object, ByVal e As EventArgs) Handles txtQuickSearch.TextChanged
        cmdQSGo.Enabled = PublicStuff.int2bool(txtQuickSearch.Text.Length)
    End Sub

    Private Sub cmdQSGo_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdQSGo.Click
        QuickSearch(txtQuickSearch.Text)
    End Sub

    ''' <summary>
    ''' Lists the sites of the selected category whose title, URL or description holds the text,
    ''' in the quick search colours. An empty query leaves the list as it is.
    ''' </summary>
    Friend Sub QuickSearch(ByVal query As String)
        If query.Trim.Length = 0 Or tvwMain.SelectedNode Is Nothing Then Exit Sub
        LoadURLS(tvwMain.SelectedNode.Tag.ToString, True)
        For i As Integer = lstMain.Items.Count - 1 To 0 Step -1
            Dim lvi As ListViewItem = lstMain.Items(i)
            If String.Join(lf, ReadSite(lvi.Tag.ToString)).IndexOf(query, StringComparison.OrdinalIgnoreCase) > -1 Then
                lvi.ForeColor = QSForeColor
                lvi.BackColor = QSBackColor
            Else
                lvi.Remove()
            End If
        Next
        lSearchResultsStatus.Text = lstMain.Items.Count & " found"
        btnQSClear.Visible = True
    End Sub

    Private Sub lblInfoDescription_GotFocus(ByVal sender As Object, ByVal e As EventArgs) Handles lblInfoDescription.GotFocus
        ' The read-only description box never keeps focus, so keyboard input stays on the list.
        lstMain.Focus()
    End Sub
#End Region

#Region "View"
    Private Sub mnuOnTop_Click(ByVal sender As Object, ByVal e As EventArgs) Handles mnuOnTop.Click
        KeepOnTop = Not mnuOnTop.Checked
        mnuOnTop.Checked = KeepOnTop
        Me.TopMost = KeepOnTop
    End Sub

    Private Sub mnuExpandAll_Click(ByVal sender As Object, ByVal e As EventArgs) Handles mnuExpandAll.Click
        tvwMain.ExpandAll()
    End Sub

    Private Sub mnuCollapseAll_Click(ByVal sender As Object, ByVal e As EventArgs) Handles mnuCollapseAll.Click
        tvwMain.CollapseAll()
    End Sub
#End Region

#Region "Floating toolbar"
    Private Sub mnuFloatingToolbar_Click(ByVal sender As Object, ByVal e As EventArgs) Handles mnuFloatingToolbar.Click
        mnuFloatingToolbar.Checked = Not mnuFloatingToolbar.Checked
        ShowFloatingToolbar()
    End Sub


    ''' <summary>
    ''' Shows the bar where ReadOptions placed it when the menu is checked, else hides it.
    ''' </summary>
    Private Sub ShowFloatingToolbar()
        floatingtoolbar.StartPosition = FormStartPosition.Manual
        floatingtoolbar.Visible = mnuFloatingToolbar.Checked
    End Sub

    ''' <summary>
    ''' The bar's menu: each category with its sub categories and sites, read when it opens.
    ''' </summary>
    Private Sub favmenu_Opening(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles favmenu.Opening
        favmenu.Items.Clear()
        favmenu.ImageList = ilFavMenu
        For Each folder As String In Directory.GetDirectories(asp & "\Profiles\" & UserName)
            favmenu.Items.Add(FavMenuFolder(folder))
        Next
        e.Cancel = favmenu.Items.Count = 0
    End Sub

    Private Function FavMenuFolder(ByVal folder As String) As ToolStripMenuItem
        Dim mi As New ToolStripMenuItem(Path.GetFileName(folder))
        mi.ImageIndex = 0
        mi.DropDown.ImageList = ilFavMenu
        For Each subfolder As String In Directory.GetDirectories(folder)
            mi.DropDownItems.Add(FavMenuFolder(subfolder))
        Next
        For Each site As String In Directory.GetFiles(folder)
            Dim data() As String = ReadSite(site)
            Dim si As ToolStripItem = mi.DropDownItems.Add(data(0), Nothing, AddressOf favmenuSite_Click)
            si.Tag = data(1)
            si.ImageIndex = 1
        Next
        Return mi
    End Function

    Private Sub favmenuSite_Click(ByVal sender As Object, ByVal e As EventArgs)
        Dim si As New ProcessStartInfo
        si.FileName = CType(sender, ToolStripItem).Tag.ToString
        Process.Start(si)
    End Sub
#End Region

#Region "Tray"
    Private Sub StorURL_Resize(ByVal sender As Object, ByVal e As EventArgs) Handles Me.Resize
        ' Mono also resizes while the tray icon shows the window again, which must not hide it.
        If MinimizeToTray And Me.WindowState = FormWindowState.Minimized And Not tray.Visible Then
            Me.Hide()
            tray.Visible = True
        End If
    End Sub

    Private Sub tray_Click(ByVal sender As Object, ByVal e As EventArgs) Handles tray.Click
        Me.Show()
        Me.WindowState = FormWindowState.Normal
        tray.Visible = False
    End Sub
#End Region

End Class
End Namespace
